/*
 * Static data access for shelf area types, each a row of the AreaType table holding an id and a
 * name. It adds, renames and deletes types, lists them newest id first, and looks up a name by id
 * or an id by name. Every write and lookup builds one parameterized SQL statement and passes it to
 * DBHelper, while the list goes through ListService. Each method returns the helper's result
 * unchanged.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class AreaTypeService
    {


        /// <summary>
        /// 添加货架类型
        /// </summary>
        /// <param name="typeName"></param>
        /// <returns></returns>
        public static int AddAreaType(string typeName)
        {
            string sql = "insert into AreaType (AtName)values(@AtName)";
            // OleDb binds parameters by position, not by name, so the array order must follow the
            // order of the @ placeholders in the SQL.
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@AtName",typeName)
            };
          return  DBHelper.GetQuery(sql, parameters);
        }

        /// <summary>
        ///修改货架类型名称 
        /// </summary>
        /// <param name="areaType"></param>
        /// <returns></returns>
        public static int UpdateAreaType(AreaType areaType)
        {
            string sql = "update AreaType set AtName=@AtName where AtId=@AtId";
            // @AtName comes before @AtId because that is the order in which the placeholders
            // appear in the statement.
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@AtName",areaType.AtName),
            new OleDbParameter("@AtId",areaType.AtId)
            };
          return  DBHelper.GetQuery(sql, parameters);
        }



        /// <summary>
        /// 依据类型名称获取类型编号
        /// </summary>
        /// <param name="typeName"></param>
        /// <returns></returns>
        public static int GetAreaTypeTypeIdByTypeName(string typeName)
        {
            string sql = "select atId from AreaType where AtName=@AtName";
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@AtName",typeName)
            };
          // The id arrives as an object and Convert.ToInt32 makes it an int. A null result becomes
          // 0, so 0 also comes back when no type has this name.
          return  Convert.ToInt32(DBHelper.GetScalar(sql, parameters));
        }


        /// <summary>
        /// 得到所有货架类型
        /// </summary>
        /// <returns></returns>
        public static List<AreaType> GetAllAreaType()
        {
            // Newest ids come first. ListService builds the AreaType list from the two selected
            // columns.
            string sql = "select atId,atName from AreaType order by atId desc";
            return ListService.GetListService<AreaType>(sql);
        }


        /// <summary>
        /// 删除类型
        /// </summary>
        /// <param name="atId"></param>
        public static int DeleteAreaType(int atId)
        {
            // This removes the row outright, unlike goods, which are only flagged with IsDelete.
            string sql = "delete from AreaType where atId=@AtId";
            OleDbParameter[] parameters = new OleDbParameter[]
            {
            new OleDbParameter("@AtId", atId)
            };
            return DBHelper.GetQuery(sql, parameters);
        }



        /// <summary>
        /// 依据类型编号得到类型名称
        /// </summary>
        /// <param name="atId"></param>
        /// <returns></returns>
        public static string GetAreaTypeTypeNameByTypeId(int atId)
        {
            string sql = "select AtName from AreaType where AtId=@AtId";
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@AtId",atId)
            };
          // Convert.ToString makes the scalar text, so callers get a string even when the scalar
          // is null.
          return  Convert.ToString(DBHelper.GetScalar(sql, parameters));
        }
    }
}
