/*
 * Loads and saves whole receipts, each made of a CashTable head with its CashRowsTable rows and
 * CashPayTable payments. Get finds the first matching head and attaches its rows, ordered by
 * RowID, and its payments as BindingLists. Insert and Update write the head and its children
 * inside one TransactionScope, so the writes commit together or not at all.
 */
using System;
using System.Linq;
using BelvoDex.Data;
using System.Transactions;
using System.ComponentModel;

namespace BelvoDex.Logic
{
    public class Receipts
    {
        public Receipts()
        {

        }

        public static CashTable.Model Get(long receiptID)
        {
            try
            {
                // An ID of 7 becomes the filter "ID = 7", which goes to the string overload.
                return Get(String.Format("ID = {0}", receiptID));
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public static CashTable.Model Get(string filter)
        {
            try
            {
                CashTable.Model receipt = CashHead.Table.Get(filter).FirstOrDefault();

                receipt.Rows = new BindingList<CashRowsTable.Model>(CashRows.GetCashRowsByCashID(receipt.ID).ToList());
                receipt.Payments = new BindingList<CashPayTable.Model>(CashPayments.GetCashPayByCashID(receipt.ID).ToList());

                return receipt;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public static void Update(CashTable.Model receipt)
        {
            try
            {
                using (TransactionScope ts = new TransactionScope())
                {
                    CashHead.Table.Update(receipt);
                    
                    foreach (var row in receipt.Rows)
                    {
                        // Rows in any other state stay as stored, and nothing is deleted here.
                        if (row.State == CashRowsTable.States.Modified)
                            CashRows.Table.Update(row);
                        else if (row.State == CashRowsTable.States.Added)
                            CashRows.Table.Insert(row);
                    }

                    // A payment whose CashID is null or 0 is new, so it is linked to this receipt
                    // and inserted. Payments that are already linked are not rewritten.
                    foreach (var payment in receipt.Payments.Where(f => (f.CashID ?? 0) == 0))
                    {
                        payment.CashID = receipt.ID;
                        CashPayments.Table.Insert(payment);
                    }

                    // If Complete is not reached, disposing the scope rolls back every write
                    // above, including the head update.
                    ts.Complete();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public static void Insert(CashTable.Model receipt)
        {
            try
            {
                using (TransactionScope ts = new TransactionScope())
                {
                    // The head is inserted first, and each row and payment is then stamped with
                    // receipt.ID as it stands after that insert.
                    CashHead.Table.Insert(receipt);

                    foreach (var row in receipt.Rows)
                    {
                        row.CashID = receipt.ID;
                        CashRows.Table.Insert(row);
                    }

                    foreach (var payment in receipt.Payments)
                    {
                        payment.CashID = receipt.ID;
                        CashPayments.Table.Insert(payment);
                    }

                    ts.Complete();
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
