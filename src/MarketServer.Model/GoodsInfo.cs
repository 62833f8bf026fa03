/*
 * Holds a goods record as read from the database: its id, type id and type name, name, stock
 * number, price, unit, picture and sort order. FillWithReader walks the visible columns of the
 * reader's current row once, lowercases each name and copies the value into the matching property
 * through Convert. A query may therefore return any subset of these columns, in any order.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    /// <summary>
    /// 商品信息
    /// </summary>
    public class GoodsInfo : IDataBase
    {
        public int GiId { get; set; }
        public int GtId { get; set; }
        public string GtName { get; set; }
        public string GiName { get; set; }
        public long GiNumber { get; set; }
        public double GiPrice { get; set; }
        public string GiUnit { get; set; }
        public string GiPic { get; set; }
        public int GiSort { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            // Reading a closed reader would throw, so the method does nothing in that case and the
            // properties keep their previous values.
            if (!reader.IsClosed)
            {
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "giid":
                            // Convert.ToInt32 rounds a fractional value to the nearest even
                            // integer, so 2.5 becomes 2. It throws on DBNull or on a value outside
                            // the int range.
                            GiId = Convert.ToInt32(reader[i]);
                            break;
                        case "gtid":
                            GtId = Convert.ToInt32(reader[i]);
                            break;
                        case "gtname":
                            GtName = Convert.ToString(reader[i]);
                            break;
                        case "giname":
                            GiName = Convert.ToString(reader[i]);
                            break;
                        case "giprice":
                            GiPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "ginumber":
                            // GiNumber is read as a 64-bit value, so counts above int.MaxValue
                            // fit.
                            GiNumber = Convert.ToInt64(reader[i]);
                            break;
                        case "giunit":
                            GiUnit = Convert.ToString(reader[i]);
                            break;
                        case "gipic":
                            // A DBNull picture column becomes an empty string, because
                            // Convert.ToString returns String.Empty for DBNull.
                            GiPic = Convert.ToString(reader[i]);
                            break;
                        case "gisort":
                            GiSort = Convert.ToInt32(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
            }
        }
    }
}
