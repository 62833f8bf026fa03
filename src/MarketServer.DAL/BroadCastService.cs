/*
 * Reads and overwrites the broadcast text kept in the BroadCast table of the goods database. Each
 * call opens and disposes its own OLE DB connection instead of going through DBHelper.
 */
namespace MarketServer.DAL
{
    using System;
    using System.Data.OleDb;

    public class BroadCastService
    {
        private static string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\\Data\\GoodsList.mdb;User ID=admin;Password=;Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD;Persist Security Info=True";

        /// <summary>
        /// Returns the text column of the first row. Convert.ToString turns a null result (no rows)
        /// or DBNull into an empty string, so callers never get null.
        /// </summary>
        public static string GetBroadCastContent()
        {
            string sql = "select [text] from BroadCast";
            using (OleDbConnection connection = new OleDbConnection(connString))
            {
                OleDbCommand command = new OleDbCommand(sql, connection);
                connection.Open();
                string content = Convert.ToString(command.ExecuteScalar());
                connection.Close();
                return content;
            }
        }

        /// <summary>
        /// There is no WHERE clause, so every BroadCast row gets the new text, and the result is
        /// the number of rows changed. A null argument is stored as an empty string.
        /// </summary>
        public static int UpdateBroadCastContent(string content)
        {
            string sql = "update BroadCast set [text]=@Text";
            using (OleDbConnection connection = new OleDbConnection(connString))
            {
                OleDbCommand command = new OleDbCommand(sql, connection);
                command.Parameters.AddWithValue("@Text", content ?? string.Empty);
                connection.Open();
                int count = command.ExecuteNonQuery();
                connection.Close();
                return count;
            }
        }
    }
}
