/*
 * Writes the goods and recommended-goods tables of the goods database through its own connection
 * string rather than DBHelper, opening and disposing one connection per call. The two delete
 * methods empty a whole table, and the insert methods add one row per call. Failures are logged
 * and turned into a sentinel return value instead of an exception.
 */
namespace MarketServer.DAL
{
    using MarketServer.Model;
    using System;
    using System.Data.OleDb;

    public class ClientService
    {
        /// <summary>
        /// Points at GoodsList.mdb under the application's data directory. |DataDirectory| is
        /// expanded at run time from the app domain's data directory setting.
        /// </summary>
        private static string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\\Data\\GoodsList.mdb;User ID=admin;Password=;Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD;Persist Security Info=True";

        /// <summary>
        /// OLE DB binds parameters by position, not by name, so the Add calls follow the order of
        /// the VALUES list. The explicit types and sizes fix how each value is sent to Jet. Returns
        /// the rows inserted (1 for this single-row insert), or 0 after logging an error.
        /// </summary>
        public static int AddClientGoods(GoodsList goodsList)
        {
            try
            {
                string sql = "insert into goodsList(glId,glTypeSort,glType,glName,glPrice,glUnit,glPic,glSort)Values(@GlId,GlTypeSort,@GlType,@GlName,@GlPrice,@GlUnit,@GlPic,@GlSort)";
                using (OleDbConnection connection = new OleDbConnection(connString))
                {
                    OleDbCommand command = new OleDbCommand(sql, connection);
                    command.Parameters.Add("@GlId", OleDbType.Integer).Value = goodsList.GlId;
                    command.Parameters.Add("@GlTypeSort", OleDbType.Integer).Value = goodsList.GlTypeSort;
                    command.Parameters.Add("@GlType", OleDbType.LongVarChar, 10).Value = goodsList.GlType;
                    command.Parameters.Add("@GlName", OleDbType.LongVarChar, 30).Value = goodsList.GlName;
                    command.Parameters.Add("@GlPrice", OleDbType.Double).Value = goodsList.GlPrice;
                    command.Parameters.Add("@GlUnit", OleDbType.LongVarChar, 2).Value = goodsList.GlUnit;
                    command.Parameters.Add("@GlPic", OleDbType.LongVarWChar, 35).Value = goodsList.GlPic;
                    command.Parameters.Add("@GlSort", OleDbType.Integer).Value = goodsList.GlSort;
                    connection.Open();
                    int count = command.ExecuteNonQuery();
                    connection.Close();
                    return count;
                }
            }
            catch (Exception exception)
            {
                ClassLogService.LogError("增加客户端商品方法", exception);
                return 0;
            }
        }

        /// <summary>
        /// Same pattern as AddClientGoods for one recommended-goods row, without a sort column. A
        /// result of 0 means a failure that was logged.
        /// </summary>
        public static int AddClientRcdGoods(RecdGoods goodsList)
        {
            try
            {
                string sql = "insert into recdGoods (rgid,rgcomname,rgcontact,rggoodsname,rgprice,rgunit,rgpic)values(@rgid,@rgcomname,@rgcontact,@rggoodsname,@rgprice,@rgunit,@rgpic)";
                using (OleDbConnection connection = new OleDbConnection(connString))
                {
                    OleDbCommand command = new OleDbCommand(sql, connection);
                    command.Parameters.Add("@rgid", OleDbType.Integer).Value = goodsList.RgId;
                    command.Parameters.Add("@rgcomname", OleDbType.LongVarChar, 30).Value = goodsList.RgComName;
                    command.Parameters.Add("@rgcontact", OleDbType.LongVarChar, 20).Value = goodsList.RgContact;
                    command.Parameters.Add("@rggoodsname", OleDbType.LongVarChar, 30).Value = goodsList.rgGoodsName;
                    command.Parameters.Add("@rgprice", OleDbType.Double).Value = goodsList.RgPrice;
                    command.Parameters.Add("@rgunit", OleDbType.LongVarChar, 2).Value = goodsList.RgUnit;
                    command.Parameters.Add("@rgpic", OleDbType.LongVarWChar, 35).Value = goodsList.RgPic;
                    connection.Open();
                    int count = command.ExecuteNonQuery();
                    connection.Close();
                    return count;
                }
            }
            catch (Exception exception)
            {
                ClassLogService.LogError("增加客户端普通商品方法", exception);
                return 0;
            }
        }

        /// <summary>
        /// Removes every row of GoodsList. On failure it returns -1 rather than 0, so a caller can
        /// tell an error apart from an already empty table, which returns 0.
        /// </summary>
        public static int DeleteClientGoods()
        {
            try
            {
                string sql = "delete from GoodsList ";
                using (OleDbConnection connection = new OleDbConnection(connString))
                {
                    OleDbCommand command = new OleDbCommand(sql, connection);
                    connection.Open();
                    int count = command.ExecuteNonQuery();
                    connection.Close();
                    return count;
                }
            }
            catch (Exception exception)
            {
                ClassLogService.LogError("删除所有客户端商品信息", exception);
                return -1;
            }
        }

        /// <summary>
        /// Empties recdGoods the same way, with the same -1 failure value.
        /// </summary>
        public static int DeleteClientRcdGoods()
        {
            try
            {
                string sql = "delete from recdGoods ";
                using (OleDbConnection connection = new OleDbConnection(connString))
                {
                    OleDbCommand command = new OleDbCommand(sql, connection);
                    connection.Open();
                    int count = command.ExecuteNonQuery();
                    connection.Close();
                    return count;
                }
            }
            catch (Exception exception)
            {
                ClassLogService.LogError("删除所有客户端特别推荐商品信息", exception);
                return -1;
            }
        }

        /// <summary>
        /// An ID with no matching row gives an empty string, because Convert.ToString turns a null
        /// scalar into "". Null is returned only when the query throws.
        /// </summary>
        public static string GetGoodsNameByID(int glID)
        {
            try
            {
                string sql = $"select distinct glName from GoodsList where glID={glID}";
                using (OleDbConnection connection = new OleDbConnection(connString))
                {
                    OleDbCommand command = new OleDbCommand(sql, connection);
                    connection.Open();
                    string name = Convert.ToString(command.ExecuteScalar());
                    connection.Close();
                    return name;
                }
            }
            catch (Exception exception)
            {
                ClassLogService.LogError("获取客户端数据库中对应的商品的名称", exception);
                return null;
            }
        }
    }
}
