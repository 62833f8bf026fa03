/*
 * Stores and reports supplier purchases in two tables. purchaseRecord holds one row per bought
 * item with its quantity, prices, total, admin and time. purchaseTotal holds a cost summary per
 * purchase with original, other and real costs. Report queries join admin, goodsInfo and
 * supplierInfo to show names instead of ids, filter by a time range and optionally one supplier,
 * and return DataTables. Time bounds arrive as strings and pass through DateParameter into typed
 * date parameters, and GetPurechasePrice turns the item rows into an average unit cost for one
 * good.
 */
using System;
using System.Data;
using System.Data.OleDb;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class PurchaseRecordService
    {


        public static int AddPurchaseRecord(PurchaseRecord purchaseRecord)
        {
            // Placeholder order and array order match, because OleDb fills parameters by position.
            string sql = "insert into purchaseRecord (giID,siID,prNumber,prBuyPrice,prSalePrice,prOtherPrice,prTotal,aID,prTime) values (@GiId,@SiId,@PrNumber,@PrBuyPrice,@PrSalePrice,@PrOtherPrice,@PrTotal,@AId,@PrTime)";
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@GiId",purchaseRecord.GiId),
            new OleDbParameter("@SiId",purchaseRecord.SiId),
            new OleDbParameter("@PrNumber",purchaseRecord.PrNumber),
            new OleDbParameter("@PrBuyPrice",purchaseRecord.PrBuyPrice),
            new OleDbParameter("@PrSalePrice",purchaseRecord.PrSalePrice),
            new OleDbParameter("@PrOtherPrice",purchaseRecord.PrOtherPrice),
            new OleDbParameter("@PrTotal",purchaseRecord.PrTotal),
            new OleDbParameter("@AId",purchaseRecord.AId),
            new OleDbParameter("@PrTime",purchaseRecord.PrTime),
            };
            return DBHelper.GetQuery(sql, parameters);
        }




        /// <summary>
        /// 得到采购记录
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <param name="siID"></param>
        /// <returns></returns>
        public static DataTable GetPurchaseRecord(string startTime, string endTime, int siID)
        {
            // BETWEEN includes both ends. The inner joins drop any record whose admin, good or
            // supplier row is missing. Goods flagged as deleted still appear, because the join
            // does not check IsDelete.
            string sql = "SELECT supplierInfo.siName, goodsInfo.giName, purchaseRecord.prNumber, goodsInfo.giUnit, purchaseRecord.prBuyPrice, purchaseRecord.prSalePrice,purchaseRecord.prOtherPrice, purchaseRecord.prTotal, admin.aName, purchaseRecord.prTime FROM (admin INNER JOIN (goodsInfo INNER JOIN (supplierInfo INNER JOIN purchaseRecord ON purchaseRecord.siID = supplierInfo.siID) ON  purchaseRecord.giID = goodsInfo.giID) ON purchaseRecord.aID = admin.aID) where  supplierInfo.siID=@SiId and purchaseRecord.prTime between @StartTime and @EndTime;";
            // Parameters follow the placeholder order: supplier first, then start and end.
            return DBHelper.GetDataTable(sql, new OleDbParameter("@SiId", siID), DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }


        /// <summary>
        /// 得到采购记录，全部
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <returns></returns>
        public static DataTable GetPurchaseRecord(string startTime, string endTime)
        {
            // This is the same report without the supplier filter, so every supplier within the
            // range is listed.
            string sql = "SELECT supplierInfo.siName, goodsInfo.giName, purchaseRecord.prNumber, goodsInfo.giUnit, purchaseRecord.prBuyPrice, purchaseRecord.prSalePrice,purchaseRecord.prOtherPrice, purchaseRecord.prTotal, admin.aName, purchaseRecord.prTime FROM (admin INNER JOIN      (goodsInfo INNER JOIN (supplierInfo INNER JOIN purchaseRecord ON purchaseRecord.siID = supplierInfo.siID) ON  purchaseRecord.giID = goodsInfo.giID) ON purchaseRecord.aID = admin.aID) where purchaseRecord.prTime between @StartTime and @EndTime;";
            return DBHelper.GetDataTable(sql, DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }

        /// <summary>
        /// 得到采购记录条数
        /// </summary>
        /// <returns></returns>
        public static int GetPurchaseRecordCount()
        {
            // Count(prTime) skips rows whose prTime is null, so it counts timed records rather
            // than all rows.
            string sql = "SELECT Count(prTime) FROM  purchaseRecord";
            return Convert.ToInt32(DBHelper.GetScalar(sql));
        }

        /// <summary>
        /// 得到最后一条记录的时间
        /// </summary>
        /// <returns></returns>
        public static string GetLastPurchaseRecordTime()
        {
            // Sorting by prTime descending and taking the first row yields the latest time,
            // converted to text.
            string sql = "SELECT Top 1 prTime FROM  purchaseRecord Order By prTime desc";
            return Convert.ToString(DBHelper.GetScalar(sql));
        }


        /// <summary>
        /// 添加支出信息
        /// </summary>
        /// <returns></returns>
        public static int AddPurechaseTotal(string ptOtherCost, string ptOriginalCosts, string ptRealCosts, int ptAID, int ptSiId, string nowTime)
        {
            // The costs and the time arrive as strings and are bound as string parameters, unlike
            // the typed dates the reports use. @ptTime precedes @ptSiId in both the SQL and the
            // array.
            string sql = @"insert into purchaseTotal(ptOtherCosts, ptOriginalCosts,ptRealCosts,ptAID,ptTime,ptSiId)values(@ptOtherCosts, @ptOriginalCosts,@ptRealCosts,@ptAID,@ptTime,@ptSiId)";
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@ptOtherCosts",ptOtherCost),
            new OleDbParameter("@ptOriginalCosts",ptOriginalCosts),
            new OleDbParameter("@ptRealCosts",ptRealCosts),
            new OleDbParameter("@ptAID",ptAID),
            new OleDbParameter("@ptTime",nowTime),
            new OleDbParameter("@ptSiId",ptSiId)
            };
            return DBHelper.GetQuery(sql, parameters);
        }



        /// <summary>
        /// 得到所有已支出记录
        /// </summary>
        ///  <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <param name="ptSiId"></param>
        /// <returns></returns>
        public static DataTable GetAllProablePurechase(string startTime, string endTime, int ptSiId)
        {
            // The supplier id fills @PtSiId first, matching its place before the time range.
            string sql = "SELECT supplierInfo.siName, purchaseTotal.ptOtherCosts, purchaseTotal.ptOriginalCosts,purchaseTotal.ptRealCosts, admin.aName, purchaseTotal.ptTime FROM ((purchaseTotal INNER JOIN admin ON admin.aID = purchaseTotal.ptAID) INNER JOIN supplierInfo ON supplierInfo.siID = purchaseTotal.ptSIID) where PurchaseTotal.ptSiId=@PtSiId and PurchaseTotal.ptTime between @StartTime and @EndTime";
            return DBHelper.GetDataTable(sql, new OleDbParameter("@PtSiId", ptSiId), DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }

        /// <summary>
        /// 得到全部已支出记录
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <returns></returns>
        public static DataTable GetAllProablePurechase(string startTime, string endTime)
        {
            // Lists every supplier's spending within the range.
            string sql = "SELECT supplierInfo.siName, purchaseTotal.ptOtherCosts, purchaseTotal.ptOriginalCosts,purchaseTotal.ptRealCosts, admin.aName, purchaseTotal.ptTime FROM ((purchaseTotal INNER JOIN admin ON admin.aID = purchaseTotal.ptAID) INNER JOIN supplierInfo ON supplierInfo.siID = purchaseTotal.ptSIID) where PurchaseTotal.ptTime between @StartTime and @EndTime";
            return DBHelper.GetDataTable(sql, DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }


        /// <summary>
        /// 得到总支出额
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <returns></returns>
        public static double GetPurechaseTotalCount(string startTime, string endTime)
        {
            // Adds up ptRealCosts over the range across all suppliers.
            string sql = "select sum(ptRealCosts) from purchaseTotal where ptTime between @StartTime and @EndTime";
            return Convert.ToDouble(DBHelper.GetScalar(sql, DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime)));
        }

        /// <summary>
        /// 得到采购总价依据商品编号
        /// </summary>
        /// <param name="giId"></param>
        /// <returns></returns>
        public static double GetPurechasePrice(int giId)
        {
            // Both sums come from one row: the total quantity bought and the total spent on this
            // good across all its purchase records.
            string sql = "select sum(prNumber),sum(prTotal) from purchaseRecord where giId=@giId";
            long purNumber = 0;
            double purPrice = 0;
            using (OleDbDataReader reader = DBHelper.GetReader(sql, new OleDbParameter("@giId", giId)))
            {
                if (reader.Read())
                {
                    // Over no matching rows each Sum is null. DBNull is swapped for null, which
                    // Convert turns into 0.
                    purNumber = Convert.ToInt64(reader[0] is DBNull ? null : reader[0]);
                    purPrice = Convert.ToDouble(reader[1] is DBNull ? null : reader[1]);
                }
                reader.Close();
            }
            // A zero quantity, as when nothing was bought, gives 0 instead of NaN or infinity.
            if (purNumber == 0)
            {
                return 0;
            }
            // Gives the average cost per unit: for example, 10 units bought for 50 in total give
            // 5.
            return purPrice / purNumber;
        }

        /// <summary>
        /// Strips surrounding whitespace, then any # or ' characters at either end, and parses the
        /// rest with DateTime.Parse under the current culture. Text that is not a date throws a
        /// FormatException before the query runs. The parameter is typed as a date rather than as
        /// text.
        /// </summary>
        private static OleDbParameter DateParameter(string name, string value)
        {
            OleDbParameter parameter = new OleDbParameter(name, OleDbType.Date);
            parameter.Value = DateTime.Parse(value.Trim().Trim('#', '\''));
            return parameter;
        }

    }
}
