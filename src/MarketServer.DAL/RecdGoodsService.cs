/*
 * Queries two groups of goods tables, all mapped into RecdGoods. recdGoods rows are read and
 * written with rg-prefixed columns. goodsInfo rows are joined to goodsType for type, sort order
 * and stock. Each method builds one SQL statement and passes it to DBHelper, ListService or
 * ClassService. OleDb binds parameters by position, so each array follows the placeholder order.
 * Every goodsInfo query keeps only IsDelete=0, while recdGoods rows are deleted outright.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class RecdGoodsService
    {
        /// <summary>
        /// 得到所有商品信息
        /// </summary>
        /// <returns></returns>
        public static DataTable GetAllGoodsInfo()
        {
            // Same query as GetAllGoodsInfoReturnTable, but returned as a DataTable instead of a
            // list.
            string sql = "SELECT rgID,rgComName,rgContact,rgGoodsName,rgUnit,rgPrice,rgPic FROM recdGoods order by rgID desc";
            return DBHelper.GetDataTable(sql);
        }
        /// <summary>
        /// 返回当前集合
        /// </summary>
        /// <returns></returns>
        public static List<RecdGoods> GetAllGoodsInfoReturnTable()
        {
            string sql = "SELECT rgID,rgComName,rgContact,rgGoodsName,rgUnit,rgPrice,rgPic FROM recdGoods order by rgID desc";
            return ListService.GetListService<RecdGoods>(sql);
        }
        /// <summary>
        /// 根据商品名称查找商品id
        /// </summary>
        /// <returns></returns>
        public static int GetGoodsIdByGoodsName(string goodsName)
        {
            string sql = "select rgID from recdGoods where rgGoodsName=@rgGoodsName";
            // 0 means no match, because GetScalar's null converts to 0. If several goods share the
            // name, the id from the first row returned is used.
            return Convert.ToInt32(DBHelper.GetScalar(sql, new OleDbParameter("@rgGoodsName", goodsName)));
        }
        /// <summary>
        /// 插入商品信息
        /// </summary>
        /// <param name="goodsInfo"></param>
        /// <returns></returns>
        public static int AddGoodsInfo(RecdGoods goodsInfo)
        {
            // Price comes before unit in this column list, and the parameter array follows that
            // order because binding goes by position, not by name.
            string sql = "insert into recdGoods (rgcomname,rgcontact,rggoodsname,rgprice,rgunit,rgpic)" +
                                     "values(@rgcomname,@rgcontact,@rggoodsname,@rgprice,@rgunit,@rgpic)";
            OleDbParameter[] sp = 
            {
                new OleDbParameter("@rgcomname",goodsInfo.RgComName), 
                new OleDbParameter("@rgcontact",goodsInfo.RgContact),
                new OleDbParameter("@rggoodsname",goodsInfo.rgGoodsName),
                new OleDbParameter("@rgprice",goodsInfo.RgPrice),
                new OleDbParameter("@rgunit",goodsInfo.RgUnit),
                new OleDbParameter("@rgpic",goodsInfo.RgPic)
             };
            return DBHelper.GetQuery(sql, sp);
        }
        /// <summary>
        /// 修改对应的商品信息
        /// </summary>
        /// <param name="goodsInfo"></param>
        /// <returns></returns>
        public static int UpdateGoodsInfo(RecdGoods goodsInfo)
        {
            // rgid is the last placeholder, so the id parameter is added last.
            string sql = "update recdGoods set rgcomname=@rgcomname,rgcontact=@rgcontact,rggoodsname=@rggoodsname,rgprice=@rgprice,rgunit=@rgunit,rgpic=@rgpic where rgid=@rgid";
            OleDbParameter[] sp = 
            {
                new OleDbParameter("@rgcomname",goodsInfo.RgComName), 
                new OleDbParameter("@rgcontact",goodsInfo.RgContact),
                new OleDbParameter("@rggoodsname",goodsInfo.rgGoodsName),
                new OleDbParameter("@rgprice",goodsInfo.RgPrice),
                new OleDbParameter("@rgunit",goodsInfo.RgUnit),
                new OleDbParameter("@rgpic",goodsInfo.RgPic),
                new OleDbParameter("@rgid",goodsInfo.RgId)
             };
            return DBHelper.GetQuery(sql, sp);
        }
        /// <summary>
        /// 删除指定的商品信息
        /// </summary>
        /// <param name="Ids"></param>
        /// <returns></returns>
        public static int DeleteGoodsInfo(string Ids)
        {
            // This is a hard delete, unlike the IsDelete flag on goodsInfo. Ids are first reduced
            // to integers by ToIdList.
            string sql = string.Format("delete from recdGoods where rgid in ({0})", DBHelper.ToIdList(Ids));
            return DBHelper.GetQuery(sql);
        }

        /// <summary>
        /// 获取所有商品
        /// </summary>
        /// <returns></returns>
        public static DataTable GetStockGoods()
        {
            // The inner join keeps only goods whose gtID matches a goodsType row.
            string sql = "SELECT goodsInfo.giID,goodsType.gtName,goodsInfo.giName, goodsInfo.giPrice, goodsInfo.giNumber, " +
                         "goodsInfo.giUnit, goodsInfo.giPic FROM (goodsInfo INNER JOIN goodsType ON goodsInfo.gtID = goodsType.gtID) where IsDelete=0 ";
            return DBHelper.GetDataTable(sql);
        }
        /// <summary>
        /// 根据商品类型号获取商品列表
        /// </summary>
        /// <param name="gtId"></param>
        /// <returns></returns>
        public static List<RecdGoods> GetAllGoodsInfoByTypeId(int gtId)
        {
            string sql = "select giId,gtId,giName,giNumber,giPrice,giUnit,giPic from goodsInfo where IsDelete=0 and gtId=@gtId";
            // The parameter is named giId while the SQL uses @gtId. OleDb ignores the name and
            // binds by position, so gtId is the value filtered on.
            return ListService.GetListService<RecdGoods>(sql, new OleDbParameter("giId", gtId));
        }
        /// <summary>
        /// 根据商品类型号获取商品列表
        /// </summary>
        /// <param name="gtId"></param>
        /// <returns></returns>
        public static DataTable GetAllGoodsInfoByTypeIdReturnDataTable(int gtId)
        {
            string sql = "select giId,gtId,giName,giNumber,giPrice,giUnit,giPic from goodsInfo where IsDelete=0 and gtId=@gtId";
            // Same query and positional binding as the list version, returned as a DataTable.
            return DBHelper.GetDataTable(sql, new OleDbParameter("giId", gtId));
        }

        /// <summary>
        /// 根据goodsid 得到对应的商品信息
        /// </summary>
        /// <param name="giId"></param>
        /// <returns></returns>
        public static RecdGoods GetGoodsInfoById(int giId)
        {
            string sql = "select giId,gtId,giName,giPrice,giNumber,giUnit,giPic from goodsInfo where IsDelete=0 and giId=@giId";
            return ClassService.GetClass<RecdGoods>(sql, new OleDbParameter("@giId", giId));
        }
        /// <summary>
        /// 修改当前商品的商品种类
        /// </summary>
        /// <param name="currentTypeId"></param>
        /// <param name="typeId"></param>
        /// <returns></returns>
        public static int UpdateGoodsInfoType(int currentTypeId, int typeId)
        {
            // Moves every active good from currentTypeId to typeId in one statement and returns
            // how many moved. @GtId comes first in both the SQL and the arguments.
            string sql = "update goodsInfo set gtId=@GtId where IsDelete=0 and gtId=@CurrentTypeId";
            return DBHelper.GetQuery(sql, new OleDbParameter("@GtId", typeId), new OleDbParameter("@CurrentTypeId", currentTypeId));
        }
        /// <summary>
        /// 修改 商品的 Sort 对应的 SortId 字段
        /// </summary>
        /// <param name="goodsId"></param>
        /// <param name="sortId"></param>
        /// <returns></returns>
        public static int UpdateGoodsInfoSort(int goodsId, int sortId)
        {
            // A positive GiSort puts the good into GetAllGoodsInfoBySort; 0 takes it out of that
            // list.
            string sql = "update goodsInfo set GiSort=@GiSort where  IsDelete=0 and  GiId=@GiId";
            return DBHelper.GetQuery(sql, new OleDbParameter("@GiSort", sortId), new OleDbParameter("@GiId", goodsId));
        }
        /// <summary>
        /// 移除排序
        /// </summary>
        /// <returns></returns>
        public static int UpdateGoodsRemoveSort()
        {
            // Sets every active good back to 0, which empties the result of GetAllGoodsInfoBySort.
            string sql = "update goodsInfo set GiSort=0 where IsDelete=0";
            return DBHelper.GetQuery(sql);
        }
        /// <summary>
        /// 根据排序的结果集获取当前的种类
        /// </summary>
        public static List<RecdGoods> GetAllGoodsInfoBySort()
        {
            // Goods with giSort 0 are left out, and the rest come back in ascending order, so
            // sorts 3, 1, 2 are read as 1, 2, 3. Only id and name are selected.
            string sql = "select giId,giName from goodsInfo where  IsDelete=0 and  giSort >0 order by giSort asc";
            return ListService.GetListService<RecdGoods>(sql);
        }
        /// <summary>
        /// 修改商品库存
        /// </summary>
        /// <returns></returns>
        public static int UpdateGoodsNumber(int giId,long giNumber)
        {
            // The subtraction happens inside the UPDATE, so stock 10 minus giNumber 3 stores 7
            // without a prior read. The statement applies the value as is, so 2 minus 3 stores -1,
            // and a negative giNumber adds stock.
            string sql = "update goodsInfo set giNumber=giNumber-@GiNumber where  IsDelete=0 and  GiId=@GiId";
            return DBHelper.GetQuery(sql, new OleDbParameter("@GiNumber", giNumber), new OleDbParameter("@GiId", giId));
        }

        /// <summary>
        /// 根据商品ID获取商品数量
        /// </summary>
        /// <param name="giId"></param>
        /// <returns></returns>
        public static RecdGoods GetGoodsNumByID(int giId)
        {
            string sql = "select giNumber from goodsInfo where isDelete=0 and giId=@GiId";
            // Only giNumber is selected for the returned object.
            return ClassService.GetClass<RecdGoods>(sql, new OleDbParameter("@GiId", giId));
        }
        /// <summary>
        /// 获取所有商品
        /// </summary>
        /// <returns></returns>
        public static List<RecdGoods> GetStockGoodsInfo()
        {
            // The aliases rename the columns to gl-prefixed names, and only goods with giNumber
            // above 0 are included.
            string sql = @"SELECT goodsInfo.giID as glId,goodsType.gtSort as glTypeSort,
                            goodsType.gtName as glType,goodsInfo.giName as glName, 
                            goodsInfo.giPrice as glPrice, goodsInfo.giUnit as glUnit,
                            goodsInfo.giPic as glPic,goodsInfo.giSort as glSort 
                            FROM goodsInfo INNER JOIN goodsType ON goodsInfo.gtID=goodsType.gtID 
                            where  goodsInfo.IsDelete=0 and  goodsInfo.giNumber>0";
            return ListService.GetListService<RecdGoods>(sql);
        }

    }
}
