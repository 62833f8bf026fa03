using System.Collections.Generic;
using MarketServer.Model;
using System.Data;
using MarketServer.DAL;

namespace MarketServer.BLL
{
    /// <summary>
    /// 特别推荐商品信息管理的业务逻辑类 
    /// </summary>
    public class RecdGoodsManager
    {
        /// <summary>
        /// 获取所有的商品信息
        /// </summary>
        /// <returns>DataTable对象</returns>
        public static DataTable GetAllGoodsInfo()
        {
            return RecdGoodsService.GetAllGoodsInfo();
        }

        /// <summary>
        /// 获取所有的商品信息
        /// </summary>
        /// <returns>商品信息集合对象</returns>
        public static List<RecdGoods> GetAllGoodsInfoReturnTable()
        {
            // Despite the name, this returns a list, not a table.
            return RecdGoodsService.GetAllGoodsInfoReturnTable();
        }

        /// <summary>
        /// 根据商品名称获取商品的ID
        /// </summary>
        /// <param name="goodsName">商品的名称</param>
        /// <returns>商品的ID</returns>
        public static int GetGoodsIdByGoodsName(string goodsName)
        {
            return RecdGoodsService.GetGoodsIdByGoodsName(goodsName);
        }

        /// <summary>
        /// 增加和修改商品信息
        /// </summary>
        /// <param name="goodsInfo">商品信息实体类对象</param>
        /// <returns>操作结果字符串</returns>
        public static string AddOrUpdateGoodsInfo(RecdGoods goodsInfo)
        {
            string message = null;
            int result = 0;
            // An RgId of 0 marks a record not yet stored, so it is inserted; any other value
            // updates the existing row.
            if (goodsInfo.RgId == 0)
            {
                result = RecdGoodsService.AddGoodsInfo(goodsInfo);
                // Only a positive DAL result counts as success; 0 or a negative value gives the
                // failure text.
                message = result > 0 ? "增加特别推荐商品成功！" : "增加特别推荐商品失败！";
            }
            else
            {
                result = RecdGoodsService.UpdateGoodsInfo(goodsInfo);
                message = result > 0 ? "修改特别推荐商品成功！" : "修改特别推荐商品失败！";
            }
            // Returns a ready-made message for display, never null, since both branches set it.
            return message;
        }

        /// <summary>
        /// 删除选择的商品信息
        /// </summary>
        /// <param name="Ids">商品的ID字符串集合</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteGoodsInfo(string Ids)
        {
            // Ids is one string holding several IDs, passed through unchanged.
            return RecdGoodsService.DeleteGoodsInfo(Ids);
        }

        //获取库存中的商品
        public static DataTable GetStockGoods()
        {
            return RecdGoodsService.GetStockGoods();
        }

        public static List<RecdGoods> GetAllGoodsInfoByTypeId(int gtId)
        {
            return RecdGoodsService.GetAllGoodsInfoByTypeId(gtId);
        }

        /// <summary>
        /// 获取商品类型ID对应的所有商品信息
        /// </summary>
        /// <param name="gtId">商品的类型ID</param>
        /// <returns>DataTable对象</returns>
        public static DataTable GetAllGoodsInfoByTypeIdReturnDataTable(int gtId)
        {
            return RecdGoodsService.GetAllGoodsInfoByTypeIdReturnDataTable(gtId);
        }

        /// <summary>
        /// 根据商品的ID获取商品信息
        /// </summary>
        /// <param name="giId">商品的ID</param>
        /// <returns>商品信息实体类对象</returns>
        public static RecdGoods GetGoodsInfoById(int giId)
        {
            return RecdGoodsService.GetGoodsInfoById(giId);
        }

        /// <summary>
        /// 增加商品
        /// </summary>
        /// <param name="goodsInfo">商品信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddGoodsInfo(RecdGoods goodsInfo)
        {
            return RecdGoodsService.AddGoodsInfo(goodsInfo);
        }

        /// <summary>
        /// 修改商品信息
        /// </summary>
        /// <param name="goodsInfo">商品信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateGoodsInfo(RecdGoods goodsInfo)
        {
            return RecdGoodsService.UpdateGoodsInfo(goodsInfo);
        }

        /// <summary>
        /// 批量修改商品类型
        /// </summary>
        /// <param name="currentTypeId">要修改商品的当前类型ID</param>
        /// <param name="typeId">要修改的商品的类型ID</param>
        /// <returns></returns>
        public static int UpdateGoodsInfoType(int currentTypeId, int typeId)
        {
            // Moves all recommended goods of type currentTypeId to typeId in one call, for example
            // before a type is deleted.
            return RecdGoodsService.UpdateGoodsInfoType(currentTypeId, typeId);
        }

        /// <summary>
        /// Writes one goods item's sort position; compare GetAllGoodsInfoBySort.
        /// </summary>
        public static int UpdateGoodsInfoSort(int goodsId, int sortId)
        {
            return RecdGoodsService.UpdateGoodsInfoSort(goodsId, sortId);
        }

        public static int UpdateGoodsRemoveSort()
        {
            // Takes no argument, so it acts on all recommended goods sort values at once.
            return RecdGoodsService.UpdateGoodsRemoveSort();
        }
        public static List<RecdGoods> GetAllGoodsInfoBySort()
        {
            return RecdGoodsService.GetAllGoodsInfoBySort();
        }

        /// <summary>
        /// 更新商品数量
        /// </summary>
        public static int UpdateGoodsNumber(int giId, long giNumber)
        {
            // giNumber is a long, so quantities beyond the int range are passed through.
            return RecdGoodsService.UpdateGoodsNumber(giId, giNumber);
        }

        /// <summary>
        /// 根据ID获取商品的数量
        /// </summary>
        public static RecdGoods GetGoodsNumByID(int giId)
        {
            // Returns a whole RecdGoods object, but per the summary only the quantity is meant to
            // be read from it.
            return RecdGoodsService.GetGoodsNumByID(giId);
        }

        //获取库存中的商品
        public static List<RecdGoods> GetStockGoodsInfo()
        {
            return RecdGoodsService.GetStockGoodsInfo();
        }
    }
}
