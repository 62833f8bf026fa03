/*
 * Goods (商品) records are read and written through DAL.GoodsInfoService. Most methods only forward
 * their arguments. The exception is AddOrUpdateGoodsInfo, which chooses insert or update from GiId
 * and turns the integer result into a message. The same data can be read as a DataTable for
 * binding or as GoodsInfo/GoodsList objects, and there are calls for sort order, stock quantity
 * and moving goods to another type in bulk.
 */
using MarketServer.Model;
using System.Data;

namespace MarketServer.BLL
{
    /// <summary>
    /// 商品信息管理的业务逻辑类 
    /// </summary>
    public class GoodsInfoManager
    {
        /// <summary>
        /// 获取所有的商品信息
        /// </summary>
        /// <returns>DataTable对象</returns>
        public static DataTable GetAllGoodsInfo()
        {
            // Returns every goods row as a DataTable, exactly as the DAL builds it.
            return DAL.GoodsInfoService.GetAllGoodsInfo();
        }

        //获取库存中的商品
        public static DataTable GetStockGoods()
        {
            // Stock goods come back as a DataTable; GetStockGoodsInfo returns the same kind of
            // query as GoodsList objects.
            return DAL.GoodsInfoService.GetStockGoods();
        }

        /// <summary>
        /// 获取商品类型ID对应的所有商品信息
        /// </summary>
        /// <param name="gtId">商品的类型ID</param>
        /// <returns>商品信息对象集合对象</returns>
        public static System.Collections.Generic.List<GoodsInfo> GetAllGoodsInfoByTypeId(int gtId)
        {
            // Object-list version of the type filter; GetAllGoodsInfoByTypeIdReturnDataTable
            // returns the same filter as a DataTable.
            return DAL.GoodsInfoService.GetAllGoodsInfoByTypeId(gtId);
        }

        /// <summary>
        /// 获取商品类型ID对应的所有商品信息
        /// </summary>
        /// <param name="gtId">商品的类型ID</param>
        /// <returns>DataTable对象</returns>
        public static DataTable GetAllGoodsInfoByTypeIdReturnDataTable(int gtId)
        {
            return DAL.GoodsInfoService.GetAllGoodsInfoByTypeIdReturnDataTable(gtId);
        }

        /// <summary>
        /// 根据商品的ID获取商品信息
        /// </summary>
        /// <param name="giId">商品的ID</param>
        /// <returns>商品信息实体类对象</returns>
        public static GoodsInfo GetGoodsInfoById(int giId)
        {
            // The result for an ID that does not exist is whatever the DAL returns; this layer
            // adds no null check.
            return DAL.GoodsInfoService.GetGoodsInfoById(giId);
        }

        /// <summary>
        /// 增加商品
        /// </summary>
        /// <param name="goodsInfo">商品信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int AddGoodsInfo(GoodsInfo goodsInfo)
        {
            return DAL.GoodsInfoService.AddGoodsInfo(goodsInfo);
        }

        /// <summary>
        /// 增加和修改商品信息
        /// </summary>
        /// <param name="goodsInfo">商品信息实体类对象</param>
        /// <returns>操作结果字符串</returns>
        public static string AddOrUpdateGoodsInfo(GoodsInfo goodsInfo)
        {
            // Both branches assign message, so this initial null is never returned.
            string message = null;
            int result = 0;
            // A GiId of 0 means an unsaved goods item. Any other value is treated as an existing
            // ID and updated.
            if (goodsInfo.GiId == 0)
            {
                result = AddGoodsInfo(goodsInfo);
                // A positive result gives the success text and 0 or less gives failure; for
                // example, a DAL result of 0 gives "增加商品失败！".
                message = result > 0 ? "增加商品成功！" : "增加商品失败！";
            }
            else
            {
                result = UpdateGoodsInfo(goodsInfo);
                // Uses the same success rule as the add branch; unlike SupplierInfoManager, no
                // duplicate-name check runs first.
                message = result > 0 ? "修改商品成功！" : "修改商品失败！";
            }
            return message;
        }

        /// <summary>
        /// 修改商品信息
        /// </summary>
        /// <param name="goodsInfo">商品信息实体类对象</param>
        /// <returns>0：失败；1：成功</returns>
        public static int UpdateGoodsInfo(GoodsInfo goodsInfo)
        {
            return DAL.GoodsInfoService.UpdateGoodsInfo(goodsInfo);
        }

        /// <summary>
        /// 删除选择的商品信息
        /// </summary>
        /// <param name="Ids">商品的ID字符串集合</param>
        /// <returns>0：失败；1：成功</returns>
        public static int DeleteGoodsInfo(string Ids)
        {
            // Ids is a single string that is forwarded without parsing; its separator and format
            // are set by the DAL.
            return DAL.GoodsInfoService.DeleteGoodsInfo(Ids);
        }

        /// <summary>
        /// 根据商品名称获取商品的ID
        /// </summary>
        /// <param name="goodsName">商品的名称</param>
        /// <returns>商品的ID</returns>
        public static int GetGoodsIdByGoodsName(string goodsName)
        {
            // Used to turn a name into an ID. The value for an unknown name comes from the DAL and
            // is not checked here.
            return DAL.GoodsInfoService.GetGoodsIdByGoodsName(goodsName);
        }

        /// <summary>
        /// 批量修改商品类型
        /// </summary>
        /// <param name="currentTypeId">要修改商品的当前类型ID</param>
        /// <param name="typeId">要修改的商品的类型ID</param>
        /// <returns></returns>
        public static int UpdateGoodsInfoType(int currentTypeId, int typeId)
        {
            // Moves every goods item of currentTypeId to typeId in one call, for example before a
            // goods type is deleted.
            return DAL.GoodsInfoService.UpdateGoodsInfoType(currentTypeId, typeId);
        }

        /// <summary>
        /// Sets one item's sort position; sortId is stored as given, so the caller keeps positions
        /// unique if needed.
        /// </summary>
        public static int UpdateGoodsInfoSort(int goodsId, int sortId)
        {
            return DAL.GoodsInfoService.UpdateGoodsInfoSort(goodsId, sortId);
        }

        /// <summary>
        /// Takes no arguments and clears sort positions for whatever set the DAL targets. It is
        /// usually followed by fresh UpdateGoodsInfoSort calls.
        /// </summary>
        public static int UpdateGoodsRemoveSort()
        {
            return DAL.GoodsInfoService.UpdateGoodsRemoveSort();
        }
        /// <summary>
        /// Returns goods in the order set by the sort positions above.
        /// </summary>
        public static System.Collections.Generic.List<GoodsInfo> GetAllGoodsInfoBySort()
        {
            return DAL.GoodsInfoService.GetAllGoodsInfoBySort();
        }

        /// <summary>
        /// 更新商品数量
        /// </summary>
        public static int UpdateGoodsNumber(int giId, long giNumber)
        {
            // giNumber is a long even though giId is an int. The quantity is stored as given, with
            // no check for negative values at this level.
            return DAL.GoodsInfoService.UpdateGoodsNumber(giId, giNumber);
        }

        /// <summary>
        /// 根据ID获取商品的数量
        /// </summary>
        public static GoodsInfo GetGoodsNumByID(int giId)
        {
            // Returns a GoodsInfo object; which fields are filled besides the quantity is up to
            // the DAL.
            return DAL.GoodsInfoService.GetGoodsNumByID(giId);
        }

        //获取库存中的商品
        public static System.Collections.Generic.List<GoodsList> GetStockGoodsInfo()
        {
            // Returns stock goods as GoodsList objects rather than GoodsInfo.
            return DAL.GoodsInfoService.GetStockGoodsInfo();
        }
    }
}
