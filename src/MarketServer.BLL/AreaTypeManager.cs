/*
 * Area types (包厢类型) are passed straight to DAL.AreaTypeService with no extra checks. AddAreaType
 * takes only a name, while UpdateAreaType takes a full AreaType object. Two lookup methods let
 * callers convert between a type name and its ID.
 */
using System.Collections.Generic;
using MarketServer.Model;

namespace MarketServer.BLL
{
    /// <summary>
    /// 包厢类型管理的业务逻辑类
    /// </summary>
    public class AreaTypeManager
    {
        /// <summary>
        /// 添加包厢类型
        /// </summary>
        public static int AddAreaType(string typeName)
        {
            return DAL.AreaTypeService.AddAreaType(typeName);
        }

        /// <summary>
        /// 修改包厢类型
        /// </summary>
        public static int UpdateAreaType(AreaType areaType)
        {
            return DAL.AreaTypeService.UpdateAreaType(areaType);
        }

        /// <summary>
        /// Maps a type name to its ID. The value returned for an unknown name is decided by the
        /// DAL.
        /// </summary>
        public static int GetAreaTypeTypeIdByTypeName(string typeName)
        {
            return DAL.AreaTypeService.GetAreaTypeTypeIdByTypeName(typeName);
        }
        /// <summary>
        /// 获取所有的包厢类型数据
        /// </summary>
        public static List<AreaType> GetAllAreaType()
        {
            return DAL.AreaTypeService.GetAllAreaType();
        }

        /// <summary>
        /// Removes one area type by its ID and returns the DAL's integer result unchanged.
        /// </summary>
        public static int DeleteAreaType(int atId)
        {
            return DAL.AreaTypeService.DeleteAreaType(atId);
        }
        /// <summary>
        /// Reverse of GetAreaTypeTypeIdByTypeName: it maps an ID back to a name.
        /// </summary>
        public static string GetAreaTypeTypeNameByTypeId(int atId)
        {
            return DAL.AreaTypeService.GetAreaTypeTypeNameByTypeId(atId);
        }
    }
}
