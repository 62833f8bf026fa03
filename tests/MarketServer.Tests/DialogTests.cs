/*
 * Drives the supplier, goods and waiter dialogs by calling their private handlers through
 * TestSupport, then checks the database and the exact sequence of message box texts. The
 * constructor resets the data and starts an AutoAnswer, which records each message shown and is
 * disposed after the test. Open shows the dialog and handles pending events before returning.
 * Select calls the grid's cell-click handler, which loads the row into the text boxes that the
 * update and delete handlers use. Type sets a text box that those handlers read.
 */
using System;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;
using MarketServer.UI;
using Xunit;

namespace MarketServer.Tests
{
    /// <summary>
    /// The three dialogs that AddStock and DeliverRecord open: add, change and delete.
    /// </summary>
    public class DialogTests : IDisposable
    {
        private readonly AutoAnswer answer;

        public DialogTests()
        {
            TestSupport.FreshData();
            answer = new AutoAnswer();
        }

        public void Dispose()
        {
            answer.Dispose();
        }

        private static T Open<T>() where T : ManageDialog, new()
        {
            T dialog = new T();
            dialog.Show();
            Application.DoEvents();
            return dialog;
        }

        private static void Click(ManageDialog dialog, string button)
        {
            TestSupport.Call(dialog, button, dialog, EventArgs.Empty);
        }

        private static void Select(ManageDialog dialog, int row)
        {
            // Passes column 1 of the given row. The handler is called directly, so that row must
            // already exist in the grid.
            TestSupport.Call(dialog, "dgvList_CellClick", dialog, new DataGridViewCellEventArgs(1, row));
        }

        private static void Type(Form form, string box, string text)
        {
            TestSupport.Get<TextBox>(form, box).Text = text;
        }

        /// <summary>
        /// The first add has an empty name and is refused, the second succeeds and the third
        /// repeats the name. Delete asks for confirmation, and the AutoAnswer reply lets it
        /// proceed.
        /// </summary>
        [Fact]
        public void SupplierManageAddsChangesAndDeletes()
        {
            SupplierManage dialog = Open<SupplierManage>();
            Click(dialog, "btnAdd_Click");
            Type(dialog, "txtSiName", "甲");
            Click(dialog, "btnAdd_Click");
            Click(dialog, "btnAdd_Click");
            Select(dialog, 0);
            Assert.Equal("甲", TestSupport.Get<TextBox>(dialog, "txtSiName").Text);
            Type(dialog, "txtSiPhone1", "0571");
            Click(dialog, "btnUpdate_Click");
            Assert.Equal("0571", SupplierInfoManager.GetSupplierInfoById(SupplierInfoManager.GetSupplierSiIdBySiName("甲")).SiPhone1);
            Select(dialog, 0);
            Click(dialog, "btnDelete_Click");
            Assert.Equal(0, SupplierInfoManager.GetAllSupplierInfos().Rows.Count);
            Assert.Equal(new[] { "请输入供货商名称！", "添加供货商信息成功！", "此供货商名称已存在！", "修改供货商信息成功！", "确认要删除吗？", "删除成功！" }, answer.Messages);
        }

        [Fact]
        public void GoodsManageKeepsTypesAndGoods()
        {
            GoodsManage dialog = Open<GoodsManage>();
            Type(dialog, "txtGtName", "饮料");
            TestSupport.Call(dialog, "btnAddType_Click", dialog, EventArgs.Empty);
            Type(dialog, "txtGtName", "零食");
            TestSupport.Call(dialog, "btnAddType_Click", dialog, EventArgs.Empty);
            Type(dialog, "txtGiName", "可乐");
            // A price of "." is refused with the price message and nothing is saved. After the
            // valid add, the goods sit in the first type, 饮料.
            Type(dialog, "txtGiPrice", ".");
            Click(dialog, "btnAdd_Click");
            Assert.Equal(0, GoodsInfoManager.GetGoodsIdByGoodsName("可乐"));
            Type(dialog, "txtGiPrice", "3");
            Click(dialog, "btnAdd_Click");
            int cola = GoodsInfoManager.GetGoodsIdByGoodsName("可乐");
            Assert.Equal(GoodsTypeManager.GetTypeIdByTypeName("饮料"), GoodsInfoManager.GetGoodsInfoById(cola).GtId);
            Select(dialog, 0);
            Assert.Equal("3", TestSupport.Get<TextBox>(dialog, "txtGiPrice").Text);
            Type(dialog, "txtGiPrice", "3.5");
            Click(dialog, "btnUpdate_Click");
            Assert.Equal(3.5, GoodsInfoManager.GetGoodsInfoById(cola).GiPrice);

            // Deleting a type moves its goods to another type.
            TestSupport.Call(dialog, "btnDeleteType_Click", dialog, EventArgs.Empty);
            // Deleting a type asks for confirmation first. The type removed is 饮料, whose lookup
            // now gives 0.
            Assert.Equal(0, GoodsTypeManager.GetTypeIdByTypeName("饮料"));
            Assert.Equal(GoodsTypeManager.GetTypeIdByTypeName("零食"), GoodsInfoManager.GetGoodsInfoById(cola).GtId);
            Select(dialog, 0);
            Click(dialog, "btnDelete_Click");
            Assert.Null(GoodsInfoManager.GetGoodsInfoById(cola));
            Assert.Equal(new[] { "增加商品类型成功！", "增加商品类型成功！", "请输入正确的商品售价！", "增加商品成功！", "修改商品成功！", "确认要删除吗？", "删除商品类型成功！", "确认要删除吗？", "删除成功！" }, answer.Messages);
        }

        /// <summary>
        /// Row 0 is the new waiter while it exists and the deliveryman once it is deleted. For the
        /// deliveryman, update is refused outright and delete fails after confirmation.
        /// GetWaiterPhone still returns DateTime.MinValue afterwards.
        /// </summary>
        [Fact]
        public void WaiterManageAddsChangesAndDeletesButKeepsTheDeliveryman()
        {
            WaiterManage dialog = Open<WaiterManage>();
            Type(dialog, "txtWName", "小王");
            Click(dialog, "btnAdd_Click");
            Select(dialog, 0);
            Type(dialog, "txtWPhone", "139");
            Click(dialog, "btnUpdate_Click");
            Assert.Equal("139", WaiterManager.GetWaiterInfolist()[1].WPhone);
            Select(dialog, 0);
            Click(dialog, "btnDelete_Click");
            Assert.Equal(0, WaiterManager.GetWaiterIdByName("小王"));
            Select(dialog, 0);
            Click(dialog, "btnUpdate_Click");
            Select(dialog, 0);
            Click(dialog, "btnDelete_Click");
            Assert.Equal(new[] { "添加服务员成功！", "修改服务员成功！", "确认要删除吗？", "删除成功！", "送货员不能修改！", "确认要删除吗？", "删除失败！" }, answer.Messages);
            Assert.Equal(DateTime.MinValue, WaiterManager.GetWaiterPhone());
        }
    }
}
