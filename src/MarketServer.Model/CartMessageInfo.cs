/*
 * Pairs an IP string with three string lists. Only IP is set by the constructor, so the lists stay
 * null until assigned.
 */
using System.Collections.Generic;

namespace MarketServer.Model
{
    public class CartMessageInfo
    {
        public string IP;
        public List<string> ID;
        public List<string> Num;
        public List<string> Remark;
        public CartMessageInfo(string _ip)
        {
            this.IP = _ip;
        }
    }
}
