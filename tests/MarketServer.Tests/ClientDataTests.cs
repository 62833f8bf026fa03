/*
 * xUnit tests for the client data update, run against real files in the program folder. The
 * constructor runs before every test. It deletes both databases so the next open rebuilds them
 * from the schema, points |DataDirectory| at the program folder, deletes the old archive and
 * registers the test binaries' folder as WinRAR's path. Because the archive can appear after the
 * triggering call returns, WaitForArchive polls until the ZIP opens and returns its entry names.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;
using MarketServer.UI;
using Microsoft.Win32;
using Xunit;

namespace MarketServer.Tests
{
    /// <summary>
    /// The client data update: goods list into GoodsList.mdb, copied to DralatiaShare and packed
    /// by the WinRAR stand-in into ClientData.
    /// </summary>
    public class ClientDataTests
    {
        private readonly string program;
        private readonly string archive;

        public ClientDataTests()
        {
            // The update reads GoodsList.mdb from the program's folder, as in an install.
            program = TestSupport.ProgramFolder();
            foreach (string name in new[] { "SMDB.mdb", "GoodsList.mdb" })
            {
                File.Delete(Path.Combine(program, "Data", name));
            }
            // OleDbConnection replaces |DataDirectory| with this value, so connection strings that
            // use it resolve into the program folder.
            AppDomain.CurrentDomain.SetData("DataDirectory", program);
            archive = Path.Combine(program, "ClientData", "DralatiaNBMShare.rar");
            File.Delete(archive);
            // The last test points this at the Data folder instead, and the constructor sets it
            // back before every other test.
            Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\WinRAR.exe", "Path", AppDomain.CurrentDomain.BaseDirectory);
            Common.admin = new Admin { AId = 1, AName = "admin" };
        }

        private string[] WaitForArchive()
        {
            // 300 tries 100 ms apart give about 30 seconds. An IOException, which includes a
            // missing file, means the archive is not ready yet, so the loop tries again.
            for (int i = 0; i < 300; i++)
            {
                Thread.Sleep(100);
                try
                {
                    using (ZipArchive zip = ZipFile.OpenRead(archive))
                    {
                        // Entry names are returned with '/', so the checks match whichever
                        // separator the archiver wrote.
                        return zip.Entries.Select(e => e.FullName.Replace('\\', '/')).ToArray();
                    }
                }
                catch (IOException)
                {
                }
            }
            throw new TimeoutException("no archive " + archive);
        }

        [Fact]
        public void SaleThatEmptiesAGoodsItemPacksTheGoodsInStock()
        {
            GoodsTypeManager.AddGoodsType(new GoodsType { GtName = "饮料", GtSort = 1 });
            int gtId = GoodsTypeManager.GetTypeIdByTypeName("饮料");
            // Cola starts with one unit and tea with five, and only cola is put on the client
            // goods list.
            GoodsInfoManager.AddOrUpdateGoodsInfo(new GoodsInfo { GtId = gtId, GiName = "可乐", GiPrice = 3, GiNumber = 1, GiUnit = "瓶", GiPic = "" });
            GoodsInfoManager.AddOrUpdateGoodsInfo(new GoodsInfo { GtId = gtId, GiName = "绿茶", GiPrice = 2, GiNumber = 5, GiUnit = "瓶", GiPic = "" });
            int cola = GoodsInfoManager.GetGoodsIdByGoodsName("可乐"), tea = GoodsInfoManager.GetGoodsIdByGoodsName("绿茶");
            ClientManager.AddClientGoods(new GoodsList { GlId = cola, GlName = "可乐", GlType = "饮料", GlUnit = "瓶", GlPic = "" });

            NetBarSell sell = new NetBarSell();
            sell.Show();
            Application.DoEvents();
            TestSupport.Call(sell, "dgvGoodsInfo_CellClick", sell, new DataGridViewCellEventArgs(0, 1));
            using (new AutoAnswer())
            {
                TestSupport.Call(sell, "btnOKBuy_Click", sell, EventArgs.Empty);
            }
            sell.Close();

            Assert.Contains("Data/GoodsList.mdb", WaitForArchive());
            Assert.True(File.Exists(Path.Combine(program, "DralatiaShare", "Data", "GoodsList.mdb")));
            // Tea was never added to the client list. Finding tea but not cola shows the update
            // rebuilt the list from stock after cola's single unit was sold.
            Assert.Equal("", ClientManager.GetGoodsNameByID(cola));
            Assert.Equal("绿茶", ClientManager.GetGoodsNameByID(tea));
        }

        [Fact]
        public void TypeThreeCopiesTheRecommendedGoodsAndTheirPictures()
        {
            Directory.CreateDirectory(Path.Combine(program, "RecPic"));
            File.WriteAllText(Path.Combine(program, "RecPic", "chips.png"), "picture");
            RecdGoodsManager.AddOrUpdateGoodsInfo(new RecdGoods { RgComName = "公司", rgGoodsName = "薯片", RgPrice = 5, RgPic = "chips.png" });

            Common.UpateClientData(3);

            Assert.Contains("RecPic/chips.png", WaitForArchive());
            // A result of 1 from the delete shows that one recommended goods row went into the
            // client data.
            Assert.Equal(1, ClientManager.DeleteClientRcdGoods());
        }

        [Fact]
        public void UpdateWithoutTheArchiverFails()
        {
            // An open makes GoodsList.mdb; the folder it points WinRAR at holds no rar.exe.
            ClientManager.DeleteClientGoods();
            Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\WinRAR.exe", "Path", Path.Combine(program, "Data"));
            // The folder is passed with a trailing backslash, and the expected text is the failure
            // message that the update returns.
            Assert.Equal("更新客户端数据时失败!", CommonManager.UpdateClientData(program + "\\", 1));
        }
    }
}
