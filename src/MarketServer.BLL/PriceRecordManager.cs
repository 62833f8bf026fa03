using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 定价记录管理的业务逻辑类
    /// </summary>
    public class PriceRecordManager
    {
        /// <summary>
        /// 根据条件获取当前商品所有的定价记录
        /// </summary>
        /// <param name="giID">商品的ID</param>
        /// <returns>定价记录表</returns>
        public static DataTable GetAllPriceRecord(int giID)
        {
            // Returns every price record for a single goods ID.
            return DAL.PriceRecordService.GetAllPriceRecord(giID);
        }

        /// <summary>
        /// 添加定价记录
        /// </summary>
        /// <param name="priceRecord">定价记录对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddPriceRecord(PriceRecord priceRecord)
        {
            // Adds one price record; by the summary, 0 means failure and 1 means success.
            return DAL.PriceRecordService.AddPriceRecord(priceRecord);
        }

    }
}
