using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 电脑信息管理的业务逻辑层
    /// </summary>
    public class ComputerManager
    {
        /// <summary>
        /// 添加电脑信息
        /// </summary>
        /// <param name="computer">电脑信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddComputer(Computer computer)
        {
            // Returns the DAL result unchanged; by the summary, 0 means failure and 1 means
            // success.
            return DAL.ComputerService.AddComputer(computer);
        }

        /// <summary>
        /// 获取所有的电脑信息
        /// </summary>
        /// <returns>DataTable对象</returns>
        public static DataTable GetAllComputers()
        {
            return DAL.ComputerService.GetAllComputers();
        }

        /// <summary>
        /// 删除电脑信息
        /// </summary>
        /// <param name="cNums">要删除的电脑编号集合</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteComputer(string cNums)
        {
            // cNums is one string holding several computer numbers, and it is passed on as given;
            // its format is set by the DAL.
            return DAL.ComputerService.DeleteComputer(cNums);
        }

        /// <summary>
        /// 删除连续IP的电脑信息
        /// </summary>
        /// <param name="firstNo">起始电脑编号</param>
        /// <param name="lastNo">终止电脑编号</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteComputer(int firstNo, int lastNo)
        {
            // Range form of the delete; the order and inclusiveness of firstNo and lastNo are left
            // to the DAL.
            return DAL.ComputerService.DeleteComputer(firstNo, lastNo);
        }

        /// <summary>
        /// 修改电脑包厢类型的名称
        /// </summary>
        /// <param name="currentAtId">电脑当前的包厢类型名称</param>
        /// <param name="AtId">电脑要修改的名称</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateComputerAreaType(int currentAtId, int AtId)
        {
            // Moves every computer from area type currentAtId to AtId, for example before that
            // area type is removed.
            return DAL.ComputerService.UpdateComputerAreaType(currentAtId, AtId);
        }

        /// <summary>
        /// 设置连续电脑包厢类型
        /// </summary>
        /// <param name="firstNo">起始编号</param>
        /// <param name="lastNo">终止编号</param>
        /// <param name="type">包厢类型ID</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateComputerAreaTypeByNo(int firstNo, int lastNo, int type)
        {
            // Sets area type for the numbered range from firstNo to lastNo; no check here that
            // firstNo <= lastNo.
            return DAL.ComputerService.UpdateComputerAreaTypeByNo(firstNo, lastNo, type);
        }

        /// <summary>
        /// 判断电脑编号是否存在
        /// </summary>
        /// <param name="num">电脑编号</param>
        /// <returns>>1：成功；0：失败</returns>
        public static int IsExistComputerNum(string num)
        {
            // Callers should test the result with > 0 rather than == 1, since the summary allows
            // counts above 1.
            return DAL.ComputerService.IsExistComputerNum(num);
        }

        /// <summary>
        /// 判断电脑IP地址是否存在
        /// </summary>
        /// <param name="cIP">电脑IP地址</param>
        /// <returns>>1：成功；0：失败</returns>
        public static int IsExistComputerCIp(string cIP)
        {
            return DAL.ComputerService.IsExistComputerCIp(cIP);
        }

        /// <summary>
        /// Despite the name, the lookup key is the client's IP string.
        /// </summary>
        public static Computer GetComputerById(string clientIP)
        {
            return DAL.ComputerService.GetComputerById(clientIP);
        }
    }
}
