/*
 * Reads and writes goods types, each with an id, a name and a sort position. Lists come back
 * ordered by gtSort, either as GoodsType models through ListService or as a raw DataTable.
 * GetGoodsTypeMaxSort gives the highest sort value in use.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.OleDb;

    public class GoodsTypeService
    {
        /// <summary>
        /// Returns null when no type has this id or the query fails, as GetClass does.
        /// </summary>
        public static GoodsType GetGoodsTypeById(int gtId)
        {
            string sql = "select gtId,gtName,gtSort from goodsType where gtId=@gtId";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@gtId", gtId) };
            return ClassService.GetClass<GoodsType>(sql, sp);
        }

        public static List<GoodsType> GetAllGoodsType()
        {
            string sql = "select gtId,gtName,gtSort from goodsType order by gtSort";
            return ListService.GetListService<GoodsType>(sql);
        }

        public static DataTable GetAllGoodsTypeReturnDataTable()
        {
            string sql = "select gtId,gtName,gtSort from goodsType order by gtSort";
            return DBHelper.GetDataTable(sql);
        }

        public static int AddGoodsType(GoodsType goodsType)
        {
            string sql = "insert into goodsType (gtName,gtSort) values(@gtName,@gtSort)";
            OleDbParameter[] sp = new OleDbParameter[2];
            sp[0] = new OleDbParameter("@gtName", goodsType.GtName);
            sp[1] = new OleDbParameter("@gtSort", goodsType.GtSort);
            return DBHelper.GetQuery(sql, sp);
        }

        /// <summary>
        /// OLE DB matches parameters by position, so they follow the placeholder order: name and
        /// sort in SET, then the id in WHERE.
        /// </summary>
        public static int UpateGoodsType(GoodsType goodsType)
        {
            string sql = "update goodsType set gtName=@gtName,gtSort=@gtSort where gtId=@gtId";
            OleDbParameter[] sp = new OleDbParameter[3];
            sp[0] = new OleDbParameter("@gtName", goodsType.GtName);
            sp[1] = new OleDbParameter("@gtSort", goodsType.GtSort);
            sp[2] = new OleDbParameter("@gtId", goodsType.GtId);
            return DBHelper.GetQuery(sql, sp);
        }

        /// <summary>
        /// When several types share the name, the first row the query returns decides the id.
        /// </summary>
        public static int GetTypeIdByTypeName(string typeName)
        {
            string sql = "select gtId from GoodsType where gtName=@GtName";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@GtName", typeName) };
            return Convert.ToInt32(DBHelper.GetScalar(sql, sp));
        }

        /// <summary>
        /// Only the goodsType row is removed; nothing here touches other tables that may still hold
        /// this id.
        /// </summary>
        public static int DeleteGoodsType(int typeId)
        {
            string sql = "delete from goodsType where  gtId=@GtId";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@GtId", typeId) };
            return DBHelper.GetQuery(sql, sp);
        }

        /// <summary>
        /// Max over an empty table gives DBNull, which GetScalar returns as null, so
        /// Convert.ToInt32 gives 0.
        /// </summary>
        public static int GetGoodsTypeMaxSort()
        {
            // For sorts 1, 4 and 2 the result is 4.
            string sql = "select max(gtSort) from goodsType";
            return Convert.ToInt32(DBHelper.GetScalar(sql));
        }
    }
}
