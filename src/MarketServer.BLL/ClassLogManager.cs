/*
 * Logging calls go through this static facade: each method hands its text or exception to the
 * method of the same name on DAL.ClassLogService, which decides where and how entries are written.
 */
using System;

namespace MarketServer.BLL
{
    /// <summary>
    /// 日志管理的业务逻辑类
    /// </summary>
    public class ClassLogManager
    {
        /// <summary>
        /// 错误日志的记录
        /// </summary>
        public static void LogError(string message, Exception ex)
        {
            // The message and the exception are passed together and unchanged; nothing is
            // formatted here.
            DAL.ClassLogService.LogError(message, ex);
        }

        /// <summary>
        /// 登陆日志的记录
        /// </summary>
        public static void LogLogin(string adminName)
        {
            DAL.ClassLogService.LogLogin(adminName);
        }

        /// <summary>
        /// 文本日志的记录
        /// </summary>
        public static void SetUpLog(string text)
        {
            DAL.ClassLogService.SetUpLog(text);
        }


    }
}
