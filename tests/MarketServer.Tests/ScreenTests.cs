/*
 * Runs the program's screens on fresh data by calling their private handlers, menu items and
 * Program.Main. Each test then checks stock, records, message texts and which forms are visible.
 * The constructor resets the data, makes administrator 1 the current Common.admin and clears
 * Common.isChangeAdmin. Dispose closes every open form except MainFrm, which it only hides.
 * AutoAnswer blocks record message texts and can take a callback that receives forms.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;
using MarketServer.UI;
using Xunit;

namespace MarketServer.Tests
{
    /// <summary>
    /// The screens' jobs, run through their own handlers as the program joins them.
    /// </summary>
    public class ScreenTests : IDisposable
    {
        public ScreenTests()
        {
            TestSupport.FreshData();
            Common.admin = new Admin { AId = 1, AName = "admin" };
            Common.isChangeAdmin = false;
        }

        public void Dispose()
        {
            foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
            {
                if (form is MainFrm)
                {
                    form.Hide();
                }
                else
                {
                    form.Close();
                }
            }
        }

        /// <summary>
        /// Adds the 饮料 type with sort 1 on every call, then adds the goods under the id looked up
        /// by that name.
        /// </summary>
        private static int AddGoods(string name, int stock)
        {
            GoodsTypeManager.AddGoodsType(new GoodsType { GtName = "饮料", GtSort = 1 });
            GoodsInfoManager.AddOrUpdateGoodsInfo(new GoodsInfo { GtId = GoodsTypeManager.GetTypeIdByTypeName("饮料"), GiName = name, GiPrice = 3, GiNumber = stock, GiUnit = "瓶", GiPic = "" });
            return GoodsInfoManager.GetGoodsIdByGoodsName(name);
        }

        /// <summary>
        /// Shows the form and handles pending events before returning it to the test.
        /// </summary>
        private static T Open<T>(T form) where T : Form
        {
            form.Show();
            Application.DoEvents();
            return form;
        }

        /// <summary>
        /// Main is private and static, so it is found by reflection in the UI assembly and invoked
        /// with no arguments. The tests rely on it returning once its forms are closed.
        /// </summary>
        private static void RunMain()
        {
            typeof(Common).Assembly.GetType("MarketServer.UI.Program").GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null);
        }

        /// <summary>
        /// On the first start, with the server config file deleted, Main shows the login and writes
        /// an expiry 60 days ahead in both date places, plus a new config file. On the second
        /// start, with both dates set to yesterday, Main shows only the expiry message and never
        /// the login.
        /// </summary>
        [Fact]
        public void StartRefusesAnExpiredInstallAndStartsAFreshOne()
        {
            File.Delete(Path.Combine(TestSupport.ProgramFolder(), "Data", "SeverConfig.xml"));
            bool loginShown = false;
            // Closing the login as soon as it is visible is what lets Main return.
            using (new AutoAnswer(form => { if (form is UserLogin && form.Visible) { loginShown = true; form.Close(); } }))
            {
                RunMain();
            }
            Assert.True(loginShown);
            DateTime expiry = AdminManager.GetAdminPassword();
            Assert.Equal(expiry, WaiterManager.GetWaiterPhone());
            // The range of 59.9 to 60 days allows for the time Main took before the check.
            Assert.InRange((expiry - DateTime.Now).TotalDays, 59.9, 60);
            Assert.True(File.Exists(Path.Combine(Application.StartupPath, "Data", "SeverConfig.xml")));

            // A second reset gives fresh data again, while the config file from the first start is
            // left in place.
            TestSupport.FreshData();
            string past = DateTime.Now.AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss");
            AdminManager.UpdateAdminPassword(past);
            WaiterManager.UpdateWaiterPhone(past);
            loginShown = false;
            using (AutoAnswer answer = new AutoAnswer(form => loginShown |= form is UserLogin))
            {
                RunMain();
                Assert.Equal(new[] { Common.OverDay() }, answer.Messages);
            }
            Assert.False(loginShown);
            Assert.StartsWith("您的试用版已到期", Common.OverDay());
        }

        /// <summary>
        /// A wrong password shows the error and keeps MainFrm hidden. Enter with the admin password
        /// opens MainFrm, hides the login, sets Common.admin and appends a line to this month's
        /// login log under SystemLog.
        /// </summary>
        [Fact]
        public void LoginRefusesAWrongPasswordAndOpensTheMainWindow()
        {
            TestSupport.ProgramFolder();
            UserLogin login = Open(new UserLogin());
            TestSupport.Get<TextBox>(login, "txtPassword").Text = "wrong";
            using (AutoAnswer answer = new AutoAnswer())
            {
                TestSupport.Call(login, "LoginMethod");
                Assert.Equal(new[] { "你输入的密码有误!" }, answer.Messages);
            }
            Assert.DoesNotContain(Application.OpenForms.Cast<Form>(), f => f is MainFrm && f.Visible);

            TestSupport.Get<TextBox>(login, "txtPassword").Text = "admin";
            // The Enter key reaches the form's KeyDown handler and has the same effect as calling
            // LoginMethod.
            TestSupport.Call(login, "UserLogin_KeyDown", login, new KeyEventArgs(Keys.Enter));
            Assert.Contains(Application.OpenForms.Cast<Form>(), f => f is MainFrm && f.Visible);
            Assert.False(login.Visible);
            Assert.Equal(1, Common.admin.AId);
            string log = Path.Combine(Application.StartupPath, "SystemLog", DateTime.Now.ToString("yyyy-MM") + "Login.log");
            Assert.Contains("管理员:admin 登陆", File.ReadAllText(log));

            // Change of administrator from the main window.
            AdminManager.AddOrUpateAdmin(new Admin { AName = "李四", APassWord = AdminManager.EncryptoString("2030-01-01 00:00:00#4") });
            MainFrm main = (MainFrm)Application.OpenForms["MainFrm"];
            // The menu item shows the login again. Password 4 matches the text after # in the new
            // administrator's encrypted 2030-01-01 00:00:00#4. Logging in retitles the main window
            // with that name and replaces Common.admin.
            main.MainMenuStrip.Items["tsmiUserLogin"].PerformClick();
            Assert.True(login.Visible);
            ComboBox names = TestSupport.Get<ComboBox>(login, "cbUserName");
            names.SelectedIndex = names.FindStringExact("李四");
            TestSupport.Get<TextBox>(login, "txtPassword").Text = "4";
            TestSupport.Call(login, "LoginMethod");
            Assert.Equal("网吧便利店服务端—当前用户【李四】", main.Text);
            Assert.Equal("李四", Common.admin.AName);
        }

        /// <summary>
        /// Calling the shared handler twice at the same position must leave the same border. The
        /// border therefore depends on where the cursor is, not on how many times the handler ran.
        /// </summary>
        [Fact]
        public void LoginPictureButtonsBorderFollowsThePointer()
        {
            UserLogin login = Open(new UserLogin());
            PictureBox picture = TestSupport.Get<PictureBox>(login, "pbLogin");
            // Mono raises MouseLeave and MouseEnter again when a new border re-creates the window.
            foreach (System.Drawing.Point point in new[] { new System.Drawing.Point(5, 5), new System.Drawing.Point(-1, -1) })
            {
                // (5, 5) lies inside the picture and (−1, −1) just outside its top-left corner.
                Cursor.Position = login.PointToScreen(picture.Location + new System.Drawing.Size(point));
                TestSupport.Call(login, "PictureBox_MouseEnterOrMouseLeave", picture, EventArgs.Empty);
                TestSupport.Call(login, "PictureBox_MouseEnterOrMouseLeave", picture, EventArgs.Empty);
                Assert.Equal(point.X > 0 ? BorderStyle.FixedSingle : BorderStyle.None, picture.BorderStyle);
            }
        }

        [Fact]
        public void MainWindowItemOpensItsScreen()
        {
            // One goods in stock is added before the sell screen is opened from the main menu.
            AddGoods("可乐", 20);
            MainFrm main = Open(new MainFrm());
            main.MainMenuStrip.Items["tsmiNetBarSell"].PerformClick();
            Application.DoEvents();
            Assert.Contains(Application.OpenForms.Cast<Form>(), f => f is NetBarSell && f.Visible);
        }

        /// <summary>
        /// Two clicks on the first goods at price 3 make a basket of 2 totalling 6, and paying 10
        /// leaves 4. Confirming lowers stock from 3 to 1, writes one sale of 6 dated today and
        /// empties the basket.
        /// </summary>
        [Fact]
        public void SaleLowersStockAndWritesASellRecord()
        {
            int cola = AddGoods("可乐", 3);
            NetBarSell sell = Open(new NetBarSell());
            // A second click on the same goods raises its quantity in the basket.
            TestSupport.Call(sell, "dgvGoodsInfo_CellClick", sell, new DataGridViewCellEventArgs(0, 0));
            TestSupport.Call(sell, "dgvGoodsInfo_CellClick", sell, new DataGridViewCellEventArgs(0, 0));
            Assert.Equal("6", TestSupport.Get<TextBox>(sell, "txtTotal").Text);
            TestSupport.Get<TextBox>(sell, "txtGetMoney").Text = "10";
            Assert.Equal("4", TestSupport.Get<TextBox>(sell, "txtRemain").Text);
            using (AutoAnswer answer = new AutoAnswer())
            {
                TestSupport.Call(sell, "btnOKBuy_Click", sell, EventArgs.Empty);
                Assert.Equal(new[] { "确认要购买吗？" }, answer.Messages);
            }
            Assert.Equal(1, GoodsInfoManager.GetGoodsInfoById(cola).GiNumber);
            DataTable records = SellRecordManager.GetSellRecord(DateTime.Today.ToString("yyyy-MM-dd"), DateTime.Today.AddDays(1).ToString("yyyy-MM-dd"));
            Assert.Equal(1, records.Rows.Count);
            Assert.Equal(6.0, records.Rows[0]["srTotal"]);
            Assert.Equal(0, TestSupport.Get<DataGridView>(sell, "dgvBuyList").RowCount);

            // A basket of two that the time check refuses is emptied; Right then selects nothing.
            AddGoods("绿茶", 3);
            sell.Close();
            // A fresh sale screen lists the second goods as row 1, so both goods can go into the
            // basket.
            sell = Open(new NetBarSell());
            TestSupport.Call(sell, "dgvGoodsInfo_CellClick", sell, new DataGridViewCellEventArgs(0, 0));
            TestSupport.Call(sell, "dgvGoodsInfo_CellClick", sell, new DataGridViewCellEventArgs(0, 1));
            TestSupport.Call(sell, "dgvBuyList_CellClick", sell, new DataGridViewCellEventArgs(0, 1));
            TestSupport.Call(sell, "NetBarSell_KeyDown", sell, new KeyEventArgs(Keys.Left));
            // A sale dated 2099 lies later than now. The purchase then ends on the time message
            // instead of saving.
            SellRecordManager.AddSellRecord(new SellRecord { GiId = cola, SrNumber = 1, AId = 1, SrTime = "2099-01-01 00:00:00" });
            using (AutoAnswer answer = new AutoAnswer())
            {
                TestSupport.Call(sell, "btnOKBuy_Click", sell, EventArgs.Empty);
                Assert.Equal("系统时间有误，请做调整后继续！", answer.Messages.Last());
            }
            Assert.Equal(0, TestSupport.Get<DataGridView>(sell, "dgvBuyList").RowCount);
            TestSupport.Call(sell, "NetBarSell_KeyDown", sell, new KeyEventArgs(Keys.Right));
        }

        /// <summary>
        /// One added row with 4 bought at price 2 gives a real cost of 8. Confirming raises stock
        /// from 5 to 9 and writes one purchase record and a purchase total of 8 for today.
        /// </summary>
        [Fact]
        public void PurchaseRaisesStockAndWritesRecordsAndTotal()
        {
            int cola = AddGoods("可乐", 5);
            SupplierInfoManager.AddOrUpdateSupplierInfo(new SupplierInfo { SiName = "甲" });
            AddStock stock = Open(new AddStock());
            TestSupport.Call(stock, "btnAdd_Click", stock, EventArgs.Empty);
            DataGridView grid = TestSupport.Get<DataGridView>(stock, "dgvGoodsInfo");
            Assert.Equal(1, grid.RowCount);
            grid.Rows[0].Cells["colPrNumber"].Value = "4";
            grid.Rows[0].Cells["colPrBuyPrice"].Value = "2";
            Assert.Equal("8", TestSupport.Get<TextBox>(stock, "txtRealCosts").Text);
            using (AutoAnswer answer = new AutoAnswer())
            {
                TestSupport.Call(stock, "tsmiPurchaseOK_Click", stock, EventArgs.Empty);
                Assert.Equal(new[] { "进货成功！" }, answer.Messages);
            }
            Assert.Equal(9, GoodsInfoManager.GetGoodsInfoById(cola).GiNumber);
            Assert.Equal(1, PurchaseRecordManager.GetPurchaseRecordCount());
            Assert.Equal(8, PurchaseRecordManager.GetPurechaseTotalCount(DateTime.Today.ToString("yyyy-MM-dd"), DateTime.Today.AddDays(1).ToString("yyyy-MM-dd")));
        }

        [Fact]
        public void DeliveryTakesGoodsAndItsSettlementBecomesASale()
        {
            int cola = AddGoods("可乐", 10);
            // The screen is named through UI because MarketServer.Model also has a DeliverRecord
            // type, and both namespaces are imported.
            UI.DeliverRecord deliver = Open(new UI.DeliverRecord());
            DataGridView grid = TestSupport.Get<DataGridView>(deliver, "dgvGoodsList");
            using (AutoAnswer answer = new AutoAnswer())
            {
                // A take of 3 and a return of 1 settle as one sale of 2 at the unit price.
                foreach (string number in new[] { "3", "-1" })
                {
                    // Column 5 of the first row holds the quantity to take, or a negative quantity
                    // to return.
                    grid[5, 0].Value = number;
                    TestSupport.Call(deliver, "btnOKGet_Click", deliver, EventArgs.Empty);
                }
                TestSupport.Call(deliver, "btnOKSell_Click", deliver, EventArgs.Empty);
                Assert.Equal(new[] { "领货成功或退货成功!", "领货成功或退货成功!", "账目核对完成！" }, answer.Messages);
            }
            // Stock goes 10 − 3 + 1 = 8. Settling removes every delivery record and writes one
            // sale of 2 at 3 totalling 6.
            Assert.Equal(8, GoodsInfoManager.GetGoodsInfoById(cola).GiNumber);
            DataRow sale = SellRecordManager.GetSellRecord(DateTime.Today.ToString("yyyy-MM-dd"), DateTime.Today.AddDays(1).ToString("yyyy-MM-dd")).Rows.Cast<DataRow>().Single();
            Assert.Equal(new object[] { 2, 3.0, 6.0 }, new object[] { Convert.ToInt32(sale["srNumber"]), sale["srPrice"], sale["srTotal"] });
            Assert.Equal(0, DeliverRecordManager.GetDeliverRecordCount());
        }

        [Fact]
        public void ComputersAreAddedByAnIpRange()
        {
            ComputerManage computers = Open(new ComputerManage());
            // An address without a dot is refused.
            TestSupport.Get<TextBox>(computers, "txtBeginIP").Text = "100";
            TestSupport.Get<TextBox>(computers, "txtEndIP").Text = "101";
            using (AutoAnswer answer = new AutoAnswer())
            {
                TestSupport.Call(computers, "btnAddComputer_Click", computers, EventArgs.Empty);
                Assert.Equal(new[] { "请输入正确的IP地址！" }, answer.Messages);
            }
            TestSupport.Get<TextBox>(computers, "txtBeginIP").Text = "10.0.0.1";
            TestSupport.Get<TextBox>(computers, "txtEndIP").Text = "10.0.0.3";
            TestSupport.Get<TextBox>(computers, "txtCNumFirst").Text = "5";
            TestSupport.Call(computers, "btnAddComputer_Click", computers, EventArgs.Empty);
            Button add = TestSupport.Get<Button>(computers, "btnAddComputer");
            for (int i = 0; i < 200 && !add.Enabled; i++)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(20);
            }
            Assert.True(add.Enabled);
            Assert.Equal(new[] { 5, 6, 7 }, ComputerManager.GetAllComputers().Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["cNum"])).OrderBy(n => n));
            Assert.Equal(3, TestSupport.Get<DataGridView>(computers, "dgvComputerInfo").RowCount);
        }
    }
}
