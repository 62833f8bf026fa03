/*
 * Stores and reports delivery records, each tying together a goods item, a price, a quantity and
 * total, an admin, a waiter and a time. Reports join deliverRecord with waiter, goodsInfo and
 * admin, either row by row or summed per goods item. All rows for one waiter can be removed at
 * once.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System;
    using System.Data;
    using System.Data.OleDb;

    public class DeliverRecordService
    {
        /// <summary>
        /// Parameters are positional, so their order mirrors the column list. drTotal is stored as
        /// given and is not computed here.
        /// </summary>
        public static int AddDeliverRecord(DeliverRecord deliverRecord)
        {
            string sql = "insert into deliverRecord (giID,drPrice,drNumber,drTotal,aID,wID,drTime) values (@GiId,@DrPrice,@DrNumber,@DrTotal,@AId,@WId,@DrTime)";
            OleDbParameter[] sp = new OleDbParameter[7];
            sp[0] = new OleDbParameter("@GiId", deliverRecord.GiId);
            sp[1] = new OleDbParameter("@DrPrice", deliverRecord.DrPrice);
            sp[2] = new OleDbParameter("@DrNumber", deliverRecord.DrNumber);
            sp[3] = new OleDbParameter("@DrTotal", deliverRecord.DrTotal);
            sp[4] = new OleDbParameter("@AId", deliverRecord.AId);
            sp[5] = new OleDbParameter("@WId", deliverRecord.WId);
            sp[6] = new OleDbParameter("@DrTime", deliverRecord.DrTime);
            return DBHelper.GetQuery(sql, sp);
        }

        /// <summary>
        /// Jet needs each extra join nested in parentheses. Because all of them are inner joins, a
        /// record whose goods, admin or waiter row is missing drops out of the list.
        /// </summary>
        public static DataTable GetAllDeliverRecord(int wID)
        {
            string sql = "select goodsInfo.giName,deliverRecord.drPrice,deliverRecord.drNumber,deliverRecord.drTotal,goodsInfo.giUnit,admin.aName,waiter.wName,deliverRecord.drTime FROM  (admin INNER JOIN (goodsInfo INNER JOIN (waiter INNER JOIN deliverRecord ON deliverRecord.wID = waiter.wID) ON  deliverRecord.giID = goodsInfo.giID) ON deliverRecord.aID = admin.aID) where waiter.wID=@WID;";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@WID", wID) };
            return DBHelper.GetDataTable(sql, sp);
        }

        /// <summary>
        /// Because of max(drPrice), a goods item delivered at different prices shows the highest
        /// one. For example, rows for giID 5 with 2 units at 5.0 and 3 units at 6.0 give price 6.0
        /// and number 5. wName is grouped only so it can be selected; with a single waiter it
        /// doesn't split any group.
        /// </summary>
        public static DataTable GetDeliverRecordOrderBy(int wID)
        {
            // Gives totals per goods item for one waiter, with the item's unit price.
            string sql = "SELECT deliverRecord.giID,max(deliverRecord.drPrice),sum(deliverRecord.drNumber),sum(deliverRecord.drTotal),waiter.wName FROM (waiter INNER JOIN deliverRecord ON waiter.wID = deliverRecord.wID) where waiter.wID=@WID GROUP BY deliverRecord.giID,waiter.wName";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@WID", wID) };
            return DBHelper.GetDataTable(sql, sp);
        }

        public static int DeleteRecord(int wID)
        {
            string sql = $"delete from deliverRecord where wID={wID}";
            return DBHelper.GetQuery(sql);
        }

        /// <summary>
        /// Count(drTime) counts only the records with a non-null time.
        /// </summary>
        public static int GetDeliverRecordCount()
        {
            string sql = "SELECT Count(drTime) FROM  deliverRecord";
            return Convert.ToInt32(DBHelper.GetScalar(sql, new OleDbParameter[0]));
        }

        public static string GetLastDeliverRecordTime()
        {
            string sql = "SELECT Top 1 drTime FROM  deliverRecord Order By drTime desc";
            return Convert.ToString(DBHelper.GetScalar(sql, new OleDbParameter[0]));
        }
    }
}
