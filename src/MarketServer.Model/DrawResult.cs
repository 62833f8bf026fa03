namespace MarketServer.Model
{
    /// <summary>
    /// A position given as a column (DrawX) and a row (DrawY).
    /// </summary>
    public class DrawResult
    {
        /// <summary>
        /// 列
        /// </summary>
        public int DrawX { get; set; }
        /// <summary>
        /// 行
        /// </summary>
        public int DrawY { get; set; }
    }
}
