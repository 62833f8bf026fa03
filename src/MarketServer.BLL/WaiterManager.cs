/*
 * Waiter (服务员) records are handled through DAL.WaiterService. AddOrUpdateWaiter uses WId to choose
 * between insert and update and turns the integer result into a message; the other methods forward
 * their arguments and return the DAL result. Unlike the supplier save, no duplicate-name check
 * runs here, so callers that need one call GetWaiterIdByName first. The class is static and keeps
 * no state.
 */
using System;
using System.Collections.Generic;
using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 服务员信息管理的业务逻辑类
    /// </summary>
    public static class WaiterManager
    {
        /// <summary>
        /// 服务员信息的增加
        /// </summary>
        /// <param name="waiter">服务员信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddWaiter(Waiter waiter)
        {
            return DAL.WaiterService.AddWaiterInfo(waiter);
        }

        /// <summary>
        /// 增加或修改服务员信息
        /// </summary>
        /// <param name="waiter">服务员信息实体类对象</param>
        /// <returns>操作结果的字符串</returns>
        public static string AddOrUpdateWaiter(Waiter waiter)
        {
            // result and message are both assigned in whichever branch runs, so these starting
            // values are never returned.
            int result = 0;
            string message = null;
            // A WId of 0 means a new waiter. Any other value is treated as an existing ID and
            // updated.
            if (waiter.WId == 0)
            {
                result = AddWaiter(waiter);
                // A positive result gives "添加服务员成功！"; 0 or less gives the failure text.
                message = result > 0 ? "添加服务员成功！" : "添加服务员失败！";
            }
            else
            {
                result = UpdateWaiter(waiter);
                // Uses the same success rule as the add branch.
                message = result > 0 ? "修改服务员成功！" : "修改服务员失败！";
            }
            return message;
        }

        /// <summary>
        /// 根据服务员的名称判断服务员是否存在
        /// </summary>
        /// <param name="wName">服务员名称</param>
        /// <returns>0：失败；1：成功</returns>
        public static int GetWaiterIdByName(string wName)
        {
            // The summary describes this as an existence check. The int comes straight from the
            // DAL, and this layer does not interpret it.
            return DAL.WaiterService.GetWaiterIdByName(wName);
        }

        /// <summary>
        /// 服务员信息的修改
        /// </summary>
        /// <param name="waiter">服务员信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateWaiter(Waiter waiter)
        {
            return DAL.WaiterService.UpdateWaiterInfo(waiter);
        }

        /// <summary>
        /// 服务员信息的删除
        /// </summary>
        /// <param name="Ids">服务员ID集合</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteWaiter(string Ids)
        {
            // Ids is one string that is forwarded without parsing. Shift records keyed by waiter
            // are removed separately through DeliverRecordManager.DeleteRecord.
            return DAL.WaiterService.DeleteWaiterInfo(Ids);
        }

        /// <summary>
        /// 获取所有服务员的信息
        /// </summary>
        /// <returns>DataTable对象获取所有服务员的信息</returns>
        public static DataTable GetAllWaiterInfo()
        {
            // Returns a DataTable for grid binding; GetWaiterInfolist returns the same data as
            // Waiter objects.
            return DAL.WaiterService.GetAllWaiter();
        }

        /// <summary>
        /// 获取所有服务员的信息
        /// </summary>
        /// <returns>服务员实体对象集合</returns>
        public static List<Waiter> GetWaiterInfolist()
        {
            return DAL.WaiterService.GetWaiterInfolist();
        }

        /// <summary>
        /// 获取最后登陆时间
        /// </summary>
        /// <returns>最后登陆时间</returns>
        public static DateTime GetWaiterPhone()
        {
            // Returns a DateTime, which the summary calls the last login time, straight from the
            // DAL.
            return DAL.WaiterService.GetWaiterPhone();
        }

        /// <summary>
        /// 更新最后登陆时间
        /// </summary>
        /// <param name="nowDateTime">最后登陆时间</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateWaiterPhone(string nowDateTime)
        {
            // The time is passed as a string, so the caller must format it the way the DAL stores
            // it.
            return DAL.WaiterService.UpdateWaiterPhone(nowDateTime);
        }
    }
}
