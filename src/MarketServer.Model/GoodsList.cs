/*
 * Represents one goods list entry with a type label and two sort keys, one for the type and one
 * for the item. FillWithReader maps the current reader row column by column on lowercased names.
 * Unmatched columns are ignored, and a closed reader is left untouched. Unlike GoodsInfo, it
 * carries no stock number and gives the type as text (GlType) rather than as an id.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    /// <summary>
    /// 商品列表
    /// </summary>
    public class GoodsList : IDataBase
    {
        /// <summary>
        /// 编号
        /// </summary>
        public int GlId { get; set; }
        /// <summary>
        /// 类型排序
        /// </summary>
        public int GlTypeSort { get; set; }
        /// <summary>
        /// 名称
        /// </summary>
        public string GlType { get; set; }
        public string GlName { get; set; }
        public double GlPrice { get; set; }
        public string GlUnit { get; set; }
        public string GlPic { get; set; }
        public int GlSort { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            // Only VisibleFieldCount fields are visited, so hidden columns that a provider adds to
            // the result are not read.
            if (!reader.IsClosed)
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "glid":
                            GlId = Convert.ToInt32(reader[i]);
                            break;
                        case "gltypesort":
                            // Both gltypesort and glsort go through Convert.ToInt32, so a NULL
                            // sort value throws instead of defaulting to 0.
                            GlTypeSort = Convert.ToInt32(reader[i]);
                            break;
                        case "gltype":
                            GlType = Convert.ToString(reader[i]);
                            break;
                        case "glname":
                            GlName = Convert.ToString(reader[i]);
                            break;
                        case "glprice":
                            GlPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "glsort":
                            GlSort = Convert.ToInt32(reader[i]);
                            break;
                        case "glunit":
                            GlUnit = Convert.ToString(reader[i]);
                            break;
                        case "glpic":
                            GlPic = Convert.ToString(reader[i]);
                            // String columns such as glpic turn a NULL into an empty string rather
                            // than null.
                            break;
                        default:
                            break;
                    }
                }
        }
    }
}
