namespace MarketServer.BLL
{
    /// <summary>
    /// 共用方法的业务逻辑类
    /// </summary>
    public class CommonManager
    {
        /// <summary>
        /// 升级客户端程序
        /// </summary>
        /// <param name="applicationPath">项目发布路径</param>
        /// <param name="type">发布版本号:0,1,2，0表示最新版本,即测试版</param>
        /// <returns>成功:"1",失败:"0"</returns>
        public static string UpdateClientData(string applicationPath, int type)
        {
            // type is 0, 1 or 2, with 0 the newest (test) build; the result is the string "1" on
            // success and "0" on failure, not an int.
            return DAL.CommonService.UpdateClientData(applicationPath, type);
        }

        /// <summary>
        /// 文件夹拷贝 2014.5.14
        /// </summary>
        /// <param name="source">原始文件目录</param>
        /// <param name="destination">目标文件目录</param>
        public static void CopyFolder(string source, string destination)
        {
            // Copies from source to destination; nothing is returned, so failures show only as
            // exceptions from the DAL.
            DAL.CommonService.CopyFolder(source, destination);
        }

        /// <summary>
        /// 打包升级客户端程序
        /// </summary>
        /// <returns></returns>
        public static bool PackageClientData()
        {
            // Returns true when packaging of the client update succeeds.
            return DAL.CommonService.PackageClientData();
        }
    }
}
