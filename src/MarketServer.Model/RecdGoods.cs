/*
 * Holds one RecdGoods row keyed by RgId: company name, contact, goods name, unit, price and
 * picture. FillWithReader copies each lowercased-name match from the reader's current row. With no
 * default case, other columns are passed over.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class RecdGoods : IDataBase
    {
        public int RgId { get; set; }
        public string RgComName { get; set; }
        public string RgContact { get; set; }
        public string rgGoodsName { get; set; }
        public string RgUnit { get; set; }
        public double RgPrice { get; set; }
        public string RgPic { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
            {
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "rgid":
                            RgId = Convert.ToInt32(reader[i]);
                            break;
                        case "rgcomname":
                            RgComName = Convert.ToString(reader[i]);
                            break;
                        case "rgcontact":
                            RgContact = Convert.ToString(reader[i]);
                            break;
                        case "rggoodsname":
                            // The goods name goes into the lower-case rgGoodsName property.
                            // Because the switch key is already lowercased, the column may be
                            // spelled with any case.
                            rgGoodsName = Convert.ToString(reader[i]);
                            break;
                        case "rgprice":
                            RgPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "rgunit":
                            RgUnit = Convert.ToString(reader[i]);
                            break;
                        case "rgpic":
                            RgPic = Convert.ToString(reader[i]);
                            break;
                    }
                }
            }
        }
    }
}
