/*
 * Holds a waiter row (WId, name and phone), filled from the reader's current row by lowercased
 * column name.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class Waiter : IDataBase
    {
        public int WId { get; set; }
        public string WName { get; set; }
        public string WPhone { get; set; }

        public void FillWithReader(DbDataReader reader)
        {
            // A closed reader is skipped. Otherwise each visible column is checked once, and
            // unmatched names fall to the empty default.
            if (!reader.IsClosed)
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "wid":
                            // A NULL id throws from Convert.ToInt32, while NULL name or phone
                            // values become empty strings.
                            WId = Convert.ToInt32(reader[i]);
                            break;
                        case "wname":
                            WName = Convert.ToString(reader[i]);
                            break;
                        case "wphone":
                            WPhone = Convert.ToString(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
        }
    }
}
