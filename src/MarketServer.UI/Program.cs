/*
 * Starts the server: reads the server configuration, checks the trial period against the current
 * time, and either shows the trial message and quits or runs the login window as the main form.
 */
using System;
using System.Windows.Forms;

namespace MarketServer.UI
{
    static class Program
    {
        /// <summary>
        /// 应用程序的主入口点：读取服务器配置，判断试用期，然后登录
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Common.getServerConfigData();
            Common.JudgeMyTime(DateTime.Now);
            if (Common.IsOK < 0)
            {
                MessageBox.Show(Common.OverDay(), "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            Application.Run(new UserLogin());
        }
    }
}
