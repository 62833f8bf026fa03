/*
 * Client-side goods data is handled through DAL.ClientService. One clear-and-add pair works on
 * GoodsList rows, a second pair works on RecdGoods rows, and a lookup returns a goods name by ID.
 */
using MarketServer.Model;

namespace MarketServer.BLL
{
    public class ClientManager
    {
        /// <summary>
        /// Adds one GoodsList entry per call, so a caller with several items calls this once for
        /// each.
        /// </summary>
        public static int AddClientGoods(GoodsList goodsList)
        {
            return DAL.ClientService.AddClientGoods(goodsList);
        }

        /// <summary>
        /// Takes no filter, so the set of rows removed is decided entirely by the DAL.
        /// </summary>
        public static int DeleteClientGoods()
        {
            return DAL.ClientService.DeleteClientGoods();
        }

        public static string GetGoodsNameByID(int glID)
        {
            return DAL.ClientService.GetGoodsNameByID(glID);
        }

        /// <summary>
        /// This is the RecdGoods counterpart of DeleteClientGoods and also takes no filter.
        /// </summary>
        public static int DeleteClientRcdGoods()
        {
            return DAL.ClientService.DeleteClientRcdGoods();
        }

        public static int AddClientRcdGoods(RecdGoods goodsList)
        {
            return DAL.ClientService.AddClientRcdGoods(goodsList);
        }
    }
}
