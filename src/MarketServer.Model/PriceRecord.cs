/*
 * Records a price entry for a goods id: the price, the admin id and the time, read from a
 * DbDataReader row. Names are matched after lowercasing, and unknown columns fall to the empty
 * default case.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class PriceRecord : IDataBase
    {
        public int GiId { get; set; }
        public double PrPrice { get; set; }
        public int AId { get; set; }
        public string PrTime { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "giid":
                            GiId = Convert.ToInt32(reader[i]);
                            break;
                        case "prprice":
                            PrPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "aid":
                            AId = Convert.ToInt32(reader[i]);
                            break;
                        case "prtime":
                            PrTime = Convert.ToString(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
        }
    }
}
