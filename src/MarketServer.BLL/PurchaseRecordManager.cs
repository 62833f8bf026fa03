/*
 * Purchase (进货) records and purchase totals are read and written through
 * DAL.PurchaseRecordService. The only logic here is in the query methods that take a supplier ID:
 * a negative ID calls the overload without a supplier filter, and 0 or above filters by that
 * supplier. Counts, totals and prices come back as numbers, and times come in and out as strings.
 */
using System;
using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 进货记录业务逻辑类
    /// </summary>
    public class PurchaseRecordManager
    {
        /// <summary>
        /// 获取进货记录
        /// </summary>
        /// <param name="startTime">起始时间</param>
        /// <param name="endTime">终止时间</param>
        /// <param name="siID">供货商ID</param>
        /// <returns>进货记录</returns>
        public static DataTable GetPurchaseRecord(String startTime, String endTime, int siID)
        {
            // A negative siID means "all suppliers". For example, -1 calls the two-argument DAL
            // query, while 0 or any positive value is passed as a filter.
            if (siID < 0)
            {
                // Same query as the two-argument GetPurchaseRecord overload below.
                return DAL.PurchaseRecordService.GetPurchaseRecord(startTime, endTime);
            }
            else
            {
                return DAL.PurchaseRecordService.GetPurchaseRecord(startTime, endTime, siID);
            }
        }

        /// <summary>
        /// 获取进货记录
        /// </summary>
        /// <param name="startTime">起始时间</param>
        /// <param name="endTime">终止时间</param>
        /// <returns>进货记录</returns>
        public static DataTable GetPurchaseRecord(String startTime, String endTime)
        {
            // No supplier filter; the time strings are passed unchanged, so their format must
            // match what the DAL expects.
            return DAL.PurchaseRecordService.GetPurchaseRecord(startTime, endTime);
        }

        /// <summary>
        /// 添加进货记录 
        /// </summary>
        /// <param name="purchaseRecord">进货记录</param>
        /// <returns>0:失败;1:成功</returns>
        public static int AddPurchaseRecord(PurchaseRecord purchaseRecord)
        {
            // Writes one purchase line; the summary of a whole purchase is written separately
            // through AddPurechaseTotal.
            return DAL.PurchaseRecordService.AddPurchaseRecord(purchaseRecord);
        }

        /// <summary>
        /// 获取进货数量
        /// </summary>
        /// <returns>进货数量</returns>
        public static int GetPurchaseRecordCount()
        {
            return DAL.PurchaseRecordService.GetPurchaseRecordCount();
        }

        public static String GetLastPurchaseRecordTime()
        {
            return DAL.PurchaseRecordService.GetLastPurchaseRecordTime();
        }

        /// <summary>
        /// All money amounts and the time arrive as strings and are forwarded without parsing or
        /// checks. ptAID and ptSiId are the admin and supplier IDs that go with the total.
        /// </summary>
        public static int AddPurechaseTotal(String ptOtherCost, String ptOriginalCosts, String ptRealCosts, int ptAID, int ptSiId, String nowTime)
        {
            return DAL.PurchaseRecordService.AddPurechaseTotal(ptOtherCost, ptOriginalCosts, ptRealCosts, ptAID, ptSiId, nowTime);
        }

        public static DataTable GetAllProablePurechase(String startTime, String endTime, int ptSiId)
        {
            // Same rule as GetPurchaseRecord: a negative ptSiId means all suppliers, and 0 or
            // above is a filter.
            if (ptSiId < 0)
            {
                return DAL.PurchaseRecordService.GetAllProablePurechase(startTime, endTime);
            }
            else
            {
                return DAL.PurchaseRecordService.GetAllProablePurechase(startTime, endTime, ptSiId);
            }
        }

        public static DataTable GetAllProablePurechase(String startTime, String endTime)
        {
            return DAL.PurchaseRecordService.GetAllProablePurechase(startTime, endTime);
        }

        /// <summary>
        /// Returns a double for the given time range; whether it is a sum or a count is up to the
        /// DAL.
        /// </summary>
        public static double GetPurechaseTotalCount(String startTime, String endTime)
        {
            return DAL.PurchaseRecordService.GetPurechaseTotalCount(startTime, endTime);
        }

        /// <summary>
        /// A purchase price for one goods ID, as a double, for example to compare with the selling
        /// price.
        /// </summary>
        public static double GetPurechasePrice(int giId)
        {
            return DAL.PurchaseRecordService.GetPurechasePrice(giId);
        }
    }
}
