/*
 * Shift-handover (交班) records for waiters are read and written through DAL.DeliverRecordService.
 * Callers can add a record, read one waiter's records plain or sorted by time, delete them by
 * waiter ID, and read a total count and the time of the last record. No logic is added here, and
 * every result is passed back unchanged.
 */
using System;
using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 交班记录管理的业务逻辑类
    /// </summary>
    public class DeliverRecordManager
    {
        /// <summary>
        /// 增加交班记录
        /// </summary>
        /// <param name="deliverRecord">交班记录实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddDeliverRecord(DeliverRecord deliverRecord)
        {
            return DAL.DeliverRecordService.AddDeliverRecord(deliverRecord);
        }

        /// <summary>
        /// 获取所有的服务员上下班记录
        /// </summary>
        /// <returns>交班记录DataTable对象</returns>
        public static DataTable GetAllDeliverRecord(int wID)
        {
            // wID picks the waiter whose records are returned; any filtering or sorting beyond
            // that is done in the DAL.
            return DAL.DeliverRecordService.GetAllDeliverRecord(wID);
        }

        /// <summary>
        /// 获取所有的服务员上下班记录(根据时间排序)
        /// </summary>
        /// <returns></returns>
        public static DataTable GetDeliverRecordOrderBy(int wID)
        {
            // Same waiter filter as GetAllDeliverRecord; the only difference is that the DAL sorts
            // these rows by time.
            return DAL.DeliverRecordService.GetDeliverRecordOrderBy(wID);
        }

        /// <summary>
        /// 删除服务员记录
        /// </summary>
        /// <param name="wID">服务员ID</param>
        /// <returns>0:失败；1：成功</returns>
        public static int DeleteRecord(int wID)
        {
            // The key is a waiter ID, not a record ID, so the call targets that waiter's records.
            return DAL.DeliverRecordService.DeleteRecord(wID);
        }

        /// <summary>
        /// Takes no filter; the count covers whatever set the DAL counts.
        /// </summary>
        public static int GetDeliverRecordCount()
        {
            return DAL.DeliverRecordService.GetDeliverRecordCount();
        }

        /// <summary>
        /// The time comes back as a String, not a DateTime, so any parsing or comparison is left to
        /// the caller.
        /// </summary>
        public static String GetLastDeliverRecordTime()
        {
            return DAL.DeliverRecordService.GetLastDeliverRecordTime();
        }
    }
}
