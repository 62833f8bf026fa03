/*
 * Runs the counter sales screen: a read-only grid of all goods, a basket grid filled by clicks and
 * keys, and a checkout that writes one sell record for each basket row whose quantity is not blank
 * or zero. Two hand-kept indexes, AllListCurrentRowIndex and BuyListCurrentRowIndex, name the
 * current row in each grid. The red or white background of groupBox2 and groupBox3 records which
 * list the plus and minus keys act on. GetAllGoodsInfo binds the goods grid and rebuilds the
 * low-stock list, and it runs again after any sale with at least one success. The basket holds its
 * own copies of each item's id, name, price and stock, so a reload of the goods grid leaves its
 * rows unchanged, and the Load handler must bind the goods before it clears isLoad.
 */
using MarketServer.BLL;
using MarketServer.Model;
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MarketServer.UI
{
    /// <summary>
    /// 网吧销售窗体
    /// </summary>
    public class NetBarSell : ParentForm
    {
        /// <summary>
        /// Search position kept across repeated Enter presses in the name box.
        /// </summary>
        private int CurrentIndex;//搜索到的商品行标
        /// <summary>
        /// Carried between Enter presses in the name box and passed by ref to
        /// Common.SelectGoodsName with CurrentIndex, so a repeated search on the same text can
        /// continue rather than start over.
        /// </summary>
        private bool IsContinueSelect;//是否继续选择商品
        /// <summary>
        /// Starts at 0, so pressing plus before any click or search adds the first goods row;
        /// AddBuyGoodsList treats -1 as no row chosen.
        /// </summary>
        private int AllListCurrentRowIndex;//商品列表当前行标
        /// <summary>
        /// Index into dgvBuyList used by the plus and minus steps; it is set by adds, clicks and Up
        /// or Down in the basket, and reset to 0 after each sale.
        /// </summary>
        private int BuyListCurrentRowIndex;//已选商品当前行标
        private IContainer components;
        private PictureBox pbClose;
        private GroupBox groupBox2;
        private GroupBox groupBox3;
        /// <summary>
        /// Unbound grid filled cell by cell by column name; the hidden colBuyGiNumber holds the
        /// stock copied when a row is first added.
        /// </summary>
        private DataGridView dgvBuyList;
        private GroupBox groupBox4;
        private Label label4;
        private Button btnOKBuy;
        private TextBox txtTotal;
        /// <summary>
        /// Bound grid read both by column name and by position; by the designer's column order, 0
        /// is id, 1 name, 3 unit, 4 price and 5 stock.
        /// </summary>
        private DataGridView dgvGoodsInfo;
        private Label lblTitle;
        private DataGridViewTextBoxColumn colgiId;
        private DataGridViewTextBoxColumn colgiName;
        private DataGridViewTextBoxColumn colgtName;
        private DataGridViewTextBoxColumn colgiUnit;
        private DataGridViewTextBoxColumn colgiPrice;
        private DataGridViewTextBoxColumn colgiNumber;
        private DataGridViewTextBoxColumn colgiPic;
        private TextBox txtRemain;
        private Label label2;
        private Label label1;
        private Label label3;
        private Label label6;
        private Label label5;
        private TextBox txtGoodsName;
        private Label label7;
        private DataGridViewTextBoxColumn colBuyGiId;
        private DataGridViewTextBoxColumn colBuyGiName;
        private DataGridViewTextBoxColumn colBuyPrice;
        private DataGridViewTextBoxColumn colBuyNumber;
        private DataGridViewTextBoxColumn colTotal;
        private DataGridViewTextBoxColumn colBuyGiNumber;
        private TextBox txtGetMoney;
        private Label label8;
        /// <summary>
        /// True only during the first load, so the low-stock popup is suppressed when the form
        /// opens and shown on every refresh after a sale.
        /// </summary>
        private bool isLoad = true;
        /// <summary>
        /// Strings for the low-stock popup, emptied and refilled on every call to GetAllGoodsInfo
        /// so items restocked since the last reload drop out.
        /// </summary>
        private ArrayList alGoods = new ArrayList();

        public NetBarSell()
        {
            this.InitializeComponent();
            // Limits the received-money box to numeric input.
            this.txtGetMoney.KeyPress += new KeyPressEventHandler(Common.DoubleNumberTextBox_KeyPress);
        }

        private void NetBarSell_Load(object sender, EventArgs e)
        {
            this.GetAllGoodsInfo();
            // Must come after the first GetAllGoodsInfo, or the popup would appear on opening.
            this.isLoad = false;
            Common.SetDgvHeaderColor(this.dgvBuyList, 3);
            Common.SetDatagridviewFont(this.dgvGoodsInfo, 4);
            Common.SetDatagridviewFont(this.dgvBuyList, 2);
            Common.SetDatagridviewFont(this.dgvBuyList, 3);
            Common.SetDatagridviewFont(this.dgvBuyList, 4);
            Common.SetFormStyle(this);
        }

        /// <summary>
        /// 获取全部商品信息
        /// </summary>
        private void GetAllGoodsInfo()
        {
            // With generation off, the grid shows only the seven designer columns, each matched to
            // the data by its DataPropertyName.
            this.dgvGoodsInfo.AutoGenerateColumns = false;
            // Columns are bound by name only, so any refresh of the goods list goes through this
            // method.
            this.dgvGoodsInfo.DataSource = GoodsInfoManager.GetAllGoodsInfo();
            //添加报警数据
            this.alGoods.Clear();
            // AllowUserToAddRows is false, so RowCount counts only data rows and no blank row is
            // read here.
            for (int i = 0; i < this.dgvGoodsInfo.RowCount; i++)
            {
                // Column 5 is stock, 1 is name and 3 is unit. For example, a name Cola with stock
                // 3 and unit 瓶 gives "Cola（3瓶）" when 3 is at or below the alarm number.
                if (Convert.ToInt32(this.dgvGoodsInfo[5, i].Value) <= Common.AlarmNumber)
                {
                    this.alGoods.Add(this.dgvGoodsInfo[1, i].Value + "（" + this.dgvGoodsInfo[5, i].Value +
                        this.dgvGoodsInfo[3, i].Value + "）");
                }
            }
            //报警提示
            if (this.alGoods.Count > 0 && !this.isLoad)
            {
                PopMessage popMsg = new PopMessage(this.alGoods);
                popMsg.Show();
            }
        }

        /// <summary>
        /// 关闭窗体
        /// </summary>
        private void pbClose_Click(object sender, EventArgs e)
        {
            // Closing with goods still in the basket asks first; an empty basket closes at once.
            if (this.dgvBuyList.RowCount != 0)
            {
                // OK closes the form and drops the basket; Cancel leaves both the form and the
                // basket as they are.
                if (MessageBox.Show("已选商品列表中还有商品，确定要关闭吗？", "关闭提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                == DialogResult.OK)
                {
                    this.Close();
                }
            }
            else
            {
                this.Close();
            }
        }

        /// <summary>
        /// 购买确定按钮
        /// </summary>
        private void btnOKBuy_Click(object sender, EventArgs e)
        {
            //未选择商品，返回
            if (this.dgvBuyList.RowCount == 0)
            {
                // Nothing to sell, so no confirmation is shown.
                return;
            }
            // Cancel returns with the basket, totals and received money untouched.
            if (DialogResult.OK == MessageBox.Show("确认要购买吗？", "购买提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question))
            {
                // Set when any sold item's stock reads 0 afterwards, so the client refresh runs
                // once after the loop rather than once per item.
                bool isRequireUpdateClient = false;
                int successCount = 0;
                int failCount = 0;
                // Each row is handled on its own, so a refused or failed row does not stop the
                // rows after it. The quantity may be stored as an int or as a string, and
                // Convert.ToString gives "0" for both, so the zero test covers either form.
                for (int i = 0; i < this.dgvBuyList.RowCount; i++)
                {
                    //购买数量不为空并且不等于0
                    if (!string.IsNullOrEmpty(Convert.ToString(this.dgvBuyList["colBuyNumber", i].Value))
                        && Convert.ToString(this.dgvBuyList["colBuyNumber", i].Value) != "0")
                    {
                        // All fields come from the basket copy of the row, not from the goods
                        // grid.
                        SellRecord sellRecord = new SellRecord();//实例化销售记录
                        sellRecord.GiId = Convert.ToInt32(this.dgvBuyList["colBuyGiId", i].Value);
                        sellRecord.SrPrice = Convert.ToDouble(this.dgvBuyList["colBuyPrice", i].Value);
                        sellRecord.SrNumber = Convert.ToInt32(this.dgvBuyList["colBuyNumber", i].Value);
                        // The subtotal is taken as written by the last add, plus or minus step
                        // instead of being recomputed; for example quantity 3 at price 2.5 was
                        // stored as 7.5.
                        sellRecord.SrTotal = Convert.ToDouble(this.dgvBuyList["colTotal", i].Value);
                        sellRecord.AId = Common.admin.AId;
                        sellRecord.SrCustomer = "网吧客户";
                        //获取当前时间
                        sellRecord.SrTime = System.DateTime.Now.ToString();

                        // A null result means the system-time check refused the sale. That row
                        // counts as neither a success nor a failure, and nothing is written for
                        // it.
                        string strMessage = this.AddSellRecordMethod(sellRecord);
                        //添加销售记录结果 
                        if (!string.IsNullOrEmpty(strMessage))
                        {
                            // The word for success must appear after the first character. The
                            // success message in AddSellRecordMethod starts with other text, so it
                            // passes and the failure message does not.
                            if (strMessage.IndexOf("成功") > 0)
                            {
                                //销售数量[库存-销售数量]为0，需要更新数据库
                                long goodNumber = GoodsInfoManager.GetGoodsInfoById(sellRecord.GiId).GiNumber;
                                //需要更新客户端，库存为0
                                if (goodNumber == 0)
                                {
                                    // Stock is read again after this row was written, so a 0 here
                                    // means the item's stock reached zero with this sale.
                                    isRequireUpdateClient = true;
                                }
                                // Counts rows whose message contains the success word after its
                                // first character.
                                successCount++;
                            }
                            else
                            {
                                // Counts rows whose add returned the failure text; rows refused by
                                // the time check add to neither counter.
                                failCount++;
                            }
                        }
                    }
                }

                // Any success refreshes the goods list and hides the failure warning. The warning
                // shows only when every attempted row failed.
                if (successCount > 0)
                {
                    //重新获取所有商品信息
                    this.GetAllGoodsInfo();
                }
                else if (failCount > 0)//记录插入数据库失败
                {
                    // Reached only when no row succeeded and at least one failed, so a mixed sale
                    // shows no warning.
                    MessageBox.Show("销售记录添加失败!", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }

                // The basket is cleared whatever the outcome, including rows that failed or were
                // skipped, so the index points to where the next added row will be.
                this.dgvBuyList.Rows.Clear();//清空已选商品列表
                this.BuyListCurrentRowIndex = 0;
                //修改售完商品状态
                if (isRequireUpdateClient)
                {
                    // Runs at most once per sale, however many items sold out.
                    Common.UpateClientData(1);
                }
                // Clearing txtTotal before txtGetMoney matters: the TextChanged handler of
                // txtGetMoney then sees an empty total and blanks txtRemain, which the next lines
                // also clear directly.
                this.txtTotal.Text = "";//清空金额
                this.txtGetMoney.Text = "";//清空收取金额
                this.txtRemain.Text = "";//清空剩余金额
            }
        }

        #region 添加销售记录
        /// <summary>
        /// 添加销售记录
        /// </summary>
        /// <param name="sellRecord"></param>
        private string AddSellRecordMethod(SellRecord sellRecord)
        {
            //验证系统时间
            if (!Common.CheckSystemTime("sell"))
            {
                // The check runs inside the checkout loop, so a basket of three rows is checked
                // three times.
                return null;
            }

            //向销售记录表中插入一条销售记录
            if (SellRecordManager.AddSellRecord(sellRecord) > 0)
            {
                //更新库存数量
                GoodsInfoManager.UpdateGoodsNumber(sellRecord.GiId, sellRecord.SrNumber);
                // The stock update runs only after the insert reports a positive count, so a
                // failed insert leaves stock unchanged.
                return "销售记录添加成功！";
            }
            else
            {
                // A count of 0 or less gives this text, which has no success word and is counted
                // in failCount.
                return "销售记录添加失败！";
            }
        }
        #endregion

        /// <summary>
        /// 选择网吧商品
        /// </summary>
        private void dgvGoodsInfo_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // Marks the goods panel red and the basket white; NetBarSell_KeyDown reads these
            // colours to decide what plus and minus do.
            this.groupBox2.BackColor = Color.Red;
            this.groupBox3.BackColor = Color.White;
            // A header click has row index -1. It still marks the panel but adds nothing.
            if (e.RowIndex > -1)
            {
                // A single click on a goods row adds one of that item to the basket.
                this.AllListCurrentRowIndex = e.RowIndex;
                // Each further click on the same goods row raises that basket row by one, clamped
                // to the goods grid's stock.
                this.AddBuyGoodsList();
            }
        }

        /// <summary>
        /// 已选商品列表
        /// </summary>
        private void dgvBuyList_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // Marks the basket panel red, so plus and minus now change the current basket row.
            this.groupBox3.BackColor = Color.Red;
            this.groupBox2.BackColor = Color.White;
            if (e.RowIndex > -1)
            {
                // Only remembers the row; the quantity changes through the plus and minus keys.
                this.BuyListCurrentRowIndex = e.RowIndex;
            }
        }

        /// <summary>
        /// 利用文本框收取金额计算出剩余金额
        /// </summary>
        private void txtGetMoney_TextChanged(object sender, EventArgs e)
        {
            // A lone "." is excluded because the key filter lets it be typed first and it cannot
            // be converted.
            if (this.txtTotal.Text != "" && this.txtGetMoney.Text.Trim() != "" && this.txtGetMoney.Text != ".")
            {
                // Change is received minus total, for example 50 − 12.5 = 37.5. It goes negative
                // when too little is received.
                this.txtRemain.Text = Convert.ToString(Convert.ToDecimal(this.txtGetMoney.Text.Trim()) - Convert.ToDecimal(this.txtTotal.Text.Trim()));
            }
            else
            {
                // Either box empty, or a lone dot received, leaves the change box blank.
                this.txtRemain.Text = "";
            }
        }

        /// <summary>
        /// 在已选商品列表中减少某商品一件
        /// </summary>
        private void SubtractFromBuyGoodsList()
        {
            // Convert.ToInt32 accepts the int written by AddBuyGoodsList and the string written by
            // the plus and minus steps.
            int count = Convert.ToInt32(this.dgvBuyList["colBuyNumber", this.BuyListCurrentRowIndex].Value);
            // The quantity stops at 0. The row stays in the basket so it can be raised again.
            if (count > 0)
            {
                // For example, quantity 3 at price 2.5 becomes 2 with subtotal 5; the form total
                // is then summed again over every row.
                int num = count - 1;
                this.dgvBuyList["colBuyNumber", this.BuyListCurrentRowIndex].Value = Convert.ToString(num);
                this.dgvBuyList["colTotal", this.BuyListCurrentRowIndex].Value = (num * Convert.ToDouble(this.dgvBuyList["colBuyPrice", this.BuyListCurrentRowIndex].Value));
                this.txtTotal.Text = Common.calculateTotal(dgvBuyList, "colTotal").ToString();
            }
        }

        /// <summary>
        /// 在已选商品列表中增加某商品一件
        /// </summary>
        private void AddFromBuyGoodsList()
        {
            // Read the same way as in SubtractFromBuyGoodsList, since the cell can hold an int or
            // a string.
            int count = Convert.ToInt32(this.dgvBuyList["colBuyNumber", this.BuyListCurrentRowIndex].Value);
            // The ceiling is the stock copied into the hidden colBuyGiNumber when the row was
            // first added. It is not re-read from the goods list.
            if (count < Convert.ToInt32(this.dgvBuyList["colBuyGiNumber", this.BuyListCurrentRowIndex].Value))
            {
                // For example, with stored stock 4, quantity 3 becomes 4 with subtotal 4 × price,
                // and quantity 4 stays unchanged.
                int num = count + 1;
                this.dgvBuyList["colBuyNumber", this.BuyListCurrentRowIndex].Value = Convert.ToString(num);
                this.dgvBuyList["colTotal", this.BuyListCurrentRowIndex].Value = (num * Convert.ToDouble(this.dgvBuyList["colBuyPrice", this.BuyListCurrentRowIndex].Value));
                this.txtTotal.Text = Common.calculateTotal(dgvBuyList, "colTotal").ToString();
            }
        }

        /// <summary>
        /// 获取商品列表当前行标
        /// </summary>
        private void dgvGoodsInfo_KeyDown(object sender, KeyEventArgs e)
        {
            // KeyData includes modifier keys, so Shift+Up or Ctrl+Enter match no case and reach
            // the grid as usual.
            switch (e.KeyData)
            {
                case Keys.Enter://回车
                    // Enter is swallowed so the grid does not move to the next row on its own; the
                    // form's KeyDown handles Enter.
                    e.Handled = true;
                    break;
                case Keys.Up:  //向上
                    e.Handled = true;
                    // The index is kept by hand and clamped to the first and last row, so Up and
                    // Down never move past either end.
                    if (this.AllListCurrentRowIndex > 0)
                    {
                        this.AllListCurrentRowIndex--;
                        this.dgvGoodsInfo.ClearSelection();
                        this.dgvGoodsInfo.Rows[this.AllListCurrentRowIndex].Selected = true;
                        Common.SetDgvCurrentRowIndex(this.AllListCurrentRowIndex, this.dgvGoodsInfo, 17);//如果当前行不在可视区域之内，将其移入可视区域，否则不进行操作
                    }
                    break;
                case Keys.Down:  //向下
                    e.Handled = true;
                    // The upper bound is RowCount - 1, so an empty list never moves.
                    if (this.AllListCurrentRowIndex < this.dgvGoodsInfo.RowCount - 1)
                    {
                        this.AllListCurrentRowIndex++;
                        this.dgvGoodsInfo.ClearSelection();
                        this.dgvGoodsInfo.Rows[this.AllListCurrentRowIndex].Selected = true;
                        Common.SetDgvCurrentRowIndex(this.AllListCurrentRowIndex, this.dgvGoodsInfo, 17);
                    }
                    break;
            }
        }

        /// <summary>
        /// 获取已选商品列表当前行标
        /// </summary>
        private void dgvBuyList_KeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyData)
            {
                // Swallowed as in the goods grid, leaving Enter to the form's KeyDown handler.
                case Keys.Enter://回车
                    e.Handled = true;
                    break;
                case Keys.Up:  //向上
                    // Unlike the goods grid, the basket index can point past the last row after
                    // rows change, since only these bounds check it.
                    e.Handled = true;
                    // Same bounds as the goods list, applied to the basket.
                    if (this.BuyListCurrentRowIndex > 0)
                    {
                        this.BuyListCurrentRowIndex--;
                        this.dgvBuyList.ClearSelection();
                        this.dgvBuyList.Rows[this.BuyListCurrentRowIndex].Selected = true;
                        Common.SetDgvCurrentRowIndex(this.BuyListCurrentRowIndex, this.dgvBuyList, 8);
                    }
                    break;
                case Keys.Down:  //向下
                    e.Handled = true;
                    if (this.BuyListCurrentRowIndex < this.dgvBuyList.RowCount - 1)
                    {
                        this.BuyListCurrentRowIndex++;
                        this.dgvBuyList.ClearSelection();
                        this.dgvBuyList.Rows[this.BuyListCurrentRowIndex].Selected = true;
                        Common.SetDgvCurrentRowIndex(this.BuyListCurrentRowIndex, this.dgvBuyList, 8);
                    }
                    break;
            }
        }

        /// <summary>
        /// 其他快捷操作
        /// </summary>
        private void NetBarSell_KeyDown(object sender, KeyEventArgs e)
        {
            // Matches on KeyData, so each case fires only for the plain key with no modifier held.
            switch (e.KeyData)
            {
                // The numeric keypad plus, not the plus on the main keyboard.
                case Keys.Add:    //数字键盘+,已选商品数量加一
                    {
                        //商品名称框获取焦点，返回
                        if (this.ActiveControl.Name == "txtGoodsName")
                        {
                            // With the name box focused, plus changes nothing in either list.
                            return;
                        }
                        // The active panel is tracked only by colour: red marks the focused list.
                        // When the basket is not red, plus adds the current goods row again.
                        if (this.groupBox3.BackColor == Color.White)
                        {
                            this.AddBuyGoodsList();
                        }
                        else
                        {
                            //已选商品数量大于0
                            if (this.dgvBuyList.RowCount > 0 && this.BuyListCurrentRowIndex > -1)
                            {
                                // Goes up by one, limited by the stock copied into the basket row.
                                this.AddFromBuyGoodsList();
                            }
                        }
                        break;
                    }
                case Keys.Subtract://数字键盘-，已选商品数量减一
                    // Minus acts only while the basket panel is marked red.
                    if (this.groupBox3.BackColor == Color.Red && this.dgvBuyList.RowCount > 0)
                    {
                        // Lowers the current basket row by one, stopping at 0.
                        this.SubtractFromBuyGoodsList();
                    }
                    break;
                // Left marks the goods panel and focuses its grid only when it is not marked
                // already; a second Left does nothing.
                case Keys.Left://向左 
                    if (this.groupBox2.BackColor == Color.White)
                    {
                        this.groupBox2.BackColor = Color.Red;
                        this.groupBox3.BackColor = Color.White;
                        this.dgvGoodsInfo.Focus();
                    }
                    break;
                case Keys.Right://向右 
                    // Right marks the basket and focuses it only when it is not marked already.
                    if (this.groupBox3.BackColor == Color.White)
                    {
                        this.groupBox3.BackColor = Color.Red;
                        this.groupBox2.BackColor = Color.White;
                        //选中
                        this.dgvBuyList.Focus();
                        // Row 0 is not reselected here. Its index only becomes the current one
                        // again through a click or Up.
                        if (this.BuyListCurrentRowIndex > 0)
                        {
                            this.dgvBuyList.ClearSelection();
                            this.dgvBuyList.Rows[this.BuyListCurrentRowIndex].Selected = true;
                        }
                    }
                    break;
                case Keys.Enter:  // 回车
                    {
                        // The case strings must match the Name values set in InitializeComponent,
                        // or Enter falls through to the default branch.
                        switch (this.ActiveControl.Name)
                        {
                            case "txtGoodsName":
                                // Enter in the name box runs a search that updates the current
                                // goods row and the search position through ref. IsContinueSelect
                                // carries over between presses.
                                Common.SelectGoodsName(ref CurrentIndex, ref AllListCurrentRowIndex, this.dgvGoodsInfo, ref IsContinueSelect, this.txtGoodsName.Text.Trim());
                                break;
                            case "txtGetMoney":
                                // Enter in the received-money box moves focus to the buy button
                                // rather than running the sale.
                                this.btnOKBuy.Focus();
                                break;
                            default:
                                // Enter anywhere else moves on to the received-money box, and from
                                // there to the buy button.
                                this.txtGetMoney.Focus();
                                break;
                        }
                        break;
                    }
                case Keys.Back:  //退格
                    // Backspace outside the two text boxes jumps to the name box and selects its
                    // text for a new search, clearing both panel marks.
                    if (this.ActiveControl.Name != "txtGetMoney" && this.ActiveControl.Name != "txtGoodsName")
                    {
                        this.txtGoodsName.Focus();
                        this.txtGoodsName.SelectAll();
                        this.InputGoodsNameFocus();
                    }
                    break;
                case Keys.Tab://Tab键盘，用Enter键盘替代
                    // Tab is swallowed; Enter moves focus instead.
                    e.Handled = true;
                    break;
            }
        }

        /// <summary>
        /// 添加某商品到已选商品列表
        /// </summary>
        private void AddBuyGoodsList()
        {
            //未选中商品
            if (this.AllListCurrentRowIndex == -1)
            {
                // Happens only when the index was set to -1 from outside this method, such as
                // through the ref argument of the name search.
                return;
            }

            //选中商品库存为0
            if (Convert.ToInt64(this.dgvGoodsInfo["colgiNumber", this.AllListCurrentRowIndex].Value) == 0)
            {
                // An item with stock 0 is never placed in the basket, so every basket row starts
                // with at least 1 in stock.
                MessageBox.Show("此商品暂已缺货！", "选择提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // num holds the new quantity for a matched row; isAdd records whether any basket row
            // matched.
            int num = 0;
            bool isAdd = false;//是否已添加到列表中
            //判断商品是否在已选列表中[名称判断]
            for (int i = 0; i < this.dgvBuyList.Rows.Count; i++)
            {
                // Items are matched by name, not id, and every basket row is checked, so the last
                // matching row becomes current.
                if (this.dgvBuyList["colBuyGiName", i].Value == this.dgvGoodsInfo["colgiName", this.AllListCurrentRowIndex].Value)
                {
                    //刚加进来的。没有选中[多次选择同一商品]
                    this.BuyListCurrentRowIndex = i;
                    this.dgvBuyList.ClearSelection();
                    this.dgvBuyList.Rows[i].Selected = true;
                    isAdd = true;
                    //数量没有填写，进行末尾添加，统计数量为1；否则，列表中存储数量原有基础上加一
                    if (string.IsNullOrEmpty(Convert.ToString(this.dgvBuyList["colBuyNumber", i].Value)))
                    {
                        // A blank quantity restarts at 1 rather than adding to nothing.
                        num = 1;
                    }
                    else
                    {
                        // The ceiling here is live stock from column 5 of the goods grid; for
                        // example quantity 5 with stock 5 gives 6, clamped back to 5, so the
                        // subtotal does not change.
                        num = Convert.ToInt32(this.dgvBuyList["colBuyNumber", i].Value);
                        num++;
                        //输入数量大于库存数量
                        if (num > Convert.ToInt32(this.dgvGoodsInfo[5, this.AllListCurrentRowIndex].Value))
                        {
                            num = Convert.ToInt32(this.dgvGoodsInfo[5, this.AllListCurrentRowIndex].Value);
                        }
                    }
                    // Stored as an int here, while the plus and minus keys store strings.
                    // Convert.ToInt32 reads both.
                    this.dgvBuyList["colBuyNumber", i].Value = num;
                    // Subtotal is quantity times the price stored in the basket row, for example 2
                    // × 3.5 = 7.
                    this.dgvBuyList["colTotal", i].Value = (num * Convert.ToDouble(this.dgvBuyList["colBuyPrice", i].Value));
                }
            }
            if (!isAdd)//未添加
            {
                // With no match a new row is appended, and its index is RowCount - 1 because
                // user-added rows are off.
                this.dgvBuyList.Rows.Add();
                this.BuyListCurrentRowIndex = this.dgvBuyList.RowCount - 1;
                this.dgvBuyList.ClearSelection();
                this.dgvBuyList.Rows[this.BuyListCurrentRowIndex].Selected = true;
                // Columns 0, 1 and 4 of the goods grid are id, name and price by designer order;
                // stock is read by column name.
                this.dgvBuyList["colBuyGiId", this.BuyListCurrentRowIndex].Value = this.dgvGoodsInfo[0, this.AllListCurrentRowIndex].Value;
                this.dgvBuyList["colBuyGiName", this.BuyListCurrentRowIndex].Value = this.dgvGoodsInfo[1, this.AllListCurrentRowIndex].Value;
                this.dgvBuyList["colBuyPrice", this.BuyListCurrentRowIndex].Value = this.dgvGoodsInfo[4, this.AllListCurrentRowIndex].Value;
                this.dgvBuyList["colBuyGiNumber", this.BuyListCurrentRowIndex].Value = this.dgvGoodsInfo["colgiNumber", this.AllListCurrentRowIndex].Value;
                // A new row starts at quantity 1, so its subtotal equals the price.
                this.dgvBuyList["colBuyNumber", this.BuyListCurrentRowIndex].Value = 1;
                this.dgvBuyList["colTotal", this.BuyListCurrentRowIndex].Value = Convert.ToDouble(this.dgvBuyList["colBuyPrice", this.BuyListCurrentRowIndex].Value);
                isAdd = false;
            }
            // The total is recalculated from every subtotal, not adjusted by the change to one
            // row.
            this.txtTotal.Text = Common.calculateTotal(dgvBuyList, "colTotal").ToString();
            // Scrolls the basket to the row just added or raised.
            Common.SetDgvCurrentRowIndex(this.BuyListCurrentRowIndex, this.dgvBuyList, 8);
        }

        /// <summary>
        /// 输入商品名称
        /// </summary>
        private void txtGoodsName_Click(object sender, EventArgs e)
        {
            // Clicking the name box clears both panel marks, the same as Backspace does.
            this.InputGoodsNameFocus();
        }

        /// <summary>
        /// 输入商品名称获取焦点
        /// </summary>
        private void InputGoodsNameFocus()
        {
            this.groupBox2.BackColor = Color.White;
            // Neither panel is marked while typing a name, so plus and minus do not change the
            // basket.
            this.groupBox3.BackColor = Color.White;
        }

        #region 资源释放
        /// <summary> 
        /// 清理所有正在使用的资源。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components is disposed only when disposing is true and it was created; the base form
            // then releases its own controls.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region 窗体设计器生成的代码
        /// <summary> 
        /// 设计器支持所需的方法 - 不要
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle4 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle5 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle6 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle7 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle8 = new DataGridViewCellStyle();
            this.pbClose = new PictureBox();
            this.groupBox2 = new GroupBox();
            this.dgvGoodsInfo = new DataGridView();
            this.colgiId = new DataGridViewTextBoxColumn();
            this.colgiName = new DataGridViewTextBoxColumn();
            this.colgtName = new DataGridViewTextBoxColumn();
            this.colgiUnit = new DataGridViewTextBoxColumn();
            this.colgiPrice = new DataGridViewTextBoxColumn();
            this.colgiNumber = new DataGridViewTextBoxColumn();
            this.colgiPic = new DataGridViewTextBoxColumn();
            this.groupBox3 = new GroupBox();
            this.dgvBuyList = new DataGridView();
            this.colBuyGiId = new DataGridViewTextBoxColumn();
            this.colBuyGiName = new DataGridViewTextBoxColumn();
            this.colBuyPrice = new DataGridViewTextBoxColumn();
            this.colBuyNumber = new DataGridViewTextBoxColumn();
            this.colTotal = new DataGridViewTextBoxColumn();
            this.colBuyGiNumber = new DataGridViewTextBoxColumn();
            this.groupBox4 = new GroupBox();
            this.label8 = new Label();
            this.txtGetMoney = new TextBox();
            this.txtGoodsName = new TextBox();
            this.label7 = new Label();
            this.label6 = new Label();
            this.label5 = new Label();
            this.label3 = new Label();
            this.txtRemain = new TextBox();
            this.label2 = new Label();
            this.label1 = new Label();
            this.btnOKBuy = new Button();
            this.txtTotal = new TextBox();
            this.label4 = new Label();
            this.lblTitle = new Label();
            ((ISupportInitialize)(this.pbClose)).BeginInit();
            this.groupBox2.SuspendLayout();
            ((ISupportInitialize)(this.dgvGoodsInfo)).BeginInit();
            this.groupBox3.SuspendLayout();
            ((ISupportInitialize)(this.dgvBuyList)).BeginInit();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // pbClose
            // 
            this.pbClose.BackColor = Color.Transparent;
            this.pbClose.Image = ((Image)(global::MarketServer.UI.Properties.Resources.close));
            this.pbClose.Location = new Point(782, 8);
            this.pbClose.Name = "pbClose";
            this.pbClose.Size = new Size(25, 25);
            this.pbClose.SizeMode = PictureBoxSizeMode.StretchImage;
            this.pbClose.TabIndex = 24;
            this.pbClose.TabStop = false;
            this.pbClose.Click += pbClose_Click;
            // 
            // groupBox2
            // 
            this.groupBox2.BackColor = Color.White;
            this.groupBox2.Controls.Add(this.dgvGoodsInfo);
            this.groupBox2.Location = new Point(9, 36);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new Size(418, 459);
            this.groupBox2.TabIndex = 25;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "商品列表";
            // 
            // dgvGoodsInfo
            // 
            this.dgvGoodsInfo.AllowUserToAddRows = false;
            this.dgvGoodsInfo.AllowUserToDeleteRows = false;
            this.dgvGoodsInfo.AllowUserToResizeRows = false;
            this.dgvGoodsInfo.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvGoodsInfo.BackgroundColor = Color.White;
            dataGridViewCellStyle5.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle5.BackColor = Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            dataGridViewCellStyle5.Font = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
            dataGridViewCellStyle5.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle5.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle5.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle5.WrapMode = DataGridViewTriState.True;
            this.dgvGoodsInfo.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle5;
            this.dgvGoodsInfo.ColumnHeadersHeight = 25;
            this.dgvGoodsInfo.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvGoodsInfo.Columns.AddRange(new DataGridViewColumn[] {
            this.colgiId,
            this.colgiName,
            this.colgtName,
            this.colgiUnit,
            this.colgiPrice,
            this.colgiNumber,
            this.colgiPic});
            dataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle6.BackColor = SystemColors.Window;
            dataGridViewCellStyle6.Font = new Font("宋体", 9F);
            dataGridViewCellStyle6.ForeColor = SystemColors.ControlText;
            dataGridViewCellStyle6.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle6.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle6.WrapMode = DataGridViewTriState.False;
            this.dgvGoodsInfo.DefaultCellStyle = dataGridViewCellStyle6;
            this.dgvGoodsInfo.EnableHeadersVisualStyles = false;
            this.dgvGoodsInfo.Location = new Point(8, 16);
            this.dgvGoodsInfo.MultiSelect = false;
            this.dgvGoodsInfo.Name = "dgvGoodsInfo";
            this.dgvGoodsInfo.ReadOnly = true;
            this.dgvGoodsInfo.RowHeadersVisible = false;
            this.dgvGoodsInfo.RowHeadersWidth = 40;
            this.dgvGoodsInfo.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.dgvGoodsInfo.RowTemplate.Height = 23;
            this.dgvGoodsInfo.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvGoodsInfo.Size = new Size(404, 439);
            this.dgvGoodsInfo.TabIndex = 15;
            this.dgvGoodsInfo.Tag = "NerBarSell";
            this.dgvGoodsInfo.CellClick += new DataGridViewCellEventHandler(this.dgvGoodsInfo_CellClick);
            this.dgvGoodsInfo.KeyDown += new KeyEventHandler(this.dgvGoodsInfo_KeyDown);
            // 
            // colgiId
            // 
            this.colgiId.DataPropertyName = "giId";
            this.colgiId.HeaderText = "商品编号";
            this.colgiId.Name = "colgiId";
            this.colgiId.ReadOnly = true;
            this.colgiId.Visible = false;
            // 
            // colgiName
            // 
            this.colgiName.DataPropertyName = "giName";
            this.colgiName.FillWeight = 188.2793F;
            this.colgiName.HeaderText = "商品名称";
            this.colgiName.MaxInputLength = 200;
            this.colgiName.MinimumWidth = 100;
            this.colgiName.Name = "colgiName";
            this.colgiName.ReadOnly = true;
            this.colgiName.ToolTipText = "鼠标单击，按照商品名称对所有商品进行排序";
            // 
            // colgtName
            // 
            this.colgtName.DataPropertyName = "GtName";
            this.colgtName.FillWeight = 69.75938F;
            this.colgtName.HeaderText = "分类";
            this.colgtName.MaxInputLength = 100;
            this.colgtName.MinimumWidth = 50;
            this.colgtName.Name = "colgtName";
            this.colgtName.ReadOnly = true;
            this.colgtName.ToolTipText = "鼠标单击，按照商品分类对所有商品进行排序";
            // 
            // colgiUnit
            // 
            this.colgiUnit.DataPropertyName = "GiUnit";
            this.colgiUnit.FillWeight = 57.36579F;
            this.colgiUnit.HeaderText = "单位";
            this.colgiUnit.MaxInputLength = 50;
            this.colgiUnit.MinimumWidth = 40;
            this.colgiUnit.Name = "colgiUnit";
            this.colgiUnit.ReadOnly = true;
            this.colgiUnit.ToolTipText = "鼠标单击，按照商品单位对所有商品进行排序";
            // 
            // colgiPrice
            // 
            this.colgiPrice.DataPropertyName = "GiPrice";
            dataGridViewCellStyle1.Format = "C2";
            this.colgiPrice.DefaultCellStyle = dataGridViewCellStyle1;
            this.colgiPrice.FillWeight = 101.0945F;
            this.colgiPrice.HeaderText = "售价";
            this.colgiPrice.MaxInputLength = 10;
            this.colgiPrice.MinimumWidth = 50;
            this.colgiPrice.Name = "colgiPrice";
            this.colgiPrice.ReadOnly = true;
            this.colgiPrice.ToolTipText = "鼠标单击，按照商品售价对所有商品进行排序";
            // 
            // colgiNumber
            // 
            this.colgiNumber.DataPropertyName = "GiNumber";
            this.colgiNumber.FillWeight = 83.50102F;
            this.colgiNumber.HeaderText = "库存";
            this.colgiNumber.MaxInputLength = 10;
            this.colgiNumber.MinimumWidth = 50;
            this.colgiNumber.Name = "colgiNumber";
            this.colgiNumber.ReadOnly = true;
            this.colgiNumber.ToolTipText = "鼠标单击，按照商品库存对所有商品进行排序";
            // 
            // colgiPic
            // 
            this.colgiPic.DataPropertyName = "GiPic";
            this.colgiPic.HeaderText = "图片";
            this.colgiPic.MaxInputLength = 100;
            this.colgiPic.Name = "colgiPic";
            this.colgiPic.ReadOnly = true;
            this.colgiPic.Visible = false;
            // 
            // groupBox3
            // 
            this.groupBox3.BackColor = Color.White;
            this.groupBox3.Controls.Add(this.dgvBuyList);
            this.groupBox3.Location = new Point(427, 36);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new Size(381, 258);
            this.groupBox3.TabIndex = 30;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "已选商品列表";
            // 
            // dgvBuyList
            // 
            this.dgvBuyList.AllowUserToAddRows = false;
            this.dgvBuyList.AllowUserToDeleteRows = false;
            this.dgvBuyList.AllowUserToResizeRows = false;
            this.dgvBuyList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvBuyList.BackgroundColor = Color.White;
            dataGridViewCellStyle7.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle7.BackColor = Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            dataGridViewCellStyle7.Font = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
            dataGridViewCellStyle7.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle7.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle7.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle7.WrapMode = DataGridViewTriState.True;
            this.dgvBuyList.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle7;
            this.dgvBuyList.ColumnHeadersHeight = 25;
            this.dgvBuyList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvBuyList.Columns.AddRange(new DataGridViewColumn[] {
            this.colBuyGiId,
            this.colBuyGiName,
            this.colBuyPrice,
            this.colBuyNumber,
            this.colTotal,
            this.colBuyGiNumber});
            dataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle8.BackColor = SystemColors.Window;
            dataGridViewCellStyle8.Font = new Font("宋体", 9F);
            dataGridViewCellStyle8.ForeColor = SystemColors.ControlText;
            dataGridViewCellStyle8.SelectionBackColor = SystemColors.Highlight;
            dataGridViewCellStyle8.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle8.WrapMode = DataGridViewTriState.False;
            this.dgvBuyList.DefaultCellStyle = dataGridViewCellStyle8;
            this.dgvBuyList.EnableHeadersVisualStyles = false;
            this.dgvBuyList.Location = new Point(5, 16);
            this.dgvBuyList.MultiSelect = false;
            this.dgvBuyList.Name = "dgvBuyList";
            this.dgvBuyList.RowHeadersVisible = false;
            this.dgvBuyList.RowHeadersWidth = 40;
            this.dgvBuyList.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.dgvBuyList.RowTemplate.Height = 23;
            this.dgvBuyList.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvBuyList.Size = new Size(370, 232);
            this.dgvBuyList.TabIndex = 13;
            this.dgvBuyList.CellClick += new DataGridViewCellEventHandler(this.dgvBuyList_CellClick);
            this.dgvBuyList.KeyDown += new KeyEventHandler(this.dgvBuyList_KeyDown);
            // 
            // colBuyGiId
            // 
            this.colBuyGiId.HeaderText = "商品编号";
            this.colBuyGiId.Name = "colBuyGiId";
            this.colBuyGiId.ReadOnly = true;
            this.colBuyGiId.Visible = false;
            // 
            // colBuyGiName
            // 
            this.colBuyGiName.FillWeight = 98.78049F;
            this.colBuyGiName.HeaderText = "商品名称";
            this.colBuyGiName.MaxInputLength = 200;
            this.colBuyGiName.MinimumWidth = 120;
            this.colBuyGiName.Name = "colBuyGiName";
            this.colBuyGiName.ReadOnly = true;
            this.colBuyGiName.SortMode = DataGridViewColumnSortMode.NotSortable;
            // 
            // colBuyPrice
            // 
            dataGridViewCellStyle2.Format = "C2";
            this.colBuyPrice.DefaultCellStyle = dataGridViewCellStyle2;
            this.colBuyPrice.FillWeight = 63.82122F;
            this.colBuyPrice.HeaderText = "售价";
            this.colBuyPrice.MinimumWidth = 50;
            this.colBuyPrice.Name = "colBuyPrice";
            this.colBuyPrice.ReadOnly = true;
            this.colBuyPrice.SortMode = DataGridViewColumnSortMode.NotSortable;
            // 
            // colBuyNumber
            // 
            dataGridViewCellStyle3.Format = "N0";
            dataGridViewCellStyle3.NullValue = null;
            this.colBuyNumber.DefaultCellStyle = dataGridViewCellStyle3;
            this.colBuyNumber.FillWeight = 10F;
            this.colBuyNumber.HeaderText = "数量";
            this.colBuyNumber.MaxInputLength = 5;
            this.colBuyNumber.MinimumWidth = 45;
            this.colBuyNumber.Name = "colBuyNumber";
            this.colBuyNumber.ReadOnly = true;
            this.colBuyNumber.SortMode = DataGridViewColumnSortMode.NotSortable;
            this.colBuyNumber.ToolTipText = "在此列可输入要销售的商品数量";
            // 
            // colTotal
            // 
            dataGridViewCellStyle4.Format = "C2";
            this.colTotal.DefaultCellStyle = dataGridViewCellStyle4;
            this.colTotal.FillWeight = 68.82586F;
            this.colTotal.HeaderText = "小计";
            this.colTotal.MaxInputLength = 100;
            this.colTotal.MinimumWidth = 50;
            this.colTotal.Name = "colTotal";
            this.colTotal.ReadOnly = true;
            this.colTotal.SortMode = DataGridViewColumnSortMode.NotSortable;
            // 
            // colBuyGiNumber
            // 
            this.colBuyGiNumber.HeaderText = "库存";
            this.colBuyGiNumber.Name = "colBuyGiNumber";
            this.colBuyGiNumber.ReadOnly = true;
            this.colBuyGiNumber.Visible = false;
            // 
            // groupBox4
            // 
            this.groupBox4.BackColor = Color.White;
            this.groupBox4.Controls.Add(this.label8);
            this.groupBox4.Controls.Add(this.txtGetMoney);
            this.groupBox4.Controls.Add(this.txtGoodsName);
            this.groupBox4.Controls.Add(this.label7);
            this.groupBox4.Controls.Add(this.label6);
            this.groupBox4.Controls.Add(this.label5);
            this.groupBox4.Controls.Add(this.label3);
            this.groupBox4.Controls.Add(this.txtRemain);
            this.groupBox4.Controls.Add(this.label2);
            this.groupBox4.Controls.Add(this.label1);
            this.groupBox4.Controls.Add(this.btnOKBuy);
            this.groupBox4.Controls.Add(this.txtTotal);
            this.groupBox4.Controls.Add(this.label4);
            this.groupBox4.Location = new Point(427, 294);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new Size(381, 201);
            this.groupBox4.TabIndex = 4;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "商品购买总价";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new Point(261, 22);
            this.label8.Name = "label8";
            this.label8.Size = new Size(101, 24);
            this.label8.TabIndex = 23;
            this.label8.Text = "(按“Enter”键，\r\n   表示查找)";
            // 
            // txtGetMoney
            // 
            this.txtGetMoney.Location = new Point(118, 92);
            this.txtGetMoney.MaxLength = 10;
            this.txtGetMoney.Name = "txtGetMoney";
            this.txtGetMoney.Size = new Size(130, 21);
            this.txtGetMoney.TabIndex = 3;
            this.txtGetMoney.TextChanged += new EventHandler(this.txtGetMoney_TextChanged);
            // 
            // txtGoodsName
            // 
            this.txtGoodsName.BackColor = Color.White;
            this.txtGoodsName.Location = new Point(118, 23);
            this.txtGoodsName.Name = "txtGoodsName";
            this.txtGoodsName.Size = new Size(130, 21);
            this.txtGoodsName.TabIndex = 1;
            this.txtGoodsName.Click += new EventHandler(this.txtGoodsName_Click);
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new Point(47, 26);
            this.label7.Name = "label7";
            this.label7.Size = new Size(65, 12);
            this.label7.TabIndex = 18;
            this.label7.Text = "商品名称：";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new Point(261, 129);
            this.label6.Name = "label6";
            this.label6.Size = new Size(65, 12);
            this.label6.TabIndex = 17;
            this.label6.Text = "(单位：元)";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new Point(261, 95);
            this.label5.Name = "label5";
            this.label5.Size = new Size(65, 12);
            this.label5.TabIndex = 16;
            this.label5.Text = "(单位：元)";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new Point(261, 61);
            this.label3.Name = "label3";
            this.label3.Size = new Size(65, 12);
            this.label3.TabIndex = 15;
            this.label3.Text = "(单位：元)";
            // 
            // txtRemain
            // 
            this.txtRemain.BackColor = Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.txtRemain.Location = new Point(118, 123);
            this.txtRemain.Name = "txtRemain";
            this.txtRemain.ReadOnly = true;
            this.txtRemain.Size = new Size(130, 21);
            this.txtRemain.TabIndex = 13;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new Point(48, 128);
            this.label2.Name = "label2";
            this.label2.Size = new Size(41, 12);
            this.label2.TabIndex = 12;
            this.label2.Text = "找零：";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new Point(47, 95);
            this.label1.Name = "label1";
            this.label1.Size = new Size(65, 12);
            this.label1.TabIndex = 10;
            this.label1.Text = "收取金额：";
            // 
            // btnOKBuy
            // 
            this.btnOKBuy.BackColor = Color.White;
            this.btnOKBuy.FlatStyle = FlatStyle.Flat;
            this.btnOKBuy.Location = new Point(146, 155);
            this.btnOKBuy.Name = "btnOKBuy";
            this.btnOKBuy.Size = new Size(78, 25);
            this.btnOKBuy.TabIndex = 4;
            this.btnOKBuy.Text = "确认购买";
            this.btnOKBuy.UseVisualStyleBackColor = false;
            this.btnOKBuy.Click += new EventHandler(this.btnOKBuy_Click);
            // 
            // txtTotal
            // 
            this.txtTotal.BackColor = Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.txtTotal.Location = new Point(118, 58);
            this.txtTotal.Name = "txtTotal";
            this.txtTotal.ReadOnly = true;
            this.txtTotal.Size = new Size(130, 21);
            this.txtTotal.TabIndex = 2;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new Point(47, 61);
            this.label4.Name = "label4";
            this.label4.Size = new Size(65, 12);
            this.label4.TabIndex = 22;
            this.label4.Text = "金额合计：";
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.BackColor = Color.Transparent;
            this.lblTitle.Font = new Font("微软雅黑", 11.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
            this.lblTitle.Location = new Point(14, 12);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new Size(69, 20);
            this.lblTitle.TabIndex = 10;
            this.lblTitle.Text = "吧台销售";
            // 
            // NetBarSell
            // 
            this.AutoScaleDimensions = new SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = SystemColors.Control;
            this.ClientSize = new Size(820, 510);
            this.Controls.Add(this.lblTitle);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.pbClose);
            this.Cursor = Cursors.Default;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "NetBarSell";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Tag = "0吧台销售";
            this.Text = "吧台销售";
            this.Load += new EventHandler(this.NetBarSell_Load);
            this.KeyDown += new KeyEventHandler(this.NetBarSell_KeyDown);
            ((ISupportInitialize)(this.pbClose)).EndInit();
            this.groupBox2.ResumeLayout(false);
            ((ISupportInitialize)(this.dgvGoodsInfo)).EndInit();
            this.groupBox3.ResumeLayout(false);
            ((ISupportInitialize)(this.dgvBuyList)).EndInit();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
    }
}
