/*
 * The server's main window. Every menu item shares tsmi_Click, which hands the clicked item to
 * Common.openForm_Click. Loading the window applies the common style and shows the trial-period
 * text in red along the bottom edge.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MarketServer.UI
{
    /// <summary>
    /// 主窗体：由菜单打开各功能窗体，菜单项名称为tsmi加窗体类名
    /// </summary>
    public class MainFrm : Form
    {
        private IContainer components;
        private MenuStrip msMain;
        private ToolStripMenuItem tsmiNetBarSell;
        private ToolStripMenuItem tsmiAddStock;
        private ToolStripMenuItem tsmiDeliverRecord;
        private ToolStripMenuItem tsmiComputerManage;
        private ToolStripMenuItem tsmiUserLogin;
        private Label lblOverDay;

        public MainFrm()
        {
            InitializeComponent();
        }

        private void MainFrm_Load(object sender, EventArgs e)
        {
            Common.SetFormStyle(this);
            //试用期提示
            lblOverDay.Text = Common.OverDay();
        }

        /// <summary>
        /// 打开菜单项对应的窗体
        /// </summary>
        private void tsmi_Click(object sender, EventArgs e)
        {
            Common.openForm_Click(sender);
        }

        /// <summary>
        /// 登录窗体只是隐藏，关闭主窗体时退出程序
        /// </summary>
        private void MainFrm_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Program runs the message loop on UserLogin, so closing this window on its own would
            // not end the program.
            Application.Exit();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new Container();
            this.msMain = new MenuStrip();
            this.tsmiNetBarSell = new ToolStripMenuItem();
            this.tsmiAddStock = new ToolStripMenuItem();
            this.tsmiDeliverRecord = new ToolStripMenuItem();
            this.tsmiComputerManage = new ToolStripMenuItem();
            this.tsmiUserLogin = new ToolStripMenuItem();
            this.lblOverDay = new Label();
            this.msMain.SuspendLayout();
            this.SuspendLayout();
            // 
            // msMain
            // 
            this.msMain.Items.AddRange(new ToolStripItem[] {
            this.tsmiNetBarSell,
            this.tsmiAddStock,
            this.tsmiDeliverRecord,
            this.tsmiComputerManage,
            this.tsmiUserLogin});
            this.msMain.Location = new Point(0, 0);
            this.msMain.Name = "msMain";
            this.msMain.Size = new Size(800, 25);
            this.msMain.TabIndex = 0;
            // 
            // tsmiNetBarSell
            // 
            this.tsmiNetBarSell.Name = "tsmiNetBarSell";
            this.tsmiNetBarSell.Text = "吧台销售";
            this.tsmiNetBarSell.Click += new EventHandler(this.tsmi_Click);
            // 
            // tsmiAddStock
            // 
            this.tsmiAddStock.Name = "tsmiAddStock";
            this.tsmiAddStock.Text = "商品进货";
            this.tsmiAddStock.Click += new EventHandler(this.tsmi_Click);
            // 
            // tsmiDeliverRecord
            // 
            this.tsmiDeliverRecord.Name = "tsmiDeliverRecord";
            this.tsmiDeliverRecord.Text = "领货退货";
            this.tsmiDeliverRecord.Click += new EventHandler(this.tsmi_Click);
            // 
            // tsmiComputerManage
            // 
            this.tsmiComputerManage.Name = "tsmiComputerManage";
            this.tsmiComputerManage.Text = "客户机信息管理";
            this.tsmiComputerManage.Click += new EventHandler(this.tsmi_Click);
            // 
            // tsmiUserLogin
            // 
            this.tsmiUserLogin.Name = "tsmiUserLogin";
            this.tsmiUserLogin.Text = "更换管理员";
            this.tsmiUserLogin.Click += new EventHandler(this.tsmi_Click);
            // 
            // lblOverDay
            // 
            this.lblOverDay.BackColor = Color.Transparent;
            this.lblOverDay.Dock = DockStyle.Bottom;
            this.lblOverDay.ForeColor = Color.Red;
            this.lblOverDay.Name = "lblOverDay";
            this.lblOverDay.Size = new Size(800, 23);
            this.lblOverDay.TabIndex = 1;
            // 
            // MainFrm
            // 
            this.AutoScaleDimensions = new SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(800, 560);
            this.Controls.Add(this.lblOverDay);
            this.Controls.Add(this.msMain);
            this.MainMenuStrip = this.msMain;
            this.Name = "MainFrm";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "网吧便利店服务端";
            this.Load += new EventHandler(this.MainFrm_Load);
            this.FormClosed += new FormClosedEventHandler(this.MainFrm_FormClosed);
            this.msMain.ResumeLayout(false);
            this.msMain.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
