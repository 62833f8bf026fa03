/*
 * Reads and writes goods rows in the goodsInfo table, joining goodsType where a type name is
 * needed. Goods are never removed here: deletion sets IsDelete to 1. Every read and every update
 * except UpdateGoodsInfo filters on IsDelete=0, so a flagged row drops out of listings and out of
 * those updates. Results come back as DataTables for grid binding, or as GoodsInfo or GoodsList
 * objects built by ListService and ClassService from the selected columns. A GiSort number orders
 * goods for display: 0 means unplaced, UpdateGoodsRemoveSort resets all live goods to 0,
 * UpdateGoodsInfoSort places one good, and GetAllGoodsInfoBySort lists only placed goods in that
 * order.
 */
using System;
using System.Collections.Generic;
using MarketServer.Model;
using System.Data.OleDb;
using System.Data;

namespace MarketServer.DAL
{
    public class GoodsInfoService
    {

        /// <summary>
        /// 得到所有商品信息
        /// </summary>
        /// <returns></returns>
        public static DataTable GetAllGoodsInfo()
        {
            // Lists live goods with their type name, newest id first. The inner join leaves out
            // goods whose gtID has no goodsType row.
            string sql = "SELECT goodsType.gtName, goodsInfo.giID, goodsInfo.giName, goodsInfo.giPrice, goodsInfo.giNumber, goodsInfo.giUnit, goodsInfo.giPic FROM (goodsInfo INNER JOIN goodsType ON goodsInfo.gtID = goodsType.gtID) where goodsInfo.IsDelete=0 order by GoodsInfo.GiId desc";
            return DBHelper.GetDataTable(sql);
        }

        /// <summary>
        /// 得到所有库存商品信息
        /// </summary>
        /// <returns></returns>
        public static DataTable GetStockGoods()
        {
            // Uses the same join and filter as GetAllGoodsInfo, but giID is the first column and
            // there is no ORDER BY, so rows come in whatever order the database returns.
            string sql = "SELECT goodsInfo.giID,goodsType.gtName,goodsInfo.giName, goodsInfo.giPrice, goodsInfo.giNumber, goodsInfo.giUnit, goodsInfo.giPic FROM (goodsInfo INNER JOIN goodsType ON goodsInfo.gtID = goodsType.gtID) where IsDelete=0 ";
            return DBHelper.GetDataTable(sql);
        }


        /// <summary>
        /// 依据种类得到商品列表
        /// </summary>
        /// <param name="gtId"></param>
        /// <returns></returns>
        public static List<GoodsInfo> GetAllGoodsInfoByTypeId(int gtId)
        {
            string sql = @"select giId,gtId,giName,giNumber,giPrice,giUnit,giPic from goodsInfo where IsDelete=0 and gtId=@gtId";
            // OleDb binds parameters by position, not by name, so this single value fills @gtId
            // whatever the parameter is called.
            return ListService.GetListService<GoodsInfo>(sql, new OleDbParameter("giId", gtId));
        }


        /// <summary>
        /// 依据种类得到商品（gridView所需数据格式）
        /// </summary>
        /// <param name="gtId"></param>
        /// <returns></returns>
        public static DataTable GetAllGoodsInfoByTypeIdReturnDataTable(int gtId)
        {
            string sql = @"select giId,gtId,giName,giNumber,giPrice,giUnit,giPic from goodsInfo where IsDelete=0 and gtId=@gtId";
            // Runs the same query as GetAllGoodsInfoByTypeId but returns a DataTable for a grid.
            // The lone parameter fills @gtId by position.
            return DBHelper.GetDataTable(sql,new OleDbParameter("giId",gtId));
        }

        /// <summary>
        /// 依据商品编号获取商品信息
        /// </summary>
        /// <param name="giId"></param>
        /// <returns></returns>
        public static GoodsInfo GetGoodsInfoById(int giId)
        {
            string sql = @"select giId,gtId,giName,giPrice,giNumber,giUnit,giPic from goodsInfo where IsDelete=0 and giId=@giId";
            // Flagged goods are excluded, so an id whose row has IsDelete=1 matches no row.
            return ClassService.GetClass<GoodsInfo>(sql, new OleDbParameter("@giId", giId));
        }

        /// <summary>
        /// 添加商品
        /// </summary>
        /// <param name="goodsInfo"></param>
        /// <returns></returns>
        public static int AddGoodsInfo(GoodsInfo goodsInfo)
        {
            string sql = @"insert into goodsInfo (gtId,giName,giPrice,giNumber,giUnit,giPic)values(@gtId,@giName,@giPrice,@giNumber,@giUnit,@giPic)";
            // The array order must follow the placeholder order in the insert, since OleDb fills
            // placeholders positionally. giId is not supplied here.
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@gtId",goodsInfo.GtId),
            new OleDbParameter("@giName",goodsInfo.GiName),
            new OleDbParameter("@giPrice",goodsInfo.GiPrice),
            new OleDbParameter("@giNumber",goodsInfo.GiNumber),
            new OleDbParameter("@giUnit",goodsInfo.GiUnit),
            new OleDbParameter("@giPic",goodsInfo.GiPic),
            };
            return DBHelper.GetQuery(sql, parameters);
        }

        /// <summary>
        /// 修改商品
        /// </summary>
        /// <param name="goodsInfo"></param>
        /// <returns></returns>
        public static int UpdateGoodsInfo(GoodsInfo goodsInfo)
        {
            // This update has no IsDelete filter, so a flagged row can still be rewritten. @giId
            // comes last in the array because it is the last placeholder in the statement.
            string sql = @"update goodsInfo set gtId=@gtId,giName=@giName,giPrice=@giPrice,giNumber=@giNumber,giUnit=@giUnit,giPic=@giPic where giId=@giId";
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@gtId",goodsInfo.GtId),
            new OleDbParameter("@giName",goodsInfo.GiName),
            new OleDbParameter("@giPrice",goodsInfo.GiPrice),
            new OleDbParameter("@giNumber",goodsInfo.GiNumber),
            new OleDbParameter("@giUnit",goodsInfo.GiUnit),
            new OleDbParameter("@giPic",goodsInfo.GiPic),
            new OleDbParameter("@giId",goodsInfo.GiId)
            };
            return DBHelper.GetQuery(sql, parameters);
        }


        /// <summary>
        ///依据商品编号删除商品
        /// </summary>
        /// <param name="Ids"></param>
        /// <returns></returns>
        public static int DeleteGoodsInfo(string Ids)
        {
            // Each comma-separated id is trimmed, parsed as an int and written back, so only
            // integer text reaches the SQL. For example, " 3, 7" becomes "3,7". An empty string or
            // a non-numeric entry makes int.Parse throw a FormatException before any row changes.
            string idList = string.Join(",", Array.ConvertAll(Ids.Split(','), id => int.Parse(id.Trim()).ToString()));
            // This is a soft delete: the rows stay in the table with IsDelete=1, and the filtered
            // queries here then skip them.
            string sql = string.Format(@"update goodsInfo set IsDelete=1 where giId in ({0})", idList);
            return DBHelper.GetQuery(sql);
        }

      


        /// <summary>
        /// 依据商品名拿到编号
        /// </summary>
        /// <param name="goodsName"></param>
        /// <returns></returns>
        public static int GetGoodsIdByGoodsName(string goodsName)
        {
            string sql = @"select giId from goodsInfo where IsDelete=0 and giName=@GiName";
            // A null result converts to 0, so 0 also comes back when no live good has this name.
            return Convert.ToInt32(DBHelper.GetScalar(sql, new OleDbParameter("@GiName", goodsName)));
        }


        /// <summary>
        /// 依据ID修改商品种类
        /// </summary>
        /// <param name="currentTypeId"></param>
        /// <param name="typeId"></param>
        /// <returns></returns>
        public static int UpdateGoodsInfoType(int currentTypeId, int typeId)
        {
            // Moves every live good of one type to another type. @GtId comes first in both the SQL
            // and the argument list, as positional binding requires.
            string sql = @"update goodsInfo set gtId=@GtId where IsDelete=0 and gtId=@CurrentTypeId";
            return DBHelper.GetQuery(sql, new OleDbParameter("@GtId", typeId), new OleDbParameter("@CurrentTypeId", currentTypeId));
        }


        /// <summary>
        /// 更新商品编排序号
        /// </summary>
        /// <param name="goodsId"></param>
        /// <param name="sortId"></param>
        /// <returns></returns>
        public static int UpdateGoodsInfoSort(int goodsId, int sortId)
        {
            string sql = @"update goodsInfo set GiSort=@GiSort where  IsDelete=0 and  GiId=@GiId";
            // A number above 0 puts the good in the list read by GetAllGoodsInfoBySort, and 0
            // takes it out.
            return DBHelper.GetQuery(sql, new OleDbParameter("@GiSort", sortId),new OleDbParameter("@GiId",goodsId));
        }


        /// <summary>
        /// 清楚所有排序编号
        /// </summary>
        /// <returns></returns>
        public static int UpdateGoodsRemoveSort()
        {
            // Sets every live good back to 0, which empties the sorted list until new numbers are
            // assigned.
            string sql = @"update goodsInfo set GiSort=0 where IsDelete=0";
            return DBHelper.GetQuery(sql);
        }

        /// <summary>
        /// 得到有序商品名称
        /// </summary>
        /// <returns></returns>
        public static List<GoodsInfo> GetAllGoodsInfoBySort()
        {
            // Only giId and giName are selected, so the other GoodsInfo fields carry no data from
            // this query.
            string sql = @"select giId,giName from goodsInfo where  IsDelete=0 and  giSort >0 order by giSort asc";
            return ListService.GetListService<GoodsInfo>(sql);
        }

        /// <summary>
        /// 修改商品数量
        /// </summary>
        /// <param name="giId"></param>
        /// <returns></returns>
        public static int UpdateGoodsNumber(int giId, long giNumber)
        {
            // The subtraction runs inside the update, so the new stock is computed from the stored
            // value rather than from a value read earlier. Stock of 10 with giNumber 3 leaves 7,
            // and a negative giNumber adds stock.
            string sql = @"update goodsInfo set giNumber=giNumber-@GiNumber where  IsDelete=0 and  GiId=@GiId";
            return DBHelper.GetQuery(sql, new OleDbParameter("@GiNumber", giNumber), new OleDbParameter("@GiId", giId));
        }



        /// <summary>
        /// 依据商品编号得到商品数量
        /// </summary>
        /// <param name="giId"></param>
        /// <returns></returns>
        public static GoodsInfo  GetGoodsNumByID(int giId)
        { 
            string sql=@"select giNumber from goodsInfo where isDelete=0 and giId=@GiId";
            // Only giNumber is selected, so the returned object carries just the quantity.
            return ClassService.GetClass<GoodsInfo>(sql,new OleDbParameter("@GiId",giId));
        }


        /// <summary>
        /// 得到所有库存商品
        /// </summary>
        /// <returns></returns>
        public static List<GoodsList> GetStockGoodsInfo()
        {
            // The column aliases rename each field to the gl names used by GoodsList, including
            // gtSort as glTypeSort. giNumber>0 keeps only goods that are in stock, though the
            // quantity itself is not selected.
            string sql = @"SELECT goodsInfo.giID as glId,goodsType.gtSort as glTypeSort,
                            goodsType.gtName as glType,goodsInfo.giName as glName, 
                            goodsInfo.giPrice as glPrice, goodsInfo.giUnit as glUnit,
                            goodsInfo.giPic as glPic,goodsInfo.giSort as glSort 
                            FROM goodsInfo INNER JOIN goodsType ON goodsInfo.gtID=goodsType.gtID 
                            where  goodsInfo.IsDelete=0 and  goodsInfo.giNumber>0";
            return ListService.GetListService<GoodsList>(sql);
        }

    }
}
