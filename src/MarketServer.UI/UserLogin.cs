/*
 * A login form for the server: admins are listed in a drop-down, and the typed password is checked
 * against a value stored with the chosen admin. Each time the form becomes visible, it reloads the
 * admin list and clears the password box. A correct password either opens a new MainFrm or, when
 * Common.isChangeAdmin is set, retitles the MainFrm that is already open. The form then hides
 * itself and records the user in Common.admin. The form starts fully transparent and a one-shot
 * timer makes it visible.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;
using MarketServer.UI.Properties;

namespace MarketServer.UI
{
  /// <summary>
  /// 服务端登录窗体
  /// </summary>
  public class UserLogin : ParentForm
  {
    /// <summary>
    /// Owns timer1 and is disposed in Dispose.
    /// </summary>
    private IContainer components;
    private TextBox txtPassword;
    private ComboBox cbUserName;
    private Timer timer1;
    private PictureBox pbExit;
    private PictureBox pbLogin;

    /// <summary>
    /// 服务端登录窗体构造函数
    /// </summary>
    public UserLogin()
    {
      InitializeComponent();
    }

   
    /// <summary>
    /// 登录按钮点击事件
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">按钮按下事件参数</param>
    private void btnLogin_Click(object sender, EventArgs e)
    {
      LoginMethod();
    }

    /// <summary>
    /// 登录方法
    /// </summary>
    private void LoginMethod()
    {
      // The box is a DropDownList, so its text comes from the selected admin item and is empty
      // when the bound list gave no selection.
      if (cbUserName.Text == "")
      {
        MessageBox.Show("目前没有管理员，请先注册新用户！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        return;
      }
      //获取管理员账号
      string userName = cbUserName.Text;

      //获取密码
      string password = Convert.ToString(cbUserName.SelectedValue);
      //解密密码
      password = AdminManager.DecryptoString(password);
      // A failed decryption is only logged, with no message shown, and the form stays open.
      if (password == null)
      {
        ClassLogManager.LogError("解密字符串时出错::", null);
        return;
      }

      // Only the part after the first '#' is compared: a decrypted "ab#123" must match "123". With
      // no '#', IndexOf returns -1, so the whole string is compared.
      if (txtPassword.Text.Trim() == password.Substring(password.IndexOf("#") + 1))
      {
        //判断是否换管理员
        if (!Common.isChangeAdmin)
        {
          MainFrm frmMain = new MainFrm();
				 
					frmMain.Text = "网吧便利店服务端—当前用户【" + cbUserName.Text + "】";
					frmMain.Show();
					ClassLogManager.LogLogin(" 管理员:" + cbUserName.Text + " 登陆网吧便利店服务端。");
					
				}
        else
        {
          // When switching admins, choosing the admin who is already logged in is refused.
          if (Common.admin.AName == userName)
          {
            MessageBox.Show("该用户正在登陆中！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            return;
          }
          // Finds the running main window by its Name and retitles it instead of opening a second
          // one.
          foreach (Form form in Application.OpenForms)
          {
            if (form.Name == "MainFrm")
            {
              form.Text = "网吧便利店服务端—当前用户【" + cbUserName.Text + "】";
              break;
            }
          }
          // Common.admin still holds the previous admin here, because it is replaced only after
          // this log line.
          ClassLogManager.LogLogin(" 由管理员 " + Common.admin.AName + " 切换为管理员 " + cbUserName.Text + " 登陆网吧便利店服务端。");
        }
        // The form is hidden, not closed, so it can be shown again for a later switch.
        this.TopMost = false;
        this.Hide();
        //将登陆的管理员赋予全局变量
        Common.admin = new Admin
                                    {
                                      AName = userName,
                                      AId = AdminManager.GetAdminIDByAdminName(userName)
                                    };
      }
      else
      {
        MessageBox.Show("你输入的密码有误!" , "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        txtPassword.Text = null;
				txtPassword.Focus();
      }
    }

    /// <summary>
    /// 退出按钮点击事件
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">按钮按下事件参数</param>
    private void btnExit_Click(object sender, EventArgs e)
    {
      // While switching admins, Exit only hides this form and leaves the current session running.
      if (Common.isChangeAdmin)
      {
        this.Hide();
      }
      else
      {
        Application.Exit();
      }
    }

    /// <summary>
    /// 视图加载时激发此事件
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">视图加载事件参数</param>
    private void UserLogin_Load(object sender, EventArgs e)
    {
      this.WindowState = FormWindowState.Minimized;
      this.WindowState = FormWindowState.Normal;

      //启动计时器以显示窗体
      timer1.Start();
    }

    /// <summary>
    /// 计时器触发,使窗体完全显示,并且停止释放计时器
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">计时事件参数</param>
    private void timer1_Tick(object sender, EventArgs e)
    {
      // The form was created with Opacity 0, so it stays invisible until this first tick.
      // Disposing the timer means it fires only once.
      this.Opacity = 1;
      timer1.Stop();
      timer1.Dispose();
    }

    /// <summary>
    /// 鼠标进入或离开内按钮后触发此事件
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">鼠标进入或离开按下事件参数</param>
    private void PictureBox_MouseEnterOrMouseLeave(object sender, EventArgs e)
    {
      // Both picture buttons share this handler for enter and leave. It reads the real cursor
      // position in parent coordinates, so the border matches where the mouse actually is.
      PictureBox pictureBox = (PictureBox)sender;

      // 边框随鼠标是否在图片上而定，重复的进入或离开事件不再改变它
      if (pictureBox.Bounds.Contains(pictureBox.Parent.PointToClient(Control.MousePosition)))
        pictureBox.BorderStyle = BorderStyle.FixedSingle;
      else
        pictureBox.BorderStyle = BorderStyle.None;
    }

    /// <summary>
    /// 鼠标进入控件时使管理员账号控件获得焦点
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">鼠标进入事件参数</param>
    private void cbUserName_MouseEnter(object sender, EventArgs e)
    {
      this.cbUserName.Focus();
    }


    /// <summary>
    /// 鼠标离开控件时使密码文本框获得焦点
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">鼠标离开事件参数</param>
    private void cbUserName_MouseLeave(object sender, EventArgs e)
    {
      this.txtPassword.Focus();
    }

    /// <summary>
    /// 按下回车键时登录
    /// </summary>
    /// <param name="sender">触发者</param>
    /// <param name="e">按键事件参数</param>
    private void UserLogin_KeyDown(object sender, KeyEventArgs e)
    {
      // Return runs the same login path as clicking pbLogin.
      if (e.KeyCode == Keys.Return)
      {
        LoginMethod();
      }
    }

		/// <summary>
		/// Runs on every show and hide, so each reappearance gets a fresh admin list from
		/// AdminManager and an empty password box.
		/// </summary>
		private void UserLogin_VisibleChanged(object sender, EventArgs e)
		{
			//初始化管理员下拉框
			cbUserName.DataSource = AdminManager.GetAllAdmin();

			//初始化密码文本框
			txtPassword.Text = "";

			//设置窗口背景图片，只取一次，不在每次显示时新建
			if (BackgroundImage == null)
				BackgroundImage = Resources.LoginBackImage;

		}

    protected override void Dispose(bool disposing)
    {
      if (disposing && components != null)
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    /// <summary>
    /// ValueMember "APassWord" is the field that LoginMethod reads through SelectedValue and
    /// decrypts. DisplayMember "AName" supplies the user name.
    /// </summary>
    private void InitializeComponent()
    {
      this.components = new Container();
      this.txtPassword = new TextBox();
      this.cbUserName = new ComboBox();
      this.timer1 = new Timer(this.components);
      this.pbExit = new PictureBox();
      this.pbLogin = new PictureBox();
      ((ISupportInitialize)this.pbExit).BeginInit();
      ((ISupportInitialize)this.pbLogin).BeginInit();
      this.SuspendLayout();
      // 
      // txtPassword
      // 
      this.txtPassword.Location = new Point(297, 169);
      this.txtPassword.MaxLength = 18;
      this.txtPassword.Name = "txtPassword";
      this.txtPassword.PasswordChar = '*';
      this.txtPassword.Size = new Size(125, 21);
      this.txtPassword.TabIndex = 0;
      // 
      // cbUserName
      // 
      this.cbUserName.DisplayMember = "AName";
      this.cbUserName.DropDownStyle = ComboBoxStyle.DropDownList;
      this.cbUserName.FormattingEnabled = true;
      this.cbUserName.Location = new Point(297, 131);
      this.cbUserName.Name = "cbUserName";
      this.cbUserName.Size = new Size(125, 20);
      this.cbUserName.TabIndex = 1;
      this.cbUserName.ValueMember = "APassWord";
      this.cbUserName.MouseEnter += new EventHandler(this.cbUserName_MouseEnter);
      this.cbUserName.MouseLeave += new EventHandler(this.cbUserName_MouseLeave);
      // 
      // timer1
      // 
      this.timer1.Interval = 1;
      this.timer1.Tick += new EventHandler(this.timer1_Tick);
      // 
      // pbExit
      // 
      this.pbExit.BackColor = Color.Transparent;
      this.pbExit.Location = new Point(353, 206);
      this.pbExit.Name = "pbExit";
      this.pbExit.Size = new Size(57, 22);
      this.pbExit.TabIndex = 7;
      this.pbExit.TabStop = false;
      this.pbExit.MouseLeave += new EventHandler(this.PictureBox_MouseEnterOrMouseLeave);
      this.pbExit.Click += new EventHandler(this.btnExit_Click);
      this.pbExit.MouseEnter += new EventHandler(this.PictureBox_MouseEnterOrMouseLeave);
      // 
      // pbLogin
      // 
      this.pbLogin.BackColor = Color.Transparent;
      this.pbLogin.Location = new Point(257, 206);
      this.pbLogin.Name = "pbLogin";
      this.pbLogin.Size = new Size(57, 22);
      this.pbLogin.TabIndex = 8;
      this.pbLogin.TabStop = false;
      this.pbLogin.MouseLeave += new EventHandler(this.PictureBox_MouseEnterOrMouseLeave);
      this.pbLogin.Click += new EventHandler(this.btnLogin_Click);
      this.pbLogin.MouseEnter += new EventHandler(this.PictureBox_MouseEnterOrMouseLeave);
      // 
      // UserLogin
      // 
      this.AutoScaleDimensions = new SizeF(6F, 12F);
      this.AutoScaleMode = AutoScaleMode.Font;
      this.ClientSize = new Size(460, 280);
      this.ControlBox = false;
      this.Controls.Add(this.pbLogin);
      this.Controls.Add(this.pbExit);
      this.Controls.Add(this.cbUserName);
      this.Controls.Add(this.txtPassword);
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.Name = "UserLogin";
      this.Opacity = 0D;
      this.ShowInTaskbar = false;
      this.StartPosition = FormStartPosition.CenterScreen;
      this.Tag = "普通管理员登录";
      this.Text = "网吧便利店服务端";
      this.TopMost = true;
      this.Load += new EventHandler(this.UserLogin_Load);
      this.VisibleChanged += new EventHandler(this.UserLogin_VisibleChanged);
      this.KeyDown += new KeyEventHandler(this.UserLogin_KeyDown);
      ((ISupportInitialize)this.pbExit).EndInit();
      ((ISupportInitialize)this.pbLogin).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();
    }

  }
}
