/*
 * Holds one area type row, an id and a name, filled from a DbDataReader that is already on a row.
 * Column names are compared after lowercasing, so "AtId" and "atid" both match.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class AreaType : IDataBase
    {
        public int AtId { get; set; }
        public string AtName { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
            {
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "atid":
                            // Values are read by index i, so if two columns share a name, the
                            // later column overwrites the earlier value.
                            AtId = Convert.ToInt32(reader[i]);
                            break;
                        case "atname":
                            AtName = Convert.ToString(reader[i]);
                            break;
                        default:
                            break;
                    }
                }
            }
        }
    }
}
