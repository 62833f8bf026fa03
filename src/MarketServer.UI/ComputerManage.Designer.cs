namespace MarketServer.UI
{
    partial class ComputerManage
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle alternatingCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle headerCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle defaultCellStyle = new System.Windows.Forms.DataGridViewCellStyle();
            this.gbComputerInfo = new System.Windows.Forms.GroupBox();
            this.dgvComputerInfo = new System.Windows.Forms.DataGridView();
            this.colCIP = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colCNum = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colAtName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.txtEndNo = new System.Windows.Forms.TextBox();
            this.txtStartNo = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.btnUpdateComputer = new System.Windows.Forms.Button();
            this.label10 = new System.Windows.Forms.Label();
            this.cbAreaType = new System.Windows.Forms.ComboBox();
            this.label9 = new System.Windows.Forms.Label();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.txtCNumFirst = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.txtEndIP = new Dralatia.IPTextBox.IPTextBox();
            this.txtBeginIP = new Dralatia.IPTextBox.IPTextBox();
            this.btnAddComputer = new System.Windows.Forms.Button();
            this.label5 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.tabPage3 = new System.Windows.Forms.TabPage();
            this.gbAreaList = new System.Windows.Forms.GroupBox();
            this.label11 = new System.Windows.Forms.Label();
            this.lblAreaName = new System.Windows.Forms.Label();
            this.btnDeleteArea = new System.Windows.Forms.Button();
            this.btnUpateAreaName = new System.Windows.Forms.Button();
            this.btnAddAreaName = new System.Windows.Forms.Button();
            this.txtAreaName = new System.Windows.Forms.TextBox();
            this.lbArea = new System.Windows.Forms.ListBox();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabPage4 = new System.Windows.Forms.TabPage();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.txtLastNum = new System.Windows.Forms.TextBox();
            this.txtFirstNum = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.btnDelNO = new System.Windows.Forms.Button();
            this.label7 = new System.Windows.Forms.Label();
            this.lblDelDescription = new System.Windows.Forms.Label();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.pbClose = new System.Windows.Forms.PictureBox();
            this.lblTitle = new System.Windows.Forms.Label();
            this.gbComputerInfo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvComputerInfo)).BeginInit();
            this.tabPage2.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.tabPage3.SuspendLayout();
            this.gbAreaList.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabPage4.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.groupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbClose)).BeginInit();
            this.SuspendLayout();
            // 
            // gbComputerInfo
            // 
            this.gbComputerInfo.BackColor = System.Drawing.Color.White;
            this.gbComputerInfo.Controls.Add(this.dgvComputerInfo);
            this.gbComputerInfo.Location = new System.Drawing.Point(442, 34);
            this.gbComputerInfo.Name = "gbComputerInfo";
            this.gbComputerInfo.Size = new System.Drawing.Size(366, 438);
            this.gbComputerInfo.TabIndex = 9;
            this.gbComputerInfo.TabStop = false;
            this.gbComputerInfo.Text = "IP-机号-区域的对应信息";
            // 
            // dgvComputerInfo
            // 
            this.dgvComputerInfo.AllowUserToAddRows = false;
            this.dgvComputerInfo.AllowUserToDeleteRows = false;
            this.dgvComputerInfo.AllowUserToResizeColumns = false;
            this.dgvComputerInfo.AllowUserToResizeRows = false;
            alternatingCellStyle.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.dgvComputerInfo.AlternatingRowsDefaultCellStyle = alternatingCellStyle;
            this.dgvComputerInfo.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvComputerInfo.BackgroundColor = System.Drawing.Color.White;
            headerCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            headerCellStyle.BackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            headerCellStyle.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            headerCellStyle.ForeColor = System.Drawing.SystemColors.WindowText;
            headerCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            headerCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            headerCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvComputerInfo.ColumnHeadersDefaultCellStyle = headerCellStyle;
            this.dgvComputerInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvComputerInfo.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colCIP,
            this.colCNum,
            this.colAtName});
            defaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            defaultCellStyle.BackColor = System.Drawing.SystemColors.Window;
            defaultCellStyle.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            defaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText;
            defaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            defaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            defaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvComputerInfo.DefaultCellStyle = defaultCellStyle;
            this.dgvComputerInfo.EnableHeadersVisualStyles = false;
            this.dgvComputerInfo.Location = new System.Drawing.Point(7, 15);
            this.dgvComputerInfo.Name = "dgvComputerInfo";
            this.dgvComputerInfo.ReadOnly = true;
            this.dgvComputerInfo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.dgvComputerInfo.RowTemplate.Height = 23;
            this.dgvComputerInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.dgvComputerInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvComputerInfo.Size = new System.Drawing.Size(353, 416);
            this.dgvComputerInfo.TabIndex = 0;
            this.dgvComputerInfo.RowPostPaint += new System.Windows.Forms.DataGridViewRowPostPaintEventHandler(this.dgvComputerInfo_RowPostPaint);
            // 
            // colCIP
            // 
            this.colCIP.DataPropertyName = "CIP";
            this.colCIP.FillWeight = 110F;
            this.colCIP.HeaderText = "IP地址";
            this.colCIP.MinimumWidth = 110;
            this.colCIP.Name = "colCIP";
            this.colCIP.ReadOnly = true;
            // 
            // colCNum
            // 
            this.colCNum.DataPropertyName = "CNum";
            this.colCNum.FillWeight = 80F;
            this.colCNum.HeaderText = "机器号";
            this.colCNum.MinimumWidth = 80;
            this.colCNum.Name = "colCNum";
            this.colCNum.ReadOnly = true;
            // 
            // colAtName
            // 
            this.colAtName.DataPropertyName = "AtName";
            this.colAtName.HeaderText = "区域类型";
            this.colAtName.MinimumWidth = 80;
            this.colAtName.Name = "colAtName";
            this.colAtName.ReadOnly = true;
            // 
            // tabPage2
            // 
            this.tabPage2.BackColor = System.Drawing.Color.White;
            this.tabPage2.Controls.Add(this.groupBox2);
            this.tabPage2.Location = new System.Drawing.Point(4, 21);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage2.Size = new System.Drawing.Size(409, 392);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "机号与区域对应信息";
            this.tabPage2.UseVisualStyleBackColor = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.txtEndNo);
            this.groupBox2.Controls.Add(this.txtStartNo);
            this.groupBox2.Controls.Add(this.label3);
            this.groupBox2.Controls.Add(this.label8);
            this.groupBox2.Controls.Add(this.btnUpdateComputer);
            this.groupBox2.Controls.Add(this.label10);
            this.groupBox2.Controls.Add(this.cbAreaType);
            this.groupBox2.Controls.Add(this.label9);
            this.groupBox2.Location = new System.Drawing.Point(22, 30);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(360, 300);
            this.groupBox2.TabIndex = 9;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "机号与区域对应信息";
            // 
            // txtEndNo
            // 
            this.txtEndNo.Location = new System.Drawing.Point(156, 152);
            this.txtEndNo.Name = "txtEndNo";
            this.txtEndNo.Size = new System.Drawing.Size(112, 21);
            this.txtEndNo.TabIndex = 6;
            // 
            // txtStartNo
            // 
            this.txtStartNo.Location = new System.Drawing.Point(156, 107);
            this.txtStartNo.Name = "txtStartNo";
            this.txtStartNo.Size = new System.Drawing.Size(112, 21);
            this.txtStartNo.TabIndex = 5;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(61, 155);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(89, 12);
            this.label3.TabIndex = 33;
            this.label3.Text = "输入结束机号：";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(46, 24);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(257, 72);
            this.label8.TabIndex = 32;
            this.label8.Text = "如果一个区域内的机号是连续的，可以批量修改\r\n连续机号段内的区域名称，否则可以单个修改。\r\n输入一个起始机号，输入一个结束机号，选在该\r\n机号段对应的区域名点击“修改”，保存指定机\r\n号段的区域信息。修改单个机号的区域时，起始\r\n机号和结束机号相同。";
            // 
            // btnUpdateComputer
            // 
            this.btnUpdateComputer.BackColor = System.Drawing.Color.White;
            this.btnUpdateComputer.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnUpdateComputer.Location = new System.Drawing.Point(134, 256);
            this.btnUpdateComputer.Name = "btnUpdateComputer";
            this.btnUpdateComputer.Size = new System.Drawing.Size(75, 25);
            this.btnUpdateComputer.TabIndex = 8;
            this.btnUpdateComputer.Text = "修 改";
            this.btnUpdateComputer.UseVisualStyleBackColor = false;
            this.btnUpdateComputer.Click += new System.EventHandler(this.btnUpdateComputer_Click);
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(61, 110);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(89, 12);
            this.label10.TabIndex = 28;
            this.label10.Text = "输入起始机号：";
            // 
            // cbAreaType
            // 
            this.cbAreaType.DisplayMember = "AtName";
            this.cbAreaType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbAreaType.FormattingEnabled = true;
            this.cbAreaType.Location = new System.Drawing.Point(156, 204);
            this.cbAreaType.Name = "cbAreaType";
            this.cbAreaType.Size = new System.Drawing.Size(112, 20);
            this.cbAreaType.TabIndex = 7;
            this.cbAreaType.ValueMember = "AtId";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(62, 207);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(89, 12);
            this.label9.TabIndex = 20;
            this.label9.Text = "选择所在区域：";
            // 
            // tabPage1
            // 
            this.tabPage1.BackColor = System.Drawing.Color.White;
            this.tabPage1.Controls.Add(this.groupBox1);
            this.tabPage1.Location = new System.Drawing.Point(4, 21);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage1.Size = new System.Drawing.Size(409, 392);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "IP与机号对应信息";
            this.tabPage1.UseVisualStyleBackColor = true;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.txtCNumFirst);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label12);
            this.groupBox1.Controls.Add(this.txtEndIP);
            this.groupBox1.Controls.Add(this.txtBeginIP);
            this.groupBox1.Controls.Add(this.btnAddComputer);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Location = new System.Drawing.Point(22, 30);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(360, 300);
            this.groupBox1.TabIndex = 9;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "IP与机号对应信息";
            // 
            // txtCNumFirst
            // 
            this.txtCNumFirst.Location = new System.Drawing.Point(153, 205);
            this.txtCNumFirst.Name = "txtCNumFirst";
            this.txtCNumFirst.Size = new System.Drawing.Size(115, 21);
            this.txtCNumFirst.TabIndex = 3;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(61, 159);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(89, 12);
            this.label2.TabIndex = 34;
            this.label2.Text = "输入结束 IP ：";
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(49, 27);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(245, 72);
            this.label12.TabIndex = 33;
            this.label12.Text = "如果IP与机号有一定的对应规则，可进行批量\r\n添加IP与机号对应信息，否则可以单个添加，\r\n输入一个起始IP地址、再输入一个结束IP地址\r\n然后输入一个起始机号，点击添加就生成IP与\r\n机号的对应信息，默认区域是普通区。单个添\r\n加时，起始IP和结束IP相同。";
            // 
            // txtEndIP
            // 
            this.txtEndIP.BackColor = System.Drawing.SystemColors.Window;
            this.txtEndIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.txtEndIP.Location = new System.Drawing.Point(153, 154);
            this.txtEndIP.Name = "txtEndIP";
            this.txtEndIP.Size = new System.Drawing.Size(115, 24);
            this.txtEndIP.TabIndex = 2;
            // 
            // txtBeginIP
            // 
            this.txtBeginIP.BackColor = System.Drawing.SystemColors.Window;
            this.txtBeginIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.txtBeginIP.Location = new System.Drawing.Point(153, 107);
            this.txtBeginIP.Name = "txtBeginIP";
            this.txtBeginIP.Size = new System.Drawing.Size(115, 24);
            this.txtBeginIP.TabIndex = 1;
            // 
            // btnAddComputer
            // 
            this.btnAddComputer.BackColor = System.Drawing.Color.White;
            this.btnAddComputer.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAddComputer.Location = new System.Drawing.Point(134, 256);
            this.btnAddComputer.Name = "btnAddComputer";
            this.btnAddComputer.Size = new System.Drawing.Size(75, 25);
            this.btnAddComputer.TabIndex = 4;
            this.btnAddComputer.Text = "添 加";
            this.btnAddComputer.UseVisualStyleBackColor = false;
            this.btnAddComputer.Click += new System.EventHandler(this.btnAddComputer_Click);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(61, 208);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(89, 12);
            this.label5.TabIndex = 18;
            this.label5.Text = "输入起始机号：";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(60, 112);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(89, 12);
            this.label1.TabIndex = 14;
            this.label1.Text = "输入起始 IP ：";
            // 
            // tabPage3
            // 
            this.tabPage3.BackColor = System.Drawing.Color.White;
            this.tabPage3.Controls.Add(this.gbAreaList);
            this.tabPage3.Location = new System.Drawing.Point(4, 21);
            this.tabPage3.Name = "tabPage3";
            this.tabPage3.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage3.Size = new System.Drawing.Size(409, 392);
            this.tabPage3.TabIndex = 2;
            this.tabPage3.Text = "区域管理";
            this.tabPage3.UseVisualStyleBackColor = true;
            // 
            // gbAreaList
            // 
            this.gbAreaList.Controls.Add(this.label11);
            this.gbAreaList.Controls.Add(this.lblAreaName);
            this.gbAreaList.Controls.Add(this.btnDeleteArea);
            this.gbAreaList.Controls.Add(this.btnUpateAreaName);
            this.gbAreaList.Controls.Add(this.btnAddAreaName);
            this.gbAreaList.Controls.Add(this.txtAreaName);
            this.gbAreaList.Controls.Add(this.lbArea);
            this.gbAreaList.Location = new System.Drawing.Point(22, 30);
            this.gbAreaList.Name = "gbAreaList";
            this.gbAreaList.Size = new System.Drawing.Size(360, 300);
            this.gbAreaList.TabIndex = 0;
            this.gbAreaList.TabStop = false;
            this.gbAreaList.Text = "区域信息的添加-修改-删除";
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Location = new System.Drawing.Point(87, 39);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(161, 12);
            this.label11.TabIndex = 33;
            this.label11.Text = "对客户机所在区域进行管理。";
            // 
            // lblAreaName
            // 
            this.lblAreaName.AutoSize = true;
            this.lblAreaName.Location = new System.Drawing.Point(205, 82);
            this.lblAreaName.Name = "lblAreaName";
            this.lblAreaName.Size = new System.Drawing.Size(101, 12);
            this.lblAreaName.TabIndex = 8;
            this.lblAreaName.Text = "请输入区域名称：";
            // 
            // btnDeleteArea
            // 
            this.btnDeleteArea.BackColor = System.Drawing.Color.White;
            this.btnDeleteArea.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnDeleteArea.Location = new System.Drawing.Point(206, 217);
            this.btnDeleteArea.Name = "btnDeleteArea";
            this.btnDeleteArea.Size = new System.Drawing.Size(100, 25);
            this.btnDeleteArea.TabIndex = 15;
            this.btnDeleteArea.Text = "删 除";
            this.btnDeleteArea.UseVisualStyleBackColor = false;
            this.btnDeleteArea.Click += new System.EventHandler(this.btnDeleteArea_Click);
            // 
            // btnUpateAreaName
            // 
            this.btnUpateAreaName.BackColor = System.Drawing.Color.White;
            this.btnUpateAreaName.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnUpateAreaName.Location = new System.Drawing.Point(206, 174);
            this.btnUpateAreaName.Name = "btnUpateAreaName";
            this.btnUpateAreaName.Size = new System.Drawing.Size(100, 25);
            this.btnUpateAreaName.TabIndex = 14;
            this.btnUpateAreaName.Text = "修 改";
            this.btnUpateAreaName.UseVisualStyleBackColor = false;
            this.btnUpateAreaName.Click += new System.EventHandler(this.btnUpateAreaName_Click);
            // 
            // btnAddAreaName
            // 
            this.btnAddAreaName.BackColor = System.Drawing.Color.White;
            this.btnAddAreaName.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAddAreaName.Location = new System.Drawing.Point(206, 137);
            this.btnAddAreaName.Name = "btnAddAreaName";
            this.btnAddAreaName.Size = new System.Drawing.Size(100, 25);
            this.btnAddAreaName.TabIndex = 13;
            this.btnAddAreaName.Text = "添 加";
            this.btnAddAreaName.UseVisualStyleBackColor = false;
            this.btnAddAreaName.Click += new System.EventHandler(this.btnAddAreaName_Click);
            // 
            // txtAreaName
            // 
            this.txtAreaName.Location = new System.Drawing.Point(206, 101);
            this.txtAreaName.MaxLength = 20;
            this.txtAreaName.Name = "txtAreaName";
            this.txtAreaName.Size = new System.Drawing.Size(100, 21);
            this.txtAreaName.TabIndex = 12;
            this.txtAreaName.TextChanged += new System.EventHandler(this.txtAreaName_TextChanged);
            // 
            // lbArea
            // 
            this.lbArea.DisplayMember = "AtName";
            this.lbArea.FormattingEnabled = true;
            this.lbArea.ItemHeight = 12;
            this.lbArea.Location = new System.Drawing.Point(27, 82);
            this.lbArea.Name = "lbArea";
            this.lbArea.Size = new System.Drawing.Size(138, 160);
            this.lbArea.TabIndex = 4;
            this.lbArea.ValueMember = "AtId";
            this.lbArea.SelectedIndexChanged += new System.EventHandler(this.lbArea_SelectedIndexChanged);
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabPage1);
            this.tabControl1.Controls.Add(this.tabPage2);
            this.tabControl1.Controls.Add(this.tabPage4);
            this.tabControl1.Controls.Add(this.tabPage3);
            this.tabControl1.Location = new System.Drawing.Point(6, 15);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(417, 417);
            this.tabControl1.TabIndex = 10;
            // 
            // tabPage4
            // 
            this.tabPage4.BackColor = System.Drawing.Color.White;
            this.tabPage4.Controls.Add(this.groupBox4);
            this.tabPage4.Location = new System.Drawing.Point(4, 21);
            this.tabPage4.Name = "tabPage4";
            this.tabPage4.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage4.Size = new System.Drawing.Size(409, 392);
            this.tabPage4.TabIndex = 3;
            this.tabPage4.Text = "删除客户机信息";
            this.tabPage4.UseVisualStyleBackColor = true;
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.txtLastNum);
            this.groupBox4.Controls.Add(this.txtFirstNum);
            this.groupBox4.Controls.Add(this.label4);
            this.groupBox4.Controls.Add(this.btnDelNO);
            this.groupBox4.Controls.Add(this.label7);
            this.groupBox4.Controls.Add(this.lblDelDescription);
            this.groupBox4.Location = new System.Drawing.Point(22, 30);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(360, 300);
            this.groupBox4.TabIndex = 38;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "删除客户机信息";
            // 
            // txtLastNum
            // 
            this.txtLastNum.Location = new System.Drawing.Point(170, 171);
            this.txtLastNum.Name = "txtLastNum";
            this.txtLastNum.Size = new System.Drawing.Size(112, 21);
            this.txtLastNum.TabIndex = 10;
            // 
            // txtFirstNum
            // 
            this.txtFirstNum.Location = new System.Drawing.Point(170, 122);
            this.txtFirstNum.Name = "txtFirstNum";
            this.txtFirstNum.Size = new System.Drawing.Size(112, 21);
            this.txtFirstNum.TabIndex = 9;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(75, 174);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(89, 12);
            this.label4.TabIndex = 38;
            this.label4.Text = "输入结束机号：";
            // 
            // btnDelNO
            // 
            this.btnDelNO.BackColor = System.Drawing.Color.White;
            this.btnDelNO.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnDelNO.Location = new System.Drawing.Point(150, 222);
            this.btnDelNO.Name = "btnDelNO";
            this.btnDelNO.Size = new System.Drawing.Size(75, 25);
            this.btnDelNO.TabIndex = 11;
            this.btnDelNO.Text = "删 除";
            this.btnDelNO.UseVisualStyleBackColor = false;
            this.btnDelNO.Click += new System.EventHandler(this.btnDelNO_Click);
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(73, 125);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(89, 12);
            this.label7.TabIndex = 32;
            this.label7.Text = "输入起始机号：";
            // 
            // lblDelDescription
            // 
            this.lblDelDescription.AutoSize = true;
            this.lblDelDescription.Location = new System.Drawing.Point(50, 53);
            this.lblDelDescription.Name = "lblDelDescription";
            this.lblDelDescription.Size = new System.Drawing.Size(281, 36);
            this.lblDelDescription.TabIndex = 37;
            this.lblDelDescription.Text = "可以批量或者单个删除客户机信息。输入起始机号，\r\n再输入结束机号，点击“删除”即可。删除单个机号\r\n信息时，起始机号、结束机号相同。";
            // 
            // groupBox3
            // 
            this.groupBox3.BackColor = System.Drawing.Color.White;
            this.groupBox3.Controls.Add(this.tabControl1);
            this.groupBox3.Location = new System.Drawing.Point(13, 34);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(429, 438);
            this.groupBox3.TabIndex = 11;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "编辑信息";
            // 
            // pbClose
            // 
            this.pbClose.BackColor = System.Drawing.Color.Transparent;
            this.pbClose.Image = global::MarketServer.UI.Properties.Resources.close;
            this.pbClose.Location = new System.Drawing.Point(783, 6);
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
            this.lblTitle.Location = new System.Drawing.Point(10, 10);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(114, 20);
            this.lblTitle.TabIndex = 90;
            this.lblTitle.Text = "客户机信息管理";
            // 
            // ComputerManage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.ClientSize = new System.Drawing.Size(820, 484);
            this.Controls.Add(this.lblTitle);
            this.Controls.Add(this.pbClose);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.gbComputerInfo);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ComputerManage";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Tag = "客户机信息管理";
            this.Text = "客户机信息管理";
            this.Load += new System.EventHandler(this.ComputerManage_Load);
            this.gbComputerInfo.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvComputerInfo)).EndInit();
            this.tabPage2.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.tabPage1.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.tabPage3.ResumeLayout(false);
            this.gbAreaList.ResumeLayout(false);
            this.gbAreaList.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.tabPage4.ResumeLayout(false);
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbClose)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        private System.Windows.Forms.GroupBox gbComputerInfo;
        private System.Windows.Forms.TabPage tabPage2;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.ComboBox cbAreaType;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TabPage tabPage1;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Button btnAddComputer;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TabPage tabPage3;
        private System.Windows.Forms.GroupBox gbAreaList;
        private System.Windows.Forms.Label lblAreaName;
        private System.Windows.Forms.Button btnDeleteArea;
        private System.Windows.Forms.Button btnUpateAreaName;
        private System.Windows.Forms.Button btnAddAreaName;
        private System.Windows.Forms.TextBox txtAreaName;
        private System.Windows.Forms.ListBox lbArea;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.Button btnUpdateComputer;
        private System.Windows.Forms.TabPage tabPage4;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Button btnDelNO;
        private System.Windows.Forms.Label lblDelDescription;
        private System.Windows.Forms.DataGridView dgvComputerInfo;
        private Dralatia.IPTextBox.IPTextBox txtBeginIP;
        private Dralatia.IPTextBox.IPTextBox txtEndIP;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.PictureBox pbClose;
        private System.Windows.Forms.Label lblTitle;
        private System.Windows.Forms.DataGridViewTextBoxColumn colCIP;
        private System.Windows.Forms.DataGridViewTextBoxColumn colCNum;
        private System.Windows.Forms.DataGridViewTextBoxColumn colAtName;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox txtCNumFirst;
        private System.Windows.Forms.TextBox txtStartNo;
        private System.Windows.Forms.TextBox txtEndNo;
        private System.Windows.Forms.TextBox txtFirstNum;
        private System.Windows.Forms.TextBox txtLastNum;
    }
}
