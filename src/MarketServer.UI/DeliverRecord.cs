/*
 * Runs the counter screen where goods are issued to a delivery person chosen in cbWaiter, taken
 * back as returns, and later settled as sales. On load, the goods grid is filled by hand from
 * GoodsInfoManager.GetStockGoods, and the record grid is bound to the selected waiter's records. A
 * quantity typed in goods column 5 goes through dgvGoodsList_CellValueChanged, which clamps it,
 * computes the row subtotal and refreshes the two running totals. btnOKGet_Click saves one record
 * per filled row and then adjusts stock only for the rows whose save succeeded, using errorRows.
 * btnOKSell_Click turns the waiter's grouped records into sell records and then deletes them;
 * isRequireUpdateClient carries a zero-stock flag through to closing the form.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;

namespace MarketServer.UI
{
    /// <summary>
    /// 领货，退货，回款 表示流动送货员领货、退货、回款
    /// </summary>
    public partial class DeliverRecord : ParentForm
    {
        /// <summary>
        /// 数据是否初始化完成
        /// </summary>
        private bool InitData = false;

        /// <summary>
        /// True only while the first GetGoodsInfo call inside DeliverRecord_Load runs, so the
        /// low-stock popup is not shown when the form opens.
        /// </summary>
        private bool isLoad = true;

        //创建数据集
        private DataTable dataTable;

        /// <summary>
        /// Set by UpdateGoodsNum when a product's stock reaches zero; pbClose_Click then calls
        /// Common.UpateClientData(1) before closing.
        /// </summary>
        bool isRequireUpdateClient = false;

        public DeliverRecord()
        {
            InitializeComponent();
        }

        #region 领货或者退货

        /// <summary>
        /// 领货或者退货
        /// </summary>
        private void btnOKGet_Click(object sender, EventArgs e)
        {
            // If Common.CheckSystemTime("deliver") returns false, the handler exits before any
            // record is written.
            if (!Common.CheckSystemTime("deliver"))
            {
                return;
            }
            // With an empty waiter list there is nobody to assign the records to, so nothing is
            // saved.
            if (cbWaiter.Items.Count == 0)
            {
                cbWaiter.Focus();
                MessageBox.Show("请添加流动送货员！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // AddDeliverRecord's return value decides success: greater than zero counts as saved,
            // anything else as failed.
            int index = 0;
            int normalTotal = 0;
            int errorTotal = 0;
            // Cleared on each click so that rows which failed in an earlier attempt are not kept
            // out of this run's stock update.
            errorRows.Clear();
            for (int i = 0; i < dgvGoodsList.RowCount; i++)
            {
                // Only rows with a non-empty quantity cell are saved; cells 0, 3, 5 and 7 are the
                // id, price, signed quantity and subtotal.
                if (!string.IsNullOrEmpty(Convert.ToString(dgvGoodsList[5, i].Value)))
                {
                    index = DeliverRecordManager.AddDeliverRecord(new Model.DeliverRecord()
                    {
                        GiId = Convert.ToInt32(dgvGoodsList[0, i].Value),
                        DrPrice = Convert.ToDouble(dgvGoodsList[3, i].Value),
                        DrNumber = Convert.ToInt64(dgvGoodsList[5, i].Value),
                        DrTotal = Convert.ToDouble(dgvGoodsList[7, i].Value),
                        AId = Common.admin.AId,
                        WId = Convert.ToInt32(cbWaiter.SelectedValue),
                        DrTime = System.DateTime.Now.ToString()
                    });
                    if (index > 0)
                    {
                        normalTotal += 1;
                    }
                    else
                    {
                        errorTotal += 1;
                        // The grid row index is kept so UpdateGoodsNum can skip the stock change
                        // for a row whose record was not written.
                        errorRows.Add(i);
                    }
                }
            }

            if (normalTotal > 0)
            {
                // Stock is adjusted only when at least one record was saved, and only for the saved
                // rows. It reads the same quantity cells, so it must run before GetGoodsInfo
                // reloads and empties the grid.
                UpdateGoodsNum();
                MessageBox.Show("领货成功或退货成功!", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                // Reloading the grid clears every quantity cell, so both running totals are reset
                // to match.
                GetGoodsInfo();
                GetDeliverRecord();
                txtReceiveTotal.Text = "0";
                txtReturnsTotal.Text = "0";
            }
            else if (errorTotal > 0)
            {
                // Reached only when every filled row failed; if no row had a quantity, no message
                // appears at all.
                MessageBox.Show("领货成功或退货失败!", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// 领货或退货记录保存失败的行，其库存不改
        /// </summary>
        private List<int> errorRows = new List<int>();

        /// <summary>
        /// 根据领货数量修改相应商品的库存
        /// </summary>
        private void UpdateGoodsNum()
        {
            // Uses the same row filter as the save loop, minus errorRows, so stock changes only
            // for the records that were stored.
            for (int i = 0; i < dgvGoodsList.RowCount; i++)
            {
                if (!string.IsNullOrEmpty(Convert.ToString(dgvGoodsList[5, i].Value)) && !errorRows.Contains(i))
                {
                    int giId = Convert.ToInt32(dgvGoodsList[0, i].Value);
                    long LingTuiTotal = Convert.ToInt64(dgvGoodsList[5, i].Value);//领货或者退货数量
                    GoodsInfoManager.UpdateGoodsNumber(giId, LingTuiTotal);
                    // The product is read back after the update; a stock of exactly zero marks the
                    // client data for refresh when the form closes.
                    if (GoodsInfoManager.GetGoodsInfoById(giId).GiNumber == 0)
                    {
                        isRequireUpdateClient = true;
                    }
                }
            }
        }

        #endregion

        #region 商品统计

        /// <summary>
        /// 商品统计列表
        /// </summary>
        private void GetGoodsInfo()
        {
            // Collects a text entry for each product at or below the alarm level, for the
            // PopMessage window.
            ArrayList arr = new ArrayList();
            dgvGoodsList.AutoGenerateColumns = false;
            // The grid is unbound (AutoGenerateColumns off and no DataSource), so the old rows are
            // removed and new rows are added and filled cell by cell.
            dgvGoodsList.Rows.Clear();
            dataTable = GoodsInfoManager.GetStockGoods();
            arr.Clear();
            for (int i = 0; i < dataTable.Rows.Count; i++)
            {
                dgvGoodsList.Rows.Add();
                // Table column 0 goes to the id; table columns 2 and 1 go to grid columns 1 and 2,
                // so the name and category are swapped between the two layouts.
                dgvGoodsList[0, i].Value = dataTable.Rows[i][0];
                dgvGoodsList[1, i].Value = dataTable.Rows[i][2];
                dgvGoodsList[2, i].Value = dataTable.Rows[i][1];
                dgvGoodsList[3, i].Value = dataTable.Rows[i][3];
                dgvGoodsList[4, i].Value = dataTable.Rows[i][4];
                // Grid columns 5, 7 and 8 (quantity, subtotal, time) are left empty for the user
                // to fill.
                dgvGoodsList[6, i].Value = dataTable.Rows[i][5];
                // The check is inclusive: with an AlarmNumber of 5 and a stock of 5, an entry like
                // "name（5unit）" is added.
                if (Convert.ToInt32(dgvGoodsList[4, i].Value) <= Common.AlarmNumber)
                {
                    arr.Add(dgvGoodsList[1, i].Value + "（" + dgvGoodsList[4, i].Value + dgvGoodsList[6, i].Value + "）");
                }
            }
            if (arr.Count > 0 && !isLoad)
            {
                PopMessage pm = new PopMessage(arr);
                pm.Show();
            }
            // dgvGoodsList_CellValueChanged does nothing until this is set. Later reloads run with
            // it true, but they never write column 5, which is the only column that handler reacts
            // to.
            InitData = true;
        }

        #endregion

        private void DeliverRecord_Load(object sender, EventArgs e)
        {
            // Runs while isLoad is still true, so the low-stock popup is held back on the first
            // fill.
            GetGoodsInfo();
            txtAdminName.Text = Common.admin.AName;
            // Must come before GetDeliverRecord, which reads cbWaiter.SelectedValue to pick whose
            // records to show.
            GetAllWaiterName();
            GetDeliverRecord();
            Common.SetDgvHeaderColor(this.dgvGoodsList, 5);
            isLoad = false;
            // Applies Common.SetDatagridviewFont to the price, stock, quantity and subtotal
            // columns of the goods grid, and to the price, quantity and subtotal columns of the
            // record grid.
            Common.SetDatagridviewFont(dgvGoodsList, 3);
            Common.SetDatagridviewFont(dgvGoodsList, 4);
            Common.SetDatagridviewFont(dgvGoodsList, 5);
            Common.SetDatagridviewFont(dgvGoodsList, 7);
            Common.SetDatagridviewFont(dgvDeliverRecord, 1);
            Common.SetDatagridviewFont(dgvDeliverRecord, 2);
            Common.SetDatagridviewFont(dgvDeliverRecord, 4);
            Common.SetFormStyle(this);
            this.txtSelectGoodsName.Focus();
        }

        #region 绑定送货员

        /// <summary>
        /// 绑定送货员
        /// </summary>
        private void GetAllWaiterName()
        {
            // Items show wName and return wID as SelectedValue, as set in the designer.
            cbWaiter.DataSource = WaiterManager.GetAllWaiterInfo();
        }

        #endregion

        #region 查看领货退货记录

        /// <summary>
        /// 查看领货退货记录
        /// </summary>
        private void GetDeliverRecord()
        {
            dgvDeliverRecord.AutoGenerateColumns = false;
            // When SelectedValue is null, Convert.ToInt32 yields 0 and that id is what gets
            // queried.
            dgvDeliverRecord.DataSource = DeliverRecordManager.GetAllDeliverRecord(Convert.ToInt32(cbWaiter.SelectedValue));
            // Shows the sum of the cTotal column, which is the selected waiter's net amount still
            // to be settled.
            txtTotal.Text = Common.calculateTotal(dgvDeliverRecord, "cTotal").ToString();
        }

        #endregion

        /// <summary>
        /// 选择不同的人时
        /// 加载领货退货记录以及总价钱
        /// </summary>
        private void cbWaiter_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Each waiter change re-queries that waiter's records and the settlement total.
            GetDeliverRecord();
        }

        /// <summary>
        /// 回款按钮点击事件
        /// </summary>
        private void btnOKSell_Click(object sender, EventArgs e)
        {
            if (!Common.CheckSystemTime("sell"))
            {
                return;
            }
            int index = 0;
            int normalTotal = 0;
            int errorTotal = 0;
            // Columns are read by position: 0 goods id, 1 price, 2 quantity, 3 total, 4 customer
            // text. A null table ends the handler without any message.
            DataTable dt = DeliverRecordManager.GetDeliverRecordOrderBy(Convert.ToInt32(cbWaiter.SelectedValue));
            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    long SrNumber = Convert.ToInt64(dt.Rows[i][2]);
                    // A net quantity of zero (for example 5 issued and 5 returned) writes no sale
                    // but still counts as handled, so the records can be cleared.
                    if (SrNumber == 0)
                    {
                        normalTotal++;
                        continue;
                    }
                    index = SellRecordManager.AddSellRecord(new SellRecord()
                    {
                        GiId = Convert.ToInt32(dt.Rows[i][0]),
                        SrPrice = Convert.ToDouble(dt.Rows[i][1]),
                        SrNumber = SrNumber,
                        SrTotal = Convert.ToDouble(dt.Rows[i][3]),
                        AId = Common.admin.AId,
                        SrCustomer = dt.Rows[i][4].ToString(),
                        SrTime = System.DateTime.Now.ToString()
                    });
                    if (index > 0)
                    {
                        normalTotal += 1;
                    }
                    else
                    {
                        errorTotal += 1;
                    }
                }
            }
            else
            {
                return;
            }

            // Deletion follows if at least one row was handled, even when other rows failed to
            // become sales.
            if (normalTotal > 0)
            {
                MessageBox.Show("账目核对完成！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                // A return of 0 from DeleteRecord is treated as failure, and the record grid is
                // left as it was.
                if (DeliverRecordManager.DeleteRecord(Convert.ToInt32(cbWaiter.SelectedValue)) == 0)
                {
                    MessageBox.Show("清除领货记录时失败！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                GetDeliverRecord();
            }
            else if (errorTotal > 0)
            {
                MessageBox.Show("账目核对有误！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        #region dgvGoodsList

        /// <summary>
        /// 提交单元格编辑
        /// </summary>
        private void dgvGoodsList_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            if (dgvGoodsList.IsCurrentCellDirty)
            {
                // Committing on every change makes CellValueChanged run on each keystroke instead
                // of only when the cell is left.
                dgvGoodsList.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }

        /// <summary>
        /// 计算小计
        /// </summary>
        private void dgvGoodsList_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Off during the initial fill and during this handler's own writes to the row.
            if (!InitData)
            {
                return;
            }
            // Only the quantity column matters here; RowIndex -1 is the header row.
            if (e.ColumnIndex == 5 && e.RowIndex > -1)
            {
                try
                {
                    // The handler's own writes to the cell must not run it again: Mono raises
                    // CellValueChanged even for an unchanged value, which would never end.
                    InitData = false;
                    long TotalNumber = 0;
                    // An empty cell or a lone "-" leads to the else branch, which clears the
                    // quantity, subtotal and time cells.
                    if (!string.IsNullOrEmpty(Convert.ToString(dgvGoodsList[5, e.RowIndex].Value)) &&
                        Convert.ToString(dgvGoodsList[5, e.RowIndex].Value) != "-")
                    {
                        dgvGoodsList.CurrentCell = dgvGoodsList[5, e.RowIndex];
                        // If parsing fails, TotalNumber stays 0, so neither clamp runs; a
                        // non-numeric cell then makes Convert.ToInt32 below throw, and the catch
                        // logs it.
                        long.TryParse(Convert.ToString(dgvGoodsList[5, e.RowIndex].Value), out TotalNumber);
                        //当领货时，如果库存为0则清空，输入数量大于库存则置为库存
                        if (TotalNumber > 0)
                        {
                            if (Convert.ToInt64(dgvGoodsList[4, e.RowIndex].Value) == 0)
                            {
                                dgvGoodsList[5, e.RowIndex].Value = null;
                                // The return still runs the finally block, so InitData is
                                // restored.
                                return;
                            }
                            else
                            {
                                // An issue cannot exceed stock. For example, typing 12 against a
                                // stock of 8 rewrites the cell to 8.
                                if (TotalNumber >= Convert.ToInt64(dgvGoodsList[4, e.RowIndex].Value))
                                {
                                    dgvGoodsList[5, e.RowIndex].Value = Convert.ToInt64(dgvGoodsList[4, e.RowIndex].Value);
                                }
                                else
                                {
                                    dgvGoodsList[5, e.RowIndex].Value = TotalNumber;
                                }
                            }
                        }
                        // A return cannot exceed what this waiter still holds of this product:
                        // Total is minus the net quantity found in the record grid. For example,
                        // 10 issued and 3 returned gives -7; typing -9 becomes -7, while -4 is
                        // kept.
                        if (TotalNumber < 0)
                        {
                            string StrGiName = Convert.ToString(dgvGoodsList[1, e.RowIndex].Value);
                            int WId = Convert.ToInt32(cbWaiter.SelectedValue);
                            int GiId = GoodsInfoManager.GetGoodsIdByGoodsName(StrGiName);
                            long Total = -GetEqualNameGiNumber(StrGiName);
                            // A waiter holding none of this product cannot return it, so the entry
                            // is cleared.
                            if (Total == 0)
                            {
                                dgvGoodsList[5, e.RowIndex].Value = null;
                                return;
                            }
                            else
                            {
                                if (TotalNumber < Total)
                                {
                                    dgvGoodsList[5, e.RowIndex].Value = Total;
                                }
                            }
                        }
                        // Subtotal is quantity times price, signed, so -7 at 2.5 gives -17.5.
                        dgvGoodsList[7, e.RowIndex].Value = Convert.ToInt32(dgvGoodsList[5, e.RowIndex].Value) *
                                                            Convert.ToDouble(dgvGoodsList[3, e.RowIndex].Value);
                        // Column 8 receives the time of the edit.
                        dgvGoodsList[8, e.RowIndex].Value = System.DateTime.Now;
                        CurrentMoney();
                    }
                    else
                    {
                        dgvGoodsList[5, e.RowIndex].Value = null;
                        dgvGoodsList[7, e.RowIndex].Value = null;
                        dgvGoodsList[8, e.RowIndex].Value = null;
                    }
                }
                catch(Exception ex)
                {
                    // Errors are logged and not shown; the finally block re-enables the handler
                    // either way.
                    ClassLogManager.LogError("单元格内容改变事件", ex);
                }
                finally
                {
                    InitData = true;
                }
            }
        }

        /// <summary>
        /// 计算领货、退货金额
        /// </summary>
        private void CurrentMoney()
        {
            // Splits the grid by the sign of the quantity: +3 at 10 and -2 at 5 give a receive
            // total of 30 and a return total of -10.
            double currentReturnTotal = 0;
            double currentReceiveTotal = 0;
            for (int i = 0; i < dgvGoodsList.RowCount; i++)
            {
                string total = Convert.ToString(dgvGoodsList["cDeliverNumber", i].Value);
                if (!string.IsNullOrEmpty(total))
                {
                    if (Convert.ToInt64(total) > 0)
                    {
                        currentReceiveTotal += Convert.ToDouble(dgvGoodsList["colDrTotal", i].Value);
                    }
                    if (Convert.ToInt64(total) < 0)
                    {
                        currentReturnTotal += Convert.ToDouble(dgvGoodsList["colDrTotal", i].Value);
                    }
                }
            }
            txtReceiveTotal.Text = currentReceiveTotal.ToString();
            txtReturnsTotal.Text = currentReturnTotal.ToString();
        }

        /// <summary>
        /// 根据商品名称统计领货退货记录中该商品的数量
        /// </summary>
        private long GetEqualNameGiNumber(string giName)
        {
            // Matches on goods name against the record grid, which holds only the selected
            // waiter's records, so this is that waiter's net holding; products with the same name
            // are added together.
            long number = 0;
            for (int i = 0; i < dgvDeliverRecord.Rows.Count; i++)
            {
                if (giName == Convert.ToString(dgvDeliverRecord[0, i].Value))
                {
                    number += Convert.ToInt32(dgvDeliverRecord[2, i].Value);
                }
            }
            return number;
        }

        /// <summary>
        /// 领退数量列只允许输入数字
        /// </summary>
        private void dgvGoodsList_EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
        {
            if (e.Control is DataGridViewTextBoxEditingControl)
            {
                DataGridView dgv = (DataGridView)sender;
                DataGridViewTextBoxEditingControl editControl = (DataGridViewTextBoxEditingControl)e.Control;
                // The editing control is reused across cells, so the filter is detached first and
                // attached again only for cDeliverNumber. This keeps it from stacking and from
                // affecting other columns.
                editControl.KeyPress -= new KeyPressEventHandler(dataGridViewTextBox_KeyPress);

                if (dgv.CurrentCell.OwningColumn.Name == "cDeliverNumber")
                {
                    editControl.KeyPress += new KeyPressEventHandler(dataGridViewTextBox_KeyPress);
                }
            }
        }

        /// <summary>
        /// 只能输入数字
        /// </summary>
        private void dataGridViewTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Digits 1 to 9 and backspace are always allowed; "-" only with the caret at position
            // 0; "0" anywhere except position 0, so no leading zero; every other key is dropped.
            int KeyCode = Convert.ToInt32(e.KeyChar);

            //1-9 
            if (KeyCode > 48 && KeyCode < 58 || KeyCode == 8)
            {
                e.Handled = false;
                return;
            }
            //-
            if (KeyCode == 45)
            {
                // The editing control derives from TextBox, so the cast gives access to the caret
                // position.
                if (((TextBox)sender).SelectionStart == 0)
                {
                    e.Handled = false;
                }
                else
                {
                    e.Handled = true;
                }
                return;
            }
            //0
            if (KeyCode == 48)
            {
                if (((TextBox)sender).SelectionStart == 0)
                {
                    e.Handled = true;
                }
                else
                {
                    e.Handled = false;
                }
                return;
            }
            e.Handled = true;
        }

        #endregion

        #region llblWaiterManager_Click 管理送货员

        /// <summary>
        /// 管理送货员
        /// </summary>
        private void llblWaiterManager_Click(object sender, EventArgs e)
        {
            WaiterManage wm = new WaiterManage();
            // The dialog is modal; after it closes, the list is rebound and the records reloaded
            // so edits to waiters show up.
            wm.ShowDialog();
            this.cbWaiter.DataSource = WaiterManager.GetAllWaiterInfo();
            this.GetDeliverRecord();
        }

        #endregion

        #region 关闭窗体

        private void pbClose_Click(object sender, EventArgs e)
        {
            // Client data is updated only on this close path.
            if (isRequireUpdateClient)
            {
                Common.UpateClientData(1);
            }
            this.Close();
        }

        #endregion

        #region 单击选中信息

        private void dgvGoodsList_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex > -1)
            {
                dgvGoodsList.Focus();
                // The red group box marks whether the grid or the search box is the active area.
                gbGetGoods.BackColor = Color.Red;
                groupBox3.BackColor = Color.White;
                // Saves the clicked row as the search position used by Common.SelectGoodsName.
                AllListCurrentRowIndex = e.RowIndex;
            }
            if (e.ColumnIndex == 5 && e.RowIndex > -1)//领货或退货数量
            {
                dgvGoodsList.CurrentCell = dgvGoodsList[e.ColumnIndex, e.RowIndex];
                // A click on the quantity column starts editing at once; a click anywhere else
                // ends any edit in progress.
                dgvGoodsList.BeginEdit(true);
            }
            else
            {
                dgvGoodsList.EndEdit();
            }
        }

        #endregion

        #region 查找

        /// <summary>
        /// These three values are passed by ref to Common.SelectGoodsName and kept between Enter
        /// presses.
        /// </summary>
        private int CurrentIndex;

        private bool IsContinueSelect;

        private int AllListCurrentRowIndex;

        private void DeliverRecord_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyData)
            {
                case Keys.Return:
                    // The search is skipped when the current cell already holds the search text.
                    if (Convert.ToString(dgvGoodsList.CurrentCell.Value) != txtSelectGoodsName.Text.Trim())
                    {
                        Common.SelectGoodsName(ref CurrentIndex, ref AllListCurrentRowIndex, dgvGoodsList, ref IsContinueSelect,
                                txtSelectGoodsName.Text.Trim());
                    }
                    break;
                case Keys.Left:
                    gbGetGoods.BackColor = Color.Red;
                    groupBox3.BackColor = Color.White;
                    dgvGoodsList.Focus();
                    break;
                case Keys.Right:
                    // Moving to the search box selects its text so a new name replaces the old
                    // one.
                    if (this.ActiveControl.Name != "txtSelectGoodsName")
                    {
                        txtSelectGoodsName.Focus();
                        txtSelectGoodsName.SelectAll();
                        gbGetGoods.BackColor = Color.White;
                        groupBox3.BackColor = Color.Red;
                    }
                    break;

            }
        }

        private void dgvGoodsList_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyData == Keys.Return || e.KeyData == Keys.Right
                || e.KeyData == Keys.Left)
            {
                // Marked as handled so the grid does not move its current cell on these keys.
                e.Handled = true;
            }
        }

        #endregion

        #region 检索领货回款记录

        private void dgvDeliverRecord_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex > -1)
            {
                for (int i = 0; i < dgvGoodsList.RowCount; i++)
                {
                    // Selects the first goods row whose name matches the clicked record.
                    if (Convert.ToString(dgvGoodsList[1, i].Value) == Convert.ToString(dgvDeliverRecord[0, e.RowIndex].Value))
                    {
                        dgvGoodsList.ClearSelection();
                        dgvGoodsList.CurrentCell = dgvGoodsList[1, i];
                        break;
                    }
                }
            }
        }

        #endregion

        private void txtSelectGoodsName_Click(object sender, EventArgs e)
        {
            gbGetGoods.BackColor = Color.White;
            groupBox3.BackColor = Color.Red;
        }

    }
}
