/*
 * Sales records are read and written through DAL.SellRecordService with no added logic. Several
 * GetSellRecord overloads select by time range alone, by time range plus goods ID, or by time
 * range plus a type string, and GetSellRecordByType filters by goods type ID. There are also calls
 * for adding a record, reading a total count and reading the time of the last sale.
 */
using System;
using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 销售记录业务逻辑类
    /// </summary>
    public class SellRecordManager
    {
        /// <summary>
        /// 添加销售记录
        /// </summary>
        /// <param name="sellRecord">销售记录</param>
        /// <returns>0:失败;1:成功</returns>
        public static int AddSellRecord(SellRecord sellRecord)
        {
            // Adds one sale per call; any stock update is not done here and would be a separate
            // GoodsInfoManager.UpdateGoodsNumber call.
            return DAL.SellRecordService.AddSellRecord(sellRecord);
        }

        /// <summary>
        /// 获取销售记录
        /// </summary>
        /// <param name="startTime">起始时间</param>
        /// <param name="endTime">终止时间</param>
        /// <param name="gtID">商品类别ID</param>
        /// <returns>销售信息</returns>
        public static DataTable GetSellRecordByType(String startTime, String endTime, int gtID)
        {
            // Filters by goods type ID. It has its own name because an int overload of
            // GetSellRecord already means a goods ID.
            return DAL.SellRecordService.GetSellRecordByType(startTime, endTime, gtID);
        }

        /// <summary>
        /// 获取销售记录
        /// </summary>
        /// <param name="startTime">起始时间</param>
        /// <param name="endTime">终止时间</param>
        /// <param name="gID">商品ID</param>
        /// <returns>销售信息</returns>
        public static DataTable GetSellRecord(String startTime, String endTime, int gID)
        {
            // The int here is a goods ID; the same signature with a string third argument goes to
            // the String type overload instead.
            return DAL.SellRecordService.GetSellRecord(startTime, endTime, gID);
        }

        /// <summary>
        /// 获取销售记录
        /// </summary>
        /// <param name="startTime">起始时间</param>
        /// <param name="endTime">终止时间</param>
        /// <returns>销售信息</returns>
        public static DataTable GetSellRecord(String startTime, String endTime)
        {
            // Time range only, with no goods or type filter.
            return DAL.SellRecordService.GetSellRecord(startTime, endTime);
        }

        /// <summary>
        /// The type is a string that is passed unchanged; the values it accepts are set by the DAL.
        /// </summary>
        public static DataTable GetSellRecord(String startTime, String endTime, String type)
        {
            return DAL.SellRecordService.GetSellRecord(startTime, endTime, type);
        }

        /// <summary>
        /// 获取销售数量
        /// </summary>
        /// <returns>销售数量</returns>
        public static int GetSellRecordCount()
        {
            // Takes no filter; the count covers whatever set the DAL counts.
            return DAL.SellRecordService.GetSellRecordCount();
        }

        public static String GetLastSellRecordTime()
        {
            // The time is returned as a String for the caller to parse if needed.
            return DAL.SellRecordService.GetLastSellRecordTime();
        }
    }
}
