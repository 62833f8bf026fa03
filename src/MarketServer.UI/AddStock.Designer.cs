namespace MarketServer.UI
{
    partial class AddStock
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 清理所有正在使用的资源。
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows 窗体设计器生成的代码

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle headerCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle defaultCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle rowHeaderCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle giNameCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle buyPriceCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle otherPriceCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle giPriceCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle totalCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            this.gbSupplierInfo = new System.Windows.Forms.GroupBox();
            this.txtRealCosts = new System.Windows.Forms.TextBox();
            this.lblRealCosts = new System.Windows.Forms.Label();
            this.lblTotal = new System.Windows.Forms.Label();
            this.txtOriginalCosts = new System.Windows.Forms.TextBox();
            this.lblOtherCosts = new System.Windows.Forms.Label();
            this.txtOtherCosts = new System.Windows.Forms.TextBox();
            this.llblSupplierManage = new System.Windows.Forms.LinkLabel();
            this.lblOriginalCosts = new System.Windows.Forms.Label();
            this.txtTotal = new System.Windows.Forms.TextBox();
            this.cbSupplierName = new System.Windows.Forms.ComboBox();
            this.txtSupplierAdmin = new System.Windows.Forms.TextBox();
            this.lblSupplierAdmin = new System.Windows.Forms.Label();
            this.txtSupplierTime = new System.Windows.Forms.TextBox();
            this.lblSupplierTime = new System.Windows.Forms.Label();
            this.lblSupplierName = new System.Windows.Forms.Label();
            this.gbAddGoodsInfo = new System.Windows.Forms.GroupBox();
            this.dgvGoodsInfo = new System.Windows.Forms.DataGridView();
            this.colGiId = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colPrNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiUnit = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colPrBuyPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colPrOtherPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colPrTotal = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiPic = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGiNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.gbGoodsPic = new System.Windows.Forms.GroupBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.pbPic = new System.Windows.Forms.PictureBox();
            this.gbSelectGoodsName = new System.Windows.Forms.GroupBox();
            this.btnSelect = new System.Windows.Forms.Button();
            this.llblGoodsManage = new System.Windows.Forms.LinkLabel();
            this.cbGoodsName = new System.Windows.Forms.ComboBox();
            this.lblGoodsName = new System.Windows.Forms.Label();
            this.cbGoodsType = new System.Windows.Forms.ComboBox();
            this.lblGoodsType = new System.Windows.Forms.Label();
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.tsmiPurchaseOK = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiRemovePurchaseGoods = new System.Windows.Forms.ToolStripMenuItem();
            this.pbClose = new System.Windows.Forms.PictureBox();
            this.lblTitle = new System.Windows.Forms.Label();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.gbSupplierInfo.SuspendLayout();
            this.gbAddGoodsInfo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvGoodsInfo)).BeginInit();
            this.gbGoodsPic.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbPic)).BeginInit();
            this.gbSelectGoodsName.SuspendLayout();
            this.menuStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbClose)).BeginInit();
            this.SuspendLayout();
            // 
            // gbSupplierInfo
            // 
            this.gbSupplierInfo.BackColor = System.Drawing.Color.White;
            this.gbSupplierInfo.Controls.Add(this.txtRealCosts);
            this.gbSupplierInfo.Controls.Add(this.lblRealCosts);
            this.gbSupplierInfo.Controls.Add(this.lblTotal);
            this.gbSupplierInfo.Controls.Add(this.txtOriginalCosts);
            this.gbSupplierInfo.Controls.Add(this.lblOtherCosts);
            this.gbSupplierInfo.Controls.Add(this.txtOtherCosts);
            this.gbSupplierInfo.Controls.Add(this.llblSupplierManage);
            this.gbSupplierInfo.Controls.Add(this.lblOriginalCosts);
            this.gbSupplierInfo.Controls.Add(this.txtTotal);
            this.gbSupplierInfo.Controls.Add(this.cbSupplierName);
            this.gbSupplierInfo.Controls.Add(this.txtSupplierAdmin);
            this.gbSupplierInfo.Controls.Add(this.lblSupplierAdmin);
            this.gbSupplierInfo.Controls.Add(this.txtSupplierTime);
            this.gbSupplierInfo.Controls.Add(this.lblSupplierTime);
            this.gbSupplierInfo.Controls.Add(this.lblSupplierName);
            this.gbSupplierInfo.Location = new System.Drawing.Point(22, 41);
            this.gbSupplierInfo.Name = "gbSupplierInfo";
            this.gbSupplierInfo.Size = new System.Drawing.Size(777, 105);
            this.gbSupplierInfo.TabIndex = 0;
            this.gbSupplierInfo.TabStop = false;
            this.gbSupplierInfo.Text = "进货信息";
            // 
            // txtRealCosts
            // 
            this.txtRealCosts.Location = new System.Drawing.Point(664, 49);
            this.txtRealCosts.MaxLength = 100;
            this.txtRealCosts.Name = "txtRealCosts";
            this.txtRealCosts.Size = new System.Drawing.Size(100, 21);
            this.txtRealCosts.TabIndex = 97;
            this.toolTip1.SetToolTip(this.txtRealCosts, "如果实际支付总金额与应该支付总额有偏差");
            // 
            // lblRealCosts
            // 
            this.lblRealCosts.AutoSize = true;
            this.lblRealCosts.Location = new System.Drawing.Point(663, 31);
            this.lblRealCosts.Name = "lblRealCosts";
            this.lblRealCosts.Size = new System.Drawing.Size(101, 12);
            this.lblRealCosts.TabIndex = 95;
            this.lblRealCosts.Text = "实际支付总金额：";
            // 
            // lblTotal
            // 
            this.lblTotal.AutoSize = true;
            this.lblTotal.Location = new System.Drawing.Point(387, 17);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Size = new System.Drawing.Size(101, 12);
            this.lblTotal.TabIndex = 93;
            this.lblTotal.Text = "采购商品总金额：";
            // 
            // txtOriginalCosts
            // 
            this.txtOriginalCosts.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.txtOriginalCosts.Enabled = false;
            this.txtOriginalCosts.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.txtOriginalCosts.Location = new System.Drawing.Point(494, 78);
            this.txtOriginalCosts.MaxLength = 20;
            this.txtOriginalCosts.Name = "txtOriginalCosts";
            this.txtOriginalCosts.ReadOnly = true;
            this.txtOriginalCosts.Size = new System.Drawing.Size(99, 21);
            this.txtOriginalCosts.TabIndex = 92;
            // 
            // lblOtherCosts
            // 
            this.lblOtherCosts.AutoSize = true;
            this.lblOtherCosts.Location = new System.Drawing.Point(387, 49);
            this.lblOtherCosts.Name = "lblOtherCosts";
            this.lblOtherCosts.Size = new System.Drawing.Size(101, 12);
            this.lblOtherCosts.TabIndex = 91;
            this.lblOtherCosts.Text = "其它费用总金额：";
            // 
            // txtOtherCosts
            // 
            this.txtOtherCosts.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.txtOtherCosts.Enabled = false;
            this.txtOtherCosts.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.txtOtherCosts.Location = new System.Drawing.Point(494, 46);
            this.txtOtherCosts.MaxLength = 20;
            this.txtOtherCosts.Name = "txtOtherCosts";
            this.txtOtherCosts.ReadOnly = true;
            this.txtOtherCosts.Size = new System.Drawing.Size(99, 21);
            this.txtOtherCosts.TabIndex = 90;
            // 
            // llblSupplierManage
            // 
            this.llblSupplierManage.AutoSize = true;
            this.llblSupplierManage.Location = new System.Drawing.Point(315, 17);
            this.llblSupplierManage.Name = "llblSupplierManage";
            this.llblSupplierManage.Size = new System.Drawing.Size(35, 12);
            this.llblSupplierManage.TabIndex = 89;
            this.llblSupplierManage.TabStop = true;
            this.llblSupplierManage.Text = "管 理";
            this.toolTip1.SetToolTip(this.llblSupplierManage, "点击\"管理\",进入\"供货商信息管理\"\r\n界面,可对供货商信息进行添加、修\r\n改、删除等操作");
            this.llblSupplierManage.Click += new System.EventHandler(this.llblSupplierManage_Click);
            // 
            // lblOriginalCosts
            // 
            this.lblOriginalCosts.AutoSize = true;
            this.lblOriginalCosts.Location = new System.Drawing.Point(387, 82);
            this.lblOriginalCosts.Name = "lblOriginalCosts";
            this.lblOriginalCosts.Size = new System.Drawing.Size(101, 12);
            this.lblOriginalCosts.TabIndex = 65;
            this.lblOriginalCosts.Text = "应该支付总金额：";
            // 
            // txtTotal
            // 
            this.txtTotal.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.txtTotal.Enabled = false;
            this.txtTotal.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.txtTotal.Location = new System.Drawing.Point(494, 13);
            this.txtTotal.MaxLength = 20;
            this.txtTotal.Name = "txtTotal";
            this.txtTotal.ReadOnly = true;
            this.txtTotal.Size = new System.Drawing.Size(99, 21);
            this.txtTotal.TabIndex = 3;
            // 
            // cbSupplierName
            // 
            this.cbSupplierName.DisplayMember = "siName";
            this.cbSupplierName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbSupplierName.FormattingEnabled = true;
            this.cbSupplierName.Location = new System.Drawing.Point(97, 14);
            this.cbSupplierName.Name = "cbSupplierName";
            this.cbSupplierName.Size = new System.Drawing.Size(207, 20);
            this.cbSupplierName.TabIndex = 0;
            this.cbSupplierName.ValueMember = "siID";
            // 
            // txtSupplierAdmin
            // 
            this.txtSupplierAdmin.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.txtSupplierAdmin.Enabled = false;
            this.txtSupplierAdmin.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.txtSupplierAdmin.Location = new System.Drawing.Point(97, 78);
            this.txtSupplierAdmin.Name = "txtSupplierAdmin";
            this.txtSupplierAdmin.ReadOnly = true;
            this.txtSupplierAdmin.Size = new System.Drawing.Size(207, 21);
            this.txtSupplierAdmin.TabIndex = 1;
            // 
            // lblSupplierAdmin
            // 
            this.lblSupplierAdmin.AutoSize = true;
            this.lblSupplierAdmin.Location = new System.Drawing.Point(18, 81);
            this.lblSupplierAdmin.Name = "lblSupplierAdmin";
            this.lblSupplierAdmin.Size = new System.Drawing.Size(65, 12);
            this.lblSupplierAdmin.TabIndex = 60;
            this.lblSupplierAdmin.Text = "进 货 人：";
            // 
            // txtSupplierTime
            // 
            this.txtSupplierTime.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.txtSupplierTime.Enabled = false;
            this.txtSupplierTime.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.txtSupplierTime.Location = new System.Drawing.Point(97, 46);
            this.txtSupplierTime.Name = "txtSupplierTime";
            this.txtSupplierTime.ReadOnly = true;
            this.txtSupplierTime.Size = new System.Drawing.Size(207, 21);
            this.txtSupplierTime.TabIndex = 2;
            // 
            // lblSupplierTime
            // 
            this.lblSupplierTime.AutoSize = true;
            this.lblSupplierTime.Location = new System.Drawing.Point(18, 49);
            this.lblSupplierTime.Name = "lblSupplierTime";
            this.lblSupplierTime.Size = new System.Drawing.Size(65, 12);
            this.lblSupplierTime.TabIndex = 58;
            this.lblSupplierTime.Text = "进货时间：";
            // 
            // lblSupplierName
            // 
            this.lblSupplierName.AutoSize = true;
            this.lblSupplierName.Location = new System.Drawing.Point(18, 17);
            this.lblSupplierName.Name = "lblSupplierName";
            this.lblSupplierName.Size = new System.Drawing.Size(65, 12);
            this.lblSupplierName.TabIndex = 55;
            this.lblSupplierName.Text = "供 货 商：";
            // 
            // gbAddGoodsInfo
            // 
            this.gbAddGoodsInfo.BackColor = System.Drawing.Color.White;
            this.gbAddGoodsInfo.Controls.Add(this.dgvGoodsInfo);
            this.gbAddGoodsInfo.Location = new System.Drawing.Point(227, 188);
            this.gbAddGoodsInfo.Name = "gbAddGoodsInfo";
            this.gbAddGoodsInfo.Size = new System.Drawing.Size(572, 300);
            this.gbAddGoodsInfo.TabIndex = 2;
            this.gbAddGoodsInfo.TabStop = false;
            this.gbAddGoodsInfo.Text = "录入商品信息";
            // 
            // dgvGoodsInfo
            // 
            this.dgvGoodsInfo.AllowUserToAddRows = false;
            this.dgvGoodsInfo.AllowUserToDeleteRows = false;
            this.dgvGoodsInfo.AllowUserToResizeColumns = false;
            this.dgvGoodsInfo.AllowUserToResizeRows = false;
            this.dgvGoodsInfo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvGoodsInfo.BackgroundColor = System.Drawing.Color.White;
            this.dgvGoodsInfo.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single;
            headerCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            headerCellStyle.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            headerCellStyle.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            headerCellStyle.ForeColor = System.Drawing.SystemColors.WindowText;
            headerCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            headerCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            headerCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvGoodsInfo.ColumnHeadersDefaultCellStyle = headerCellStyle;
            this.dgvGoodsInfo.ColumnHeadersHeight = 25;
            this.dgvGoodsInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvGoodsInfo.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colGiId,
            this.colGiName,
            this.colPrNumber,
            this.colGiUnit,
            this.colPrBuyPrice,
            this.colPrOtherPrice,
            this.colGiPrice,
            this.colPrTotal,
            this.colGiPic,
            this.colGiNumber});
            defaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            defaultCellStyle.BackColor = System.Drawing.SystemColors.Window;
            defaultCellStyle.Font = new System.Drawing.Font("宋体", 9F);
            defaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText;
            defaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            defaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText;
            defaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvGoodsInfo.DefaultCellStyle = defaultCellStyle;
            this.dgvGoodsInfo.EnableHeadersVisualStyles = false;
            this.dgvGoodsInfo.Location = new System.Drawing.Point(11, 17);
            this.dgvGoodsInfo.Name = "dgvGoodsInfo";
            rowHeaderCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            rowHeaderCellStyle.BackColor = System.Drawing.SystemColors.Control;
            rowHeaderCellStyle.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            rowHeaderCellStyle.ForeColor = System.Drawing.SystemColors.WindowText;
            rowHeaderCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            rowHeaderCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            rowHeaderCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvGoodsInfo.RowHeadersDefaultCellStyle = rowHeaderCellStyle;
            this.dgvGoodsInfo.RowHeadersWidth = 40;
            this.dgvGoodsInfo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.dgvGoodsInfo.RowTemplate.Height = 23;
            this.dgvGoodsInfo.Size = new System.Drawing.Size(555, 278);
            this.dgvGoodsInfo.TabIndex = 12;
            this.dgvGoodsInfo.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvGoodsInfo_CellValueChanged);
            this.dgvGoodsInfo.RowPostPaint += new System.Windows.Forms.DataGridViewRowPostPaintEventHandler(this.dgvGoodsInfo_RowPostPaint);
            this.dgvGoodsInfo.CellClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvGoodsInfo_CellClick);
            this.dgvGoodsInfo.EditingControlShowing += new System.Windows.Forms.DataGridViewEditingControlShowingEventHandler(this.dgvGoodsInfo_EditingControlShowing);
            this.dgvGoodsInfo.CurrentCellDirtyStateChanged += new System.EventHandler(this.dgvGoodsInfo_CurrentCellDirtyStateChanged);
            // 
            // colGiId
            // 
            this.colGiId.HeaderText = "商品ID";
            this.colGiId.MaxInputLength = 10;
            this.colGiId.Name = "colGiId";
            this.colGiId.ReadOnly = true;
            this.colGiId.Visible = false;
            // 
            // colGiName
            // 
            this.colGiName.DataPropertyName = "giName";
            giNameCellStyle.NullValue = "0";
            this.colGiName.DefaultCellStyle = giNameCellStyle;
            this.colGiName.FillWeight = 120F;
            this.colGiName.HeaderText = "商品名称";
            this.colGiName.MaxInputLength = 20;
            this.colGiName.MinimumWidth = 140;
            this.colGiName.Name = "colGiName";
            this.colGiName.ReadOnly = true;
            this.colGiName.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // colPrNumber
            // 
            this.colPrNumber.HeaderText = "进货数量";
            this.colPrNumber.MaxInputLength = 5;
            this.colPrNumber.MinimumWidth = 65;
            this.colPrNumber.Name = "colPrNumber";
            // 
            // colGiUnit
            // 
            this.colGiUnit.DataPropertyName = "giUnit";
            this.colGiUnit.FillWeight = 70F;
            this.colGiUnit.HeaderText = "单位";
            this.colGiUnit.MaxInputLength = 10;
            this.colGiUnit.MinimumWidth = 40;
            this.colGiUnit.Name = "colGiUnit";
            this.colGiUnit.ReadOnly = true;
            // 
            // colPrBuyPrice
            // 
            buyPriceCellStyle.Format = "C2";
            buyPriceCellStyle.NullValue = "0.00";
            this.colPrBuyPrice.DefaultCellStyle = buyPriceCellStyle;
            this.colPrBuyPrice.FillWeight = 90F;
            this.colPrBuyPrice.HeaderText = "进价";
            this.colPrBuyPrice.MaxInputLength = 6;
            this.colPrBuyPrice.MinimumWidth = 60;
            this.colPrBuyPrice.Name = "colPrBuyPrice";
            // 
            // colPrOtherPrice
            // 
            otherPriceCellStyle.Format = "C2";
            otherPriceCellStyle.NullValue = "0.00";
            this.colPrOtherPrice.DefaultCellStyle = otherPriceCellStyle;
            this.colPrOtherPrice.HeaderText = "其它费用";
            this.colPrOtherPrice.MaxInputLength = 6;
            this.colPrOtherPrice.MinimumWidth = 65;
            this.colPrOtherPrice.Name = "colPrOtherPrice";
            // 
            // colGiPrice
            // 
            this.colGiPrice.DataPropertyName = "giPrice";
            giPriceCellStyle.Format = "C2";
            this.colGiPrice.DefaultCellStyle = giPriceCellStyle;
            this.colGiPrice.FillWeight = 80F;
            this.colGiPrice.HeaderText = "售价";
            this.colGiPrice.MaxInputLength = 20;
            this.colGiPrice.MinimumWidth = 60;
            this.colGiPrice.Name = "colGiPrice";
            this.colGiPrice.ReadOnly = true;
            // 
            // colPrTotal
            // 
            totalCellStyle.Format = "C2";
            this.colPrTotal.DefaultCellStyle = totalCellStyle;
            this.colPrTotal.FillWeight = 90F;
            this.colPrTotal.HeaderText = "小计";
            this.colPrTotal.MaxInputLength = 20;
            this.colPrTotal.MinimumWidth = 63;
            this.colPrTotal.Name = "colPrTotal";
            this.colPrTotal.ReadOnly = true;
            // 
            // colGiPic
            // 
            this.colGiPic.DataPropertyName = "giPic";
            this.colGiPic.FillWeight = 5F;
            this.colGiPic.HeaderText = "缩略图";
            this.colGiPic.Name = "colGiPic";
            this.colGiPic.ReadOnly = true;
            this.colGiPic.Visible = false;
            // 
            // colGiNumber
            // 
            this.colGiNumber.FillWeight = 5F;
            this.colGiNumber.HeaderText = "库存数量";
            this.colGiNumber.MaxInputLength = 10;
            this.colGiNumber.Name = "colGiNumber";
            this.colGiNumber.ReadOnly = true;
            this.colGiNumber.Visible = false;
            // 
            // gbGoodsPic
            // 
            this.gbGoodsPic.BackColor = System.Drawing.Color.White;
            this.gbGoodsPic.Controls.Add(this.panel1);
            this.gbGoodsPic.Location = new System.Drawing.Point(22, 188);
            this.gbGoodsPic.Name = "gbGoodsPic";
            this.gbGoodsPic.Size = new System.Drawing.Size(205, 300);
            this.gbGoodsPic.TabIndex = 79;
            this.gbGoodsPic.TabStop = false;
            this.gbGoodsPic.Text = "商品缩略图";
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.White;
            this.panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel1.Controls.Add(this.pbPic);
            this.panel1.Location = new System.Drawing.Point(12, 18);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(182, 276);
            this.panel1.TabIndex = 0;
            // 
            // pbPic
            // 
            this.pbPic.BackColor = System.Drawing.Color.Gainsboro;
            this.pbPic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pbPic.Location = new System.Drawing.Point(17, 37);
            this.pbPic.Name = "pbPic";
            this.pbPic.Size = new System.Drawing.Size(146, 195);
            this.pbPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pbPic.TabIndex = 1;
            this.pbPic.TabStop = false;
            // 
            // gbSelectGoodsName
            // 
            this.gbSelectGoodsName.BackColor = System.Drawing.Color.White;
            this.gbSelectGoodsName.Controls.Add(this.btnSelect);
            this.gbSelectGoodsName.Controls.Add(this.llblGoodsManage);
            this.gbSelectGoodsName.Controls.Add(this.cbGoodsName);
            this.gbSelectGoodsName.Controls.Add(this.lblGoodsName);
            this.gbSelectGoodsName.Controls.Add(this.cbGoodsType);
            this.gbSelectGoodsName.Controls.Add(this.lblGoodsType);
            this.gbSelectGoodsName.Location = new System.Drawing.Point(22, 146);
            this.gbSelectGoodsName.Name = "gbSelectGoodsName";
            this.gbSelectGoodsName.Size = new System.Drawing.Size(777, 42);
            this.gbSelectGoodsName.TabIndex = 85;
            this.gbSelectGoodsName.TabStop = false;
            this.gbSelectGoodsName.Text = "查找商品名称";
            // 
            // btnSelect
            // 
            this.btnSelect.BackColor = System.Drawing.Color.White;
            this.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSelect.Location = new System.Drawing.Point(701, 12);
            this.btnSelect.Name = "btnSelect";
            this.btnSelect.Size = new System.Drawing.Size(63, 25);
            this.btnSelect.TabIndex = 91;
            this.btnSelect.Text = "添 加";
            this.toolTip1.SetToolTip(this.btnSelect, "点击\"添加\",表示选择一个商品\r\n对该商品进行进货操作");
            this.btnSelect.UseVisualStyleBackColor = false;
            this.btnSelect.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // llblGoodsManage
            // 
            this.llblGoodsManage.AutoSize = true;
            this.llblGoodsManage.Location = new System.Drawing.Point(635, 18);
            this.llblGoodsManage.Name = "llblGoodsManage";
            this.llblGoodsManage.Size = new System.Drawing.Size(35, 12);
            this.llblGoodsManage.TabIndex = 90;
            this.llblGoodsManage.TabStop = true;
            this.llblGoodsManage.Text = "管 理";
            this.toolTip1.SetToolTip(this.llblGoodsManage, "点击\"管理\",进入\"商品信息管理\"\r\n界面,可对商品信息进行添加、修\r\n改、删除等操作");
            this.llblGoodsManage.Click += new System.EventHandler(this.llblGoodsManage_Click);
            // 
            // cbGoodsName
            // 
            this.cbGoodsName.BackColor = System.Drawing.Color.White;
            this.cbGoodsName.DisplayMember = "giName";
            this.cbGoodsName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbGoodsName.FormattingEnabled = true;
            this.cbGoodsName.Location = new System.Drawing.Point(453, 14);
            this.cbGoodsName.Name = "cbGoodsName";
            this.cbGoodsName.Size = new System.Drawing.Size(176, 20);
            this.cbGoodsName.TabIndex = 5;
            this.cbGoodsName.ValueMember = "giID";
            // 
            // lblGoodsName
            // 
            this.lblGoodsName.AutoSize = true;
            this.lblGoodsName.Location = new System.Drawing.Point(387, 18);
            this.lblGoodsName.Name = "lblGoodsName";
            this.lblGoodsName.Size = new System.Drawing.Size(59, 12);
            this.lblGoodsName.TabIndex = 87;
            this.lblGoodsName.Text = "商品名称:";
            // 
            // cbGoodsType
            // 
            this.cbGoodsType.DisplayMember = "gtName";
            this.cbGoodsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbGoodsType.FormattingEnabled = true;
            this.cbGoodsType.Location = new System.Drawing.Point(97, 13);
            this.cbGoodsType.Name = "cbGoodsType";
            this.cbGoodsType.Size = new System.Drawing.Size(207, 20);
            this.cbGoodsType.TabIndex = 4;
            this.cbGoodsType.ValueMember = "gtID";
            this.cbGoodsType.SelectedIndexChanged += new System.EventHandler(this.cbGoodsType_SelectedIndexChanged);
            // 
            // lblGoodsType
            // 
            this.lblGoodsType.AutoSize = true;
            this.lblGoodsType.Location = new System.Drawing.Point(16, 16);
            this.lblGoodsType.Name = "lblGoodsType";
            this.lblGoodsType.Size = new System.Drawing.Size(59, 12);
            this.lblGoodsType.TabIndex = 84;
            this.lblGoodsType.Text = "商品分类:";
            // 
            // menuStrip1
            // 
            this.menuStrip1.AutoSize = false;
            this.menuStrip1.BackColor = System.Drawing.Color.Transparent;
            this.menuStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.menuStrip1.Dock = System.Windows.Forms.DockStyle.None;
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmiPurchaseOK,
            this.tsmiRemovePurchaseGoods});
            this.menuStrip1.Location = new System.Drawing.Point(100, 13);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(155, 24);
            this.menuStrip1.TabIndex = 86;
            this.menuStrip1.Text = "menuStrip1";
            // 
            // tsmiPurchaseOK
            // 
            this.tsmiPurchaseOK.BackColor = System.Drawing.Color.Transparent;
            this.tsmiPurchaseOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.tsmiPurchaseOK.Name = "tsmiPurchaseOK";
            this.tsmiPurchaseOK.Size = new System.Drawing.Size(65, 20);
            this.tsmiPurchaseOK.Text = "确定入库";
            this.tsmiPurchaseOK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.tsmiPurchaseOK.Click += new System.EventHandler(this.tsmiPurchaseOK_Click);
            // 
            // tsmiRemovePurchaseGoods
            // 
            this.tsmiRemovePurchaseGoods.BackColor = System.Drawing.Color.Transparent;
            this.tsmiRemovePurchaseGoods.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.tsmiRemovePurchaseGoods.Name = "tsmiRemovePurchaseGoods";
            this.tsmiRemovePurchaseGoods.Size = new System.Drawing.Size(77, 20);
            this.tsmiRemovePurchaseGoods.Text = "  移  除  ";
            this.tsmiRemovePurchaseGoods.Click += new System.EventHandler(this.tsmiRemovePurchaseGoods_Click);
            // 
            // pbClose
            // 
            this.pbClose.BackColor = System.Drawing.Color.Transparent;
            this.pbClose.Image = global::MarketServer.UI.Properties.Resources.close;
            this.pbClose.Location = new System.Drawing.Point(773, 12);
            this.pbClose.Name = "pbClose";
            this.pbClose.Size = new System.Drawing.Size(25, 25);
            this.pbClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pbClose.TabIndex = 87;
            this.pbClose.TabStop = false;
            this.pbClose.Click += new System.EventHandler(this.pbClose_Click);
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.BackColor = System.Drawing.Color.Transparent;
            this.lblTitle.Font = new System.Drawing.Font("微软雅黑", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.lblTitle.Location = new System.Drawing.Point(26, 13);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(69, 20);
            this.lblTitle.TabIndex = 88;
            this.lblTitle.Text = "商品进货";
            // 
            // toolTip1
            // 
            this.toolTip1.ForeColor = System.Drawing.Color.Red;
            this.toolTip1.IsBalloon = true;
            // 
            // AddStock
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(820, 510);
            this.Controls.Add(this.lblTitle);
            this.Controls.Add(this.pbClose);
            this.Controls.Add(this.gbSelectGoodsName);
            this.Controls.Add(this.gbGoodsPic);
            this.Controls.Add(this.gbAddGoodsInfo);
            this.Controls.Add(this.gbSupplierInfo);
            this.Controls.Add(this.menuStrip1);
            this.MainMenuStrip = this.menuStrip1;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AddStock";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Tag = "商品进货";
            this.Text = "商品进货";
            this.Load += new System.EventHandler(this.AddStock_Load);
            this.gbSupplierInfo.ResumeLayout(false);
            this.gbSupplierInfo.PerformLayout();
            this.gbAddGoodsInfo.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvGoodsInfo)).EndInit();
            this.gbGoodsPic.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbPic)).EndInit();
            this.gbSelectGoodsName.ResumeLayout(false);
            this.gbSelectGoodsName.PerformLayout();
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbClose)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox gbSupplierInfo;
        private System.Windows.Forms.Label lblSupplierName;
        private System.Windows.Forms.ComboBox cbSupplierName;
        private System.Windows.Forms.TextBox txtSupplierAdmin;
        private System.Windows.Forms.Label lblSupplierAdmin;
        private System.Windows.Forms.TextBox txtSupplierTime;
        private System.Windows.Forms.Label lblSupplierTime;
        private System.Windows.Forms.GroupBox gbAddGoodsInfo;
        private System.Windows.Forms.DataGridView dgvGoodsInfo;
        private System.Windows.Forms.GroupBox gbGoodsPic;
        private System.Windows.Forms.PictureBox pbPic;
        private System.Windows.Forms.TextBox txtTotal;
        private System.Windows.Forms.GroupBox gbSelectGoodsName;
        private System.Windows.Forms.Label lblGoodsName;
        private System.Windows.Forms.ComboBox cbGoodsType;
        private System.Windows.Forms.Label lblGoodsType;
        private System.Windows.Forms.ComboBox cbGoodsName;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem tsmiPurchaseOK;
        private System.Windows.Forms.ToolStripMenuItem tsmiRemovePurchaseGoods;
        private System.Windows.Forms.Label lblOriginalCosts;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.LinkLabel llblSupplierManage;
        private System.Windows.Forms.LinkLabel llblGoodsManage;
        private System.Windows.Forms.PictureBox pbClose;
        private System.Windows.Forms.Label lblTitle;
        private System.Windows.Forms.Label lblRealCosts;
        private System.Windows.Forms.Label lblTotal;
        private System.Windows.Forms.TextBox txtOriginalCosts;
        private System.Windows.Forms.Label lblOtherCosts;
        private System.Windows.Forms.TextBox txtOtherCosts;
        private System.Windows.Forms.Button btnSelect;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiId;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiName;
        private System.Windows.Forms.DataGridViewTextBoxColumn colPrNumber;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiUnit;
        private System.Windows.Forms.DataGridViewTextBoxColumn colPrBuyPrice;
        private System.Windows.Forms.DataGridViewTextBoxColumn colPrOtherPrice;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiPrice;
        private System.Windows.Forms.DataGridViewTextBoxColumn colPrTotal;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiPic;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGiNumber;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.TextBox txtRealCosts;
    }
}
