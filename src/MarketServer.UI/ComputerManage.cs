/*
 * Manages client machines and the areas they belong to. Each button handler checks its inputs,
 * calls AreaTypeManager or ComputerManager, and on success reloads the area list and combo box
 * through GetAllAreaTypes or the grid through GetAllComputers. Adding a range of computers runs on
 * a separate thread: AddComputer reads the text boxes and updates the grid through Invoke, and the
 * add button stays disabled until it finishes. pbClose_Click uses that disabled state to refuse
 * closing mid-run. txtAreaName_TextChanged and lbArea_SelectedIndexChanged together decide which
 * area buttons are enabled, and the area named 普通区 is kept from being renamed or deleted.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;

namespace MarketServer.UI
{
    public partial class ComputerManage : ParentForm
    {
        public ComputerManage()
        {
            // Must run first, because it creates the text boxes whose events are wired below.
            InitializeComponent();
            // All five machine-number boxes share the same key-press handler from Common.
            this.txtCNumFirst.KeyPress +=
                new KeyPressEventHandler(Common.NumberTextBox_KeyPress);
            this.txtStartNo.KeyPress +=
                new KeyPressEventHandler(Common.NumberTextBox_KeyPress);
            this.txtEndNo.KeyPress +=
                new KeyPressEventHandler(Common.NumberTextBox_KeyPress);
            this.txtFirstNum.KeyPress +=
                new KeyPressEventHandler(Common.NumberTextBox_KeyPress);
            this.txtLastNum.KeyPress +=
                new KeyPressEventHandler(Common.NumberTextBox_KeyPress);
        }

        private void ComputerManage_Load(object sender, EventArgs e)
        {
            // Areas load before computers, so the list box and combo box are filled before the
            // grid.
            GetAllAreaTypes();

            GetAllComputers();

            // Setting SelectedIndex to 0 on an empty list box would throw, so the first area is
            // selected only when at least one exists.
            if (lbArea.Items.Count > 0)
            {
                lbArea.SelectedIndex = 0;
            }

            Common.SetFormStyle(this);

        }

        /// <summary>
        /// 加载所有的区域类型
        /// </summary>
        private void GetAllAreaTypes()
        {
            // Each control gets its own call's result. Controls bound to one shared object would
            // also share a current position through the form's BindingContext, so choosing in one
            // would move the other.
            lbArea.DataSource = AreaTypeManager.GetAllAreaType();
            cbAreaType.DataSource = AreaTypeManager.GetAllAreaType();
        }

        /// <summary>
        /// 获取所有的客户机信息
        /// </summary>
        private void GetAllComputers()
        {
            // Rows are added by hand rather than by binding the DataTable. Clearing first keeps a
            // reload from duplicating rows.
            dgvComputerInfo.Rows.Clear();

            DataTable dt = ComputerManager.GetAllComputers();

            for (int i = 0; i < dt.Rows.Count; i++)
            {
                // Table columns 0, 1 and 2 fill the grid's IP, machine-number and area-name
                // columns in that order, so the query's column order must match.
                dgvComputerInfo.Rows.Add(new object[] { dt.Rows[i][0],dt.Rows[i][1],dt.Rows[i][2] });
            }
        }

        /// <summary>
        /// 添加区域名称
        /// </summary>
        private void btnAddAreaName_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(txtAreaName.Text.Trim()))
            {
                MessageBox.Show("请输入区域名称！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtAreaName.Focus();
                return;
            }

            // A positive id means an area with this trimmed name already exists.
            if (AreaTypeManager.GetAreaTypeTypeIdByTypeName(txtAreaName.Text.Trim()) > 0)
            {
                MessageBox.Show("区域名称已存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtAreaName.Focus();
                return;
            }

            //验证标识
            int responInt;

            responInt = AreaTypeManager.AddAreaType(txtAreaName.Text.Trim());


            // After a successful add, both buttons are disabled and greyed. They stay that way
            // until txtAreaName_TextChanged re-enables them.
            if (responInt > 0)
            {
                GetAllAreaTypes();
                btnAddAreaName.Enabled = false;
                btnUpateAreaName.Enabled = false;
                btnAddAreaName.BackColor = Common.BackColor;
                btnUpateAreaName.BackColor = Common.BackColor;
            }
            else
            {
                MessageBox.Show("添加区域名称失败!", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

        }

        /// <summary>
        /// 修改区域名称
        /// </summary>
        private void btnUpateAreaName_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(txtAreaName.Text.Trim()))
            {
                MessageBox.Show("请输入区域名称！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtAreaName.Focus();
                return;
            }

            // An unchanged name returns quietly without calling the manager.
            if (lbArea.Text == txtAreaName.Text.Trim())
            {
                return;
            }

            // The area named 普通区 is protected. Computers fall back to it when their area is
            // deleted.
            if (lbArea.Text == "普通区")
            {
                MessageBox.Show("此区域不允许修改！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // The id for the new name is used below to reject a rename onto a name owned by a
            // different area.
            int atId = AreaTypeManager.GetAreaTypeTypeIdByTypeName(txtAreaName.Text.Trim());

            // The selection is saved now, because rebinding in GetAllAreaTypes resets it. It is
            // restored after the reload, which assumes the list order is stable.
            int lbSelectIndex = lbArea.SelectedIndex;

            if (atId > 0 && atId != Convert.ToInt32(lbArea.SelectedValue))
            {
                MessageBox.Show("区域名称已存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtAreaName.Focus();
                return;
            }

            AreaType areaType = new AreaType();

            // The area id comes from the list box's AtId value member.
            areaType.AtId = Convert.ToInt32(lbArea.SelectedValue);
            areaType.AtName = txtAreaName.Text.Trim();

            //验证标识
            int responInt;
            responInt = AreaTypeManager.UpdateAreaType(areaType);

            if (responInt > 0)
            {
                GetAllAreaTypes();

                lbArea.SelectedIndex = lbSelectIndex;

                btnAddAreaName.Enabled = false;
                btnUpateAreaName.Enabled = false;
                btnAddAreaName.BackColor = Common.BackColor;
                btnUpateAreaName.BackColor = Common.BackColor;
            }
            else
            {
                MessageBox.Show("修改区域名称失败!", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// 删除客户机信息
        /// </summary>
        private void btnDelNO_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(txtFirstNum.Text.Trim()))
            {
                MessageBox.Show("请输入开始机号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtFirstNum.Focus();
                return;
            }

            if (string.IsNullOrEmpty(txtLastNum.Text.Trim()))
            {
                MessageBox.Show("请输入结束机号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtLastNum.Focus();
                return;
            }

            // Both endpoints must exist as machine numbers. Numbers between them are not checked
            // individually.
            if (ComputerManager.IsExistComputerNum(txtFirstNum.Text.Trim()) == 0)
            {
                txtFirstNum.Focus();
                MessageBox.Show("开始机号不存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            if (ComputerManager.IsExistComputerNum(txtLastNum.Text.Trim()) == 0)
            {
                txtLastNum.Focus();
                MessageBox.Show("结束机号不存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // The text is parsed only after the existence checks pass.
            int beginCNum = Convert.ToInt32(txtFirstNum.Text.Trim());
            int endCNum = Convert.ToInt32(txtLastNum.Text.Trim());

            // The range is inclusive: entering 5 and 5 deletes a single machine, while 8 and 5 is
            // rejected.
            if (beginCNum > endCNum)
            {
                MessageBox.Show("开始机号不能大于结束机号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtFirstNum.Focus();
                return;
            }

            // Common.DeleteMessage acts as the confirmation step, and nothing is deleted unless it
            // returns true.
            if (!Common.DeleteMessage())
            {
                return;
            }

            //验证标识
            int responInt;
            responInt = ComputerManager.DeleteComputer(beginCNum, endCNum);

            if (responInt > 0)
            {
                // The inputs are cleared only on success, so a failed delete can be retried with
                // the same numbers.
                txtFirstNum.Text = null;
                txtLastNum.Text = null;
                GetAllComputers();
            }
            else
            {
                MessageBox.Show("删除失败！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// 删除区域
        /// </summary>
        private void btnDeleteArea_Click(object sender, EventArgs e)
        {
            // The protected area cannot be deleted.
            if (lbArea.Text == "普通区")
            {
                MessageBox.Show("此区域不允许删除！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            if (!Common.DeleteMessage())
            {
                return;
            }

            // The id is read before deleting, because the reload below changes the selection.
            int atId = Convert.ToInt32(lbArea.SelectedValue);

            //验证标识
            int responInt;
            responInt = AreaTypeManager.DeleteAreaType(atId);

            if (responInt > 0)
            {
                // Once the area is gone, its computers are moved to the 普通区 id. The return value
                // of UpdateComputerAreaType is not checked.
                int commonAtId = AreaTypeManager.GetAreaTypeTypeIdByTypeName("普通区"); 
                //修改客户机的类型为普通区
                ComputerManager.UpdateComputerAreaType(atId, commonAtId);
                // Both lists reload, because the grid shows area names that may have just changed.
                GetAllAreaTypes();
                GetAllComputers();
            }
            else
            {
                MessageBox.Show("删除区域失败！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// 点击某个区域时改变区域设置状态
        /// </summary>
        private void lbArea_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Assigning the name raises txtAreaName_TextChanged whenever the text actually
            // changes, and that handler sets the add and update buttons first. The branches below
            // then adjust them for the new selection.
            txtAreaName.Text = lbArea.Text;
            // For the protected area, update and delete are both disabled.
            if (lbArea.Text == "普通区")
            {
                btnUpateAreaName.Enabled = false;
                btnDeleteArea.Enabled = false;
            }
            else if (lbArea.Text == txtAreaName.Text.Trim())
            {
                // When the box shows the selected area's own name, add and update are disabled
                // because the name already exists, while delete is allowed.
                btnAddAreaName.Enabled = false;
                btnUpateAreaName.Enabled = false;
                btnDeleteArea.Enabled = true;
            }

            // Only the delete button's colour is refreshed here. The add and update colours are
            // set in txtAreaName_TextChanged.
            btnDeleteArea.BackColor = btnDeleteArea.Enabled ? Color.White : Common.BackColor;
        }

        /// <summary>
        /// 修改客户机区域
        /// </summary>
        private void btnUpdateComputer_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(txtStartNo.Text.Trim()))
            {
                MessageBox.Show("请输入开始机段号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtStartNo.Focus();
                return;
            }

            if (string.IsNullOrEmpty(txtEndNo.Text.Trim()))
            {
                MessageBox.Show("请输入结束机段号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEndNo.Focus();
                return;
            }

            // As with deletion, only the two endpoints must exist as machine numbers.
            if (ComputerManager.IsExistComputerNum(txtStartNo.Text.Trim()) == 0)
            {
                txtStartNo.Focus();
                MessageBox.Show("开始机号不存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            if (ComputerManager.IsExistComputerNum(txtEndNo.Text.Trim()) == 0)
            {
                txtEndNo.Focus();
                MessageBox.Show("结束机号不存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // Convert.ToInt32 accepts surrounding spaces, so the untrimmed text parses the same as
            // the trimmed text checked above.
            int beginNo = Convert.ToInt32(txtStartNo.Text);
            int endNo = Convert.ToInt32(txtEndNo.Text);

            // The target area id comes from the combo box's AtId value member.
            int atId = Convert.ToInt32(cbAreaType.SelectedValue);

            if (beginNo > endNo)
            {
                MessageBox.Show("开始机号不能大于结束机号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtStartNo.Focus();
                return;
            }

            DialogResult dr = MessageBox.Show("您确定要修改吗？", "修改提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);

            if (dr == DialogResult.OK)
            {
                //验证标识
                int responInt;
                // The update covers the inclusive range from beginNo to endNo. For example, 3 to 7
                // covers machine numbers 3, 4, 5, 6 and 7 where they exist.
                responInt = ComputerManager.UpdateComputerAreaTypeByNo(beginNo, endNo, atId);
                if (responInt > 0)
                {
                    txtStartNo.Text = null;
                    txtEndNo.Text = null;
                    GetAllComputers();
                }
                else
                {
                    MessageBox.Show("修改失败！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// 添加客户机
        /// </summary>
        private void btnAddComputer_Click(object sender, EventArgs e)
        {
            #region 数据验证

            //开始ip
            if (string.IsNullOrEmpty(txtBeginIP.Text.Trim()))
            {
                MessageBox.Show("请输入开始IP地址！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtBeginIP.Focus();
                return;
            }

            // The start address must be new. Addresses between the two ends may already exist, and
            // AddComputer skips them.
            if (ComputerManager.IsExistComputerCIp(txtBeginIP.Text.Trim()) > 0)
            {
                MessageBox.Show("开始IP地址已存在，请重新输入！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtBeginIP.Focus();
                return;
            }

            //结束ip
            if (string.IsNullOrEmpty(txtEndIP.Text.Trim()))
            {
                MessageBox.Show("请输入结束IP地址！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEndIP.Focus();
                return;
            }
            if (ComputerManager.IsExistComputerCIp(txtEndIP.Text.Trim()) > 0)
            {
                MessageBox.Show("结束IP地址已存在，请重新输入！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEndIP.Focus();
                return;
            }

            string beginIP = txtBeginIP.Text.Trim();
            string endIP = txtEndIP.Text.Trim();

            // Each address needs a dot and a number after its last dot.
            int lastSegment;
            // Each address needs a dot and a number after its last dot, and the TryParse checks
            // guarantee the Convert calls below cannot fail on format.
            if (beginIP.LastIndexOf(".") < 0 || endIP.LastIndexOf(".") < 0
                || !int.TryParse(beginIP.Substring(beginIP.LastIndexOf(".") + 1), out lastSegment)
                || !int.TryParse(endIP.Substring(endIP.LastIndexOf(".") + 1), out lastSegment))
            {
                MessageBox.Show("请输入正确的IP地址！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtBeginIP.Focus();
                return;
            }

            if (beginIP.Substring(0, beginIP.LastIndexOf(".")) != endIP.Substring(0, endIP.LastIndexOf(".")))
            {
                MessageBox.Show("IP地址前三段必须相同！例如：【192.168.1.2】和【192.168.1.205】", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEndIP.Focus();
                return;
            }

            if (string.IsNullOrEmpty(txtCNumFirst.Text.Trim()))
            {
                MessageBox.Show("请输入开始机器段号！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtCNumFirst.Focus();
                return;
            }

            // Only the starting machine number must be free. AddComputer steps past any later
            // numbers that are already taken.
            if (ComputerManager.IsExistComputerNum(txtCNumFirst.Text.Trim()) > 0)
            {
                txtCNumFirst.Focus();
                MessageBox.Show("开始机号已存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            // The last segments are compared as numbers, so 2 to 205 yields 204 candidate
            // addresses.
            int currentBeginIP = Convert.ToInt32(beginIP.Substring(beginIP.LastIndexOf(".") + 1));
            int currentEndIP = Convert.ToInt32(endIP.Substring(endIP.LastIndexOf(".") + 1));

            if (currentBeginIP > currentEndIP)
            {
                MessageBox.Show("结束IP地址必须大于开始IP地址！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtEndIP.Focus();
                return;
            }

            #endregion

            //将添加按钮不可点击
            btnAddComputer.Enabled = false;

            //调用添加方法
            System.Threading.Thread thread = new System.Threading.Thread(new System.Threading.ThreadStart(AddComputer));
            // The thread runs AddComputer, which re-enables the add button when it ends.
            thread.SetApartmentState(System.Threading.ApartmentState.STA);
            thread.Start();
        }

        /// <summary>
        /// 添加客户机信息
        /// </summary>
        private void AddComputer()
        {
            try
            {
                // The text boxes belong to the UI thread, so they are read through Invoke.
                string beginIP = null, endIP = null, cNumFirst = null;
                // Invoke blocks until the UI thread has copied the three values, so they are set
                // before parsing.
                Invoke(new MethodInvoker(delegate()
                {
                    beginIP = txtBeginIP.Text.Trim();
                    endIP = txtEndIP.Text.Trim();
                    cNumFirst = txtCNumFirst.Text.Trim();
                }));

                // The formats were already checked in btnAddComputer_Click before the thread
                // started.
                int iBeginIP = Convert.ToInt32(beginIP.Substring(beginIP.LastIndexOf(".") + 1));
                int iEndIP = Convert.ToInt32(endIP.Substring(endIP.LastIndexOf(".") + 1));

                int Cno = Convert.ToInt32(cNumFirst);

                int failCount = 0;
                int atId;
                // Every new computer goes into the 普通区 area, and its id is looked up once for the
                // whole range.
                atId = AreaTypeManager.GetAreaTypeTypeIdByTypeName("普通区");

                string currentIP;
                int add;
                // Both ends are inclusive, matching the validated range.
                for (int i = iBeginIP; i <= iEndIP; i++)
                {
                    currentIP = beginIP.Substring(0, beginIP.LastIndexOf(".") + 1) + i;

                    // An address that already exists is skipped without using up a machine number.
                    if (ComputerManager.IsExistComputerCIp(currentIP) > 0)
                    {
                        continue;
                    }

                    // Taken numbers are skipped. For example, if Cno is 10 and both 10 and 11
                    // exist, the computer gets 12.
                    while (ComputerManager.IsExistComputerNum(Cno.ToString()) > 0)
                    {
                        Cno += 1;
                    }

                    Model.Computer computer = new Model.Computer();
                    computer.CIP = currentIP;
                    computer.CNum = Cno;
                    computer.AreaType.AtId = atId;

                    add = ComputerManager.AddComputer(computer);

                    if (add > 0)
                    {
                        //添加成功
                        dgvComputerInfo.Invoke(new MethodInvoker(delegate()
                        {
                            // Invoke waits for the row to be inserted, so the delegate sees this
                            // iteration's currentIP and Cno before Cno is incremented. New rows go
                            // to the top of the grid.
                            dgvComputerInfo.Rows.Insert(0, new object[] { currentIP, Cno, "普通区" });
                        }));
                    }
                    else
                    {
                        // A failed insert is counted but still uses up its number, because Cno
                        // advances below either way.
                        failCount++;
                    }

                    // With addresses .2 to .4, a start of 10 and no clashes, the computers get 10,
                    // 11 and 12.
                    Cno++;
                }

                // Failures are reported once for the whole run, not per address.
                if (failCount > 0)
                {
                    MessageBox.Show("添加客户机失败！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
            catch (Exception ex)
            {
                // Exceptions are logged and not shown to the user.
                ClassLogManager.LogError("添加客户机信息", ex);
            }
            finally
            {
                // Re-enables the add button however the loop ends, including after a logged
                // exception. The close handler treats a disabled add button as "adding still in
                // progress", so this must always run. The button belongs to the UI thread.
                btnAddComputer.Invoke(new MethodInvoker(delegate()
                {
                    btnAddComputer.Enabled = true;
                }));
            }
        }

        /// <summary>
        /// 改变输入区域文本时的状态
        /// </summary>
        private void txtAreaName_TextChanged(object sender, EventArgs e)
        {
            // A blank name disables both add and update.
            if (string.IsNullOrEmpty(txtAreaName.Text.Trim()))
            {
                btnAddAreaName.Enabled = false;
                btnUpateAreaName.Enabled = false;
            }
            else
            {
                // A positive id means the typed name already belongs to some area, so neither
                // adding nor renaming to it is allowed.
                int atid = AreaTypeManager.GetAreaTypeTypeIdByTypeName(txtAreaName.Text.Trim());

                int index = 0;
                if (lbArea.Items.Count > 0)
                {
                    index = Convert.ToInt32(lbArea.SelectedValue);
                }

                if (atid > 0)
                {
                    btnAddAreaName.Enabled = false;
                    btnUpateAreaName.Enabled = false;
                }
                else
                {
                    // A new name can always be added, but it can be used as a rename only when the
                    // selected area is not the protected 普通区.
                    btnAddAreaName.Enabled = true;
                    if (lbArea.Text != "普通区")
                    {
                        btnUpateAreaName.Enabled = true;
                    }
                    else
                    {
                        btnUpateAreaName.Enabled = false;
                    }
                }
            }

            // A greyed colour marks a disabled button and white marks an enabled one.
            btnAddAreaName.BackColor = btnAddAreaName.Enabled ? Color.White : Common.BackColor;
            btnUpateAreaName.BackColor = btnUpateAreaName.Enabled ? Color.White : Common.BackColor;
        }

        private void pbClose_Click(object sender, EventArgs e)
        {
            // The add button is disabled only while AddComputer is running, so closing is refused
            // until it finishes.
            if (!btnAddComputer.Enabled)
            {
                MessageBox.Show("正在添加客户机信息！，请稍后！", "关闭提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            Close();
        }

        private void dgvComputerInfo_RowPostPaint(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            // Row painting is delegated to the shared Common.RowPostPaint helper.
            Common.RowPostPaint(dgvComputerInfo, e);
        }
    }
}
