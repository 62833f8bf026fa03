/*
 * Provides static state and helpers shared by the market server's forms: a trial-period check, a
 * settings file under Data\SeverConfig.xml, a sensitive-word list, client data refresh, and grid,
 * chart, export and key-press helpers. JudgeMyTime stores an expiry date through two data-layer
 * calls and sets IsOK, and OverDay turns IsOK into a warning text. getServerConfigData and
 * saveServerConfig fill AlarmNumber, Interval, ReplyList and BackImage, and SetFormStyle reads
 * BackImage; each settings method first calls IsValidateFile so the XML file exists before it is
 * loaded. GetSenWords fills SenWords, which FilterSenWords and SaveSenWords then use.
 * UpateClientData runs the client-table rebuild on its own thread, which hands off to
 * CommonManager.UpdateClientData.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.IO.Ports;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using Excel = Microsoft.Office.Interop.Excel;
using System.Globalization;
using MarketServer.BLL;
using MarketServer.Model;
using MarketServer.UI.Properties;

namespace MarketServer.UI
{
    /// <summary>
    /// All members are static, so every form in the process sees the same values.
    /// </summary>
    public class Common
    {
        /// <summary>
        /// Length of the trial granted when no expiry is stored yet, and the starting value of IsOK
        /// before JudgeMyTime runs.
        /// </summary>
        private static int OKDays = 60;

        /// <summary>
        /// Together with OKDays this sets the warning window in OverDay: a warning appears only
        /// when fewer than OKDays - BeginDays = 60 - 50 = 10 days remain.
        /// </summary>
        private static int BeginDays = 50;

        /// <summary>
        /// Whole days of trial left, or -1 once expired; written by JudgeMyTime and read by
        /// OverDay.
        /// </summary>
        internal static int IsOK = OKDays;

        /// <summary>
        /// Resource name that SetFormStyle looks up for form backgrounds; loaded from and saved to
        /// the Color element of the settings file.
        /// </summary>
        internal static string BackImage = "紫色";

        /// <summary>
        /// 管理员更改之后，修改原来的管理员标志
        /// </summary>
        internal static bool isChangeAdmin = false;

        /// <summary>
        /// Not read or written anywhere in this class.
        /// </summary>
        internal static Admin admin = null;

        internal static Color BackColor = Color.FromArgb(224, 224, 224);

        internal static Color FormBackColor = Color.FromArgb(192, 192, 255);

        /// <summary>
        /// Interval from the settings file; getServerConfigData keeps it in 1..24, while
        /// saveServerConfig stores whatever the text box holds.
        /// </summary>
        internal static int Interval = 0;

        /// <summary>
        /// Result of the most recent CheckSystemTime call, kept so other code can read it without
        /// rechecking.
        /// </summary>
        internal static bool IsRightTime = true;

        /// <summary>
        /// Reply texts from the ReplyText/Text elements, rebuilt from scratch by
        /// getServerConfigData and saveServerConfig.
        /// </summary>
        internal static List<string> ReplyList = new List<string>();

        /// <summary>
        /// Lowest clock value accepted when there is no earlier record to compare against in
        /// CheckSystemTime.
        /// </summary>
        internal static DateTime oldTime = Convert.ToDateTime("2010-4-7 00:00:00");

        /// <summary>
        /// Mirrors the Win32 SYSTEMTIME layout field by field; SetLocalTime reads the fields by
        /// position, so their order and ushort types must stay as they are.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        private struct SYSTEMTIME
        {
            //年
            public ushort wYear;
            //月
            public ushort wMonth;
            //星期,可以不用管
            public ushort wDayOfWeek;
            //日
            public ushort wDay;
            //时
            public ushort wHour;
            //分
            public ushort wMinute;
            //秒
            public ushort wSecond;
            //毫秒,必须要写,小于500，否则赋值失效
            public ushort wMilliseconds;
        };

        //管理员登录提示的标志,管理员为SuperAdmin,网络管理员登录时为Administrator
        public static bool SuperAdminIsLogin = false;

        /// <summary>
        /// 报警次数
        /// </summary>
        internal static int AlarmNumber;

        /// <summary>
        /// Words filled by OpenSenWords, in reverse order of the file lines; FilterSenWords checks
        /// them in this list order.
        /// </summary>
        internal static ArrayList SenWords = new ArrayList();

        /// <summary>
        /// Sets the local clock; its bool result is ignored by SetSystemTime, so a refused change
        /// goes unreported.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("Kernel32.dll")]
        private static extern bool SetLocalTime(ref SYSTEMTIME lpSystemTime);


        /// <summary>
        /// ResourceManager.GetObject returns null for an unknown name, so a Color value with no
        /// matching resource clears the background image.
        /// </summary>
        public static void SetFormStyle(Form form)
        {
            form.BackgroundImage = (Image)Resources.ResourceManager.GetObject(BackImage);
            form.Icon = Resources.a;
        }

        /// <summary>
        /// columnIndex must be a valid column of dgv, or the indexer throws.
        /// </summary>
        internal static void SetDatagridviewFont(DataGridView dgv, int columnIndex)
        {
            dgv.Columns[columnIndex].DefaultCellStyle.Font = new Font("宋体", 10.5f);
        }

        /// <summary>
        /// 根据数据判断软件的有效期
        /// </summary>
        /// <param name="nowDateTime">当前日期</param>
        internal static void JudgeMyTime(DateTime nowDateTime)
        {
            // Reads the stored expiry, creates one on first use, then turns it into days left. For
            // example, an expiry two days and five hours ahead gives IsOK = 2.
            try
            {
                //判断数据库是否被修改
                DateTime myDt = SoftIsOK();

                // A MinValue result is treated as having no stored expiry, so a new one is set
                // OKDays after nowDateTime and written through both update calls. SoftIsOK then
                // finds the two stored copies equal on later runs.
                if (myDt == DateTime.MinValue)
                {
                    myDt = nowDateTime.AddDays(OKDays);
                    //更新送货员电话号码的编码
                    int result = WaiterManager.UpdateWaiterPhone(myDt.ToString("yyyy-MM-dd HH:mm:ss"));
                    // A negative result is only logged; the expiry is still written through the
                    // second call below.
                    if (result < 0)
                    {
                        ClassLogManager.LogError("更新送货员的电话时::出错！", null);
                    }

                    // Only the codes -2 and -3 get their own log text; any other result passes
                    // without a message.
                    result = AdminManager.UpdateAdminPassword(myDt.ToString("yyyy-MM-dd HH:mm:ss"));
                    if (result == -2)
                    {
                        ClassLogManager.LogError("更新管理员的密码,解密字符串时::出错！", null);
                    }
                    else if (result == -3)
                    {
                        ClassLogManager.LogError("更新管理员的密码,加密字符串时::出错！", null);
                    }
                }

                // An expiry equal to the current time already counts as expired.
                if (myDt <= nowDateTime)
                {
                    IsOK = -1;
                }
                else
                {
                    // TimeSpan.Days truncates, so 0.9 days left gives 0; OverDay still reports
                    // that as usable with 0 days.
                    IsOK = (myDt - nowDateTime).Days;
                }
            }
            catch (Exception ex)
            {
                // On an exception IsOK keeps its earlier value, which is OKDays if this is the
                // first call.
                ClassLogManager.LogError("根据时间判断程序是否可以正常运行时", ex);
                MessageBox.Show(ex.Message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
        /// <summary>
        /// Compares the two stored copies of the expiry date. A mismatch shows a warning, then
        /// starts a forced restart with no delay. Process.Start does not wait, so adminDt is
        /// returned either way.
        /// </summary>
        internal static DateTime SoftIsOK()
        {
            DateTime whaiterDt = WaiterManager.GetWaiterPhone();
            DateTime adminDt = AdminManager.GetAdminPassword();
            if (whaiterDt != adminDt)
            {
                MessageBox.Show("您对数据库进行了修改！点击确定后计算机将重新启动！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                Process.Start("shutdown", "-r -f -t 0");
            }
            return adminDt;
        }

        /// <summary>
        /// With OKDays 60 and BeginDays 50, IsOK 0..9 returns the countdown text, a negative value
        /// returns the expiry text, and 10 or more returns an empty string. For example, IsOK = 9
        /// returns the text ending in "9 天！".
        /// </summary>
        internal static string OverDay()
        {
            if (IsOK >= 0 && IsOK < (OKDays - BeginDays))
            {
                return "您使用的未注册版还可以使用 " + IsOK + " 天！";
            }
            else if (IsOK < 0)
            {
                return "您的试用版已到期！若要继续使用,请联系示例软件公司！网址：www.vendor.example";
            }
            return "";
        }

        /// <summary>
        /// Returns exactly two strings: an area name and a computer number. For an unregistered
        /// client these are "未分区域" and the text after the last dot, so an address ending in .25
        /// gives "25". With no dot, LastIndexOf gives -1 and the whole string is kept.
        /// </summary>
        internal static List<string> getComputerByIp(string clientIP)
        {
            List<string> computerList = new List<string>();
            Computer comp = ComputerManager.GetComputerById(clientIP);

            if (comp == null)
            {
                computerList.Add("未分区域");
                computerList.Add(clientIP.Substring(clientIP.LastIndexOf(".") + 1));
            }
            else
            {
                // A registered computer's area name comes from its AreaType id, and its number
                // from CNum.
                string areaTypeName = AreaTypeManager.GetAreaTypeTypeNameByTypeId(comp.AreaType.AtId);
                computerList.Add(areaTypeName);
                computerList.Add(comp.CNum.ToString());
            }
            return computerList;
        }

        /// <summary>
        /// Takes the Name of a ToolStripItem or Control and drops leading characters up to the
        /// first one that ToUpper leaves unchanged. Digits and non-letters count as such a
        /// character. For example, "tsmiGoodsInfo" becomes "GoodsInfo"; a name with no such
        /// character comes back whole.
        /// </summary>
        private static string GetClassNameFromSender(object sender)
        {
            string name = null;

            ToolStripItem tsItem = sender as ToolStripItem;
            if (tsItem != null)
            {
                name = tsItem.Name;
            }
            Control control = sender as Control;
            if (control != null)
            {
                name = control.Name;
            }
            //名字
            for (int i = 0; i < name.Length; i++)
            {
                if (name[i].ToString() == name[i].ToString().ToUpper())
                {
                    name = name.Substring(i);
                    break;
                }
            }
            return name;
        }

        /// <summary>
        /// Opens the form named by the sender, or brings forward an already open form with the same
        /// Name. Modeless or modal display is chosen from the first character of the form's Tag.
        /// </summary>
        internal static void openForm_Click(object sender)
        {
            //从工具上的sender获取类名
            string className = GetClassNameFromSender(sender);

            //打开相应的类
            Type type = Type.GetType("MarketServer.UI." + className);
            // The class must exist as MarketServer.UI.<name> with a public parameterless
            // constructor. The instance is created before the open-form check, so it is built even
            // when an existing form is reused.
            Form frm = (Form)Activator.CreateInstance(type);

            //显示窗体前先查找已打开窗口,如果已经打过的话
            foreach (Form f in Application.OpenForms)
            {
                // Forms are matched by their Name property, not by their type.
                if (f.Name == frm.Name)
                {
                    if (!f.Visible)
                    {
                        f.Visible = true;
                    }
                    //当需要更改管理员密码的时候
                    if (f.Name == "UserLogin")
                    {
                        // isChangeAdmin is set only when an already open UserLogin form is reused,
                        // never when a new one is first shown.
                        isChangeAdmin = true;
                        f.Visible = true;
                    }
                    f.Activate();
                    return;
                }
            }

            //从Tag里判断这个窗口是否为Mdi
            if (Convert.ToString(frm.Tag).Substring(0, 1) == "0")
            {
                frm.Show();
            }
            else
            {
                frm.ShowDialog();
            }
        }

        /// <summary>
        /// Header styles set in code take effect only when EnableHeadersVisualStyles is false, so
        /// that flag is cleared before the colors and font are set.
        /// </summary>
        internal static void SetDgvHeaderColor(DataGridView dgv, int columnIndex)
        {
            dgv.EnableHeadersVisualStyles = false;
            dgv.Columns[columnIndex].DefaultCellStyle.ForeColor = Color.Red;
            dgv.Columns[columnIndex].HeaderCell.Style.ForeColor = Color.Red;
            dgv.Columns[columnIndex].HeaderCell.Style.Font = new Font("宋体", 9, FontStyle.Bold);
        }

        /// <summary>
        /// Only the OK button returns true; Cancel or closing the box returns false.
        /// </summary>
        internal static bool DeleteMessage()
        {
            DialogResult dialogResult = MessageBox.Show("确认要删除吗？", "删除提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question);
            if (DialogResult.OK == dialogResult)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Type 1 or 2 rebuilds the goods tables and any other value the received-goods tables (see
        /// DataSetToAccess). The apartment state must be set before Start. The caller returns at
        /// once, and the thread is not joined.
        /// </summary>
        internal static void UpateClientData(int type)//type:1:发送机，2;接收机
        {
            Thread td = new Thread(new ParameterizedThreadStart(DataSetToAccess));
            td.SetApartmentState(ApartmentState.STA);
            td.Start(type);
        }

        /// <summary>
        /// Image.FromStream needs its stream open for as long as the image lives, so the pixels are
        /// copied into a new Bitmap. This lets the file be closed and left unlocked. A missing file
        /// returns null.
        /// </summary>
        internal static Image GetImageByPath(string imagePath)
        {
            if (File.Exists(imagePath))
            {
                FileStream fs = new FileStream(imagePath, FileMode.Open, FileAccess.Read);
                // 复制一份图片，流关闭后仍可绘制和保存
                Image source = Image.FromStream(fs);
                Image img = new Bitmap(source);
                source.Dispose();
                // 这里一定要先关闭，再释放，不然会释放不了。
                fs.Close();
                fs.Dispose();
                return img;
            }
            return null;
        }

        #region 更新客户端
        // 从DataSet转到Access
        private static void DataSetToAccess(object type)
        {
            // Clears the client table, copies each source row into it, and counts successful
            // inserts. It hands off to CommonManager.UpdateClientData only when something was
            // copied or the source was empty.
            try
            {
                int count = 0;
                // The boxed int passed by UpateClientData is unboxed here; 1 and 2 share one
                // branch.
                int typeValue = Convert.ToInt32(type);
                if (typeValue == 1 || typeValue == 2)
                {
                    ClientManager.DeleteClientGoods();
                    List<GoodsList> goodsLists = GoodsInfoManager.GetStockGoodsInfo();
                    foreach (GoodsList g in goodsLists)
                    {
                        if (ClientManager.AddClientGoods(g) > 0)
                        {
                            count++;
                        }
                    }
                    // The source list being empty still triggers the update, so clients receive an
                    // empty table. For example, 5 source rows with 0 successful inserts skip the
                    // update, but 0 source rows run it.
                    if (count > 0 || (goodsLists != null && goodsLists.Count == 0))
                    {
                        // The startup path is passed with a trailing backslash, and a non-empty
                        // returned message is shown as a warning.
                        string message = CommonManager.UpdateClientData(Application.StartupPath + "\\", typeValue);
                        if (!String.IsNullOrEmpty(message))
                        {
                            MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        }
                    }
                }
                else
                {
                    // Every type other than 1 or 2 rebuilds the received-goods tables in the same
                    // delete, copy and count pattern.
                    ClientManager.DeleteClientRcdGoods();
                    //取得RecdGood表中的数据
                    List<RecdGoods> rcdTable = RecdGoodsManager.GetAllGoodsInfoReturnTable();
                    foreach (RecdGoods r in rcdTable)
                    {
                        if (ClientManager.AddClientRcdGoods(r) > 0)
                        {
                            count++;
                        }
                    }
                    if (count > 0 || (rcdTable != null && rcdTable.Count == 0))
                    {
                        string message = CommonManager.UpdateClientData(Application.StartupPath + "\\", typeValue);
                        if (!String.IsNullOrEmpty(message))
                        {
                            MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure in either branch is logged and reported by the same dialog, and the
                // thread then ends.
                ClassLogManager.LogError("更新客户端数据", ex);
                MessageBox.Show("更新客户端数据失败，请重试！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

        }
        #endregion

        internal static double calculateTotal(DataGridView dgv, string columnName)
        {
            double total = 0;
            for (int i = 0; i < dgv.RowCount; i++)
            {
                total = total + Convert.ToDouble(dgv[columnName, i].Value);
            }
            return total;
        }

        /// <summary>
        /// Draws a 600x400 bar chart of each row's share of the total. Column 0 of dataTable is the
        /// label and column 1 the amount. The y axis runs from y = 366 (0%) up to y = 106 (100%),
        /// 26 px per 10%. Bars are 20 px wide and 40 px apart, starting at x = 70.
        /// </summary>
        internal static Image CreateCountImage(DataTable dataTable, string disPlayText, ListBox lbGoodsName, string type)
        {
            int myHeight = 400;//图片的高
            int myWidth = 600;//图片的宽

            //创建Bitmap实例，设置长宽
            Bitmap bmp = new Bitmap(myWidth, myHeight);
            //创建绘图结构实例，让原图片在它里面进行绘图。实际上是将Graphic实例渲染到bmp上。
            Graphics g = Graphics.FromImage(bmp);
            //设置背景颜色为白色
            g.Clear(Color.White);
            Font minFont = new Font("Arial", 9, FontStyle.Regular);
            Font maxFont = new Font("宋体", 15, FontStyle.Regular);

            // Both gradient colors are blue, so pens made from this brush draw solid blue.
            LinearGradientBrush lgbrush = new LinearGradientBrush(new Rectangle(0, 0, bmp.Width, bmp.Height), Color.Blue, Color.Blue, 1.2f, true);
            g.FillRectangle(Brushes.WhiteSmoke, 0, 0, myWidth, myHeight);
            Brush dBrush = new SolidBrush(Color.Blue);
            using (System.Drawing.Pen border = new System.Drawing.Pen(Color.Blue))
            {
                g.DrawRectangle(border, 0, 0, bmp.Width - 1, bmp.Height - 1);
            }
            System.Drawing.Pen p1 = new System.Drawing.Pen(lgbrush, 1);
            // Vertical grid lines start at x = 100 and step by 40.
            int i = 100;
            int interval = 0;
            //画竖线
            for (interval = 0; interval < 11; interval++)
            {
                g.DrawLine(p1, i, 80, i, 366);
                i = i + 40;
            }
            System.Drawing.Pen p = new System.Drawing.Pen(Color.Blue, 2);
            // After the loop i is 100 + 11 × 40 = 540, so i - 480 = 60 puts the thick y axis at x
            // = 60, where the horizontal lines start.
            g.DrawLine(p, i - 480, 80, i - 480, 366);

            int lineY = 106;
            //画横线
            for (interval = 0; interval < 10; interval++)
            {
                // Ten grid lines at y = 106, 132, ..., 340, which is 26 px per 10%. The loop
                // leaves lineY at 366, where the thick x-axis is drawn.
                g.DrawLine(p1, 60, lineY, 540, lineY);
                lineY = lineY + 26;
            }
            g.DrawLine(p, 60, lineY, 540, lineY);

            // i is reset to 60 so each axis label sits at i + 10, that is x = 70, 110, and so on,
            // under the matching bar.
            i = 60;
            // "best" labels bars with rank numbers and fills lbGoodsName with the names; every
            // other type writes the row label itself under the bar.
            if (type == "best")
            {
                // The list gets five empty entries first, then each ranked name followed by an
                // empty entry, so n rows give 5 + 2n items.
                lbGoodsName.Items.Clear();
                lbGoodsName.Items.Add("");
                lbGoodsName.Items.Add("");
                lbGoodsName.Items.Add("");
                lbGoodsName.Items.Add("");
                lbGoodsName.Items.Add("");
                for (int t = 0; t < dataTable.Rows.Count; t++)
                {
                    lbGoodsName.Items.Add((t + 1).ToString() + " " + dataTable.Rows[t][0].ToString());
                    lbGoodsName.Items.Add("");
                    //画商品序号
                    g.DrawString((t + 1).ToString(), minFont, Brushes.Red, i + 10, 374);
                    i += 40;
                }

                g.DrawString(disPlayText, maxFont, dBrush, new PointF(100, 30));
                g.DrawString("商品序号", minFont, Brushes.Red, 538, 358);
            }
            else
            {
                for (int t = 0; t < dataTable.Rows.Count; t++)
                {
                    //画横坐标
                    g.DrawString(dataTable.Rows[t][0].ToString(), minFont, Brushes.Red, i + 10, 374);
                    i += 40;
                }

                g.DrawString(disPlayText, maxFont, dBrush, new PointF(150, 30));
                string axisType = null;
                // Only week, month, quarter and year have an axis caption; any other type leaves
                // axisType null.
                switch (type)
                {
                    case "week":
                        axisType = "周次";
                        break;
                    case "month":
                        axisType = "月份";
                        break;
                    case "quarter":
                        axisType = "季度";
                        break;
                    case "year":
                        axisType = "年份";
                        break;
                }
                g.DrawString(axisType, minFont, Brushes.Red, 538, 358);
            }
            g.DrawString("销售百分比(销售金额单位：元)", minFont, Brushes.Red, 25, 60);
            string perNumber = null;
            // The leading spaces give the percent labels equal width, so they line up at x = 25.
            string[] strNumber = new string[] { "100%", " 90%", " 80%", " 70%", " 60%", " 50%", " 40%", " 30%", " 20%", " 10%", "  0%" };
            // Labels start 8 px above each grid line (98 against 106) and step by the same 26 px.
            int labelY = 98;
            for (i = 0; i < 11; i++)
            {
                perNumber = strNumber[i];
                g.DrawString(perNumber, minFont, Brushes.Red, 25, labelY);
                labelY = labelY + 26;
            }
            //计算每个商品的销售百分比
            float[] every = new float[12];
            float total = 0;//总金额
            for (int k = 0; k < dataTable.Rows.Count; k++)
            {
                total += Convert.ToSingle(dataTable.Rows[k][1]);
            }
            for (int k = 0; k < dataTable.Rows.Count; k++)
            {
                // For example, an amount of 30 out of a total of 120 gives 25.
                every[k] = Convert.ToSingle(dataTable.Rows[k][1]) * 100 / total;
            }
            i = 70;//画每个商品的条形统计百分比图
            for (int k = 0; k < dataTable.Rows.Count; k++)
            {
                SolidBrush mybrush = new SolidBrush(Color.Red);
                // Height is the percentage × 2.6 px, measured up from the axis at 366. For 25%
                // that is 65 px, so the bar's top is at y = 301.
                g.FillRectangle(mybrush, i, (366 - every[k] * 26 / 10), 20, (every[k] * 26 / 10));
                // The raw amount is drawn 20 px above the bar's top, at y = 281 in the 25%
                // example.
                g.DrawString(dataTable.Rows[k][1].ToString(), minFont, Brushes.Red, i, 366 - every[k] * 26 / 10 - 20);
                mybrush.Dispose();
                i += 40;
            }
            //释放绘图对象
            p.Dispose();
            p1.Dispose();
            dBrush.Dispose();
            lgbrush.Dispose();
            maxFont.Dispose();
            minFont.Dispose();
            g.Dispose();
            return bmp;
        }

        /// <summary>
        /// Without an Excel ProgID registered, the grid is written as tab-separated text in the
        /// system ANSI code page. With one, Excel builds the workbook. An exception is logged and
        /// lblMsg tells of the failure.
        /// </summary>
        internal static void ExportToExcel(DataGridView dgvExcel, Label lblMsg)
        {
            // An empty grid only sets the label text; no dialog is opened.
            if (dgvExcel.Rows.Count == 0)
            {
                lblMsg.Text = "提示：没有记录可供导出!";
                return;
            }
            SaveFileDialog sfd = new SaveFileDialog();
            sfd.Filter = "Execl files (*.xls)|*.xls";
            sfd.FilterIndex = 0;
            //设置文件类型Excel文件(*.xls)|*.xls
            sfd.Title = "导出文件保存路径";//设置标题栏名称文件
            // The file name is the grid's Tag followed by a timestamp. Underscores stand in for
            // colons, which are not allowed in file names.
            sfd.FileName = dgvExcel.Tag + DateTime.Now.ToString("yyyy-MM-dd_HH_mm_ss");
            if (sfd.ShowDialog() != DialogResult.OK)
            {
                // Cancelling the dialog returns without touching the label.
                return;
            }
            string path = sfd.FileName;
            lblMsg.Text = "提示：正在导出记录...";
            // This lookup alone chooses the path: no registered ProgID gives the tab-separated
            // text file, and a registered one drives Excel.
            Type objType = Type.GetTypeFromProgID("Excel.Application");
            try
            {
                //没装excel运行
                if (objType == null)
                {
                    // OpenFile creates the file chosen in the dialog. The header texts form the
                    // first line, then each grid row forms one line, with Convert.ToString turning
                    // null cells into empty text.
                    using (Stream myStream = sfd.OpenFile())
                    using (StreamWriter sw = new StreamWriter(myStream, Encoding.GetEncoding(0)))
                    {
                        string str = "";
                        //写标题
                        for (int i = 0; i < dgvExcel.ColumnCount; i++)
                        {
                            if (i > 0)
                            {
                                str += "\t";
                            }
                            str += dgvExcel.Columns[i].HeaderText;
                        }
                        sw.WriteLine(str);
                        //写内容
                        for (int j = 0; j < dgvExcel.Rows.Count; j++)
                        {
                            string tempStr = "";
                            for (int k = 0; k < dgvExcel.Columns.Count; k++)
                            {
                                if (k > 0)
                                {
                                    tempStr += "\t";
                                }
                                tempStr += Convert.ToString(dgvExcel.Rows[j].Cells[k].Value);
                            }
                            sw.WriteLine(tempStr);
                        }
                        sw.Close();
                        myStream.Close();
                    }
                }

                //安装了excel运行
                else
                {
                    Excel.Application excel = new Excel.ApplicationClass();
                    //创建excel
                    if (excel == null)
                    {
                        lblMsg.Text = "无法启动Excel，可能您的机子未安装Excel";
                        return;
                    }

                    //新建工作薄

                    Excel.Workbook workbook = excel.Workbooks.Add(true);

                    //工作表
                    Excel.Worksheet worksheet = (Excel.Worksheet)workbook.Worksheets[1];
                    int columnCount = dgvExcel.Columns.Count;//计算DataGridView实际的列数
                    int rowCount = dgvExcel.Rows.Count;//计算DataGridView实际的行数
                    //准备excel
                    Object[,] cells = new Object[rowCount + 1, columnCount];
                    //取开始的列的名字.
                    for (int k = 0; k < dgvExcel.Columns.Count; k++)
                    {
                        cells[0, k] = dgvExcel.Columns[k].HeaderText;
                    }
                    //赋要导出的数据
                    for (int x = 1; x <= dgvExcel.Rows.Count; x++)
                    {
                        for (int y = 0; y < dgvExcel.Columns.Count; y++)
                        {
                            if (dgvExcel[y, x - 1].ValueType == typeof(decimal) && dgvExcel[y, x - 1].Value is decimal)
                            {
                                // Decimal cells are written as zh-CN currency text with two
                                // decimals, not as numbers; an empty one as empty text.
                                cells[x, y] = ((decimal)dgvExcel[y, x - 1].Value).ToString("C2", CultureInfo.CreateSpecificCulture("zh-CN"));
                            }
                            else
                            {
                                cells[x, y] = Convert.ToString(dgvExcel[y, x - 1].Value);
                            }
                        }
                    }
                    //控制格式
                    Excel.Range range = (Excel.Range)worksheet.get_Range

                   (excel.Cells[1, 1], excel.Cells[rowCount + 1, columnCount]);
                    range.Value2 = cells;
                    // Lets the UI process pending messages, such as repainting the label, during
                    // the export.
                    Application.DoEvents();

                    // Only the header row gets text format, bold 14 pt, and the fill and font
                    // colors.
                    range = (Excel.Range)worksheet.get_Range(excel.Cells[1, 1], excel.Cells[1, columnCount]);

                    range.NumberFormat = "@";
                    range.Font.Bold = true;
                    range.Font.Size = 14;
                    range.Interior.ColorIndex = 15;//15代表灰色
                    range.Font.ColorIndex = 10;//字体颜色

                    //设置列宽每列都自动适应宽度
                    worksheet.Columns.EntireColumn.AutoFit();
                    //设置水平居中
                    excel.Cells.HorizontalAlignment = Excel.Constants.xlCenter;
                    //以下代码设置不保存文件的修改
                    workbook.Saved = true;

                    //保存工作薄

                    workbook.SaveCopyAs(path);
                    // Saved = true and SaveCopyAs keep Quit from prompting; the copy is written to
                    // the path chosen in the dialog.
                    excel.Quit();

                    //强制回收
                    GC.Collect();
                }
                // Both export paths end here with the same success text.
                lblMsg.Text = "提示：记录已经成功导出！";
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError("导出当前页DataGridView中的数据到Excel中", ex);
                lblMsg.Text = "提示：导出记录失败！";
            }
        }

        /// <summary>
        /// Reloads the settings into the static fields. ReplyList is emptied first and refilled
        /// only from Text elements. Each child node is cast to XmlElement, so a non-element child
        /// such as a comment throws. The catch then logs it and leaves the settings not yet reached
        /// at their earlier values.
        /// </summary>
        internal static void getServerConfigData()
        {
            if (!IsValidateFile("获取服务器配置文件的数据"))
            {
                return;
            }
            ReplyList.Clear();
            try
            {
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.Load(Application.StartupPath + "\\Data\\SeverConfig.xml");
                // The root element must be named ServerConfig; otherwise SelectSingleNode returns
                // null and the next member access throws into the catch.
                XmlNodeList nodes = xmlDoc.SelectSingleNode("ServerConfig").ChildNodes;
                foreach (XmlNode node in nodes)
                {
                    XmlElement xmlE = (XmlElement)node;
                    switch (xmlE.Name)
                    {
                        case "Number":
                            {
                                // Empty or negative counts fall back to 10.
                                if ((xmlE.InnerText == "" || Convert.ToInt32(xmlE.InnerText) < 0))
                                {
                                    // The fallback is written only into the loaded document, which
                                    // this method never saves, so the file keeps its old text.
                                    xmlE.InnerText = "10";
                                }
                                // Non-numeric text makes Convert.ToInt32 throw, which ends the
                                // loop through the catch.
                                AlarmNumber = Convert.ToInt32(xmlE.InnerText);
                                break;
                            }
                        case "ReplyText":
                            {
                                XmlNodeList list = xmlE.ChildNodes;
                                // Only children named Text are kept, in document order.
                                foreach (XmlNode textNode in list)
                                {
                                    XmlElement textElement = (XmlElement)textNode;
                                    if (textElement.Name == "Text")
                                    {
                                        ReplyList.Add(textElement.InnerText);
                                    }
                                }
                                break;
                            }
                        case "Color":
                            {
                                // The Color text becomes the resource name that SetFormStyle looks
                                // up.
                                BackImage = xmlE.InnerText;
                                break;
                            }
                        case "Interval":
                            {
                                // The interval is kept within 1..24, and an empty value or anything
                                // outside falls back to 1.
                                if ((xmlE.InnerText == "" || Convert.ToInt32(xmlE.InnerText) < 1 || Convert.ToInt32(xmlE.InnerText) > 24))
                                {
                                    xmlE.InnerText = "1";
                                }
                                // For example, a stored "30" loads as 1, while "12" loads as 12.
                                Interval = Convert.ToInt32(xmlE.InnerText);
                                break;
                            }
                        default:
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError("获取服务器配置文件的数据", ex);
            }
        }

        /// <summary>
        /// 检查文件或文件夹是否存在，如不存在需自动生成
        /// </summary>
        /// <returns></returns>
        private static bool IsValidateFile(string message)
        {
            try
            {
                // Only the file is written here, not the folder. If Data is missing, WriteAllText
                // throws and the method returns false, so the caller skips its work.
                string filePath = Application.StartupPath + "\\Data\\SeverConfig.xml";
                if (!File.Exists(filePath))
                {
                    // The default content matches the field defaults: Number 10, three reply
                    // texts, Color 紫色 and Interval 1.
                    string strXml = "<ServerConfig>\r\n<Number>10</Number>\r\n<ReplyText>\r\n<Text>商品马上送到，请稍候！</Text>\r\n"
                        + "<Text>你点的商品暂时缺货，可以重新选择！</Text>\r\n"
                        + "<Text>请问有什么可以帮助的吗？</Text>\r\n</ReplyText>\r\n"
                        + "<Color>紫色</Color>\r\n"
                        + "<Interval>1</Interval>\r\n</ServerConfig>";

                    File.WriteAllText(filePath, strXml, System.Text.Encoding.UTF8);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError(message, ex);
                return false;
            }
        }

        /// <summary>
        /// 保存窗体背景颜色
        /// </summary>
        internal static void SaveFormBackColor()
        {
            // Writes BackImage into every Color element and saves the file. If loading or saving
            // fails, BackImage is set back to "紫色" in memory and the file is left as it was.
            if (!IsValidateFile("保存窗体背景颜色!"))
            {
                return;
            }
            string filePath = Application.StartupPath + "\\Data\\SeverConfig.xml";
            XmlDocument xmlDoc = new XmlDocument();
            try
            {
                xmlDoc.Load(filePath);
                XmlNode xmlNode = xmlDoc.SelectSingleNode("ServerConfig");
                XmlNodeList nodes = xmlNode.ChildNodes;
                foreach (XmlNode node in nodes)
                {
                    XmlElement xmlElement = (XmlElement)node;
                    if (xmlElement.Name == "Color")
                    {
                        // A file without a Color element is saved unchanged, because no element is
                        // added.
                        xmlElement.InnerText = BackImage;
                    }
                }
                xmlDoc.Save(filePath);
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError("保存窗体背景颜色!", ex);
                BackImage = "紫色";
            }
        }

        /// <summary>
        /// ReplyList is cleared before the file is read, so a failure partway leaves it holding
        /// only the replies added so far. An empty interval is saved as 1, any other as typed with
        /// no range check; loading resets a value outside 1..24 to 1.
        /// </summary>
        internal static void saveServerConfig(ListBox lbReply, TextBox txtNumber, TextBox txtInterval)
        {
            if (!IsValidateFile("更新服务器配置文件的数据"))
            {
                return;
            }
            try
            {
                ReplyList.Clear();
                string filePath = Application.StartupPath + "\\Data\\SeverConfig.xml";
                XmlDocument xmlDoc = new XmlDocument();
                xmlDoc.Load(filePath);
                XmlNode xmlNode = xmlDoc.SelectSingleNode("ServerConfig");
                XmlNodeList nodes = xmlNode.ChildNodes;

                foreach (XmlNode node in nodes)
                {
                    XmlElement xmlElement = (XmlElement)node;
                    switch (xmlElement.Name)
                    {
                        case "Number":
                            {
                                // An empty box is filled with 10 in both the text box and the
                                // file.
                                if (String.IsNullOrEmpty(txtNumber.Text))
                                {
                                    txtNumber.Text = "10";
                                }
                                xmlElement.InnerText = txtNumber.Text;
                                // Non-numeric text throws here after the element text has changed
                                // but before Save, so the file keeps its old contents.
                                AlarmNumber = Convert.ToInt32(txtNumber.Text);
                                break;
                            }
                        case "ReplyText":
                            {
                                // RemoveAll drops the old Text children and any attributes; the
                                // list box items are then written in their displayed order.
                                xmlElement.RemoveAll();
                                for (int i = 0; i < lbReply.Items.Count; i++)
                                {
                                    XmlElement xmlE = xmlDoc.CreateElement("Text");
                                    xmlE.InnerText = lbReply.Items[i].ToString();
                                    ReplyList.Add(xmlE.InnerText);
                                    // node and xmlElement are the same object, so appending to
                                    // node adds to the ReplyText element.
                                    node.AppendChild(xmlE);
                                }
                                break;
                            }
                        case "Interval":
                            {
                                if (String.IsNullOrEmpty(txtInterval.Text))
                                {
                                    txtInterval.Text = "1";
                                }
                                xmlElement.InnerText = txtInterval.Text;
                                Interval = Convert.ToInt32(txtInterval.Text);
                                break;
                            }
                        default:
                            break;
                    }
                }
                // The file is written only after every element has been handled, so any exception
                // above leaves it untouched.
                xmlDoc.Save(filePath);
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError("更新服务器配置文件的数据", ex);
            }
        }

        /// <summary>
        /// 和上一次的时间作比较，查看是否正常
        /// </summary>
        internal static bool CheckSystemTime()
        {
            // Only checks that the clock is not earlier than oldTime; no record times are
            // consulted here.
            if (DateTime.Now < oldTime)
            {
                IsRightTime = false;
            }
            else
            {
                IsRightTime = true;
            }
            return IsRightTime;
        }

        //与最后一次的各操作的记录的时间做比较
        //如进货、售货或送货的时间操作为空时，和系统的原始时间2010-04-07作对比
        internal static bool CheckSystemTime(string type)
        {
            // Compares the clock with the latest record time for purchase, sell or deliver. An
            // empty table or an unknown type falls back to oldTime. A failed check also shows a
            // warning.
            DateTime nowTime = DateTime.Now;
            // The default DateTime is used only if count stays 0, and that case compares against
            // oldTime instead.
            DateTime oldCompareTime = new DateTime();
            int count = 0;
            string message = "系统时间有误，请做调整后继续！";
            switch (type)
            {
                case "purchase":
                    {
                        count = PurchaseRecordManager.GetPurchaseRecordCount();
                        if (count > 0)
                        {
                            oldCompareTime = Convert.ToDateTime(PurchaseRecordManager.GetLastPurchaseRecordTime());
                        }
                        break;
                    }
                case "sell":
                    {
                        count = SellRecordManager.GetSellRecordCount();
                        if (count > 0)
                        {
                            oldCompareTime = Convert.ToDateTime(SellRecordManager.GetLastSellRecordTime());
                        }
                        break;
                    }
                case "deliver":
                    {
                        count = DeliverRecordManager.GetDeliverRecordCount();
                        if (count > 0)
                        {
                            oldCompareTime = Convert.ToDateTime(DeliverRecordManager.GetLastDeliverRecordTime());
                        }
                        break;
                    }
            }
            // Reset first so a passing check clears any earlier false result.
            IsRightTime = true;
            if (count == 0)
            {
                if (nowTime < oldTime)
                {
                    IsRightTime = false;
                }
            }
            else
            {
                // A clock exactly equal to the last record time still passes.
                if (nowTime < oldCompareTime)
                {
                    IsRightTime = false;
                }
            }
            if (!IsRightTime)
            {
                MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
            return IsRightTime;
        }

        /// <summary>
        /// 读取敏感词库
        /// </summary>
        /// <param name="sourceFileName"></param>
        private static void OpenSenWords(string sourceFileName)
        {
            // Reads the word file with the system ANSI code page. The text is split on CR and LF
            // separately, so each CRLF yields an empty piece that is dropped. Entries are appended
            // without clearing SenWords, so calling it twice keeps both copies.
            try
            {
                if (!File.Exists(sourceFileName))
                {
                    ClassLogManager.LogError("敏感词库不存在！", null);
                    return;
                }
                string content = File.ReadAllText(sourceFileName, Encoding.Default);
                string[] contents = content.Split(new char[2] { '\r', '\n' });
                foreach (string key in contents)
                {
                    // Whitespace-only lines are skipped, but kept words are stored untrimmed.
                    if (!String.IsNullOrEmpty(key.Trim()))
                    {
                        SenWords.Add(key);
                    }
                }
                // Reverses the whole list. For example, a file "a\r\nb" splits into "a", "" and
                // "b", and becomes b, a.
                SenWords.Reverse();
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError("解密敏感词文件时", ex);
                MessageBox.Show("加载敏感词库时出错！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>
        /// 保存敏感词库
        /// </summary>
        /// <param name="targetFileName">保存路径</param>
        internal static void SaveSenWords(string targetFileName)
        {
            // Writes the words in current list order joined by CRLF; an empty list deletes the
            // file instead. Because OpenSenWords reverses the order, one load and save writes the
            // file in reverse line order.
            try
            {
                string content = null;
                for (int i = 0; i < SenWords.Count; i++)
                {
                    if (i == 0)
                    {
                        content = content + SenWords[i];
                    }
                    else
                    {
                        content = content + "\r\n" + SenWords[i];
                    }
                }
                if (content != null)
                {
                    File.WriteAllText(targetFileName, content, System.Text.Encoding.Default);
                }
                else
                {
                    // File.Delete does not throw when the file is already gone.
                    File.Delete(targetFileName);
                }
            }
            catch (Exception ex)
            {
                // Failures are shown to the user but not logged.
                MessageBox.Show(ex.Message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        internal static void GetSenWords(string fileName)
        {
            OpenSenWords(fileName);
        }

        /// <summary>
        /// 过滤敏感词
        /// </summary>
        /// <param name="control">发送信息的控件</param>
        /// <param name="type">是否更改原文本内容：1：更改；2：不更改</param>
        /// <returns></returns>
        internal static bool FilterSenWords(Control control, int type)
        {
            // Checks each word in list order and returns true if any occurs in the control's text.
            // Type 1 replaces every occurrence with asterisks of the same length, and any other
            // type leaves the text as it was. Earlier replacements can hide later words: with "ab"
            // checked before "abc", the text "abc" becomes "**c" and "abc" no longer matches.
            bool flag = false;
            string content = control.Text;
            foreach (string w in SenWords)
            {
                if (content.Contains(w))
                {
                    flag = true;
                    if (type == 1)
                    {
                        string strChar = null;
                        for (int i = 0; i < w.Length; i++)
                        {
                            strChar = strChar + "*";
                        }
                        content = content.Replace(w, strChar);
                    }
                }
            }
            // The text is written back even when nothing was replaced.
            control.Text = content;
            return flag;
        }

        private static void SetSystemTime(DateTime date)
        {
            // Copies each DateTime part into the struct. Convert.ToUInt16 accepts the DayOfWeek
            // enum as its number. A failed SetLocalTime is not reported to the caller.
            SYSTEMTIME st = new SYSTEMTIME();
            st.wYear = Convert.ToUInt16(date.Year);
            st.wMonth = Convert.ToUInt16(date.Month);
            st.wDayOfWeek = Convert.ToUInt16(date.DayOfWeek);
            st.wDay = Convert.ToUInt16(date.Day);
            st.wHour = Convert.ToUInt16(date.Hour);
            st.wMinute = Convert.ToUInt16(date.Minute);
            st.wSecond = Convert.ToUInt16(date.Second);
            st.wMilliseconds = Convert.ToUInt16(date.Millisecond);
            SetLocalTime(ref st);
        }

        internal static void UpdateLocalTime(DateTime dateTime)
        {
            // The only non-private way to reach SetSystemTime.
            Common.SetSystemTime(dateTime);
        }

        #region 按键事件
        //当按下的键为"回车键"时,按下的键为"tab"键
        internal static void SendTab(KeyPressEventArgs e)
        {
            // The key is not marked handled, so the box still receives it.
            if (e.KeyChar == '\r')//对于回车键
            {
                // Sends a Tab keystroke, which moves focus to the next control in tab order.
                SendKeys.Send("{Tab}");
            }
        }
        #endregion

        #region 加序号
        /// <summary>
        /// Draws the 1-based row number right-aligned and vertically centered in the row header.
        /// The width is 4 px less than the header, so the number stays clear of its right edge.
        /// </summary>
        internal static void RowPostPaint(DataGridView dgv, DataGridViewRowPostPaintEventArgs e)
        {
            Rectangle bounds = e.RowBounds;
            Point point = bounds.Location;
            Rectangle rectangle = new Rectangle(point.X, e.RowBounds.Location.Y, dgv.RowHeadersWidth - 4, e.RowBounds.Height);
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), dgv.RowHeadersDefaultCellStyle.Font, rectangle, dgv.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Right);
        }
        #endregion

        #region 加载敏感词文件
        /// <summary>
        /// Copies the word file into the share's Data folder, overwriting it, or deletes the shared
        /// copy when the local file is gone; then it packages the client data. It returns null on
        /// success and a message otherwise. A missing share Data folder makes the copy throw, and
        /// the catch returns the same missing-share message.
        /// </summary>
        internal static string UpdateShareSenWordFile()
        {
            try
            {
                //检查是否存在共享的文件夹
                string shareDirectoryPath = Application.StartupPath + "\\DralatiaShare";
                if (!Directory.Exists(shareDirectoryPath))
                {
                    return "更新客户端数据时，缺少共享目录!";
                }
                //检查敏感词库是否存在
                if (File.Exists(Application.StartupPath + "\\Data\\SensitiveWords.sw"))
                {
                    File.Copy(Application.StartupPath + "\\Data\\SensitiveWords.sw", Application.StartupPath + "\\DralatiaShare\\Data\\SensitiveWords.sw", true);
                }
                else//若不存在的话，删除相应的局域网文件
                {
                    if (File.Exists(Application.StartupPath + "\\DralatiaShare\\Data\\SensitiveWords.sw"))
                    {
                        File.Delete(Application.StartupPath + "\\DralatiaShare\\Data\\SensitiveWords.sw");
                    }
                }
                CommonManager.PackageClientData();
                return null;
            }
            catch (Exception ex)
            {
                ClassLogManager.LogError("更新客户端数据时：", ex);
                return "更新客户端数据时，缺少共享目录!";
            }
        }
        #endregion

        #region 数字文本框
        /// <summary>
        /// 数字类型的文本框键盘"按下"响应事件
        /// </summary>
        public static void NumberTextBox_KeyPress(Object sender, KeyPressEventArgs e)
        {
            // Only the digits 0 to 9, backspace and Enter get through; Handled = true stops any
            // other key from reaching the box.
            if (e.KeyChar < char.Parse("0") || e.KeyChar > char.Parse("9"))
            {
                //'\b'为退格键
                if ((e.KeyChar != '\b') && (e.KeyChar != '\r'))
                {
                    //是否处理了该事件
                    e.Handled = true;
                }
            }
        }
        /// <summary>
        /// 小数类型的文本框键盘"按下"响应事件
        /// </summary>
        public static void DoubleNumberTextBox_KeyPress(Object sender, KeyPressEventArgs e)
        {
            //0123456789为有效的输入，其它的均视为非法输入
            String validKeyPressed = "0123456789" + '\b' + '\r' + '.';
            // Digits, backspace, Enter and '.' are allowed. A second '.' is blocked unless the
            // existing one is inside the selection that the key will replace. For example, "3.5"
            // with nothing selected rejects '.'. The sender must be a TextBox.
            if (validKeyPressed.Contains(e.KeyChar.ToString()))
            {
                //获取相应的文本框
                TextBox textBox = (TextBox)sender;
                //文本框中已有"."时再输入"."视为非法输入
                if (e.KeyChar == '.' && textBox.Text.Contains(".") && !textBox.SelectedText.Contains("."))
                {
                    e.Handled = true;
                }

                //如果接受按键的文本框的TAG为空时按下回车键，不切换焦点.
                //如果接受按键的文本框的TAG不为空时,按下回车键，直接切换焦点
                if (Convert.ToString(textBox.Tag) != "")
                {
                    // Only Enter turns into a Tab here, and only for a text box whose Tag is
                    // non-empty.
                    SendTab(e);
                }

            }
            else
            {
                e.Handled = true;
            }
        }
        #endregion

        /// <summary>
        /// 设置上下键控制DataGridView的当前行号
        /// </summary>
        /// <param name="CurrentRowIndex">当前行号</param>
        public static void SetDgvCurrentRowIndex(int CurrentRowIndex, DataGridView dgv, int displayRowCount)
        {
            //如果当前行数回滚，则通过滚动条直接定位到当前行
            if (CurrentRowIndex < dgv.FirstDisplayedScrollingRowIndex)
            {
                dgv.FirstDisplayedScrollingRowIndex = CurrentRowIndex;
            }
            //如果当前行超出显示行范围，则直接过滚动条直接定位前一屏中当前行相应的位置
            else if (CurrentRowIndex > (dgv.FirstDisplayedScrollingRowIndex + displayRowCount))
            {
                dgv.FirstDisplayedScrollingRowIndex = CurrentRowIndex - displayRowCount;
            }
        }

        public static void SelectGoodsName(ref int currentSelectIndex, ref int currentSelectedRowIndex, DataGridView dgv, ref bool isContinueSelect, string strGoodsName)
        {
            // Searches column 1 for strGoodsName, starting at the row after the last hit and
            // wrapping once. An empty search text matches every row. If the last hit was the final
            // row, the search starts at 0.
            currentSelectIndex = currentSelectedRowIndex + 1;
            if (currentSelectIndex == dgv.RowCount)
            {
                currentSelectIndex = 0;
            }
            //搜索
            for (int i = currentSelectIndex; i < dgv.RowCount; i++)
            {
                // Column 1 holds the text being searched; Convert.ToString turns a null cell into
                // empty text.
                if (Convert.ToString(dgv[1, i].Value).Contains(strGoodsName))
                {
                    //查找到的话马上停止查找
                    isContinueSelect = false;
                    // A hit records the row so the next call starts after it, and clears
                    // isContinueSelect.
                    currentSelectedRowIndex = i;

                    dgv.ClearSelection();//清除非查找到的项
                    // Grids tagged DeliverGoods move the current cell and use 9 visible rows; all
                    // others select the whole row and use 17.
                    if (Convert.ToString(dgv.Tag) == "DeliverGoods")
                    {
                        dgv.CurrentCell = dgv[1, i];
                        SetDgvCurrentRowIndex(currentSelectedRowIndex, dgv, 9);
                    }
                    else
                    {
                        dgv.Rows[i].Selected = true;
                        SetDgvCurrentRowIndex(currentSelectedRowIndex, dgv, 17);
                    }
                    break;
                }
                else
                {
                    //直到搜索到最后一行的时候
                    if (i == dgv.RowCount - 1)
                    {
                        //没查找到的话，停止查找
                        if (isContinueSelect)
                        {
                            isContinueSelect = false;
                            break;
                        }
                        else//查找到末尾的时候继续从头开始找，给i赋初值为-1，在for循环中加1变为0；
                        {
                            // i becomes -1 so the loop's increment restarts the scan at row 0.
                            i = -1;
                            isContinueSelect = true;
                        }
                    }
                }
            }
        }
    }
}
