/*
 * Logs price changes of goods items, each with the new price, the admin who made it and the time.
 * Lists them per item together with the admin's name.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System.Data;
    using System.Data.OleDb;

    public class PriceRecordService
    {
        /// <summary>
        /// The inner join drops records whose aID has no admin row.
        /// </summary>
        public static DataTable GetAllPriceRecord(int giID)
        {
            string sql = "SELECT pr.giID, pr.prPrice, a.aName, pr.prTime FROM (priceRecord pr INNER JOIN admin a ON a.aID = pr.aID) WHERE (pr.giID = @GiID) order by pr.giId desc";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@GiID", giID) };
            return DBHelper.GetDataTable(sql, sp);
        }

        /// <summary>
        /// The parameter order mirrors the column list, because OLE DB binds by position.
        /// </summary>
        public static int AddPriceRecord(PriceRecord priceRecord)
        {
            string sql = "insert into priceRecord (giID,prPrice,aID,prTime) values (@GiId,@PrPrice,@AId,@PrTime)";
            OleDbParameter[] sp = new OleDbParameter[4];
            sp[0] = new OleDbParameter("@GiId", priceRecord.GiId);
            sp[1] = new OleDbParameter("@PrPrice", priceRecord.PrPrice);
            sp[2] = new OleDbParameter("@AId", priceRecord.AId);
            sp[3] = new OleDbParameter("@PrTime", priceRecord.PrTime);
            return DBHelper.GetQuery(sql, sp);
        }
    }
}
