namespace MarketServer.BLL
{
    /// <summary>
    /// 广播管理的业务逻辑类
    /// </summary>
    public class BroadCastManager
    {
        /// <summary>
        /// 获取广播内容 
        /// </summary>
        /// <returns>广播内容</returns>
        public static string GetBroadCastContent()
        {
            // One shared broadcast text; there is no per-client content here.
            return DAL.BroadCastService.GetBroadCastContent();
        }

        /// <summary>
        /// 更新广播内容
        /// </summary>
        /// <param name="content">广播内容</param>
        /// <returns>0:失败;1:成功</returns>
        public static int UpdateBroadCastContent(string content)
        {
            // Replaces the stored broadcast text with content.
            return DAL.BroadCastService.UpdateBroadCastContent(content);
        }
    }
}
