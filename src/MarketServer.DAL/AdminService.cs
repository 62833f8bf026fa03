/*
 * Reads and writes the Admin table through DBHelper, and keeps a value inside each encrypted
 * aPassWord. Ordinary admins are soft-deleted by setting IsDelete to 1. The row named SuperAdmin
 * is left out of the general list and has its own two methods. EncryptoString and DecryptoString
 * configure the static CryptoHelper, run one operation and clear it, and every encrypt or decrypt
 * here goes through them. GetAdminPassword and UpdateAdminPassword split the decrypted text at the
 * first '#', then read or replace the part before it.
 */
using System;
using System.Text;
using MarketServer.Model;
using System.Data;
using System.Windows.Forms;
using System.Data.OleDb;
using Dralatia.License.Crypto;
namespace MarketServer.DAL
{
    public class AdminService
    {
        /// <summary>
        /// 获取所有的管理员
        /// </summary>
        /// <returns></returns>
        public static DataTable GetAllAdmin()
        {
            // Deleted rows and the SuperAdmin row are left out, so UpdateAdminPassword, which
            // loops over this result, never rewrites them. It relies on the column order aId,
            // aName, aPassWord, indexing them as 0, 1 and 2.
            string sql = "select aId,aName,aPassWord from Admin where IsDelete=0 and aName<>'SuperAdmin' order by aId desc";
            return DBHelper.GetDataTable(sql);
        }
        /// <summary>
        /// 添加管理员
        /// </summary>
        /// <param name="admin"></param>
        /// <returns></returns>
        public static int AddAdminInfo(Admin admin)
        {
            // aId and IsDelete are not supplied and are left to the table. OleDb binds parameters
            // by position, so the array must follow the placeholder order.
            string sql = "insert into Admin (aName,aPassWord) values (@AName,@APassWord)";
            OleDbParameter[] sp = 
            {
                new OleDbParameter("@AName",admin.AName),
                new OleDbParameter("@APassWord",admin.APassWord)
             };
            return DBHelper.GetQuery(sql, sp);
        }
        /// <summary>
        /// 更新管理员信息
        /// </summary>
        /// <param name="admin"></param>
        /// <returns></returns>
        public static int UpdateAdminInfo(Admin admin)
        {
            // The password is written exactly as passed, without going through EncryptoString.
            string sql = "update Admin set aName=@AName,aPassWord=@APassWord where aId=@AId";
            OleDbParameter[] sp = 
            {
                new OleDbParameter("@AName",admin.AName),
                new OleDbParameter("@APassWord",admin.APassWord),
                new OleDbParameter("@AId",admin.AId)
             };
            return DBHelper.GetQuery(sql, sp);
        }
        /// <summary>
        /// 批量删除管理员
        /// </summary>
        /// <param name="Ids"></param>
        /// <returns></returns>
        public static int DeleteAdminInfo(string Ids)
        {
            // Soft delete: rows stay in the table but drop out of GetAllAdmin and
            // GetAdminIDByAdminName. ToIdList keeps only integers, so "3,'7',x" becomes "3,7". If
            // nothing survives, the IN list is empty, the statement fails, and GetQuery logs it
            // and returns 0.
            string sql = string.Format("update Admin set IsDelete=1 where aId in ({0})", DBHelper.ToIdList(Ids));
            return DBHelper.GetQuery(sql);
        }
        /// <summary>
        /// 根据AID获取管理员信息
        /// </summary>
        /// <param name="aId"></param>
        /// <returns></returns>
        public static Admin GetAdminInfoByID(int aId)
        {
            string sql = "select aId,aName,aPassWord from Admin where aId=@AId";
            // There is no IsDelete filter here, so a soft-deleted admin is still found by id.
            return ClassService.GetClass<Admin>(sql, new OleDbParameter("@AId", aId));
        }
        /// <summary>
        /// 根据管理员名称获取对应的ID
        /// </summary>
        /// <param name="aName"></param>
        /// <returns></returns>
        public static int GetAdminIDByAdminName(string aName)
        {
            string sql = "select aID from Admin where isDelete=0 and AName=@AName";
            // GetScalar gives null when no row matches or the query fails, and Convert.ToInt32
            // turns null into 0, so 0 means no active admin has that name. With duplicate names,
            // the first row returned wins.
            return Convert.ToInt32(DBHelper.GetScalar(sql, new OleDbParameter("@AName", aName)));
        }
        /// <summary>
        /// 获取数据库中设置的时间
        /// </summary>
        /// <returns></returns>
        public static DateTime GetAdminPassword()
        {
            // There is no WHERE or ORDER BY, so the row read is whichever one the database yields
            // first, including deleted and SuperAdmin rows.
            string sql = "select top 1  aPassWord  from Admin";
            string str = Convert.ToString(DBHelper.GetScalar(sql));
            str = DecryptoString(str);
            // Precondition: decryption must succeed and the text must contain '#'. A null result
            // throws, and so does a missing '#', because IndexOf gives -1 and Substring(0, -1)
            // fails. The text before the first '#' must parse as a date.
            return Convert.ToDateTime(str.Substring(0, str.IndexOf("#")));
        }
        /// <summary>
        /// 更改时间
        /// </summary>
        /// <param name="nowDateTime"></param>
        /// <returns></returns>
        public static int UpdateAdminPassword(string nowDateTime)
        {
            int returnInt = 0;//返回的是修改的行数
            // Only rows from GetAllAdmin are rewritten, so deleted rows and SuperAdmin keep their
            // old value.
            DataTable dt = AdminService.GetAllAdmin();
            for (int i = 0; i < dt.Rows.Count; i++)
            {
                string str = Convert.ToString(dt.Rows[i][2]);
                str = DecryptoString(str);
                // The method stops at the first row that fails, returning -2 for a decryption
                // failure or -3 for an encryption failure. Earlier rows are already saved, so the
                // table can be left partly rewritten.
                if (str == null)
                {
                    ClassLogService.LogError("解密字符串时出错::", null);
                    return -2;
                }
                // Keeps everything after the first '#' and replaces what comes before it. With
                // nowDateTime "new", "old#rest" becomes "new#rest". Without a '#', IndexOf gives
                // -1, Substring(0) keeps the whole text, and the result is "new#" followed by it.
                str = nowDateTime + "#" + str.Substring(str.IndexOf("#") + 1);
                str = EncryptoString(str);
                if (str == null)
                {
                    return -3;
                }

                // aName is written back unchanged from the same row; only aPassWord changes.
                string sql = "update Admin set aName=@AName,aPassWord=@APassWord where aId=@AId";
                OleDbParameter[] sp = 
                {
                    new OleDbParameter("@AName",dt.Rows[i][1]),
                    new OleDbParameter("@APassWord",str),
                    new OleDbParameter("@AId",dt.Rows[i][0])
                 };
                // The result of GetQuery is not checked, so returnInt counts rows attempted, not
                // rows the database reports as changed.
                DBHelper.GetQuery(sql, sp);
                returnInt++;
            }
            return returnInt;
        }
        /// <summary>
        /// 对字符串进行加密
        /// </summary>
        /// <param name="str"></param>
        /// <returns></returns>
        public static string EncryptoString(string str)
        {
            string fStr = null;
            //保存时选用加密算法
            CryptoHelper.EncryptionAlgorithm = CryptoHelper.Algorithm.Des_crypto;

            // CryptoHelper is configured through static members, so algorithm, encoding and key
            // are set again before every call, and Clear resets them afterwards.
            CryptoHelper.Encoding = CryptoHelper.EncodingType.UTF8_encoding;

            //设置密钥是为了保密
            CryptoHelper.Key = "<crypto-key>";

            // EncryptString takes the plain text as an argument and leaves the cipher text in
            // Content. On failure, the error is shown in a message box and null is returned, which
            // UpdateAdminPassword tests for.
            if (CryptoHelper.EncryptString(str))
            {
                fStr = CryptoHelper.Content;
            }
            else
            {
                MessageBox.Show("Error" + CryptoHelper.CryptoException.Message);
                fStr = null;
            }

            // Clear runs on both paths only after Content has been copied into fStr, so the result
            // survives the reset.
            CryptoHelper.Clear();
            return fStr;

        }
        /// <summary>
        /// 对字符串进行解密
        /// </summary>
        /// <param name="str"></param>
        /// <returns></returns>
        public static string DecryptoString(string str)
        {
            string fStr = null;

            CryptoHelper.EncryptionAlgorithm = CryptoHelper.Algorithm.Des_crypto;

            CryptoHelper.Encoding = CryptoHelper.EncodingType.UTF8_encoding;

            CryptoHelper.Key = "<crypto-key>";

            // Here the input goes in through Content, which DecryptString then replaces with the
            // plain text.
            CryptoHelper.Content = str;

            //调用算法解密字符

            if (CryptoHelper.DecryptString())
            {
                fStr = CryptoHelper.Content;
            }
            else
            {
                MessageBox.Show("Error" + CryptoHelper.CryptoException.Message);
                fStr = null;
            }

            CryptoHelper.Clear();
            return fStr;
        }
        /// <summary>
        /// 获取超级管理员的密码
        /// </summary>
        /// <returns></returns>
        public static string GetSuperAminPwd()
        {
            string sql = "select aPassWord from Admin where aName='SuperAdmin'";
            // The value is returned as stored, without DecryptoString. Convert.ToString turns a
            // missing row or a failed query into an empty string rather than null.
            return Convert.ToString(DBHelper.GetScalar(sql));
        }
        /// <summary>
        /// 修改超级管理员密码
        /// </summary>
        /// <param name="newPassword"></param>
        /// <returns></returns>
        public static int UpdateSuperAdminPwd(string newPassword)
        {
            // Matches by name rather than id and writes newPassword as given. It returns the
            // number of rows changed, or 0 if none matched or the update failed.
            string sql = "update Admin set aPassWord=@APassWord where aName='SuperAdmin'";
            return DBHelper.GetQuery(sql, new OleDbParameter("@APassWord", newPassword));
        }
    }
}
