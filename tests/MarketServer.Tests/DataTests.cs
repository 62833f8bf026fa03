/*
 * Exercises the BLL manager classes directly against data that is reset before every test,
 * checking both the values the calls return and what later reads see. xUnit builds a new instance
 * for each test, so the constructor's TestSupport.FreshData call runs every time and no rows carry
 * over between tests. The assertions rely on what fresh data already holds: administrator 1 named
 * admin, area type id 1 for 普通区, and one 送货员 waiter. AddGoods creates a goods type on demand and
 * returns the new goods id. Report turns a grouped sales report into a dictionary from key to
 * total.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using MarketServer.BLL;
using MarketServer.Model;
using Xunit;

namespace MarketServer.Tests
{
    /// <summary>
    /// Each group of BLL calls on fresh databases, through the DAL and the Jet stand-in.
    /// </summary>
    public class DataTests
    {
        /// <summary>
        /// Bounds covering all of 2024, used as the default report window. The 2023 sale below
        /// falls outside them unless a caller passes an earlier start.
        /// </summary>
        private const string Year = "2024-01-01 00:00:00", YearEnd = "2024-12-31 23:59:59";

        public DataTests()
        {
            TestSupport.FreshData();
        }

        /// <summary>
        /// Looks up the type by name and treats 0 as "no such type". In that case it adds the type
        /// with a sort one past the current maximum and looks it up again, so later calls with the
        /// same type name reuse that row. The goods id is read back by name because the add call
        /// returns a message, not an id.
        /// </summary>
        private static int AddGoods(string name, int stock, string type = "饮料")
        {
            int gtId = GoodsTypeManager.GetTypeIdByTypeName(type);
            if (gtId == 0)
            {
                GoodsTypeManager.AddGoodsType(new GoodsType { GtName = type, GtSort = GoodsTypeManager.GetGoodsTypeMaxSort() + 1 });
                gtId = GoodsTypeManager.GetTypeIdByTypeName(type);
            }
            GoodsInfoManager.AddOrUpdateGoodsInfo(new GoodsInfo { GtId = gtId, GiName = name, GiPrice = 3, GiNumber = stock, GiUnit = "瓶", GiPic = "" });
            return GoodsInfoManager.GetGoodsIdByGoodsName(name);
        }

        /// <summary>
        /// Maps column 0 of each row (period key or goods name, as text) to column 1 (the total, as
        /// a double). ToDictionary throws on a duplicate key, so this suits only reports whose keys
        /// are unique within the 2024 window.
        /// </summary>
        private static Dictionary<string, double> Report(string type)
        {
            return SellRecordManager.GetSellRecord(Year, YearEnd, type).Rows.Cast<DataRow>()
                .ToDictionary(r => Convert.ToString(r[0]), r => Convert.ToDouble(r[1]));
        }

        /// <summary>
        /// Takes goods and types through one lifecycle: two goods share one type, price and stock
        /// change, the client list is filtered, sort values are set and cleared, goods move between
        /// types, and rows are deleted.
        /// </summary>
        [Fact]
        public void GoodsAndGoodsTypes()
        {
            int cola = AddGoods("可乐", 10);
            int tea = AddGoods("绿茶", 0);
            Assert.Equal(new[] { "饮料" }, GoodsTypeManager.GetAllGoodsType().Select(t => t.GtName));
            // The first AddGoods found no type and created it with sort 0 + 1 = 1, so the maximum
            // sort of an empty table reads as 0. The second call reused that type.
            Assert.Equal(1, GoodsTypeManager.GetGoodsTypeMaxSort());

            GoodsInfo goods = GoodsInfoManager.GetGoodsInfoById(cola);
            goods.GiPrice = 3.5;
            Assert.Equal("修改商品成功！", GoodsInfoManager.AddOrUpdateGoodsInfo(goods));
            // Stock 10 with an amount of 4 reads back as 6, so UpdateGoodsNumber subtracts the
            // amount rather than setting the stock.
            GoodsInfoManager.UpdateGoodsNumber(cola, 4);
            Assert.Equal(6, GoodsInfoManager.GetGoodsNumByID(cola).GiNumber);
            Assert.Equal(3.5, GoodsInfoManager.GetGoodsInfoById(cola).GiPrice);
            // Only goods in stock reach the client list.
            Assert.Equal(new[] { "可乐" }, GoodsInfoManager.GetStockGoodsInfo().Select(g => g.GlName));

            // Giving tea sort 1 and cola sort 2 puts both in the sorted list with tea first.
            // UpdateGoodsRemoveSort then takes every goods out of that list.
            GoodsInfoManager.UpdateGoodsInfoSort(tea, 1);
            GoodsInfoManager.UpdateGoodsInfoSort(cola, 2);
            Assert.Equal(new[] { tea, cola }, GoodsInfoManager.GetAllGoodsInfoBySort().Select(g => g.GiId));
            GoodsInfoManager.UpdateGoodsRemoveSort();
            Assert.Empty(GoodsInfoManager.GetAllGoodsInfoBySort());

            // UpdateGoodsInfoType moves all goods of the first type id to the second. Both goods
            // therefore end under 零食, and the emptied type is deleted with one row affected.
            GoodsTypeManager.AddGoodsType(new GoodsType { GtName = "零食", GtSort = 2 });
            int snacks = GoodsTypeManager.GetTypeIdByTypeName("零食");
            GoodsInfoManager.UpdateGoodsInfoType(GoodsTypeManager.GetTypeIdByTypeName("饮料"), snacks);
            Assert.Equal(2, GoodsInfoManager.GetAllGoodsInfoByTypeIdReturnDataTable(snacks).Rows.Count);
            Assert.Equal(1, GoodsTypeManager.DeleteGoodsType(GoodsTypeManager.GetTypeIdByTypeName("饮料")));

            // DeleteGoodsInfo takes the id as a string and returns the number of rows removed.
            // Afterwards GetGoodsInfoById returns null for the deleted id.
            Assert.Equal(1, GoodsInfoManager.DeleteGoodsInfo(tea.ToString()));
            Assert.Equal(new[] { "可乐" }, GoodsInfoManager.GetAllGoodsInfo().Rows.Cast<DataRow>().Select(r => r["giName"]));
            Assert.Null(GoodsInfoManager.GetGoodsInfoById(tea));
        }

        /// <summary>
        /// A second add with the same supplier name returns the duplicate message and inserts
        /// nothing. An object that carries an existing id is updated in place.
        /// </summary>
        [Fact]
        public void SuppliersRefuseADuplicateName()
        {
            Assert.Equal("添加供货商信息成功！", SupplierInfoManager.AddOrUpdateSupplierInfo(new SupplierInfo { SiName = "甲", SiPhone1 = "0123" }));
            Assert.Equal("此供货商名称已存在！", SupplierInfoManager.AddOrUpdateSupplierInfo(new SupplierInfo { SiName = "甲" }));
            int siId = SupplierInfoManager.GetSupplierSiIdBySiName("甲");
            SupplierInfo supplier = SupplierInfoManager.GetSupplierInfoById(siId);
            Assert.Equal("0123", supplier.SiPhone1);
            supplier.SiAddress = "街1号";
            Assert.Equal("修改供货商信息成功！", SupplierInfoManager.AddOrUpdateSupplierInfo(supplier));
            // Rows[0] is the only supplier because the duplicate add inserted no row. The phone
            // set at creation survives the address update.
            Assert.Equal("街1号", SupplierInfoManager.GetAllSupplierInfos().Rows[0]["siAddress"]);
            SupplierInfoManager.DeleteSupplierInfo(siId.ToString());
            Assert.Equal(0, SupplierInfoManager.GetAllSupplierInfos().Rows.Count);
        }

        /// <summary>
        /// Fresh data already holds the 送货员 deliveryman, who lists first. The new waiter therefore
        /// sits at index 1, and one row remains after it is deleted.
        /// </summary>
        [Fact]
        public void Waiters()
        {
            Assert.Equal("添加服务员成功！", WaiterManager.AddOrUpdateWaiter(new Waiter { WName = "小王", WPhone = "139" }));
            int wId = WaiterManager.GetWaiterIdByName("小王");
            // Passing the looked-up WId makes AddOrUpdateWaiter update the existing row instead of
            // adding a second 小王.
            Assert.Equal("修改服务员成功！", WaiterManager.AddOrUpdateWaiter(new Waiter { WId = wId, WName = "小王", WPhone = "138" }));
            Assert.Equal(new[] { "送货员", "小王" }, WaiterManager.GetWaiterInfolist().Select(w => w.WName));
            Assert.Equal("138", WaiterManager.GetWaiterInfolist()[1].WPhone);
            Assert.Equal(1, WaiterManager.DeleteWaiter(wId.ToString()));
            Assert.Equal(1, WaiterManager.GetAllWaiterInfo().Rows.Count);
        }

        /// <summary>
        /// Five computers numbered 1 to 5 start in the common area. A number range is moved to a
        /// renamed area and back, then the area and three computers are deleted.
        /// </summary>
        [Fact]
        public void AreasAndComputers()
        {
            int common = AreaTypeManager.GetAreaTypeTypeIdByTypeName("普通区");
            AreaTypeManager.AddAreaType("包间");
            int room = AreaTypeManager.GetAreaTypeTypeIdByTypeName("包间");
            AreaTypeManager.UpdateAreaType(new AreaType { AtId = room, AtName = "VIP" });
            Assert.Equal("VIP", AreaTypeManager.GetAreaTypeTypeNameByTypeId(room));

            for (int n = 1; n <= 5; n++)
            {
                Computer computer = new Computer { CIP = "10.0.0." + n, CNum = n };
                // The area is set by id on the nested object. This relies on a new Computer
                // already holding an AreaType instance, since otherwise the assignment would
                // throw.
                computer.AreaType.AtId = common;
                ComputerManager.AddComputer(computer);
            }
            // IsExistComputerCIp returns a count of matching addresses, here 1. GetComputerById
            // takes the IP string, not a number.
            Assert.Equal(1, ComputerManager.IsExistComputerCIp("10.0.0.3"));
            Assert.Equal(3, ComputerManager.GetComputerById("10.0.0.3").CNum);
            // Numbers 2 to 3 inclusive move to the room, affecting two rows. Ordered by number,
            // the area names then read common, VIP, VIP, common, common.
            Assert.Equal(2, ComputerManager.UpdateComputerAreaTypeByNo(2, 3, room));
            Assert.Equal(new[] { "普通区", "VIP", "VIP", "普通区", "普通区" },
                ComputerManager.GetAllComputers().Rows.Cast<DataRow>().OrderBy(r => r["cNum"]).Select(r => r["AtName"]));
            // Moving the room's two computers back to common leaves the area type unused, so
            // deleting it affects one row.
            Assert.Equal(2, ComputerManager.UpdateComputerAreaType(room, common));
            Assert.Equal(1, AreaTypeManager.DeleteAreaType(room));

            // The two-integer overload removes the number range 4 to 5 (two rows). The string
            // overload removes computer number 1, which leaves numbers 2 and 3.
            Assert.Equal(2, ComputerManager.DeleteComputer(4, 5));
            Assert.Equal(1, ComputerManager.DeleteComputer("1"));
            Assert.Equal(0, ComputerManager.IsExistComputerNum("1"));
            Assert.Equal(2, ComputerManager.GetAllComputers().Rows.Count);
        }

        /// <summary>
        /// This thread and a worker thread each look up the common area 300 times at once. Every
        /// result other than id 1 is counted.
        /// </summary>
        [Fact]
        public void TwoThreadsReadAtOnce()
        {
            // The UI thread and a worker, such as the client data update, reach the DAL together.
            AreaTypeManager.GetAreaTypeTypeIdByTypeName("普通区");
            // Both threads write this counter, so it is only changed through
            // Interlocked.Increment.
            int wrong = 0;
            System.Threading.ThreadStart read = () =>
            {
                for (int i = 0; i < 300; i++)
                {
                    if (AreaTypeManager.GetAreaTypeTypeIdByTypeName("普通区") != 1)
                    {
                        System.Threading.Interlocked.Increment(ref wrong);
                    }
                }
            };
            System.Threading.Thread worker = new System.Threading.Thread(read);
            worker.Start();
            // The test thread runs the same loop while the worker is running. Join waits for the
            // worker to finish before the count is checked.
            read();
            worker.Join();
            Assert.Equal(0, wrong);
        }

        /// <summary>
        /// Records two purchase lines for one supplier in March 2024 and two purchase totals, one
        /// in 2024 and one in 2025. The record, total, price, count and last-time queries are then
        /// checked against them.
        /// </summary>
        [Fact]
        public void Purchases()
        {
            int cola = AddGoods("可乐", 0);
            SupplierInfoManager.AddOrUpdateSupplierInfo(new SupplierInfo { SiName = "甲" });
            int siId = SupplierInfoManager.GetSupplierSiIdBySiName("甲");
            foreach (int number in new[] { 10, 30 })
            {
                // PrTotal is number × 2.5, so the lines cost 25 and 75. The later price query
                // returns 2.5, which equals PrTotal / PrNumber for both lines (25/10 and 75/30),
                // not PrBuyPrice 2.
                PurchaseRecordManager.AddPurchaseRecord(new PurchaseRecord { GiId = cola, SiId = siId, PrNumber = number, PrBuyPrice = 2, PrSalePrice = 3, PrTotal = number * 2.5, AId = 1, PrTime = "2024-03-01 09:00:00" });
            }
            // The 2024 total passes "100" as its third argument, and GetPurechaseTotalCount
            // returns 100 for the year. The 2025 total lies outside the window and is not counted.
            PurchaseRecordManager.AddPurechaseTotal("5", "95", "100", 1, siId, "2024-03-01 09:00:00");
            PurchaseRecordManager.AddPurechaseTotal("0", "20", "20", 1, siId, "2025-03-01 09:00:00");

            Assert.Equal(2, PurchaseRecordManager.GetPurchaseRecord(Year, YearEnd, siId).Rows.Count);
            // A date with no time part is accepted as a bound. Starting at 2 March excludes both
            // lines dated 1 March.
            Assert.Equal(0, PurchaseRecordManager.GetPurchaseRecord("2024-03-02", YearEnd).Rows.Count);
            Assert.Equal("admin", PurchaseRecordManager.GetAllProablePurechase(Year, YearEnd, siId).Rows[0]["aName"]);
            Assert.Equal(100, PurchaseRecordManager.GetPurechaseTotalCount(Year, YearEnd));
            Assert.Equal(2.5, PurchaseRecordManager.GetPurechasePrice(cola));
            // An id with no purchase lines gives a price of 0.
            Assert.Equal(0, PurchaseRecordManager.GetPurechasePrice(cola + 1));
            Assert.Equal(2, PurchaseRecordManager.GetPurchaseRecordCount());
            // The last purchase time is the lines' time, not the 2025 total's, and it comes back
            // as text that Convert.ToDateTime can parse.
            Assert.Equal(new DateTime(2024, 3, 1, 9, 0, 0), Convert.ToDateTime(PurchaseRecordManager.GetLastPurchaseRecordTime()));
        }

        /// <summary>
        /// Records four 2024 sales of two goods in different types and one 2023 sale. They are then
        /// grouped by week, month, quarter and year and ranked best and worst.
        /// </summary>
        [Fact]
        public void SalesAndTheirTrendReports()
        {
            int cola = AddGoods("可乐", 100);
            int tea = AddGoods("绿茶", 100, "茶");
            // Weeks count from Sunday, a day late: 2 and 7 January 2024 fall in week 1, 8 January in week 2.
            var sales = new[] {
                new { GiId = cola, Total = 10.0, Time = "2024-01-02 10:00:00" },
                new { GiId = tea, Total = 4.0, Time = "2024-01-07 10:00:00" },
                new { GiId = cola, Total = 6.0, Time = "2024-01-08 10:00:00" },
                new { GiId = tea, Total = 5.0, Time = "2024-04-15 10:00:00" },
                new { GiId = cola, Total = 1.0, Time = "2023-01-03 10:00:00" } };
            // AddSellRecord returns the number of rows inserted, 1 per sale.
            foreach (var sale in sales)
            {
                Assert.Equal(1, SellRecordManager.AddSellRecord(new SellRecord { GiId = sale.GiId, SrPrice = 1, SrNumber = 1, SrTotal = sale.Total, AId = 1, SrCustomer = "网吧客户", SrTime = sale.Time }));
            }

            Assert.Equal(4, SellRecordManager.GetSellRecord(Year, YearEnd).Rows.Count);
            Assert.Equal(2, SellRecordManager.GetSellRecord(Year, YearEnd, cola).Rows.Count);
            Assert.Equal(2, SellRecordManager.GetSellRecordByType(Year, YearEnd, GoodsTypeManager.GetTypeIdByTypeName("茶")).Rows.Count);
            // Week 1 is 2 Jan (10) plus 7 Jan (4), giving 14, and week 2 is 8 Jan (6). 15 April
            // falls in week 16. Week keys are unpadded numbers.
            Assert.Equal(new Dictionary<string, double> { { "1", 14 }, { "2", 6 }, { "16", 5 } }, Report("week"));
            // Week 1 of 2023 and of 2024 stay apart.
            Assert.Equal(new[] { 1.0, 14.0 }, SellRecordManager.GetSellRecord("2023-01-01", YearEnd, "week").Rows.Cast<DataRow>()
                .Where(r => Convert.ToString(r[0]) == "1").Select(r => Convert.ToDouble(r[1])).OrderBy(t => t));
            // Month keys are two digits: January is 10 + 4 + 6 = 20 and April is 5.
            Assert.Equal(new Dictionary<string, double> { { "01", 20 }, { "04", 5 } }, Report("month"));
            Assert.Equal(new Dictionary<string, double> { { "Q1", 20 }, { "Q2", 5 } }, Report("quarter"));
            // The year grouping includes the 2023 sale despite the 2024 start, so it is not
            // limited to that bound. 2024 totals 10 + 4 + 6 + 5 = 25.
            Assert.Equal(new Dictionary<string, double> { { "2023", 1 }, { "2024", 25 } }, Report("year"));
            // Cola's total of 16 against tea's 9 puts cola first in best and last in worst. Both
            // goods sold twice.
            Assert.Equal(new[] { "可乐", "绿茶" }, SellRecordManager.GetSellRecord(Year, YearEnd, "best").Rows.Cast<DataRow>().Select(r => r[0]));
            Assert.Equal(new[] { "绿茶", "可乐" }, SellRecordManager.GetSellRecord(Year, YearEnd, "worst").Rows.Cast<DataRow>().Select(r => r[0]));
            // The count covers all five records, whatever their dates.
            Assert.Equal(5, SellRecordManager.GetSellRecordCount());
            Assert.Equal(new DateTime(2024, 4, 15, 10, 0, 0), Convert.ToDateTime(SellRecordManager.GetLastSellRecordTime()));
        }

        /// <summary>
        /// Records a take of 5 and a return of −2 for one waiter at price 3. The records are then
        /// summed per goods and deleted by waiter.
        /// </summary>
        [Fact]
        public void Deliveries()
        {
            int cola = AddGoods("可乐", 100);
            WaiterManager.AddOrUpdateWaiter(new Waiter { WName = "小王" });
            int wId = WaiterManager.GetWaiterIdByName("小王");
            foreach (long number in new long[] { 5, -2 })
            {
                DeliverRecordManager.AddDeliverRecord(new DeliverRecord { GiId = cola, DrPrice = 3, DrNumber = number, DrTotal = number * 3, AId = 1, WId = wId, DrTime = "2024-05-01 12:00:00" });
            }
            Assert.Equal(2, DeliverRecordManager.GetAllDeliverRecord(wId).Rows.Count);
            // The grouped row holds the goods id in column 0, the quantity 5 − 2 = 3 in column 2
            // and the total 15 − 6 = 9 in column 3.
            DataRow sum = DeliverRecordManager.GetDeliverRecordOrderBy(wId).Rows[0];
            Assert.Equal(cola, Convert.ToInt32(sum[0]));
            Assert.Equal(3, Convert.ToInt32(sum[2]));
            Assert.Equal(9, Convert.ToDouble(sum[3]));
            Assert.Equal(2, DeliverRecordManager.GetDeliverRecordCount());
            // DeleteRecord removes every record of the waiter and returns 2.
            Assert.Equal(2, DeliverRecordManager.DeleteRecord(wId));
            Assert.Equal(0, DeliverRecordManager.GetAllDeliverRecord(wId).Rows.Count);
        }

        /// <summary>
        /// The price record is read back joined to the administrator name for AId 1. prPrice comes
        /// back as a double and prTime as a DateTime.
        /// </summary>
        [Fact]
        public void PriceRecords()
        {
            int cola = AddGoods("可乐", 1);
            PriceRecordManager.AddPriceRecord(new PriceRecord { GiId = cola, PrPrice = 4, AId = 1, PrTime = "2024-05-01 12:00:00" });
            DataRow row = PriceRecordManager.GetAllPriceRecord(cola).Rows[0];
            Assert.Equal(4.0, row["prPrice"]);
            Assert.Equal("admin", row["aName"]);
            Assert.Equal(new DateTime(2024, 5, 1, 12, 0, 0), row["prTime"]);
        }

        /// <summary>
        /// On fresh data both GetAdminPassword and GetWaiterPhone return DateTime.MinValue.
        /// UpdateAdminPassword then stores a date that GetAdminPassword reads back.
        /// </summary>
        [Fact]
        public void AdministratorsAndTheTrialDate()
        {
            Assert.Equal(DateTime.MinValue, AdminManager.GetAdminPassword());
            Assert.Equal(DateTime.MinValue, WaiterManager.GetWaiterPhone());
            Assert.Equal(1, AdminManager.UpdateAdminPassword("2030-01-02 03:04:05"));
            Assert.Equal(new DateTime(2030, 1, 2, 3, 4, 5), AdminManager.GetAdminPassword());
            // The stored admin password decrypts to text ending in #admin. The same date#password
            // form is used when the new administrator is encrypted below.
            Assert.EndsWith("#admin", AdminManager.DecryptoString(Convert.ToString(AdminManager.GetAllAdmin().Rows[0]["aPassWord"])));

            Assert.Equal("添加管理员成功！", AdminManager.AddOrUpateAdmin(new Admin { AName = "李四", APassWord = AdminManager.EncryptoString("2030-01-02 03:04:05#1") }));
            int id = AdminManager.GetAdminIDByAdminName("李四");
            Admin admin = AdminManager.GetAdminInfoByID(id);
            admin.AName = "李五";
            AdminManager.AddOrUpateAdmin(admin);
            // The renamed administrator lists before admin. After deletion, looking up its name
            // gives 0.
            Assert.Equal(new[] { "李五", "admin" }, AdminManager.GetAllAdmin().Rows.Cast<DataRow>().Select(r => r["aName"]));
            AdminManager.DeleteAdmin(id.ToString());
            Assert.Equal(0, AdminManager.GetAdminIDByAdminName("李五"));

            // The super administrator password is stored and read back as plain text.
            AdminManager.UpdateSuperAdminPwd("new");
            Assert.Equal("new", AdminManager.GetSuperAminPwd());
        }

        /// <summary>
        /// A recommended goods is added, read back as a list, repriced through the same
        /// add-or-update call, then deleted.
        /// </summary>
        [Fact]
        public void RecommendedGoods()
        {
            Assert.Equal("增加特别推荐商品成功！", RecdGoodsManager.AddOrUpdateGoodsInfo(new RecdGoods { RgComName = "公司", RgContact = "张", rgGoodsName = "薯片", RgPrice = 5, RgUnit = "包", RgPic = "p.png" }));
            int rgId = RecdGoodsManager.GetGoodsIdByGoodsName("薯片");
            // Single requires exactly one recommended goods. The returned object carries the id
            // that the update then uses.
            RecdGoods goods = RecdGoodsManager.GetAllGoodsInfoReturnTable().Single();
            Assert.Equal(rgId, goods.RgId);
            goods.RgPrice = 6;
            RecdGoodsManager.AddOrUpdateGoodsInfo(goods);
            Assert.Equal(6.0, RecdGoodsManager.GetAllGoodsInfo().Rows[0]["rgPrice"]);
            Assert.Equal(1, RecdGoodsManager.DeleteGoodsInfo(rgId.ToString()));
            Assert.Empty(RecdGoodsManager.GetAllGoodsInfoReturnTable());
        }

        /// <summary>
        /// A client goods row keeps the GlId it was given, 7. After the table is cleared,
        /// GetGoodsNameByID returns an empty string. The broadcast text starts empty and reads back
        /// what was stored.
        /// </summary>
        [Fact]
        public void ClientGoodsListAndBroadcastText()
        {
            Assert.Equal(1, ClientManager.AddClientGoods(new GoodsList { GlId = 7, GlTypeSort = 1, GlType = "饮料", GlName = "可乐", GlPrice = 3, GlUnit = "瓶", GlPic = "", GlSort = 0 }));
            Assert.Equal("可乐", ClientManager.GetGoodsNameByID(7));
            Assert.Equal(1, ClientManager.DeleteClientGoods());
            Assert.Equal("", ClientManager.GetGoodsNameByID(7));
            Assert.Equal(1, ClientManager.AddClientRcdGoods(new RecdGoods { RgId = 1, RgComName = "公司", rgGoodsName = "薯片", RgPic = "" }));
            Assert.Equal(1, ClientManager.DeleteClientRcdGoods());

            Assert.Equal("", BroadCastManager.GetBroadCastContent());
            Assert.Equal(1, BroadCastManager.UpdateBroadCastContent("今日特价"));
            Assert.Equal("今日特价", BroadCastManager.GetBroadCastContent());
        }
    }
}
