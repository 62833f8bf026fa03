/*
 * Records sales and reports on them from the sellRecord table. Detail reports join goodsInfo and
 * admin to show the good's name, its unit and the seller's name, limited to a time range and
 * optionally to one good or one goods type. The overload that takes a type string builds summary
 * queries instead: sales totals grouped by week, month, quarter or year, or the ten best and worst
 * selling goods by total. Start and end times are text, turned into date parameters by a private
 * DateParameter helper.
 */
using System;
using System.Data.OleDb;
using System.Data;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class SellRecordService
    {


        public static int AddSellRecord(SellRecord sellRecord)
        {
            // The array follows the column order of the insert, because OleDb binds parameters by
            // position.
            string sql = "insert into sellRecord (giID,srPrice,srNumber,srTotal,aID,srCustomer,srTime) values (@GiID,@SrPrice,SrNumber,SrTotal,AId,SrCustomer,SrTime)";
            OleDbParameter[] parameters = new OleDbParameter[]{
            new OleDbParameter("@GiID",sellRecord.GiId),
            new OleDbParameter("@SrPrice",sellRecord.SrPrice),
            new OleDbParameter("@SrNumber",sellRecord.SrNumber),
            new OleDbParameter("@SrTotal",sellRecord.SrTotal),
            new OleDbParameter("@AId",sellRecord.AId),
            new OleDbParameter("@SrCustomer",sellRecord.SrCustomer),
            new OleDbParameter("@SrTime",sellRecord.SrTime)
            };
            return DBHelper.GetQuery(sql, parameters);
        }


        /// <summary>
        /// 依据商品种类得到销售记录
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <param name="gtID"></param>
        /// <returns></returns>
        public static DataTable GetSellRecordByType(string startTime, string endTime, int gtID)
        {
            // The type is checked on the joined goodsInfo row through goodsInfo.gtID. The
            // parameter order is type, then start, then end.
            string sql = " SELECT goodsInfo.giName, sellRecord.srNumber,goodsInfo.giUnit, sellRecord.srPrice,sellRecord.srTotal, admin.aName, sellRecord.srCustomer, sellRecord.srTime FROM admin INNER JOIN (sellRecord INNER JOIN goodsInfo ON sellRecord.giID=goodsInfo.giID) ON sellRecord.aID=admin.aID where  goodsInfo.gtID=@GtId and sellRecord.srTime between @StartTime and @EndTime;";
            return DBHelper.GetDataTable(sql, new OleDbParameter("@GtId", gtID), DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }


        /// <summary>
        /// 依据商品编号得到销售记录
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <param name="gID"></param>
        /// <returns></returns>
        public static DataTable GetSellRecord(string startTime, string endTime, int gID)
        {
            // Returns the same columns as GetSellRecordByType, narrowed to one good id instead of
            // a type.
            string sql = " SELECT goodsInfo.giName, sellRecord.srNumber,goodsInfo.giUnit, sellRecord.srPrice,sellRecord.srTotal, admin.aName, sellRecord.srCustomer, sellRecord.srTime FROM admin INNER JOIN (sellRecord INNER JOIN goodsInfo ON sellRecord.giID=goodsInfo.giID) ON sellRecord.aID=admin.aID where  goodsInfo.giID=@GiId and sellRecord.srTime between @StartTime and @EndTime;";
            return DBHelper.GetDataTable(sql, new OleDbParameter("@GiId", gID), DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }


        /// <summary>
        /// 得到全部销售记录
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <returns></returns>
        public static DataTable GetSellRecord(string startTime, string endTime)
        {
            // Lists all goods sold within the range, with BETWEEN including both ends.
            string sql = " SELECT goodsInfo.giName, sellRecord.srNumber,goodsInfo.giUnit, sellRecord.srPrice,sellRecord.srTotal, admin.aName, sellRecord.srCustomer, sellRecord.srTime FROM admin INNER JOIN (sellRecord INNER JOIN goodsInfo ON sellRecord.giID=goodsInfo.giID) ON sellRecord.aID=admin.aID where sellRecord.srTime between @StartTime and @EndTime;";
            return DBHelper.GetDataTable(sql, DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime));
        }

        /// <summary>
        /// 得到销售趋势记录
        /// </summary>
        /// <param name="startTime"></param>
        /// <param name="endTime"></param>
        /// <param name="type"></param>
        /// <returns></returns>
        public static DataTable GetSellRecord(string startTime, string endTime, string type)
        {
            // A type other than the six cases below leaves sql null and the parameter array empty
            // when they reach DBHelper.
            string sql = null;
            OleDbParameter[] parameters = new OleDbParameter[0];
           switch (type)
            {
                case "week":
                   // Subtracting one day before taking the week number moves each day back a day,
                   // so weeks group one day later than the default week start. Grouping also by
                   // the year keeps the same week of different years apart.
                   sql = @"select datepart('ww', srTime-1) AS [按周统计],sum(srTotal) AS [销售总金额] from sellRecord  where srTime between @StartTime  and @EndTime group by datepart('ww', srTime-1), Year(srTime-1);";
                   parameters = new OleDbParameter[] { DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime) };
                   
                    break;
                case "month":
                    // Format$ with 'mm' gives the two-digit month as the label. The extra group
                    // key Year*12+month-1 gives each year and month its own number: month 3 of
                    // year Y maps to Y*12+2. So the same month of different years is summed
                    // separately, even though both rows carry the same label.
                    sql = @"SELECT DISTINCTROW Format$([sellRecord].[srTime],'mm') AS [按月统计], Sum(sellRecord.srTotal) AS [销售总金额] FROM sellRecord WHERE srTime Between @StartTime And @EndTime  GROUP BY Format$([sellRecord].[srTime],'mm'), Year([sellRecord].[srTime])*12+DatePart('m',[sellRecord].[srTime])-1;";
                    parameters = new OleDbParameter[] { DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime) };
                    break;
                case "quarter":
                 // '\Qq' prints a literal Q followed by the quarter digit, such as Q3. Grouping
                 // also on Year*4+quarter-1 keeps the same quarter of different years apart.
                 sql = @"SELECT DISTINCTROW Format$(sellRecord.srTime,'\Qq') AS [按季统计], Sum(sellRecord.srTotal) AS [销售总金额] FROM sellRecord where srTime between @StartTime and @EndTime GROUP BY Format$(sellRecord.srTime,'\Qq'), Year(sellRecord.srTime)*4+DatePart('q',sellRecord.srTime)-1;";
                 parameters = new OleDbParameter[] { DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime) };
                    break;
                case "year":
                 // No time range applies here, and parameters stays empty. The query returns one
                 // row per year and at most 12 rows.
                 sql = @"SELECT DISTINCTROW top 12 Format$([sellRecord].[srTime],'yyyy') AS [按年统计], Sum(sellRecord.srTotal) AS [销售总金额] FROM sellRecord GROUP BY Format$([sellRecord].[srTime],'yyyy'), Year([sellRecord].[srTime]);";
                    break;
                case "best":
                    // Returns the ten goods with the highest summed sales in the range, highest
                    // first, with ties ordered by name descending. Goods are grouped by name, so
                    // two goods with the same name are summed together.
                    sql = @"SELECT TOP 10 goodsInfo.giName as [商品名称], SUM(sellRecord.srTotal) AS [销售总金额] FROM (sellRecord INNER JOIN goodsInfo ON sellRecord.giID = goodsInfo.giID) WHERE (sellRecord.srTime BETWEEN @StartTime AND @EndTime) GROUP BY goodsInfo.giName ORDER BY SUM(sellRecord.srTotal) desc,goodsInfo.giName desc";
                    parameters = new OleDbParameter[] { DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime) };
                    break;
                case "worst":
                    // Works like best, but sorts ascending so the lowest totals come first. Only
                    // goods with at least one sale in the range can appear, because the inner join
                    // starts from sellRecord.
                    sql = @"SELECT TOP 10 goodsInfo.giName as [商品名称], SUM(sellRecord.srTotal) AS [销售总金额] FROM (sellRecord INNER JOIN goodsInfo ON sellRecord.giID = goodsInfo.giID) WHERE (sellRecord.srTime BETWEEN @StartTime AND @EndTime) GROUP BY goodsInfo.giName ORDER BY SUM(sellRecord.srTotal),goodsInfo.giName ";
                    parameters = new OleDbParameter[] { DateParameter("@StartTime", startTime), DateParameter("@EndTime", endTime) };
                    break;
            }
           return DBHelper.GetDataTable(sql, parameters);
        }

        /// <summary>
        /// 得到销售记录条数
        /// </summary>
        /// <returns></returns>
        public static int GetSellRecordCount()
        {
            // Count(srTime) skips rows whose srTime is null.
            string sql = "SELECT Count(srTime) FROM  sellRecord";
            return Convert.ToInt32(DBHelper.GetScalar(sql));
        }

        /// <summary>
        /// 得到最后一条记录的时间
        /// </summary>
        /// <returns></returns>
        public static string GetLastSellRecordTime()
        {
            // Returns the latest sale time as text, taken from the first row after sorting by
            // srTime descending.
            string sql = "SELECT Top 1 srTime FROM  sellRecord Order By srTime desc";
            return Convert.ToString(DBHelper.GetScalar(sql));
        }

        /// <summary>
        /// Uses the same logic as the helper in PurchaseRecordService. It trims whitespace and any
        /// # or ' at either end, then parses with DateTime.Parse, which throws a FormatException on
        /// text it cannot read.
        /// </summary>
        private static OleDbParameter DateParameter(string name, string value)
        {
            OleDbParameter parameter = new OleDbParameter(name, OleDbType.Date);
            parameter.Value = DateTime.Parse(value.Trim().Trim('#', '\''));
            return parameter;
        }
    }
}
