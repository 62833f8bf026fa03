/*
 * Maps one delivery record row from a DbDataReader: goods id, price, quantity, total, AId, WId and
 * time. Columns are matched by lowercased name in a single pass over the visible fields. Columns
 * not listed are skipped, and properties for absent columns keep their defaults (0 or null).
 * DrTotal is read as stored, not computed from DrPrice and DrNumber.
 */
using System;
using System.Data.Common;
namespace MarketServer.Model
{
    public class DeliverRecord : IDataBase
    {
        public int DrId { get; set; }
        public int GiId { get; set; }
        public double DrPrice { get; set; }
        public long DrNumber { get; set; }
        public double DrTotal { get; set; }
        public int AId { get; set; }
        public int WId { get; set; }
        public string DrTime { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            // A closed reader is skipped silently, leaving the object as it was. The reader must
            // already be on a row, since this method never calls Read().
            if (!reader.IsClosed)
            {
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "drid":
                            DrId = Convert.ToInt32(reader[i]);
                            break;
                        case "giid":
                            GiId = Convert.ToInt32(reader[i]);
                            break;
                        case "drprice":
                            DrPrice = Convert.ToDouble(reader[i]);
                            break;
                        case "drnumber":
                            DrNumber = Convert.ToInt64(reader[i]);
                            break;
                        case "drtotal":
                            DrTotal = Convert.ToDouble(reader[i]);
                            break;
                        case "aid":
                            AId = Convert.ToInt32(reader[i]);
                            break;
                        case "wid":
                            WId = Convert.ToInt32(reader[i]);
                            break;
                        case "drtime":
                            // The time is kept as text. A datetime column is formatted by
                            // Convert.ToString using the current culture.
                            DrTime = Convert.ToString(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
            }
        }
    }
}
