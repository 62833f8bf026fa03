/*
 * Manages waiters with soft deletion: deleting sets isDelete to 1, and the listings and the name
 * lookup skip such rows, while the lookup by id does not. The waiter row with a fixed name also
 * holds a date-time in its wPhone column. UpdateWaiterPhone writes that value and GetWaiterPhone
 * reads it back.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.OleDb;

    public class WaiterService
    {
        /// <summary>
        /// Ordered by descending id, while GetWaiterInfolist returns the same rows in ascending
        /// order as models.
        /// </summary>
        public static DataTable GetAllWaiter()
        {
            string sql = "select wID,wName,wPhone from waiter where isDelete=0 order by wId desc";
            return DBHelper.GetDataTable(sql);
        }

        public static List<Waiter> GetWaiterInfolist()
        {
            string sql = "select wID,wName,wPhone from waiter where isDelete=0 order by wId asc";
            return ListService.GetListService<Waiter>(sql);
        }

        public static int AddWaiterInfo(Waiter waiter)
        {
            string sql = "insert into waiter (wName,wPhone) values (@WName,@WPhone)";
            OleDbParameter[] sp = new OleDbParameter[2];
            sp[0] = new OleDbParameter("@WName", waiter.WName);
            sp[1] = new OleDbParameter("@WPhone", waiter.WPhone);
            return DBHelper.GetQuery(sql, sp);
        }

        public static int UpdateWaiterInfo(Waiter waiter)
        {
            string sql = "update waiter set wName=@WName,wPhone=@WPhone where wID=@WId";
            OleDbParameter[] sp = new OleDbParameter[3];
            sp[0] = new OleDbParameter("@WName", waiter.WName);
            sp[1] = new OleDbParameter("@WPhone", waiter.WPhone);
            sp[2] = new OleDbParameter("@WId", waiter.WId);
            return DBHelper.GetQuery(sql, sp);
        }

        public static int DeleteWaiterInfo(string Ids)
        {
            List<string> names = new List<string>();
            List<OleDbParameter> sp = new List<OleDbParameter>();
            foreach (string part in (Ids ?? string.Empty).Split(new char[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                int id;
                if (int.TryParse(part.Trim().Trim('\''), out id))
                {
                    string name = "@WId" + sp.Count;
                    names.Add(name);
                    sp.Add(new OleDbParameter(name, id));
                }
            }
            string sql = string.Format("update Waiter set isDelete=1 where wID in ({0})", string.Join(",", names));
            return DBHelper.GetQuery(sql, sp.ToArray());
        }

        /// <summary>
        /// Doesn't filter on isDelete, so a soft-deleted waiter is still found.
        /// </summary>
        public static Waiter GetWaiterInfoByID(int wID)
        {
            string sql = "select wID,wName,wPhone from waiter where wID=@WId";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@WId", wID) };
            return ClassService.GetClass<Waiter>(sql, sp);
        }

        /// <summary>
        /// Only active waiters match; when several share the name, the first row returned decides.
        /// </summary>
        public static int GetWaiterIdByName(string wName)
        {
            string sql = "select wId from waiter where isDelete=0 and wName=@WName";
            OleDbParameter[] sp = new OleDbParameter[] { new OleDbParameter("@WName", wName) };
            return Convert.ToInt32(DBHelper.GetScalar(sql, sp));
        }

        /// <summary>
        /// Reads wPhone of the row with the fixed name and converts it with Convert.ToDateTime, so
        /// that column must hold text in a date format.
        /// </summary>
        public static DateTime GetWaiterPhone()
        {
            string sql = "select wPhone from waiter where wName=@WName";
            OleDbParameter[] dBParameterArray1 = new OleDbParameter[] { new OleDbParameter("@WName", "送货员") };
            return Convert.ToDateTime(DBHelper.GetScalar(sql, dBParameterArray1));
        }

        /// <summary>
        /// Writes the given string into wPhone of every waiter row with the fixed name, with no
        /// isDelete check, and returns the number of rows changed.
        /// </summary>
        public static int UpdateWaiterPhone(string nowDateTime)
        {
            string sql = "update Waiter set wPhone=@WPhone where wName =@WName";
            OleDbParameter[] sp = new OleDbParameter[2];
            sp[0] = new OleDbParameter("@WPhone", nowDateTime);
            sp[1] = new OleDbParameter("@WName", "送货员");
            return DBHelper.GetQuery(sql, sp);
        }
    }
}
