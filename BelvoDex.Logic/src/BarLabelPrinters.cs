/*
 * Exposes one shared BarLabelPrintersTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class BarLabelPrinters
    {
        public static BarLabelPrintersTable Table = new BarLabelPrintersTable();
    }
}
