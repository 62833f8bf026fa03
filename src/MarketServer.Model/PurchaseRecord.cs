/*
 * Stores one purchase row: goods id, supplier id, quantity, buy, sale and other prices, total,
 * admin id and time. FillWithReader copies each recognised lowercased column of the reader's
 * current row into its property. The switch has no default case, so unrecognised columns match
 * nothing and are skipped. The total is taken from the row, not derived from the prices and
 * quantity.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class PurchaseRecord : IDataBase
    {
        public int GiId { get; set; }
        public int SiId { get; set; }
        public int PrNumber { get; set; }
        public double PrBuyPrice { get; set; }
        public double PrSalePrice { get; set; }
        public double PrOtherPrice { get; set; }
        public double PrTotal { get; set; }
        public int AId { get; set; }
        public string PrTime { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            // The loop runs only on an open reader, and the caller must already have moved it to a
            // row with Read().
            if (!reader.IsClosed)
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "giid":
                            GiId = Convert.ToInt32(reader[i]);
                            break;
                        case "siid":
                            SiId = Convert.ToInt32(reader[i]);
                            break;
                        case "prnumber":
                            // PrNumber is an int, so a quantity of 3.6 stored in a decimal column
                            // is rounded to 4 by Convert.ToInt32.
                            PrNumber = Convert.ToInt32(reader[i]);
                            break;
                        case "prbuyprice":
                            PrBuyPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "prsaleprice":
                            PrSalePrice = Convert.ToDouble(reader[i]);
                            break;
                        case "protherprice":
                            PrOtherPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "prtotal":
                            PrTotal = Convert.ToDouble(reader[i]);
                            break;
                        case "aid":
                            AId = Convert.ToInt32(reader[i]);
                            break;
                        case "prtime":
                            // The time stays in the column's text form, and a datetime value is
                            // formatted with the current culture.
                            PrTime = Convert.ToString(reader[i]);
                            break;
                    }
                }
        }
    }
}
