/*
 * Returns the XentaTable record for a cashier, inserting a default record when that cashier has
 * none yet.
 */
using BelvoDex.Data;
using System;
using System.Linq;

namespace BelvoDex.Logic
{
    public class Xenta
    {
        public static XentaTable Table = new XentaTable();

        public static XentaTable.Model GetXenta(int cashierID)
        {
            XentaTable.Model xenta = Table.Get(String.Format("CashierID={0}", cashierID)).FirstOrDefault();
            if (xenta == null)
                xenta = Table.Insert(new XentaTable.Model { IP = "0.0.0.0", Active = false, CashierID = cashierID, ExtraSlip = false, SetEnglish = false, LogPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) });

            return xenta;
        }
    }
}
