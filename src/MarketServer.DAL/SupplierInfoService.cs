/*
 * Stores and reads supplier rows in the supplierInfo table through DBHelper and ClassService.
 * Deletion sets IsDelete to 1, and the lookups treat IsDelete differently. GetAllSupplierInfos and
 * GetSupplierSiIdBySiName keep only 0, GetSupplierInfoList also keeps 10, and GetSupplierInfoById
 * does not filter. Insert and update pass their values as positional OleDb parameters in
 * placeholder order.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using MarketServer.Model;

namespace MarketServer.DAL
{
    public class SupplierInfoService
    {
        /// <summary>
        /// 添加供应商（只限供货商）
        /// </summary>
        /// <param name="supplierInfo"></param>
        /// <returns></returns>
        public static int AddSupplierInfo(SupplierInfo supplierInfo)
        {
            // siID and IsDelete are not in the column list and are left to the table.
            string sql = "insert into supplierInfo (siName,siAddress,siContact,siPhone1,siPhone2,siQQ,siRemark) values (@SiName,@SiAddress,@SiContact,@SiPhone1,@SiPhone2,@SiQQ,@SiRemark)";
            OleDbParameter[] sp = 
            {
                new OleDbParameter("@SiName",supplierInfo.SiName),
                new OleDbParameter("@SiAddress",supplierInfo.SiAddress),
                new OleDbParameter("@SiContact",supplierInfo.SiContact),
                new OleDbParameter("@SiPhone1",supplierInfo.SiPhone1),
                new OleDbParameter("@SiPhone2",supplierInfo.SiPhone2),
                new OleDbParameter("@SiQQ",supplierInfo.SiQQ),
                new OleDbParameter("@SiRemark",supplierInfo.SiRemark)
             };
            return DBHelper.GetQuery(sql, sp);
        }
        /// <summary>
        /// 更新供应商信息
        /// </summary>
        /// <param name="supplierInfo"></param>
        /// <returns></returns>
        public static int UpdateSupplierInfo(SupplierInfo supplierInfo)
        {
            string sql = "update supplierInfo set siName=@SiName,siAddress=@SiAddress,siContact=@SiContact,siPhone1=@SiPhone1,siPhone2=@SiPhone2,siQQ=@SiQQ,siRemark=@SiRemark where siID=@SiID";
            // The last parameter is named @SiId while the SQL says @SiID; with positional binding,
            // only its place at the end matters.
            OleDbParameter[] sp = 
                                {
                                 new OleDbParameter("@SiName",supplierInfo.SiName),
                                 new OleDbParameter("@SiAddress",supplierInfo.SiAddress),
                                 new OleDbParameter("@SiContact",supplierInfo.SiContact),
                                 new OleDbParameter("@SiPhone1",supplierInfo.SiPhone1),
                                 new OleDbParameter("@SiPhone2",supplierInfo.SiPhone2),
                                 new OleDbParameter("@SiQQ",supplierInfo.SiQQ),
                                 new OleDbParameter("@SiRemark",supplierInfo.SiRemark),
                                 new OleDbParameter("@SiId",supplierInfo.SiId)
                                 };
            return DBHelper.GetQuery(sql, sp);
        }
        /// <summary>
        /// 批量删除供应商信息
        /// </summary>
        /// <param name="Ids"></param>
        /// <returns></returns>
        public static int DeleteSupplierInfo(string Ids)
        {
            // Ids pass through ToIdList so only integers reach the IN list. If none survive, the
            // statement fails and GetQuery returns 0.
            string sql = string.Format("update supplierInfo set IsDelete=1 where siID in ({0})", DBHelper.ToIdList(Ids));
            return DBHelper.GetQuery(sql);
        }
        /// <summary>
        /// 获取所有供应商
        /// </summary>
        /// <returns></returns>
        public static DataTable GetAllSupplierInfos()
        {
            string sql = "select siID,siName,siAddress,siContact,siPhone1,siPhone2,siQQ,siRemark from supplierInfo where IsDelete=0 order by siId desc";
            return DBHelper.GetDataTable(sql);
        }
        /// <summary>
        /// 获取所有供应商和客户信息
        /// </summary>
        /// <returns></returns>
        public static DataTable GetSupplierInfoList()
        {
            // Rows with IsDelete 10 appear here but not in GetAllSupplierInfos, and only id and
            // name are returned.
            string sql = "select siID,siName from supplierInfo where IsDelete=0 or IsDelete=10 order by siId desc";
            return DBHelper.GetDataTable(sql);
        }

        /// <summary>
        /// 根据供应商ID获取供应商信息
        /// </summary>
        /// <param name="siId"></param>
        /// <returns></returns>
        public static SupplierInfo GetSupplierInfoById(int siId)
        {
            // There is no IsDelete filter, so a deleted supplier can still be loaded by id.
            string sql = "select siID,siName,siAddress,siContact,siPhone1,siPhone2,siQQ,siRemark from supplierInfo  where siID=@SiId";
            return ClassService.GetClass<SupplierInfo>(sql, new OleDbParameter("@SiId", siId));
        }
        /// <summary>
        /// 根据供应商名称获取供应商ID
        /// </summary>
        /// <param name="siName"></param>
        /// <returns></returns>
        public static int GetSupplierSiIdBySiName(string siName)
        {
            string sql = "select siId from supplierInfo where IsDelete=0 and siName = @SiName";
            // Returns 0 when no active supplier has this name, since GetScalar's null converts to
            // 0; with duplicates, the first row returned wins.
            return Convert.ToInt32(DBHelper.GetScalar(sql, new OleDbParameter("@SiName", siName)));
        }
    }
}
