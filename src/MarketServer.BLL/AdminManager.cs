/*
 * Administrator operations are passed one-to-one to DAL.AdminService: every method except
 * AddOrUpateAdmin forwards its arguments unchanged and returns the DAL result as is.
 * AddOrUpateAdmin uses the AId field to choose between insert and update, then turns the integer
 * result into a message for the user. The class keeps no state, so its methods can be called in
 * any order and no validation happens at this level.
 */
using System;
using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 管理员信息管理的业务逻辑类
    /// </summary>
    public class AdminManager
    {
        /// <summary>
        /// 获取所有的管理员信息
        /// </summary>
        /// <returns>DataTable对象</returns>
        public static DataTable GetAllAdmin()
        {
            return DAL.AdminService.GetAllAdmin();
        }

        /// <summary>
        /// 根据管理员名称，获取管理员ID
        /// </summary>
        /// <param name="adminName">管理员名称</param>
        /// <returns>管理员ID</returns>
        public static int GetAdminIDByAdminName(string adminName)
        {
            return DAL.AdminService.GetAdminIDByAdminName(adminName);
        }

        /// <summary>
        /// 根据管理员ID，获取管理员信息
        /// </summary>
        /// <param name="aId">管理员ID</param>
        /// <returns>管理员信息实体类对象</returns>
        public static Admin GetAdminInfoByID(int aId)
        {
            return DAL.AdminService.GetAdminInfoByID(aId);
        }

        /// <summary>
        /// 管理员的增加和修改
        /// </summary>
        /// <param name="admin">管理员信息实体类对象</param>
        /// <returns>管理员操作结果的字符串</returns>
        public static string AddOrUpateAdmin(Admin admin)
        {
            // Both branches assign strAdmin, so the method never returns this initial null.
            string strAdmin = null;
            int result = 0;
            // An AId of 0, the default for a new object, means an admin not yet saved. Any other
            // value, negatives included, is treated as an existing ID and sent to UpdateAdmin.
            if (admin.AId == 0)
            {
                result = AddAdmin(admin);
                // Any positive result counts as success and 0 or less as failure, so a DAL result
                // of 2 still gives "添加管理员成功！".
                strAdmin = result > 0 ? "添加管理员成功！" : "添加管理员失败！";
            }
            else
            {
                result = UpdateAdmin(admin);
                // Same rule as the add branch: for example, a DAL result of 0 gives "修改管理员失败！".
                strAdmin = result > 0 ? "修改管理员成功！" : "修改管理员失败！";
            }
            return strAdmin;
        }

        /// <summary>
        /// 添加管理员
        /// </summary>
        /// <param name="admin">管理员信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddAdmin(Admin admin)
        {
            return DAL.AdminService.AddAdminInfo(admin);
        }

        /// <summary>
        /// 修改管理员信息
        /// </summary>
        /// <param name="admin">管理员信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateAdmin(Admin admin)
        {
            return DAL.AdminService.UpdateAdminInfo(admin);
        }

        /// <summary>
        /// 删除管理员信息
        /// </summary>
        /// <param name="Ids">管理员ID集合</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteAdmin(string Ids)
        {
            // Ids is one string that is not parsed or checked here; its format is whatever
            // DAL.AdminService.DeleteAdminInfo expects.
            return DAL.AdminService.DeleteAdminInfo(Ids);
        }

        /// <summary>
        /// 获取登陆的时间
        /// </summary>
        /// <returns>登陆时间</returns>
        public static DateTime GetAdminPassword()
        {
            // The value returned here is a DateTime, which the summary calls the login time. It
            // comes straight from the DAL.
            return DAL.AdminService.GetAdminPassword();
        }

        /// <summary>
        /// 更新登陆时间
        /// </summary>
        /// <param name="nowDateTime">最后登陆时间</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateAdminPassword(string nowDateTime)
        {
            // The time is passed as a string, so the caller must format it the way the DAL stores
            // it.
            return DAL.AdminService.UpdateAdminPassword(nowDateTime);
        }

        /// <summary>
        /// 加密一个字符串
        /// </summary>
        public static string EncryptoString(string str)
        {
            // The encryption itself is done in the DAL; this layer only passes the string in and
            // the result back.
            return DAL.AdminService.EncryptoString(str);
        }

        /// <summary>
        /// 解密一个字符串
        /// </summary>
        public static string DecryptoString(string str)
        {
            // This is meant to reverse EncryptoString, and that only holds if both DAL methods use
            // matching settings.
            return DAL.AdminService.DecryptoString(str);
        }

        /// <summary>
        /// 获取超级管理员密码
        /// </summary>
        public static string GetSuperAminPwd()
        {
            // The value is returned exactly as the DAL supplies it; this layer does not decrypt or
            // compare it.
            return DAL.AdminService.GetSuperAminPwd();
        }

        /// <summary>
        /// 修改超级管理员密码
        /// </summary>
        public static int UpdateSuperAdminPwd(string newPassword)
        {
            // newPassword is forwarded unchanged, so any encryption or strength check must happen
            // in the DAL or in the caller.
            return DAL.AdminService.UpdateSuperAdminPwd(newPassword);
        }
    }
}
