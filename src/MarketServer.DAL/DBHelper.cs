/*
 * Central OleDb access to the Jet database. Each static helper opens a fresh connection through
 * ExecCmd, runs one command and closes that connection. The connection passes from ExecCmd to its
 * caller through a thread-static field, so each helper closes the connection it just opened.
 * Errors are logged and turned into null or 0 instead of being thrown, so callers cannot tell a
 * failure from an empty result. ToIdList cleans comma-separated ids that other services paste into
 * IN clauses.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;

namespace MarketServer.DAL
{
    /// <summary>
    /// OleDB通用类-单例
    /// </summary>
    public sealed class DBHelper
    {
        /// <summary>
        /// 定义全局变量
        /// </summary>
        private static DBHelper dbhelper;
        /// <summary>
        /// 构造方法
        /// </summary>
        private DBHelper()
        {

        }
        /// <summary>
        /// 单件实例
        /// </summary>
        /// <returns></returns>
        public static DBHelper getInstance()
        {
            // The instance is created on the first call; the static helpers below do not use it.
            if (dbhelper == null)
            {
                dbhelper = new DBHelper();
            }
            return dbhelper;
        }

        /// <summary>
        /// 定义连接字符串
        /// </summary>
        static string connString = @"Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\Data\SMDB.mdb;User ID=admin;Password=;Jet OLEDB:Database Password=<database-password>;Persist Security Info=True";

        /// <summary>
        /// 连接对象，每个线程一个，同时到来的请求不会关闭彼此的连接
        /// </summary>
        [ThreadStatic]
        static OleDbConnection Conn;
        /// <summary>
        /// 执行sql语句返回OleDbCommand对象
        /// </summary>
        /// <param name="sql"></param>
        /// <param name="sp"></param>
        /// <returns></returns>
        static OleDbCommand ExecCmd(string sql, params OleDbParameter[] sp)
        {
            // Each call replaces Conn with a new connection, so a helper must finish with it
            // before the next call on the same thread. Closing it is the caller's job.
            Conn = new OleDbConnection(connString);
            OleDbCommand Cmd = new OleDbCommand(sql, Conn);
            // With params, leaving out the parameters gives an empty array, so null arrives only
            // when passed explicitly.
            if (sp != null)
            {
                Cmd.Parameters.AddRange(sp);
            }
            
            Conn.Open();
            return Cmd;
        }

        /// <summary>
        /// 将逗号分隔的ID列表整理为只含数字的列表
        /// </summary>
        /// <param name="ids"></param>
        /// <returns></returns>
        internal static string ToIdList(string ids)
        {
            // Spaces and single quotes around each piece are trimmed and non-integers are dropped,
            // so "1, '2',x,3" becomes "1,2,3". Null or empty input gives an empty string.
            List<string> list = new List<string>();
            if (!string.IsNullOrEmpty(ids))
            {
                foreach (string part in ids.Split(','))
                {
                    int id;
                    if (int.TryParse(part.Trim().Trim('\''), out id))
                    {
                        list.Add(id.ToString());
                    }
                }
            }
            return string.Join(",", list.ToArray());
        }

        /// <summary>
        /// 执行sql语句返回OleDbDataReader对象
        /// </summary>
        /// <param name="sql"></param>
        /// <returns></returns>
        public static OleDbDataReader GetReader(string sql, params OleDbParameter[] sp)
        {
            try
            {
                // CloseConnection ties the connection to the reader, so disposing the reader
                // closes it. The caller must dispose the reader and must handle a null result.
                return ExecCmd(sql, sp).ExecuteReader(CommandBehavior.CloseConnection);
            }
            catch (Exception ex)
            {
                ClassLogService.LogError("执行sql语句返回OleDbDataReader对象::" + Conn.State.ToString(), ex);
                // No reader will own the connection after a failure, so it is disposed here.
                Conn.Dispose();
                return null;
            }
        }
        /// <summary>
        /// 根据sql返回单行单列(一般为聚合方法:Count、sum、avg、max、min)
        /// </summary>
        /// <param name="sql"></param>
        /// <returns></returns>
        public static object GetScalar(string sql, params OleDbParameter[] sp)
        {
            try
            {
                // ExecuteScalar reads the first column of the first row. No row gives null, and a
                // database NULL arrives as DBNull, which is mapped to null as well.
                object obj = ExecCmd(sql, sp).ExecuteScalar();
                Conn.Close();
                Conn.Dispose();
                if (obj is DBNull)
                {
                    return null;
                }
                else
                {
                    return obj;
                }

            }
            catch (Exception ex)
            {
                ClassLogService.LogError(string.Format("执行sql语句返回单行单列值::连接对象：{0}——执行的Sql语句：{1}", Conn.State.ToString(), sql), ex);
                Conn.Dispose();
                return null;
            }
        }

        /// <summary>
        /// 返回受影响的行数(一般为insert、update、delete)
        /// </summary>
        /// <param name="sql"></param>
        /// <returns></returns>
        public static int GetQuery(string sql, params OleDbParameter[] sp)
        {
            try
            {
                // On error this returns 0, the same value as an update that matched no rows.
                int count = ExecCmd(sql, sp).ExecuteNonQuery();
                Conn.Close();
                Conn.Dispose();
                return count;
            }
            catch (Exception ex)
            {
                ClassLogService.LogError(string.Format("执行增、删、改返回受影响的行数::连接对象：{0}——执行的Sql语句：{1}", Conn.State.ToString(), sql),ex);
                Conn.Dispose();
                return 0;
            }

        }


        /// <summary>
        /// 根据sql返回DataTable
        /// </summary>
        /// <param name="sql"></param>
        /// <returns></returns>
        public static DataTable GetDataTable(string sql, params OleDbParameter[] sp)
        {
            try
            {
                DataSet ds = new DataSet("MarketServer");
                // The adapter gets a command whose connection is already open, and Fill leaves an
                // open connection open, so it is closed explicitly below.
                OleDbDataAdapter oda = new OleDbDataAdapter(ExecCmd(sql, sp));
                oda.Fill(ds);
                Conn.Close();
                Conn.Dispose();
                // Only the first result table is returned.
                return ds.Tables[0];
            }
            catch (Exception ex)
            {
                ClassLogService.LogError(string.Format("根据sql返回DataTable::连接对象：{0}——执行的Sql语句：{1}", Conn.State.ToString(), sql),ex);
                Conn.Dispose();
                return null;
            }
        }
    }
}
