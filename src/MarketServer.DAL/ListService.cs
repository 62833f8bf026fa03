/*
 * Turns the rows of a query into a list of model objects. Each row read through DBHelper.GetReader
 * goes into a new T, which fills itself via IDataBase.FillWithReader. On any error, the error is
 * logged and the rows gathered so far are returned, so the result is never null.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class ListService
    {
        /// <summary>
        /// 构造List类
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="sql"></param>
        /// <param name="sp"></param>
        /// <returns></returns>
        public static List<T> GetListService<T>(string sql, params OleDbParameter[] sp) where T : IDataBase, new()
        {
            //声明list集合，存储返回的实体
            List<T> list = new List<T>();
            try
            {
                //using可以自动释放内存
                using (OleDbDataReader reader = DBHelper.GetReader(sql, sp))
                {
                    // A null reader from GetReader makes this call throw, and the catch turns that
                    // into an empty list. Disposing the reader also closes its connection.
                    while (reader.Read())
                    {
                        T t = new T();
                        t.FillWithReader(reader);
                        list.Add(t);
                    }
                }
            }
            catch (Exception ex)
            {
                ClassLogService.LogError("获取当前类集合信息", ex);
            }
            return list;
        }

    }
}
