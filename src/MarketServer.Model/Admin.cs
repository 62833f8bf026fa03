/*
 * Holds one administrator row and fills it from the current row of a DbDataReader through
 * FillWithReader. Column names are matched case-insensitively by lowercasing them. Unknown columns
 * are ignored, and a closed reader leaves every property unchanged.
 */
using System;
using System.Data.Common;

namespace MarketServer.Model
{
    public class Admin:IDataBase
    {
        /// <summary>
        /// 管理员 编号
        /// </summary>
        public int AId { get; set; }
        /// <summary>
        /// 管理员 名称
        /// </summary>
        public string AName { get; set; }
        /// <summary>
        /// 管理员 密码
        /// </summary>
        public string APassWord { get; set; }
        public void FillWithReader(DbDataReader reader)
        {
            if (!reader.IsClosed)
                for (int i = 0; i < reader.VisibleFieldCount; i++)
                {
                    switch (reader.GetName(i).ToLower())
                    {
                        case "aid":
                            // Unlike the other cases, the value is fetched by the name "aId"
                            // rather than by position i, so the lookup depends on the reader
                            // resolving that name. Convert.ToInt32 throws if the column holds
                            // DBNull.
                            AId = Convert.ToInt32(reader["aId"]);
                            break;
                        case "aname":
                            AName = Convert.ToString(reader["aName"]);
                            break;
                        case "apassword":
                            APassWord = Convert.ToString(reader["aPassWord"]);
                            break;
                        default:
                            break;
                    }
                }
        }
    }
}
