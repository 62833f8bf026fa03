/*
 * Manages the Computer table, where each row links a client IP and a computer number to an area
 * type id. Every statement goes through DBHelper with positional OLE DB parameters, so each
 * parameter array follows the order of the placeholders in its SQL. Lookups return counts or a
 * single Computer model, and the listing joins in the area type name.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.OleDb;

    public class ComputerService
    {
        /// <summary>
        /// computer.AreaType has to be set, because its AtId fills the third column.
        /// </summary>
        public static int AddComputer(Computer computer)
        {
            string sql = "insert into Computer (cIP,CNum,atId)values(@CIP,@CNum,@AtId)";
            OleDbParameter[] sp = new OleDbParameter[3];
            sp[0] = new OleDbParameter("@CIP", computer.CIP);
            sp[1] = new OleDbParameter("@CNum", computer.CNum);
            sp[2] = new OleDbParameter("@AtId", computer.AreaType.AtId);
            return DBHelper.GetQuery(sql, sp);
        }

        public static int DeleteComputer(string cNums)
        {
            List<string> names = new List<string>();
            List<OleDbParameter> sp = new List<OleDbParameter>();
            foreach (string part in (cNums ?? string.Empty).Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string value = part.Trim().Trim('\'');
                string name = "@CNum" + sp.Count;
                names.Add(name);
                sp.Add(new OleDbParameter(name, value));
            }
            string sql = string.Format("delete from Computer where cNum in ({0})", string.Join(",", names));
            return DBHelper.GetQuery(sql, sp.ToArray());
        }

        public static int DeleteComputer(int firstNo, int lastNo)
        {
            string sql = "delete from Computer where cNum between @FirstNo and @LastNo";
            OleDbParameter[] sp = new OleDbParameter[2];
            sp[0] = new OleDbParameter("@FirstNo", firstNo);
            sp[1] = new OleDbParameter("@LastNo", lastNo);
            return DBHelper.GetQuery(sql, sp);
        }

        /// <summary>
        /// The inner join leaves out computers whose atId has no AreaType row.
        /// </summary>
        public static DataTable GetAllComputers()
        {
            string sql = "SELECT c.cIP, c.cNum, [at].AtName FROM (computer c INNER JOIN AreaType [at] ON c.AtId = [at].AtId)";
            return DBHelper.GetDataTable(sql);
        }

        public static int UpdateComputerAreaType(int currentAtId, int AtId)
        {
            string sql = "update Computer set atId=@AtId  where atId=@CurrentAtId";
            OleDbParameter[] sp = new OleDbParameter[2];
            sp[0] = new OleDbParameter("@AtId", AtId);
            sp[1] = new OleDbParameter("@CurrentAtId", currentAtId);
            return DBHelper.GetQuery(sql, sp);
        }

        public static int UpdateComputerAreaTypeByNo(int firstNo, int lastNo, int type)
        {
            string sql = "update Computer set atId=@AtId where CNum between @FirstNo and @LastNo";
            OleDbParameter[] sp = new OleDbParameter[3];
            sp[0] = new OleDbParameter("@AtId", type);
            sp[1] = new OleDbParameter("@FirstNo", firstNo.ToString());
            sp[2] = new OleDbParameter("@LastNo", lastNo.ToString());
            return DBHelper.GetQuery(sql, sp);
        }

        /// <summary>
        /// Returns the number of matching rows; a result above 0 means the number is already used.
        /// </summary>
        public static int IsExistComputerNum(string num)
        {
            string sql = "select count(*) from Computer where CNum=@CNum";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@CNum", num) };
            return Convert.ToInt32(DBHelper.GetScalar(sql, sp));
        }

        public static int IsExistComputerCIp(string cIP)
        {
            string sql = "select count(*) from Computer where CIP=@CIP";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@CIP", cIP) };
            return Convert.ToInt32(DBHelper.GetScalar(sql, sp));
        }

        /// <summary>
        /// Finds the computer by its IP and returns null when none matches or the query fails, as
        /// GetClass does.
        /// </summary>
        public static Computer GetComputerById(string clientIP)
        {
            string sql = "select CNum,CIP,atId from Computer where CIP=@CIP";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@CIP", clientIP) };
            return ClassService.GetClass<Computer>(sql, sp);
        }
    }
}
