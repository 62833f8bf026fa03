/*
 * Captures one sale row from a DbDataReader: goods id, unit price, quantity, total, admin id,
 * customer and time. Every visible column of the current row is checked once by lowercased name.
 * Unmatched names hit the empty default, and properties whose column is absent keep 0 or null.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class SellRecord : IDataBase
    {
        public int SrId { get; set; }
        public int GiId { get; set; }
        public double SrPrice { get; set; }
        public long SrNumber { get; set; }
        public double SrTotal { get; set; }
        public int AId { get; set; }
        public string SrCustomer { get; set; }
        public string SrTime { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            // Nothing is read from a closed reader. Since Read() is never called here, the caller
            // decides which row is mapped.
            if (!reader.IsClosed)
            {
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "srid":
                            SrId = Convert.ToInt32(reader[i]);
                            break;
                        case "giid":
                            GiId = Convert.ToInt32(reader[i]);
                            break;
                        case "srprice":
                            SrPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "srnumber":
                            // The quantity is converted with Convert.ToInt32 and then widened to
                            // the long property.
                            SrNumber = Convert.ToInt32(reader[i]);
                            break;
                        case "srtotal":
                            // SrTotal is copied as stored rather than computed from SrPrice and
                            // SrNumber.
                            SrTotal = Convert.ToDouble(reader[i]);
                            break;
                        case "aid":
                            AId = Convert.ToInt32(reader[i]);
                            break;
                        case "srcustomer":
                            // SrCustomer is free text, and a NULL customer becomes an empty string
                            // through Convert.ToString.
                            SrCustomer = Convert.ToString(reader[i]);
                            break;
                        case "srtime":
                            SrTime = Convert.ToString(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
            }
        }
    }
}
