/*
 * A small topmost window that lists the low-stock goods it is given, one ListBox item per element.
 * It places itself at the bottom-right corner of the primary screen's working area.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MarketServer.UI
{
    /// <summary>
    /// 库存报警提示：列出库存不足的商品
    /// </summary>
    public class PopMessage : ParentForm
    {
        private IContainer components;
        private Label lblTitle;
        private ListBox lbGoods;
        private PictureBox pbClose;

        public PopMessage(ArrayList goods)
        {
            InitializeComponent();
            foreach (object line in goods)
            {
                // Each element is shown by its ToString text.
                lbGoods.Items.Add(line);
            }
        }

        private void PopMessage_Load(object sender, EventArgs e)
        {
            Common.SetFormStyle(this);
            //显示在屏幕右下角
            Rectangle area = Screen.PrimaryScreen.WorkingArea;
            // StartPosition is Manual, so this Location holds; with a 1920×1040 working area and a
            // 250×180 form, the window lands at (1670, 860).
            this.Location = new Point(area.Right - this.Width, area.Bottom - this.Height);
        }

        private void pbClose_Click(object sender, EventArgs e)
        {
            this.Close();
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
            this.lblTitle = new Label();
            this.lbGoods = new ListBox();
            this.pbClose = new PictureBox();
            ((ISupportInitialize)(this.pbClose)).BeginInit();
            this.SuspendLayout();
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.BackColor = Color.Transparent;
            this.lblTitle.Location = new Point(10, 10);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Text = "以下商品库存不足：";
            // 
            // lbGoods
            // 
            this.lbGoods.FormattingEnabled = true;
            this.lbGoods.ItemHeight = 12;
            this.lbGoods.Location = new Point(10, 35);
            this.lbGoods.Name = "lbGoods";
            this.lbGoods.Size = new Size(230, 136);
            this.lbGoods.TabIndex = 0;
            // 
            // pbClose
            // 
            this.pbClose.BackColor = Color.Transparent;
            this.pbClose.Image = global::MarketServer.UI.Properties.Resources.close;
            this.pbClose.Location = new Point(222, 5);
            this.pbClose.Name = "pbClose";
            this.pbClose.Size = new Size(20, 20);
            this.pbClose.SizeMode = PictureBoxSizeMode.StretchImage;
            this.pbClose.TabStop = false;
            this.pbClose.Click += new EventHandler(this.pbClose_Click);
            // 
            // PopMessage
            // 
            this.AutoScaleDimensions = new SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(250, 180);
            this.Controls.Add(this.pbClose);
            this.Controls.Add(this.lbGoods);
            this.Controls.Add(this.lblTitle);
            this.Name = "PopMessage";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.Manual;
            this.Text = "库存报警";
            this.TopMost = true;
            this.Load += new EventHandler(this.PopMessage_Load);
            ((ISupportInitialize)(this.pbClose)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
