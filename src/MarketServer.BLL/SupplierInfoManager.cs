/*
 * Supplier (供货商) records are handled through DAL.SupplierInfoService. Most methods only forward
 * their arguments. AddOrUpdateSupplierInfo first looks up the supplier name to reject duplicates,
 * then inserts when SiId is 0 or updates otherwise, and returns a message. The class is static and
 * keeps no state.
 */
using System.Data;
using MarketServer.Model;

namespace MarketServer.BLL
{
    /// <summary>
    /// 供应商管理的业务逻辑类
    /// </summary>
    public static class SupplierInfoManager
    {
        /// <summary>
        /// 增加供货商信息
        /// </summary>
        /// <param name="supplierInfo">供货商信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddSupplierInfo(SupplierInfo supplierInfo)
        {
            return DAL.SupplierInfoService.AddSupplierInfo(supplierInfo);
        }

        /// <summary>
        /// 修改供货商信息
        /// </summary>
        /// <param name="supplierInfo">供货商信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns> 
        public static int UpdateSupplierInfo(SupplierInfo supplierInfo)
        {
            return DAL.SupplierInfoService.UpdateSupplierInfo(supplierInfo);
        }

        /// <summary>
        /// 删除供货商信息
        /// </summary>
        /// <param name="Ids">供货商的Id字符串集合</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteSupplierInfo(string Ids)
        {
            return DAL.SupplierInfoService.DeleteSupplierInfo(Ids);
        }

        /// <summary>
        /// 获取所有的供货商
        /// </summary>
        /// <returns>供货商信息的DataTable</returns>
        public static DataTable GetAllSupplierInfos()
        {
            return DAL.SupplierInfoService.GetAllSupplierInfos();
        }

        /// <summary>
        /// 获取所有的供货商
        /// </summary>
        /// <returns>供货商信息的DataTable</returns>
        public static DataTable GetSupplierInfoList()
        {
            return DAL.SupplierInfoService.GetSupplierInfoList();
        }

        /// <summary>
        /// 增加和修改供货商信息
        /// </summary>
        /// <param name="supplierInfo">供货商信息实体类对象</param>
        /// <returns>操作结果的字符串</returns>
        public static string AddOrUpdateSupplierInfo(SupplierInfo supplierInfo)
        {
            // Each of the three branches below assigns message, so this null is never returned.
            string message = null;

            // Checks the name before writing, using the same lookup that GetSupplierSiIdBySiName
            // exposes to callers.
            int serialId = GetSupplierSiIdBySiName(supplierInfo.SiName);
            // The name counts as a duplicate only when it belongs to a different supplier. For
            // example, if "A" has ID 5, editing supplier 5 and keeping the name gives 5 == 5 and
            // continues, but adding a new supplier (SiId 0) named "A" gives 5 != 0 and is
            // rejected. A lookup result of 0 or less lets the save go ahead.
            if (serialId > 0 && serialId != supplierInfo.SiId)
            {
                message = "此供货商名称已存在！";
            }
            else
            {
                // An SiId of 0 means a new supplier; any other value is treated as an existing ID.
                if (supplierInfo.SiId == 0)
                {
                    // serialId is reused here to hold the insert result; the ID from the name
                    // lookup is no longer needed.
                    serialId = AddSupplierInfo(supplierInfo);
                    // A positive result means success and 0 or less means failure.
                    message = serialId > 0 ? "添加供货商信息成功！" : "添加供货商信息失败！";
                }
                else
                {
                    serialId = UpdateSupplierInfo(supplierInfo);
                    // Same success rule for updates; for example, a DAL result of 0 gives
                    // "修改供货商信息失败！".
                    message = serialId > 0 ? "修改供货商信息成功！" : "修改供货商信息失败！";
                }
            }

            return message;
        }

        /// <summary>
        /// 根据供货商的ID获取供货商信息
        /// </summary>
        /// <param name="siId">供货商的ID</param>
        /// <returns>供货商信息实体类对象</returns>
        public static SupplierInfo GetSupplierInfoById(int siId)
        {
            // The result for an unknown siId is whatever the DAL returns, with no null check here.
            return DAL.SupplierInfoService.GetSupplierInfoById(siId);
        }

        /// <summary>
        /// 根据供货商名称获取对应的供货商ID
        /// </summary>
        /// <param name="siName">供货商名称</param>
        /// <returns>供货商ID</returns>
        public static int GetSupplierSiIdBySiName(string siName)
        {
            // Maps a name to an ID; AddOrUpdateSupplierInfo relies on a result greater than 0
            // meaning the name is taken.
            return DAL.SupplierInfoService.GetSupplierSiIdBySiName(siName);
        }
    }
}
