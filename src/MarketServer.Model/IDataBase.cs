/*
 * Contract the model classes implement to copy a reader's current row into their properties.
 */
using System.Data.Common;

namespace MarketServer.Model
{
    public interface IDataBase
    {
        /// <summary>
        /// 声明一个从DbDataReader Read()方法中读取数据公共方法
        /// </summary>
        void FillWithReader(DbDataReader reader);
    }
}
