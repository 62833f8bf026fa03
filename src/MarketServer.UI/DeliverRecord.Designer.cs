namespace MarketServer.UI
{
    partial class DeliverRecord
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows 窗体设计器生成的代码

        /// <summary>
        /// 设计器支持所需的方法 - 不要
        /// 使用代码编辑器修改此方法的内容。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle7 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle8 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle9 = new System.Windows.Forms.DataGridViewCellStyle();
            this.gbUserInfo = new System.Windows.Forms.GroupBox();
            this.llblWaiterManager = new System.Windows.Forms.LinkLabel();
            this.cbWaiter = new System.Windows.Forms.ComboBox();
            this.txtAdminName = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.gbGetGoods = new System.Windows.Forms.GroupBox();
            this.dgvGoodsList = new System.Windows.Forms.DataGridView();
            this.colGiID = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGtName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cDeliverNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiUnit = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colDrTotal = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colDrTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.dgvDeliverRecord = new System.Windows.Forms.DataGridView();
            this.cGoodsName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cUnit = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cTotal = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cAdminName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cWaiter = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnOKSell = new System.Windows.Forms.Button();
            this.btnOKGet = new System.Windows.Forms.Button();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.lblTotal = new System.Windows.Forms.Label();
            this.txtTotal = new System.Windows.Forms.TextBox();
            this.gbTotal = new System.Windows.Forms.GroupBox();
            this.label3 = new System.Windows.Forms.Label();
            this.txtReturnsTotal = new System.Windows.Forms.TextBox();
            this.lblCurrentTotal = new System.Windows.Forms.Label();
            this.txtReceiveTotal = new System.Windows.Forms.TextBox();
            this.pbClose = new System.Windows.Forms.PictureBox();
            this.lblTitle = new System.Windows.Forms.Label();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.label8 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.txtSelectGoodsName = new System.Windows.Forms.TextBox();
            this.gbUserInfo.SuspendLayout();
            this.gbGetGoods.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvGoodsList)).BeginInit();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvDeliverRecord)).BeginInit();
            this.groupBox2.SuspendLayout();
            this.gbTotal.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbClose)).BeginInit();
            this.groupBox3.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbUserInfo
            // 
            this.gbUserInfo.BackColor = System.Drawing.Color.White;
            this.gbUserInfo.Controls.Add(this.llblWaiterManager);
            this.gbUserInfo.Controls.Add(this.cbWaiter);
            this.gbUserInfo.Controls.Add(this.txtAdminName);
            this.gbUserInfo.Controls.Add(this.label2);
            this.gbUserInfo.Controls.Add(this.label1);
            this.gbUserInfo.Location = new System.Drawing.Point(675, 144);
            this.gbUserInfo.Name = "gbUserInfo";
            this.gbUserInfo.Size = new System.Drawing.Size(153, 124);
            this.gbUserInfo.TabIndex = 5;
            this.gbUserInfo.TabStop = false;
            this.gbUserInfo.Text = "人员信息";
            // 
            // llblWaiterManager
            // 
            this.llblWaiterManager.AutoSize = true;
            this.llblWaiterManager.Location = new System.Drawing.Point(49, 104);
            this.llblWaiterManager.Name = "llblWaiterManager";
            this.llblWaiterManager.Size = new System.Drawing.Size(35, 12);
            this.llblWaiterManager.TabIndex = 10;
            this.llblWaiterManager.TabStop = true;
            this.llblWaiterManager.Text = "管 理";
            this.toolTip1.SetToolTip(this.llblWaiterManager, "点击\"管理\",进入\"送货员信息管理\"\r\n界面可对送货员信息进行添加、修\r\n改、删除等操作");
            this.llblWaiterManager.Click += new System.EventHandler(this.llblWaiterManager_Click);
            // 
            // cbWaiter
            // 
            this.cbWaiter.DisplayMember = "wName";
            this.cbWaiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbWaiter.DropDownWidth = 115;
            this.cbWaiter.FormattingEnabled = true;
            this.cbWaiter.Location = new System.Drawing.Point(15, 78);
            this.cbWaiter.Name = "cbWaiter";
            this.cbWaiter.Size = new System.Drawing.Size(114, 20);
            this.cbWaiter.TabIndex = 9;
            this.toolTip1.SetToolTip(this.cbWaiter, "选择一个要进行领货或者退货、\r\n回款的流动送货员");
            this.cbWaiter.ValueMember = "wID";
            this.cbWaiter.SelectedIndexChanged += new System.EventHandler(this.cbWaiter_SelectedIndexChanged);
            // 
            // txtAdminName
            // 
            this.txtAdminName.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.txtAdminName.Location = new System.Drawing.Point(15, 35);
            this.txtAdminName.Name = "txtAdminName";
            this.txtAdminName.ReadOnly = true;
            this.txtAdminName.Size = new System.Drawing.Size(115, 21);
            this.txtAdminName.TabIndex = 7;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(15, 63);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(77, 12);
            this.label2.TabIndex = 8;
            this.label2.Text = "流动送货员：";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(15, 19);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(77, 12);
            this.label1.TabIndex = 6;
            this.label1.Text = "当前管理员：";
            // 
            // gbGetGoods
            // 
            this.gbGetGoods.BackColor = System.Drawing.Color.White;
            this.gbGetGoods.Controls.Add(this.dgvGoodsList);
            this.gbGetGoods.Location = new System.Drawing.Point(10, 33);
            this.gbGetGoods.Name = "gbGetGoods";
            this.gbGetGoods.Size = new System.Drawing.Size(665, 278);
            this.gbGetGoods.TabIndex = 22;
            this.gbGetGoods.TabStop = false;
            this.gbGetGoods.Text = "商品列表";
            // 
            // dgvGoodsList
            // 
            this.dgvGoodsList.AllowUserToAddRows = false;
            this.dgvGoodsList.AllowUserToDeleteRows = false;
            this.dgvGoodsList.AllowUserToResizeColumns = false;
            this.dgvGoodsList.AllowUserToResizeRows = false;
            this.dgvGoodsList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvGoodsList.BackgroundColor = System.Drawing.Color.White;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            dataGridViewCellStyle1.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvGoodsList.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvGoodsList.ColumnHeadersHeight = 25;
            this.dgvGoodsList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvGoodsList.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colGiID,
            this.colGiName,
            this.colGtName,
            this.colGiPrice,
            this.colGiNumber,
            this.cDeliverNumber,
            this.colGiUnit,
            this.colDrTotal,
            this.colDrTime});
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("宋体", 9F);
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvGoodsList.DefaultCellStyle = dataGridViewCellStyle2;
            this.dgvGoodsList.EnableHeadersVisualStyles = false;
            this.dgvGoodsList.Location = new System.Drawing.Point(5, 16);
            this.dgvGoodsList.Name = "dgvGoodsList";
            this.dgvGoodsList.RowHeadersVisible = false;
            this.dgvGoodsList.RowTemplate.Height = 23;
            this.dgvGoodsList.Size = new System.Drawing.Size(654, 255);
            this.dgvGoodsList.TabIndex = 23;
            this.dgvGoodsList.Tag = "DeliverGoods";
            this.dgvGoodsList.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvGoodsList_CellValueChanged);
            this.dgvGoodsList.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvGoodsList_CellClick);
            this.dgvGoodsList.EditingControlShowing += new System.Windows.Forms.DataGridViewEditingControlShowingEventHandler(this.dgvGoodsList_EditingControlShowing);
            this.dgvGoodsList.CurrentCellDirtyStateChanged += new System.EventHandler(this.dgvGoodsList_CurrentCellDirtyStateChanged);
            this.dgvGoodsList.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dgvGoodsList_KeyDown);
            // 
            // colGiID
            // 
            this.colGiID.DataPropertyName = "giID";
            this.colGiID.HeaderText = "商品编号";
            this.colGiID.MaxInputLength = 100;
            this.colGiID.Name = "colGiID";
            this.colGiID.ReadOnly = true;
            this.colGiID.Visible = false;
            // 
            // colGiName
            // 
            this.colGiName.DataPropertyName = "giName";
            this.colGiName.FillWeight = 135F;
            this.colGiName.HeaderText = "商品名称";
            this.colGiName.MaxInputLength = 30;
            this.colGiName.MinimumWidth = 135;
            this.colGiName.Name = "colGiName";
            this.colGiName.ReadOnly = true;
            // 
            // colGtName
            // 
            this.colGtName.DataPropertyName = "GtName";
            this.colGtName.FillWeight = 60F;
            this.colGtName.HeaderText = "分类";
            this.colGtName.MaxInputLength = 20;
            this.colGtName.MinimumWidth = 60;
            this.colGtName.Name = "colGtName";
            this.colGtName.ReadOnly = true;
            // 
            // colGiPrice
            // 
            this.colGiPrice.DataPropertyName = "giPrice";
            dataGridViewCellStyle3.Format = "C2";
            this.colGiPrice.DefaultCellStyle = dataGridViewCellStyle3;
            this.colGiPrice.FillWeight = 65F;
            this.colGiPrice.HeaderText = "售价";
            this.colGiPrice.MaxInputLength = 10;
            this.colGiPrice.MinimumWidth = 65;
            this.colGiPrice.Name = "colGiPrice";
            this.colGiPrice.ReadOnly = true;
            // 
            // colGiNumber
            // 
            this.colGiNumber.DataPropertyName = "giNumber";
            this.colGiNumber.FillWeight = 60F;
            this.colGiNumber.HeaderText = "库存数量";
            this.colGiNumber.MaxInputLength = 100;
            this.colGiNumber.MinimumWidth = 60;
            this.colGiNumber.Name = "colGiNumber";
            this.colGiNumber.ReadOnly = true;
            // 
            // cDeliverNumber
            // 
            this.cDeliverNumber.DataPropertyName = "DrNum";
            dataGridViewCellStyle4.Format = "N0";
            dataGridViewCellStyle4.NullValue = null;
            this.cDeliverNumber.DefaultCellStyle = dataGridViewCellStyle4;
            this.cDeliverNumber.FillWeight = 65F;
            this.cDeliverNumber.HeaderText = "领退数量";
            this.cDeliverNumber.MaxInputLength = 10;
            this.cDeliverNumber.MinimumWidth = 65;
            this.cDeliverNumber.Name = "cDeliverNumber";
            this.cDeliverNumber.ToolTipText = "输入领取或退货数量（领取数量为正值，退货数量为负值）";
            // 
            // colGiUnit
            // 
            this.colGiUnit.DataPropertyName = "giUnit";
            this.colGiUnit.FillWeight = 40F;
            this.colGiUnit.HeaderText = "单位";
            this.colGiUnit.MaxInputLength = 10;
            this.colGiUnit.MinimumWidth = 40;
            this.colGiUnit.Name = "colGiUnit";
            this.colGiUnit.ReadOnly = true;
            // 
            // colDrTotal
            // 
            this.colDrTotal.DataPropertyName = "DrTotal";
            dataGridViewCellStyle5.Format = "C2";
            this.colDrTotal.DefaultCellStyle = dataGridViewCellStyle5;
            this.colDrTotal.FillWeight = 80F;
            this.colDrTotal.HeaderText = "小计";
            this.colDrTotal.MaxInputLength = 100;
            this.colDrTotal.MinimumWidth = 80;
            this.colDrTotal.Name = "colDrTotal";
            this.colDrTotal.ReadOnly = true;
            // 
            // colDrTime
            // 
            this.colDrTime.DataPropertyName = "DrTime";
            this.colDrTime.FillWeight = 120F;
            this.colDrTime.HeaderText = "领取时间";
            this.colDrTime.MaxInputLength = 20;
            this.colDrTime.MinimumWidth = 120;
            this.colDrTime.Name = "colDrTime";
            this.colDrTime.ReadOnly = true;
            // 
            // groupBox1
            // 
            this.groupBox1.BackColor = System.Drawing.Color.White;
            this.groupBox1.Controls.Add(this.dgvDeliverRecord);
            this.groupBox1.Location = new System.Drawing.Point(10, 311);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(665, 207);
            this.groupBox1.TabIndex = 24;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "领货或退货记录";
            // 
            // dgvDeliverRecord
            // 
            this.dgvDeliverRecord.AllowUserToAddRows = false;
            this.dgvDeliverRecord.AllowUserToDeleteRows = false;
            this.dgvDeliverRecord.AllowUserToResizeRows = false;
            this.dgvDeliverRecord.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvDeliverRecord.BackgroundColor = System.Drawing.Color.White;
            dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            dataGridViewCellStyle6.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            dataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvDeliverRecord.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle6;
            this.dgvDeliverRecord.ColumnHeadersHeight = 25;
            this.dgvDeliverRecord.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvDeliverRecord.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.cGoodsName,
            this.cPrice,
            this.cNumber,
            this.cUnit,
            this.cTotal,
            this.cAdminName,
            this.cWaiter,
            this.cTime});
            dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle7.Font = new System.Drawing.Font("宋体", 9F);
            dataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvDeliverRecord.DefaultCellStyle = dataGridViewCellStyle7;
            this.dgvDeliverRecord.EnableHeadersVisualStyles = false;
            this.dgvDeliverRecord.Location = new System.Drawing.Point(6, 15);
            this.dgvDeliverRecord.MultiSelect = false;
            this.dgvDeliverRecord.Name = "dgvDeliverRecord";
            this.dgvDeliverRecord.ReadOnly = true;
            this.dgvDeliverRecord.RowHeadersVisible = false;
            this.dgvDeliverRecord.RowTemplate.Height = 23;
            this.dgvDeliverRecord.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvDeliverRecord.Size = new System.Drawing.Size(653, 186);
            this.dgvDeliverRecord.TabIndex = 25;
            this.dgvDeliverRecord.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvDeliverRecord_CellClick);
            // 
            // cGoodsName
            // 
            this.cGoodsName.DataPropertyName = "giName";
            this.cGoodsName.FillWeight = 120F;
            this.cGoodsName.HeaderText = "商品名称";
            this.cGoodsName.MaxInputLength = 30;
            this.cGoodsName.MinimumWidth = 120;
            this.cGoodsName.Name = "cGoodsName";
            this.cGoodsName.ReadOnly = true;
            // 
            // cPrice
            // 
            this.cPrice.DataPropertyName = "drPrice";
            dataGridViewCellStyle8.Format = "C2";
            this.cPrice.DefaultCellStyle = dataGridViewCellStyle8;
            this.cPrice.FillWeight = 60F;
            this.cPrice.HeaderText = "售价";
            this.cPrice.MaxInputLength = 10;
            this.cPrice.MinimumWidth = 60;
            this.cPrice.Name = "cPrice";
            this.cPrice.ReadOnly = true;
            // 
            // cNumber
            // 
            this.cNumber.DataPropertyName = "drNumber";
            this.cNumber.FillWeight = 60F;
            this.cNumber.HeaderText = "领退数量";
            this.cNumber.MaxInputLength = 10;
            this.cNumber.MinimumWidth = 60;
            this.cNumber.Name = "cNumber";
            this.cNumber.ReadOnly = true;
            // 
            // cUnit
            // 
            this.cUnit.DataPropertyName = "giUnit";
            this.cUnit.FillWeight = 50F;
            this.cUnit.HeaderText = "单位";
            this.cUnit.MaxInputLength = 10;
            this.cUnit.MinimumWidth = 50;
            this.cUnit.Name = "cUnit";
            this.cUnit.ReadOnly = true;
            // 
            // cTotal
            // 
            this.cTotal.DataPropertyName = "drTotal";
            dataGridViewCellStyle9.Format = "C2";
            this.cTotal.DefaultCellStyle = dataGridViewCellStyle9;
            this.cTotal.FillWeight = 70F;
            this.cTotal.HeaderText = "小计";
            this.cTotal.MaxInputLength = 100;
            this.cTotal.MinimumWidth = 70;
            this.cTotal.Name = "cTotal";
            this.cTotal.ReadOnly = true;
            // 
            // cAdminName
            // 
            this.cAdminName.DataPropertyName = "aName";
            this.cAdminName.FillWeight = 60F;
            this.cAdminName.HeaderText = "操作员";
            this.cAdminName.MaxInputLength = 20;
            this.cAdminName.MinimumWidth = 60;
            this.cAdminName.Name = "cAdminName";
            this.cAdminName.ReadOnly = true;
            // 
            // cWaiter
            // 
            this.cWaiter.DataPropertyName = "wName";
            this.cWaiter.FillWeight = 60F;
            this.cWaiter.HeaderText = "领货人";
            this.cWaiter.MaxInputLength = 30;
            this.cWaiter.MinimumWidth = 60;
            this.cWaiter.Name = "cWaiter";
            this.cWaiter.ReadOnly = true;
            // 
            // cTime
            // 
            this.cTime.DataPropertyName = "drTime";
            this.cTime.FillWeight = 120F;
            this.cTime.HeaderText = "领取时间";
            this.cTime.MaxInputLength = 20;
            this.cTime.MinimumWidth = 120;
            this.cTime.Name = "cTime";
            this.cTime.ReadOnly = true;
            // 
            // btnOKSell
            // 
            this.btnOKSell.BackColor = System.Drawing.Color.White;
            this.btnOKSell.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnOKSell.Location = new System.Drawing.Point(15, 71);
            this.btnOKSell.Name = "btnOKSell";
            this.btnOKSell.Size = new System.Drawing.Size(115, 25);
            this.btnOKSell.TabIndex = 20;
            this.btnOKSell.Text = "核对完成确定";
            this.btnOKSell.UseVisualStyleBackColor = false;
            this.btnOKSell.Click += new System.EventHandler(this.btnOKSell_Click);
            // 
            // btnOKGet
            // 
            this.btnOKGet.BackColor = System.Drawing.Color.White;
            this.btnOKGet.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnOKGet.Location = new System.Drawing.Point(15, 115);
            this.btnOKGet.Name = "btnOKGet";
            this.btnOKGet.Size = new System.Drawing.Size(115, 25);
            this.btnOKGet.TabIndex = 16;
            this.btnOKGet.Text = " 确认 领货、退货";
            this.btnOKGet.UseVisualStyleBackColor = false;
            this.btnOKGet.Click += new System.EventHandler(this.btnOKGet_Click);
            // 
            // groupBox2
            // 
            this.groupBox2.BackColor = System.Drawing.Color.White;
            this.groupBox2.Controls.Add(this.lblTotal);
            this.groupBox2.Controls.Add(this.txtTotal);
            this.groupBox2.Controls.Add(this.btnOKSell);
            this.groupBox2.Location = new System.Drawing.Point(675, 414);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(153, 104);
            this.groupBox2.TabIndex = 17;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "回款金额";
            // 
            // lblTotal
            // 
            this.lblTotal.AutoSize = true;
            this.lblTotal.Location = new System.Drawing.Point(15, 21);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Size = new System.Drawing.Size(65, 12);
            this.lblTotal.TabIndex = 18;
            this.lblTotal.Text = "回款余额：";
            // 
            // txtTotal
            // 
            this.txtTotal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.txtTotal.Location = new System.Drawing.Point(15, 41);
            this.txtTotal.Name = "txtTotal";
            this.txtTotal.ReadOnly = true;
            this.txtTotal.Size = new System.Drawing.Size(115, 21);
            this.txtTotal.TabIndex = 19;
            this.txtTotal.Text = "0";
            // 
            // gbTotal
            // 
            this.gbTotal.BackColor = System.Drawing.Color.White;
            this.gbTotal.Controls.Add(this.btnOKGet);
            this.gbTotal.Controls.Add(this.label3);
            this.gbTotal.Controls.Add(this.txtReturnsTotal);
            this.gbTotal.Controls.Add(this.lblCurrentTotal);
            this.gbTotal.Controls.Add(this.txtReceiveTotal);
            this.gbTotal.Location = new System.Drawing.Point(675, 268);
            this.gbTotal.Name = "gbTotal";
            this.gbTotal.Size = new System.Drawing.Size(153, 146);
            this.gbTotal.TabIndex = 11;
            this.gbTotal.TabStop = false;
            this.gbTotal.Text = "领退金额";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(15, 66);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(101, 12);
            this.label3.TabIndex = 14;
            this.label3.Text = "正在退货总金额：";
            // 
            // txtReturnsTotal
            // 
            this.txtReturnsTotal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.txtReturnsTotal.Location = new System.Drawing.Point(15, 85);
            this.txtReturnsTotal.Name = "txtReturnsTotal";
            this.txtReturnsTotal.ReadOnly = true;
            this.txtReturnsTotal.Size = new System.Drawing.Size(115, 21);
            this.txtReturnsTotal.TabIndex = 15;
            this.txtReturnsTotal.Text = "0";
            // 
            // lblCurrentTotal
            // 
            this.lblCurrentTotal.AutoSize = true;
            this.lblCurrentTotal.Location = new System.Drawing.Point(15, 19);
            this.lblCurrentTotal.Name = "lblCurrentTotal";
            this.lblCurrentTotal.Size = new System.Drawing.Size(101, 12);
            this.lblCurrentTotal.TabIndex = 12;
            this.lblCurrentTotal.Text = "正在领货总金额：";
            // 
            // txtReceiveTotal
            // 
            this.txtReceiveTotal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.txtReceiveTotal.Location = new System.Drawing.Point(15, 38);
            this.txtReceiveTotal.Name = "txtReceiveTotal";
            this.txtReceiveTotal.ReadOnly = true;
            this.txtReceiveTotal.Size = new System.Drawing.Size(115, 21);
            this.txtReceiveTotal.TabIndex = 13;
            this.txtReceiveTotal.Text = "0";
            // 
            // pbClose
            // 
            this.pbClose.BackColor = System.Drawing.Color.Transparent;
            this.pbClose.Image = global::MarketServer.UI.Properties.Resources.close;
            this.pbClose.Location = new System.Drawing.Point(800, 7);
            this.pbClose.Name = "pbClose";
            this.pbClose.Size = new System.Drawing.Size(25, 25);
            this.pbClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pbClose.TabIndex = 89;
            this.pbClose.TabStop = false;
            this.pbClose.Click += new System.EventHandler(this.pbClose_Click);
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.BackColor = System.Drawing.Color.Transparent;
            this.lblTitle.Font = new System.Drawing.Font("微软雅黑", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblTitle.Location = new System.Drawing.Point(10, 11);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(186, 20);
            this.lblTitle.TabIndex = 21;
            this.lblTitle.Text = "流动送货员领货-退货-回款";
            // 
            // toolTip1
            // 
            this.toolTip1.ForeColor = System.Drawing.Color.Red;
            this.toolTip1.IsBalloon = true;
            // 
            // groupBox3
            // 
            this.groupBox3.BackColor = System.Drawing.Color.Red;
            this.groupBox3.Controls.Add(this.panel1);
            this.groupBox3.Location = new System.Drawing.Point(675, 33);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(153, 111);
            this.groupBox3.TabIndex = 4;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "查找";
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.Controls.Add(this.label8);
            this.panel1.Controls.Add(this.label4);
            this.panel1.Controls.Add(this.txtSelectGoodsName);
            this.panel1.Location = new System.Drawing.Point(6, 18);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(141, 85);
            this.panel1.TabIndex = 24;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(21, 56);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(101, 24);
            this.label8.TabIndex = 3;
            this.label8.Text = "(按“Enter”键，\r\n   表示查找)";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(6, 9);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(137, 12);
            this.label4.TabIndex = 2;
            this.label4.Text = "输入要查找的商品名称：";
            // 
            // txtSelectGoodsName
            // 
            this.txtSelectGoodsName.BackColor = System.Drawing.Color.White;
            this.txtSelectGoodsName.Location = new System.Drawing.Point(11, 29);
            this.txtSelectGoodsName.Name = "txtSelectGoodsName";
            this.txtSelectGoodsName.Size = new System.Drawing.Size(115, 21);
            this.txtSelectGoodsName.TabIndex = 1;
            this.txtSelectGoodsName.Click += new System.EventHandler(this.txtSelectGoodsName_Click);
            // 
            // DeliverRecord
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(840, 530);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.lblTitle);
            this.Controls.Add(this.pbClose);
            this.Controls.Add(this.gbTotal);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.gbUserInfo);
            this.Controls.Add(this.gbGetGoods);
            this.DoubleBuffered = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "DeliverRecord";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Tag = "0领货退货";
            this.Text = "流动送货员领货-退货-回款";
            this.Load += new System.EventHandler(this.DeliverRecord_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.DeliverRecord_KeyDown);
            this.gbUserInfo.ResumeLayout(false);
            this.gbUserInfo.PerformLayout();
            this.gbGetGoods.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvGoodsList)).EndInit();
            this.groupBox1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvDeliverRecord)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.gbTotal.ResumeLayout(false);
            this.gbTotal.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbClose)).EndInit();
            this.groupBox3.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox gbUserInfo;
        private System.Windows.Forms.ComboBox cbWaiter;
        private System.Windows.Forms.TextBox txtAdminName;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.GroupBox gbGetGoods;
        private System.Windows.Forms.DataGridView dgvGoodsList;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.DataGridView dgvDeliverRecord;
        private System.Windows.Forms.Button btnOKSell;
        private System.Windows.Forms.Button btnOKGet;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.GroupBox gbTotal;
        private System.Windows.Forms.Label lblCurrentTotal;
        private System.Windows.Forms.TextBox txtReceiveTotal;
        private System.Windows.Forms.LinkLabel llblWaiterManager;
        private System.Windows.Forms.PictureBox pbClose;
        private System.Windows.Forms.Label lblTitle;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox txtReturnsTotal;
        private System.Windows.Forms.Label lblTotal;
        private System.Windows.Forms.TextBox txtTotal;
        private System.Windows.Forms.DataGridViewTextBoxColumn cGoodsName;
        private System.Windows.Forms.DataGridViewTextBoxColumn cPrice;
        private System.Windows.Forms.DataGridViewTextBoxColumn cNumber;
        private System.Windows.Forms.DataGridViewTextBoxColumn cUnit;
        private System.Windows.Forms.DataGridViewTextBoxColumn cTotal;
        private System.Windows.Forms.DataGridViewTextBoxColumn cAdminName;
        private System.Windows.Forms.DataGridViewTextBoxColumn cWaiter;
        private System.Windows.Forms.DataGridViewTextBoxColumn cTime;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox txtSelectGoodsName;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiID;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiName;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGtName;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiPrice;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiNumber;
        private System.Windows.Forms.DataGridViewTextBoxColumn cDeliverNumber;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiUnit;
        private System.Windows.Forms.DataGridViewTextBoxColumn colDrTotal;
        private System.Windows.Forms.DataGridViewTextBoxColumn colDrTime;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Panel panel1;
    }
}
