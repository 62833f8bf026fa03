/*
 * Appends plain-text log entries to files in a SystemLog folder beside the running executable,
 * creating the folder on first use. Errors and logins go to a separate file per month, named from
 * the year and month followed by Error.log or Login.log. Setup steps all go to one file named
 * setupLog. The login and setup loggers catch their own failures and report them through LogError.
 * LogError has no catch of its own, so an exception while writing it reaches the caller.
 */
using System;
using System.IO;
using System.Windows.Forms;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class ClassLogService
    {
        public static void LogError(string message, Exception ex)
        {
            StreamWriter writer;
            // The yyyy-MM text puts the year and month in the file name, so a new error file
            // begins each month.
            string monthTime = DateTime.Now.ToString("yyyy-MM");
            string savePath = Application.StartupPath + @"\SystemLog";
            if (!Directory.Exists(savePath))
            {
                Directory.CreateDirectory(savePath);
            }
            string logFileName = savePath + @"\" + monthTime + "Error.log";
            // CreateText starts a new file, while AppendText keeps existing entries and adds to
            // the end.
            if (!File.Exists(logFileName))
            {
                writer = File.CreateText(logFileName);
            }
            else
            {
                writer = File.AppendText(logFileName);
            }
            // Each entry opens with a dashed header line holding the full timestamp, which sets
            // entries apart in the shared monthly file.
            writer.WriteLine(DateTime.Now.ToString("---------------时间：yyyy-MM-dd HH:mm:ss---------------"));
            writer.WriteLine("错误来源：" + message);
            // Only the exception message is written, not its type or stack trace. A null exception
            // logs just the source line.
            if (ex != null)
            {
                writer.WriteLine("异常信息：" + "\r\n" + ex.Message);
            }
            // Flush then Dispose pushes the text to disk and releases the file so the next entry
            // can open it again.
            writer.Flush();
            writer.Dispose();
        }




        /// <summary>
        /// 会话日志
        /// </summary>
        /// <param name="text"></param>
        public static void LogLogin(string text)
        {
            try
            {
                StreamWriter writer;
                string monthTime = DateTime.Now.ToString("yyyy-MM");
                string savePath = Application.StartupPath + @"\SystemLog";
                if (!Directory.Exists(savePath))
                {
                    Directory.CreateDirectory(savePath);
                }
                string logFileName = savePath + @"\" + monthTime + "Login.log";
                if (!File.Exists(logFileName))
                {
                    writer = File.CreateText(logFileName);
                }
                else
                {
                    writer = File.AppendText(logFileName);
                }
                // The text follows the timestamp with no separator, so any spacing must come from
                // the caller's text.
                writer.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + text);
                writer.Flush();
                writer.Dispose();
            }
            catch (Exception ex)
            {
                // A failure here, such as a folder that cannot be created, is recorded in the
                // error log instead of reaching the caller.
                ClassLogService.LogError("记录管理员登陆系统的日志", ex);
            }
        }


        /// <summary>
        /// 记录安装过程的一些步骤错误等
        /// </summary>
        /// <param name="text"></param>
        public static void SetUpLog(string text)
        {
            try
            {
                StreamWriter writer;
                string savePath = Application.StartupPath + @"\SystemLog";
                if (!Directory.Exists(savePath))
                {
                    Directory.CreateDirectory(savePath);
                }
                // This is one file with no month in its name and no extension, so setup entries
                // keep accumulating in it.
                string logFileName = savePath + @"\setupLog";
                if (!File.Exists(logFileName))
                {
                    writer = File.CreateText(logFileName);
                }
                else
                {
                    writer = File.AppendText(logFileName);
                }
                writer.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + text);
                writer.Flush();
                writer.Dispose();
            }
            catch (Exception ex)
            {
                LogError("记录安装过程中的信息", ex);
            }

        }
    }
}
