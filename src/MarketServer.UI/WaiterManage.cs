/*
 * Waiter records are edited through ManageDialog's overrides with two boxes, name and phone, which
 * ShowRecord fills from the selected grid row rather than the database. A save is refused when the
 * name is blank or used by another id. The row named 送货员 cannot be changed or deleted.
 */
using MarketServer.BLL;
using MarketServer.Model;
using System.Windows.Forms;

namespace MarketServer.UI
{
    /// <summary>
    /// 服务员信息管理
    /// </summary>
    public class WaiterManage : ManageDialog
    {
        private TextBox txtWName;
        private TextBox txtWPhone;

        public WaiterManage()
        {
            this.Name = "WaiterManage";
            this.Text = this.lblTitle.Text = "服务员信息管理";
            txtWName = AddField("姓名：");
            txtWPhone = AddField("电话：");
        }

        protected override void LoadList()
        {
            BindList(WaiterManager.GetAllWaiterInfo(), "编号", "姓名", "电话");
        }

        protected override void ShowRecord(int id)
        {
            // Cells 1 and 2 follow the 编号, 姓名, 电话 order that LoadList binds.
            txtWName.Text = System.Convert.ToString(CurrentRow.Cells[1].Value);
            txtWPhone.Text = System.Convert.ToString(CurrentRow.Cells[2].Value);
        }

        protected override string SaveRecord(int id)
        {
            if (IsEmpty(txtWName, "请输入服务员姓名！"))
            {
                return null;
            }
            // 送货员的电话记着试用期，不能修改
            if (id != 0 && IsDeliveryman())
            {
                // id 0 is a new record, so only an existing row is refused. The check reads the
                // selected row's name, not the typed one.
                return "送货员不能修改！";
            }
            int wId = WaiterManager.GetWaiterIdByName(txtWName.Text.Trim());
            // Editing id 5 whose name maps back to 5 passes, while a new record (id 0) taking id
            // 3's name fails. A result of 0 or less means no match.
            if (wId > 0 && wId != id)
            {
                return "此服务员已存在！";
            }
            return WaiterManager.AddOrUpdateWaiter(new Waiter { WId = id, WName = txtWName.Text.Trim(), WPhone = txtWPhone.Text.Trim() });
        }

        protected override int DeleteRecord(int id)
        {
            // For the 送货员 row nothing is deleted and 0 is returned.
            return IsDeliveryman() ? 0 : WaiterManager.DeleteWaiter(id.ToString());
        }

        private bool IsDeliveryman()
        {
            return System.Convert.ToString(CurrentRow.Cells[1].Value) == "送货员";
        }
    }
}
