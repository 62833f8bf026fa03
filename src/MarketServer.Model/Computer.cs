/*
 * Describes one computer row, its IP, its number and the area type it belongs to, filled from a
 * DbDataReader row. Only the area type's id is read from the row, so AreaType.AtName stays null
 * unless it is set elsewhere.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class Computer : IDataBase
    {
        /// <summary>
        /// IP地址
        /// </summary>
        public string CIP { get; set; }
        /// <summary>
        /// 编号
        /// </summary>
        public int CNum { get; set; }
        /// <summary>
        /// 区域类型
        /// </summary>
        public AreaType AreaType { get; set; }
        public Computer()
        {
            // Creates the nested AreaType up front so FillWithReader can assign AtId without a
            // null check.
            this.AreaType = new AreaType();
        }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "cip":
                            CIP = Convert.ToString(reader[i]); break;
                        case "cnum":
                            CNum = Convert.ToInt32(reader[i]); break;
                        case "atid":
                            // The atid column is stored in the nested object, not on Computer
                            // itself.
                            AreaType.AtId = Convert.ToInt32(reader[i]); break;
                        default:
                            break;
                    }
                }
        }


    }
}
