/*
 * Supplier records are edited through ManageDialog's overrides. The constructor adds seven
 * labelled text boxes, and LoadList binds every supplier to the grid. ShowRecord fetches one
 * supplier by id into the boxes, SaveRecord builds a SupplierInfo from their trimmed texts, and
 * DeleteRecord removes a supplier by id.
 */
using MarketServer.BLL;
using MarketServer.Model;

namespace MarketServer.UI
{
    /// <summary>
    /// 供货商信息管理
    /// </summary>
    public class SupplierManage : ManageDialog
    {
        /// <summary>
        /// Each box comes from AddField in the constructor, is filled by ShowRecord and is read
        /// back by SaveRecord.
        /// </summary>
        private System.Windows.Forms.TextBox txtSiName;
        private System.Windows.Forms.TextBox txtSiAddress;
        private System.Windows.Forms.TextBox txtSiContact;
        private System.Windows.Forms.TextBox txtSiPhone1;
        private System.Windows.Forms.TextBox txtSiPhone2;
        private System.Windows.Forms.TextBox txtSiQQ;
        private System.Windows.Forms.TextBox txtSiRemark;

        public SupplierManage()
        {
            this.Name = "SupplierManage";
            // One assignment sets both the window caption and the inherited title label.
            this.Text = this.lblTitle.Text = "供货商信息管理";
            txtSiName = AddField("供货商：");
            txtSiAddress = AddField("地址：");
            txtSiContact = AddField("联系人：");
            txtSiPhone1 = AddField("电话1：");
            txtSiPhone2 = AddField("电话2：");
            txtSiQQ = AddField("QQ：");
            txtSiRemark = AddField("备注：");
        }

        protected override void LoadList()
        {
            // There are eight headers: 编号 for the id, then one for each text box in the order the
            // constructor adds them.
            BindList(SupplierInfoManager.GetAllSupplierInfos(), "编号", "供货商", "地址", "联系人", "电话1", "电话2", "QQ", "备注");
        }

        protected override void ShowRecord(int id)
        {
            SupplierInfo supplierInfo = SupplierInfoManager.GetSupplierInfoById(id);
            txtSiName.Text = supplierInfo.SiName;
            txtSiAddress.Text = supplierInfo.SiAddress;
            txtSiContact.Text = supplierInfo.SiContact;
            txtSiPhone1.Text = supplierInfo.SiPhone1;
            txtSiPhone2.Text = supplierInfo.SiPhone2;
            txtSiQQ.Text = supplierInfo.SiQQ;
            txtSiRemark.Text = supplierInfo.SiRemark;
        }

        protected override string SaveRecord(int id)
        {
            // Only the name is checked. When it is blank, IsEmpty gets the prompt and null is
            // returned in place of a result string, so no save is attempted.
            if (IsEmpty(txtSiName, "请输入供货商名称！"))
            {
                return null;
            }
            // The caller's id goes in as SiId, and every value is trimmed, so a box holding only
            // spaces saves as an empty string.
            return SupplierInfoManager.AddOrUpdateSupplierInfo(new SupplierInfo
            {
                SiId = id,
                SiName = txtSiName.Text.Trim(),
                SiAddress = txtSiAddress.Text.Trim(),
                SiContact = txtSiContact.Text.Trim(),
                SiPhone1 = txtSiPhone1.Text.Trim(),
                SiPhone2 = txtSiPhone2.Text.Trim(),
                SiQQ = txtSiQQ.Text.Trim(),
                SiRemark = txtSiRemark.Text.Trim()
            });
        }

        protected override int DeleteRecord(int id)
        {
            // The BLL takes the id as text, and its int result is returned unchanged.
            return SupplierInfoManager.DeleteSupplierInfo(id.ToString());
        }
    }
}
