/*
 * Holds a goods type row (id, name and sort value), filled from the current row of a DbDataReader
 * by matching lowercased column names.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class GoodsType : IDataBase
    {
        public int GtId { get; set; }
        public string GtName { get; set; }
        public int GtSort { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
            {
                // Each visible column is visited once. If two columns share a name, the later one
                // wins because values are read by position.
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "gtid":
                            GtId = Convert.ToInt32(reader[i]);
                            break;
                        case "gtname":
                            GtName = Convert.ToString(reader[i]);
                            break;
                        case "gtsort":
                            GtSort = Convert.ToInt32(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
            }
        }
    }
}
