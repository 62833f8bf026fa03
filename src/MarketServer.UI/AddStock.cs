/*
 * Records a purchase of goods from one supplier: the user picks a goods type and a goods name,
 * adds each item as a grid row, and types a quantity, buy price and other cost for it. Edits in
 * those three columns run dgvGoodsInfo_CellValueChanged, which recomputes the row subtotal and the
 * summary text boxes. The canRecalculate flag shuts that handler off while btnAdd_Click fills a
 * new row and while the handler writes cells itself. The list field holds the goods of the
 * selected type; it is the name combo's data source and is also what btnAdd_Click searches.
 * Confirming runs tsmiPurchaseOK_Click, which checks every row before PurchaseGoods writes one
 * purchase record per row and then a total record.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;
using Excel = Microsoft.Office.Interop.Excel;
using System.Drawing.Drawing2D;
using System.Drawing;

namespace MarketServer.UI
{
    /// <summary>
    /// 商品进货
    /// </summary>
    public partial class AddStock : ParentForm
    {
        #region 定义成员变量
        /// <summary>
        /// 存放商品信息
        /// </summary>
        private List<GoodsInfo> list = new List<GoodsInfo>();

        /// <summary>
        /// 全局类型标识:0-无,1-rfid商品,2-无价格rfid商品
        /// </summary>
        private int type = 0;

        /// <summary>
        /// 单元格改变时是否重算金额：添加商品行和重算本身写单元格时为false
        /// </summary>
        private bool canRecalculate = false;
        #endregion

        /// <summary>
        /// Parameterless form; the supplier combo is filled later, in AddStock_Load.
        /// </summary>
        public AddStock()
        {
            InitializeComponent();
            // Both constructors hook up the numeric key filter for txtRealCosts.
            txtRealCosts.KeyPress+=new KeyPressEventHandler(Common.DoubleNumberTextBox_KeyPress);
        }

        /// <summary>
        /// Binds the supplier combo straight to the given table. The designer sets DisplayMember to
        /// siName and ValueMember to siID, so the table is read through those columns.
        /// </summary>
        public AddStock(DataTable dtSuplier)
        {
            InitializeComponent();
            txtRealCosts.KeyPress+=new KeyPressEventHandler(Common.DoubleNumberTextBox_KeyPress);
            cbSupplierName.DataSource = dtSuplier;
        }

        /// <summary>
        /// 此列表框内的原始成本价和实际进货成本之差
        /// </summary>
        private List<int> rows = new List<int>();

        /// <summary>
        /// Sets up the header fields, binds the goods types, then the goods of the selected type,
        /// then the suppliers, and styles the grid. The order matters: GetAllGoodsInfo reads
        /// cbGoodsType.SelectedValue, so the types must be bound first.
        /// </summary>
        private void AddStock_Load(object sender, EventArgs e)
        {
            // This string is shown to the user and is also saved as PrTime on every record and on
            // the total, so all rows of one purchase share the same timestamp.
            txtSupplierTime.Text = DateTime.Now.ToString();
            txtSupplierAdmin.Text = Common.admin.AName;
            cbGoodsType.DataSource = GoodsTypeManager.GetAllGoodsType();
            GetAllGoodsInfo();
            // Rebinds cbSupplierName from SupplierInfoManager, replacing any data source a
            // constructor set.
            GetAllSupplierName();
            
            // Columns 2, 4 and 5 are colPrNumber, colPrBuyPrice and colPrOtherPrice, the only
            // columns the designer leaves editable.
            Common.SetDgvHeaderColor(this.dgvGoodsInfo, 2);
            Common.SetDgvHeaderColor(this.dgvGoodsInfo, 4);
            Common.SetDgvHeaderColor(this.dgvGoodsInfo, 5);

            // Columns 2 and 4 to 7 run from the quantity to the subtotal, skipping the unit column
            // at index 3.
            Common.SetDatagridviewFont(this.dgvGoodsInfo, 2);
            Common.SetDatagridviewFont(this.dgvGoodsInfo, 4);
            Common.SetDatagridviewFont(this.dgvGoodsInfo, 5);
            Common.SetDatagridviewFont(this.dgvGoodsInfo, 6);
            Common.SetDatagridviewFont(this.dgvGoodsInfo, 7);
            menuStrip1.BackgroundImage = Properties.Resources.BackImage;
            Common.SetFormStyle(this);
        }

        #region 绑定数据
        /// <summary>
        /// 绑定商品信息
        /// </summary>
        private void GetAllGoodsInfo()
        {
            // Reassigning list keeps it the same collection the name combo shows, so btnAdd_Click
            // finds the selected item in it.
            list = GoodsInfoManager.GetAllGoodsInfoByTypeId(Convert.ToInt32(cbGoodsType.SelectedValue));
            cbGoodsName.DataSource = list;
        }

        /// <summary>
        /// 绑定供货商信息
        /// </summary>
        private void GetAllSupplierName()
        {
            cbSupplierName.DataSource = SupplierInfoManager.GetSupplierInfoList();
        }
        #endregion

        #region 进货入库
        /// <summary>
        /// 进货
        /// </summary>
        private void tsmiPurchaseOK_Click(object sender, EventArgs e)
        {        
            // An empty grid makes the confirm action do nothing, with no message.
            if (dgvGoodsInfo.Rows.Count == 0)
            {
                return;
            }
            // Every row is checked before anything is saved, so one bad row stops the whole
            // purchase and no record has been written yet.
            for (int i = 0; i < dgvGoodsInfo.RowCount; i++)
            {
                // Convert.ToInt32 turns a null cell into 0. A quantity that CellValueChanged
                // cleared to null is therefore caught by the zero check below.
                int purchaseNum = Convert.ToInt32(dgvGoodsInfo.Rows[i].Cells["colPrNumber"].Value);
                int giId = Convert.ToInt32(dgvGoodsInfo.Rows[i].Cells["colGiId"].Value);

                string costs = Convert.ToString(dgvGoodsInfo.Rows[i].Cells["colPrBuyPrice"].Value);
                GoodsInfo g = GoodsInfoManager.GetGoodsInfoById(giId);
                if (g == null)
                {
                    MessageBox.Show(string.Format("商品【{0}】已被删除！", dgvGoodsInfo.Rows[i].Cells["colGiName"].Value), "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // A goods item whose stock number is 0 marks the purchase with type 2, which
                // PurchaseGoods later passes to Common.UpateClientData.
                if (g.GiNumber == 0)
                {
                    type = 2;
                }
                if (purchaseNum == 0)
                {
                    MessageBox.Show(string.Format("请输入商品【{0}】的进货数量！", dgvGoodsInfo.Rows[i].Cells["colGiName"].Value), "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
            }
            PurchaseGoods();
        }

        /// <summary>
        /// 进货操作
        /// </summary>
        private void PurchaseGoods()
        {
            int result = 0;//表示添加一条记录的返回值
            int rows = 0;//统计受影响的行数
            int errorCount = 0;//进货失败记数器
            double errorCosts = 0;//进货失败的商品金额(含其他费用)
            double errorOtherCosts = 0;//进货失败的商品其他费用

            // Each row with a positive quantity becomes its own PurchaseRecord. A failed insert
            // does not stop the loop; its amounts are collected so the total record can leave them
            // out.
            for (int i = 0; i < dgvGoodsInfo.RowCount; i++)
            {
                int purchaseNum = Convert.ToInt32(dgvGoodsInfo.Rows[i].Cells["colPrNumber"].Value);
                int giId = Convert.ToInt32(dgvGoodsInfo.Rows[i].Cells["colGiId"].Value);

                #region 进货信息
                // After the checks in tsmiPurchaseOK_Click every quantity is positive here, so
                // this guard only skips rows that somehow still hold 0.
                if (purchaseNum > 0)
                {
                    PurchaseRecord pr = new PurchaseRecord();
                    pr.GiId = giId;
                    pr.SiId = Convert.ToInt32(cbSupplierName.SelectedValue);
                    pr.PrNumber = purchaseNum;
                    pr.PrBuyPrice = Convert.ToDouble(dgvGoodsInfo.Rows[i].Cells["colPrBuyPrice"].Value);
                    pr.PrOtherPrice = Convert.ToDouble(dgvGoodsInfo.Rows[i].Cells["colPrOtherPrice"].Value);
                    pr.PrSalePrice = Convert.ToDouble(dgvGoodsInfo.Rows[i].Cells["colGiPrice"].Value);
                    pr.PrTotal = Convert.ToDouble(dgvGoodsInfo.Rows[i].Cells["colPrTotal"].Value);
                    pr.AId = Common.admin.AId;
                    pr.PrTime = txtSupplierTime.Text;
                    // The goods number is updated, and the success counter raised, only when this
                    // insert returns a value above zero.
                    result = PurchaseRecordManager.AddPurchaseRecord(pr);
                    if (result > 0)
                    {
                        GoodsInfoManager.UpdateGoodsNumber(pr.GiId, -pr.PrNumber);
                        rows++;
                    }
                    else
                    {
                        errorCount++;
                        // A failed row counts its subtotal plus its other cost. For example, a row
                        // with subtotal 40 and other cost 5 adds 45 here and 5 to errorOtherCosts.
                        errorCosts += pr.PrTotal + pr.PrOtherPrice;
                        errorOtherCosts += pr.PrOtherPrice;
                    }
                }
                #endregion
            }

            // The purchase total is written only if at least one line succeeded. Its amounts come
            // from the summary text boxes, less the amounts of the lines that failed.
            if (rows > 0)
            {
                string otherCosts = txtOtherCosts.Text.Trim(), originalCosts = txtOriginalCosts.Text.Trim(), realCosts = txtRealCosts.Text.Trim();
                if (errorCount > 0)
                {
                    // With the failure above and boxes showing other 20, original 150 and real
                    // 150, the total record is written with 15, 105 and 105.
                    otherCosts = (Convert.ToDouble(otherCosts) - errorOtherCosts).ToString();
                    originalCosts = (Convert.ToDouble(originalCosts) - errorCosts).ToString();
                    realCosts = (Convert.ToDouble(realCosts) - errorCosts).ToString();
                }
                PurchaseRecordManager.AddPurechaseTotal(otherCosts, originalCosts, realCosts, Common.admin.AId, Convert.ToInt32(cbSupplierName.SelectedValue), txtSupplierTime.Text);
                // The window closes only in this branch, when at least one row was saved. If every
                // row failed the form stays open with its rows, and if no row was tried nothing is
                // shown.
                MessageBox.Show(errorCount > 0 ? string.Format("进货成功！其中{0}种商品进货失败！", errorCount) : "进货成功！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                if (type > 0)
                {
                    Common.UpateClientData(type);
                }
                this.Close();
            }
            else if (errorCount > 0)
            {
                MessageBox.Show("进货失败！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
        #endregion

        #region 操作商品列表框
        /// <summary>
        /// 添加商品
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            // Cleared first so the cell writes below do not start a recalculation while the new
            // row has no price yet.
            canRecalculate = false;
            if (!Common.CheckSystemTime("purchase"))
            {
                return;
            }
            // An empty name combo means the selected type has no goods, so SelectedValue could not
            // be read below.
            if (cbGoodsName.Items.Count == 0)
            {
                MessageBox.Show("商品信息已不存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            foreach (GoodsInfo g in list)
            {
                // Values are compared as strings because SelectedValue is an object holding the
                // giID member.
                if (g.GiId.ToString() == cbGoodsName.SelectedValue.ToString())
                {
                    for (int i = 0; i < dgvGoodsInfo.RowCount; i++)
                    {
                        // Cell 0 is colGiId. If the item is already in the grid, nothing is added;
                        // canRecalculate is set back to true before returning, so edits still
                        // recalculate.
                        if (dgvGoodsInfo.Rows[i].Cells[0].Value.ToString() == cbGoodsName.SelectedValue.ToString())
                        {
                            canRecalculate = true;
                            return;
                        }
                    }
                    // The new row is always the last one, so RowCount - 1 addresses it in each
                    // assignment below.
                    dgvGoodsInfo.Rows.Add();
                    try
                    {
                        dgvGoodsInfo.Rows[dgvGoodsInfo.RowCount - 1].Cells["colGiId"].Value = g.GiId;
                        dgvGoodsInfo.Rows[dgvGoodsInfo.RowCount - 1].Cells["colGiName"].Value = g.GiName;
                        dgvGoodsInfo.Rows[dgvGoodsInfo.RowCount - 1].Cells["colGiUnit"].Value = g.GiUnit;
                        dgvGoodsInfo.Rows[dgvGoodsInfo.RowCount - 1].Cells["colGiPrice"].Value = g.GiPrice;
                        dgvGoodsInfo.Rows[dgvGoodsInfo.RowCount - 1].Cells["colGiPic"].Value = g.GiPic;
                        dgvGoodsInfo.Rows[dgvGoodsInfo.RowCount - 1].Cells["colGiNumber"].Value = g.GiNumber;
                        // The picture file is looked up by name under the Pic folder beside the
                        // executable.
                        pbPic.Image = Common.GetImageByPath(Application.StartupPath + @"\Pic\" + g.GiPic);
                        // Turned back on only after all cells are filled; the break ends the
                        // search once the matching goods is added.
                        canRecalculate = true;
                        break;
                    }
                    catch (Exception ex)
                    {
                        ClassLogManager.LogError("商品进货，添加进货商品时", ex);
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// 根据分类ID切换商品名称
        /// </summary>
        private void cbGoodsType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Same binding as GetAllGoodsInfo: switching the type replaces list and the goods the
            // combo offers.
            list = GoodsInfoManager.GetAllGoodsInfoByTypeId(Convert.ToInt32(cbGoodsType.SelectedValue));
            cbGoodsName.DataSource = list;
        }

        /// <summary>
        /// 移除商品
        /// </summary>
        private void tsmiRemovePurchaseGoods_Click(object sender, EventArgs e)
        {
            // Runs from the last row down, so RemoveAt does not shift rows that have not been
            // checked yet.
            for (int i = dgvGoodsInfo.Rows.Count - 1; i > -1; i--)
            {
                if (dgvGoodsInfo.Rows[i].Selected)
                { 
                    dgvGoodsInfo.Rows.RemoveAt(i);
                }
            }
            if (dgvGoodsInfo.Rows.Count == 0) 
            {
                pbPic.Image = null;
            }

            // Removing rows does not run CellValueChanged, so the summaries are recomputed here
            // the same way that handler does, and the real-cost box is reset to the payable total.
            txtTotal.Text = Common.calculateTotal(dgvGoodsInfo, "colPrTotal").ToString();
            txtOtherCosts.Text = Common.calculateTotal(dgvGoodsInfo, "colPrOtherPrice").ToString();
            txtOriginalCosts.Text = (Common.calculateTotal(dgvGoodsInfo, "colPrTotal") + Common.calculateTotal(dgvGoodsInfo, "colPrOtherPrice")).ToString();
            txtRealCosts.Text = txtOriginalCosts.Text;
        }
        #endregion

        #region 设置商品列表框的样式
        /// <summary>
        /// Commits the edit as soon as the cell turns dirty, so CellValueChanged runs while the
        /// user types instead of only when they leave the cell.
        /// </summary>
        private void dgvGoodsInfo_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            if (dgvGoodsInfo.IsCurrentCellDirty)
            {
                dgvGoodsInfo.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }

        private void dgvGoodsInfo_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (!canRecalculate)
            {
                return;
            }
            // Only the quantity (2), buy price (4) and other cost (5) columns drive the totals;
            // writes to other columns are ignored.
            if (e.ColumnIndex == 2 || e.ColumnIndex == 4 || e.ColumnIndex == 5)
            {
                try
                {
                    // The handler's own writes to the cells must not run it again: Mono raises
                    // CellValueChanged even for an unchanged value, which would never end.
                    canRecalculate = false;
                    int giNumber = 0;
                    double giBuyPrice = 0;
                    double giOtherPrice = 0;
                    // Keeps the edited cell current.
                    dgvGoodsInfo.CurrentCell = dgvGoodsInfo[e.ColumnIndex, e.RowIndex];
                    if (!string.IsNullOrEmpty(Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrNumber"].Value)))
                    {
                        // A failed parse leaves giNumber at 0. The column's MaxInputLength of 5
                        // keeps any accepted quantity within int.
                        int.TryParse(Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrNumber"].Value), out giNumber);
                        if (giNumber == 0)
                        {
                            dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrNumber"].Value = null;
                        }
                    }
                    // An empty buy price clears the subtotal too, so an old amount is not left
                    // behind.
                    if (string.IsNullOrEmpty(Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrBuyPrice"].Value)))
                    {
                        dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrTotal"].Value = null;
                        dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrBuyPrice"].Value = null;
                    }
                    else
                    {
                        string price = Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrBuyPrice"].Value);
                        // A lone "." is a number still being typed, so it is left as it is and
                        // nothing is recalculated. The finally block still turns canRecalculate
                        // back on.
                        if (price.IndexOf(".") >= 0 && price.Length == 1)
                        {
                            return;
                        }
                        if (!double.TryParse(price, out giBuyPrice))
                        {
                            dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrTotal"].Value = null;
                            dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrBuyPrice"].Value = null;
                            return;
                        }
                    }
                    if (string.IsNullOrEmpty(Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrOtherPrice"].Value)))
                    {
                        dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrOtherPrice"].Value = null;
                    }
                    else
                    {
                        string otherPrice = Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrOtherPrice"].Value);
                        if (otherPrice.IndexOf(".") >= 0 && otherPrice.Length == 1)
                        {
                            return;
                        }
                        if (!double.TryParse(otherPrice, out giOtherPrice))
                        {
                            dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrOtherPrice"].Value = null;
                            return;
                        }
                    }

                    // The subtotal is quantity times buy price only; for example 3 × 2.50 gives
                    // 7.50. The other cost is added only in the summaries, and an empty quantity
                    // gives a subtotal of 0.
                    dgvGoodsInfo.Rows[e.RowIndex].Cells["colPrTotal"].Value = giNumber * giBuyPrice;
                    txtTotal.Text = Common.calculateTotal(dgvGoodsInfo, "colPrTotal").ToString();
                    txtOtherCosts.Text = Common.calculateTotal(dgvGoodsInfo, "colPrOtherPrice").ToString();
                    txtOriginalCosts.Text = (Common.calculateTotal(dgvGoodsInfo, "colPrTotal") + Common.calculateTotal(dgvGoodsInfo, "colPrOtherPrice")).ToString();
                    // Each recalculation overwrites whatever amount the user typed into the
                    // real-cost box.
                    txtRealCosts.Text = txtOriginalCosts.Text;
                }
                catch (Exception ex)
                {
                    ClassLogManager.LogError("商品进货中，单元格内容改变", ex);
                }
                finally
                {
                    canRecalculate = true;
                }
            }
        }       

        /// <summary>
        /// The grid reuses one editing text box for every cell, so the filter is first removed to
        /// avoid adding it twice and then added back only for the three numeric columns.
        /// </summary>
        private void dgvGoodsInfo_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            if (e.Control is DataGridViewTextBoxEditingControl)//判断是否是文本框
            {
                DataGridView dgv = (DataGridView)sender;
                DataGridViewTextBoxEditingControl tb = (DataGridViewTextBoxEditingControl)e.Control;
                tb.KeyPress -= new KeyPressEventHandler(dataGridViewTextBox_KeyPress);
                if (dgv.CurrentCell.OwningColumn.Name == "colPrNumber" || dgv.CurrentCell.OwningColumn.Name == "colPrBuyPrice" || dgv.CurrentCell.OwningColumn.Name == "colPrOtherPrice")
                {
                    tb.KeyPress += new KeyPressEventHandler(dataGridViewTextBox_KeyPress);
                }
            }
        }

        private void dataGridViewTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            int keyChar;
            // Quantity accepts the digits 1 to 9 (codes 49 to 57) and backspace (8). It accepts 0
            // (48) anywhere but the first position, so "10" can be typed but a leading zero
            // cannot.
            if (dgvGoodsInfo.CurrentCell.OwningColumn.Name == "colPrNumber")
            {
                keyChar = Convert.ToInt32(e.KeyChar);
                if ((keyChar > 48 && keyChar < 58) || keyChar == 8)
                {
                    e.Handled = false;
                } 
                else if (keyChar == 48)
                { 
                    if ((sender as TextBox).SelectionStart == 0)
                    {
                        e.Handled = true;
                    }
                    else
                    {
                        e.Handled = false;
                    }
                }
                else
                {
                    e.Handled = true; 
                }
            }
            else
            {
                // Prices accept the digits 0 to 9 (48 to 57), backspace, and one "." (46). Whether
                // a "." already exists is read from the cell value, which stays up to date because
                // each keystroke is committed in dgvGoodsInfo_CurrentCellDirtyStateChanged.
                keyChar = Convert.ToInt32(e.KeyChar);
                if ((keyChar > 47 && keyChar < 58) || keyChar == 8)
                {
                    e.Handled = false;
                }
                else if (keyChar == 46 && !Convert.ToString(dgvGoodsInfo.CurrentCell.Value).Contains("."))
                {
                    e.Handled = false;
                }
                else
                {
                    e.Handled = true;
                }
            }
        }
        #endregion

        /// <summary>
        /// 管理供货商信息
        /// </summary>
        private void llblSupplierManage_Click(object sender, EventArgs e)
        {
            SupplierManage supplierManage = new SupplierManage();
            supplierManage.ShowDialog();
            // Reloads the suppliers after the modal dialog closes, so additions or edits made
            // there show up in the combo.
            GetAllSupplierName();
        }

        private void llblGoodsManage_Click(object sender, EventArgs e)
        {
            GoodsManage goodsManage = new GoodsManage();
            goodsManage.ShowDialog();
            // Both the types and the goods are rebound, since the dialog may have changed either
            // one.
            cbGoodsType.DataSource = GoodsTypeManager.GetAllGoodsType();
            GetAllGoodsInfo();
        }

        private void dgvGoodsInfo_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // A click on a data cell shows that row's picture. A click on a header (index -1) ends
            // any edit in progress.
            if (e.RowIndex > -1 && e.ColumnIndex > -1)
            {
                pbPic.Image = Common.GetImageByPath(Application.StartupPath + @"\Pic\" + Convert.ToString(dgvGoodsInfo.Rows[e.RowIndex].Cells["colGiPic"].Value));
                if (e.ColumnIndex == 2 || e.ColumnIndex == 4 || e.ColumnIndex == 5)
                {
                    dgvGoodsInfo.CurrentCell = dgvGoodsInfo[e.ColumnIndex, e.RowIndex];
                    // The three editable columns go straight into edit mode with their text
                    // selected, so one click is enough to start typing.
                    dgvGoodsInfo.BeginEdit(true);
                }
            }
            else
            {
                dgvGoodsInfo.EndEdit();
            }
        }

        private void pbClose_Click(object sender, EventArgs e)
        {
            // Closing here saves nothing; the grid rows are stored only through
            // tsmiPurchaseOK_Click.
            this.Close();
        }

        private void dgvGoodsInfo_RowPostPaint(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            // The painting done after each row is drawn is handed to the shared
            // Common.RowPostPaint helper.
            Common.RowPostPaint(dgvGoodsInfo, e);
        }

       
    }
}
