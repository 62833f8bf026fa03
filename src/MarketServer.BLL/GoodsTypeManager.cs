/*
 * Goods types are read and written through DAL.GoodsTypeService. Lookups work by ID or by name,
 * the full list comes as objects or as a DataTable, and the highest sort value can be read so a
 * new type can be placed after it. Each method forwards its arguments and returns the DAL result
 * unchanged.
 */
using System.Collections.Generic;
using System.Data;
using MarketServer.Model;

namespace MarketServer.BLL
{
    /// <summary>
    /// 商品类型业务逻辑类
    /// </summary>
    public class GoodsTypeManager
    {
        /// <summary>
        /// 根据ID获取商品类型信息
        /// </summary>
        /// <returns></returns>
        public static GoodsType GetGoodsTypeById(int gtId)
        {
            // The result for an unknown gtId is whatever the DAL returns; it is not checked here.
            return DAL.GoodsTypeService.GetGoodsTypeById(gtId);
        }

        /// <summary>
        /// 获取所有的商品类型对象集合
        /// </summary>
        /// <returns></returns>
        public static List<GoodsType> GetAllGoodsType()
        {
            // GoodsType objects for code that works with objects; GetAllGoodsTypeReturnDataTable
            // returns the same data for grid binding.
            return DAL.GoodsTypeService.GetAllGoodsType();
        }

        /// <summary>
        /// 获取所有的商品类型对象集合
        /// </summary>
        /// <returns></returns>
        public static DataTable GetAllGoodsTypeReturnDataTable()
        {
            return DAL.GoodsTypeService.GetAllGoodsTypeReturnDataTable();
        }

        /// <summary>
        /// 增加商品类型
        /// </summary>
        /// <returns></returns>
        public static int AddGoodsType(GoodsType goodsType)
        {
            // Takes the whole GoodsType object, so fields such as the sort value must be set by
            // the caller before the call.
            return DAL.GoodsTypeService.AddGoodsType(goodsType);
        }

        /// <summary>
        /// 修改商品类型
        /// </summary>
        /// <param name="goodsType"></param>
        /// <returns></returns>
        public static int UpateGoodsType(GoodsType goodsType)
        {
            // Updates by the ID inside goodsType; the result is the DAL's integer and this layer
            // does not interpret it.
            return DAL.GoodsTypeService.UpateGoodsType(goodsType);
        }

        /// <summary>
        ///根据类型名称获取类型ID
        /// </summary>
        /// <param name="typeName"></param>
        /// <returns></returns>
        public static int GetTypeIdByTypeName(string typeName)
        {
            // This lets callers check whether a name is already taken before adding or renaming a
            // type. The value for an unknown name comes from the DAL.
            return DAL.GoodsTypeService.GetTypeIdByTypeName(typeName);
        }

        /// <summary>
        /// 根据类型ID删除类型
        /// </summary>
        public static int DeleteGoodsType(int typeId)
        {
            // Deletes only the type row as far as this layer goes; goods still using it can be
            // moved first with GoodsInfoManager.UpdateGoodsInfoType.
            return DAL.GoodsTypeService.DeleteGoodsType(typeId);
        }

        /// <summary>
        /// The current highest sort value, for example for giving a new type the next position. The
        /// value when no types exist is decided by the DAL.
        /// </summary>
        public static int GetGoodsTypeMaxSort()
        {
            return DAL.GoodsTypeService.GetGoodsTypeMaxSort();
        }
    }
}
