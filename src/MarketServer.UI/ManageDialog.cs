/*
 * A template for list-and-edit dialogs: subclasses add edit boxes with AddField, bind the grid
 * with BindList and override LoadList, ShowRecord, SaveRecord and DeleteRecord, while this class
 * wires the grid and buttons to them. Loading calls LoadList; clicking a row stores its id in
 * CurrentId and calls ShowRecord. Add saves with id 0 and Update with CurrentId. A successful save
 * or any delete reloads the list, and BindList then sets CurrentId back to 0, so Update and Delete
 * need a fresh selection.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MarketServer.UI
{
    /// <summary>
    /// 信息管理对话框的基类：左边列表，右边编辑框和增加、修改、删除按钮
    /// </summary>
    public class ManageDialog : ParentForm
    {
        private IContainer components;
        protected Label lblTitle;
        protected PictureBox pbClose;
        protected DataGridView dgvList;
        protected Button btnAdd;
        protected Button btnUpdate;
        protected Button btnDelete;

        /// <summary>
        /// 列表中选中记录的编号，0表示未选中
        /// </summary>
        protected int CurrentId;

        /// <summary>
        /// 列表中选中的行
        /// </summary>
        protected DataGridViewRow CurrentRow;

        /// <summary>
        /// 下一个编辑框的位置
        /// </summary>
        private int fieldTop = 45;

        public ManageDialog()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 在右边加一行标签和编辑框
        /// </summary>
        protected TextBox AddField(string caption)
        {
            Label label = new Label();
            label.AutoSize = true;
            label.BackColor = Color.Transparent;
            // With the 700-wide client area the label sits at x 450 and the box at x 520; rows
            // start at y 45 and step by 30, so the third field is at y 105.
            label.Location = new Point(this.ClientSize.Width - 250, fieldTop + 4);
            label.Text = caption;
            TextBox textBox = new TextBox();
            textBox.Location = new Point(this.ClientSize.Width - 180, fieldTop);
            textBox.Size = new Size(160, 21);
            // Using the row's top as TabIndex makes the fields tab from top to bottom.
            textBox.TabIndex = fieldTop;
            this.Controls.Add(label);
            this.Controls.Add(textBox);
            fieldTop += 30;
            return textBox;
        }

        /// <summary>
        /// 绑定列表，第一列为编号，不显示
        /// </summary>
        protected void BindList(object dataSource, params string[] headers)
        {
            dgvList.DataSource = dataSource;
            // Stops at whichever runs out first, so extra headers or extra columns are left as
            // they are.
            for (int i = 0; i < dgvList.Columns.Count && i < headers.Length; i++)
            {
                dgvList.Columns[i].HeaderText = headers[i];
            }
            // Column 0 must hold the record id, because CellClick reads the id from there.
            dgvList.Columns[0].Visible = false;
            CurrentId = 0;
            dgvList.ClearSelection();
        }

        /// <summary>
        /// 重新读取列表
        /// </summary>
        protected virtual void LoadList()
        {
        }

        /// <summary>
        /// 把选中的记录显示到编辑框
        /// </summary>
        protected virtual void ShowRecord(int id)
        {
        }

        /// <summary>
        /// 增加(id为0)或修改记录，返回提示信息；返回null表示未保存
        /// </summary>
        protected virtual string SaveRecord(int id)
        {
            return null;
        }

        /// <summary>
        /// 删除记录，返回删除的条数
        /// </summary>
        protected virtual int DeleteRecord(int id)
        {
            return 0;
        }

        protected static bool IsEmpty(TextBox textBox, string message)
        {
            // The text is trimmed first, so text made only of spaces counts as empty.
            if (textBox.Text.Trim() == "")
            {
                MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                textBox.Focus();
                return true;
            }
            return false;
        }

        private void ManageDialog_Load(object sender, EventArgs e)
        {
            Common.SetFormStyle(this);
            // Load fires after the subclass constructor has finished, so its fields and extra
            // controls exist when the list first loads.
            LoadList();
        }

        private void dgvList_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            // Row index -1 is the header row, which has no record.
            if (e.RowIndex > -1)
            {
                CurrentRow = dgvList.Rows[e.RowIndex];
                CurrentId = Convert.ToInt32(CurrentRow.Cells[0].Value);
                ShowRecord(CurrentId);
            }
        }

        private void Save(int id)
        {
            string message = SaveRecord(id);
            // A null result means nothing was saved: no message is shown and no reload happens, so
            // the fields keep what the user typed.
            if (message != null)
            {
                MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Information);
                LoadList();
            }
        }

        private void btnAdd_Click(object sender, EventArgs e)
        {
            Save(0);
        }

        private void btnUpdate_Click(object sender, EventArgs e)
        {
            if (CurrentId == 0)
            {
                MessageBox.Show("请先在列表中选择要修改的记录！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            Save(CurrentId);
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (CurrentId == 0)
            {
                MessageBox.Show("请先在列表中选择要删除的记录！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            if (!Common.DeleteMessage())
            {
                return;
            }
            // Any count above 0 counts as success, and the list is reloaded even when nothing was
            // deleted.
            string message = DeleteRecord(CurrentId) > 0 ? "删除成功！" : "删除失败！";
            MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Information);
            LoadList();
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
            this.pbClose = new PictureBox();
            this.dgvList = new DataGridView();
            this.btnAdd = new Button();
            this.btnUpdate = new Button();
            this.btnDelete = new Button();
            ((ISupportInitialize)(this.pbClose)).BeginInit();
            ((ISupportInitialize)(this.dgvList)).BeginInit();
            this.SuspendLayout();
            // 
            // lblTitle
            // 
            this.lblTitle.AutoSize = true;
            this.lblTitle.BackColor = Color.Transparent;
            this.lblTitle.Font = new Font("微软雅黑", 11.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
            this.lblTitle.Location = new Point(14, 12);
            this.lblTitle.Name = "lblTitle";
            // 
            // pbClose
            // 
            this.pbClose.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.pbClose.BackColor = Color.Transparent;
            this.pbClose.Image = global::MarketServer.UI.Properties.Resources.close;
            this.pbClose.Location = new Point(662, 8);
            this.pbClose.Name = "pbClose";
            this.pbClose.Size = new Size(25, 25);
            this.pbClose.SizeMode = PictureBoxSizeMode.StretchImage;
            this.pbClose.TabStop = false;
            this.pbClose.Click += new EventHandler(this.pbClose_Click);
            // 
            // dgvList
            // 
            this.dgvList.AllowUserToAddRows = false;
            this.dgvList.AllowUserToDeleteRows = false;
            this.dgvList.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvList.BackgroundColor = Color.White;
            this.dgvList.Location = new Point(14, 45);
            this.dgvList.MultiSelect = false;
            this.dgvList.Name = "dgvList";
            this.dgvList.ReadOnly = true;
            this.dgvList.RowHeadersVisible = false;
            this.dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvList.Size = new Size(410, 340);
            this.dgvList.TabIndex = 100;
            this.dgvList.CellClick += new DataGridViewCellEventHandler(this.dgvList_CellClick);
            // 
            // btnAdd
            // 
            this.btnAdd.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAdd.BackColor = Color.White;
            this.btnAdd.FlatStyle = FlatStyle.Flat;
            this.btnAdd.Location = new Point(450, 360);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new Size(70, 25);
            this.btnAdd.TabIndex = 101;
            this.btnAdd.Text = "增加";
            this.btnAdd.UseVisualStyleBackColor = false;
            this.btnAdd.Click += new EventHandler(this.btnAdd_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnUpdate.BackColor = Color.White;
            this.btnUpdate.FlatStyle = FlatStyle.Flat;
            this.btnUpdate.Location = new Point(530, 360);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Size = new Size(70, 25);
            this.btnUpdate.TabIndex = 102;
            this.btnUpdate.Text = "修改";
            this.btnUpdate.UseVisualStyleBackColor = false;
            this.btnUpdate.Click += new EventHandler(this.btnUpdate_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnDelete.BackColor = Color.White;
            this.btnDelete.FlatStyle = FlatStyle.Flat;
            this.btnDelete.Location = new Point(610, 360);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new Size(70, 25);
            this.btnDelete.TabIndex = 103;
            this.btnDelete.Text = "删除";
            this.btnDelete.UseVisualStyleBackColor = false;
            this.btnDelete.Click += new EventHandler(this.btnDelete_Click);
            // 
            // ManageDialog
            // 
            this.AutoScaleDimensions = new SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(700, 400);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnUpdate);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.dgvList);
            this.Controls.Add(this.pbClose);
            this.Controls.Add(this.lblTitle);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Load += new EventHandler(this.ManageDialog_Load);
            ((ISupportInitialize)(this.pbClose)).EndInit();
            ((ISupportInitialize)(this.dgvList)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
