/*
 * Turns the first row of a parameterized query into a model object: DBHelper supplies the reader,
 * and the type's own FillWithReader copies the columns into it.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System;
    using System.Data.OleDb;

    public class ClassService
    {
        /// <summary>
        /// Gives default(T), which is null for class models, both when the query returns no row and
        /// when it throws. In the second case the error is logged first.
        /// </summary>
        public static T GetClass<T>(string sql, params OleDbParameter[] sp) where T: IDataBase, new()
        {
            T t = default(T);
            try
            {
                using (OleDbDataReader reader = DBHelper.GetReader(sql, sp))
                {
                    if (reader.Read())
                    {
                        t = new T();
                        t.FillWithReader(reader);
                    }
                }
            }
            catch (Exception exception)
            {
                ClassLogService.LogError("获取当前类信息", exception);
                return default(T);
            }
            return t;
        }
    }
}
