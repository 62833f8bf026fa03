/*
 * Holds a supplier's details: id, name, address, contact, two phone numbers, SiQQ and remark.
 * FillWithReader reads the current row of an open DbDataReader and assigns each column whose
 * lowercased name matches a property. The switch has no default, so extra columns are passed over,
 * and properties whose column is missing stay null or 0.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    /// <summary>
    /// 供应商信息
    /// </summary>
    public class SupplierInfo : IDataBase
    {
        public int SiId { get; set; }
        public string SiName { get; set; }
        public string SiAddress { get; set; }
        public string SiContact { get; set; }
        public string SiPhone1 { get; set; }
        public string SiPhone2 { get; set; }
        public string SiQQ { get; set; }
        public string SiRemark { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
            {
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    // Lowercasing the column name makes the match case-insensitive, so SiPhone1,
                    // SIPHONE1 and siphone1 all reach the same case.
                    switch (reader.GetName(i).ToLower())
                    {
                        case "siid":
                            // Only SiId is numeric, and Convert.ToInt32 throws on DBNull or on
                            // text that is not an integer.
                            SiId = Convert.ToInt32(reader[i]);
                            break;
                        case "siname":
                            SiName = Convert.ToString(reader[i]);
                            break;
                        case "siaddress":
                            SiAddress= Convert.ToString(reader[i]);
                            break;
                        case "sicontact":
                            SiContact= Convert.ToString(reader[i]);
                            break;
                        case "siphone1":
                            // Phone numbers are kept as strings, so leading zeros and separators
                            // survive as stored.
                            SiPhone1 = Convert.ToString(reader[i]);
                            break;
                        case "siphone2":
                            SiPhone2 = Convert.ToString(reader[i]);
                            break;
                        case "siqq":
                            SiQQ = Convert.ToString(reader[i]);
                            break;
                        case "siremark":
                            SiRemark = Convert.ToString(reader[i]);
                            break;
                    }
                }
            }
        }
    }
}
