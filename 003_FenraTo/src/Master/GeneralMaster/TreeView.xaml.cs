/*
 * Declares one four-member enumeration and holds no other logic.
 */
using System.Windows;
using System.Windows.Controls;



using FenraTo.Master.GeneralMaster;
using FenraTo;

namespace FenraTo.Master.GeneralMaster
{
    public enum CalledType
    {
        /// <summary>
        /// Implicit values run from 0 to 3 in this order.
        /// </summary>
        Browse,
        Excel,
        Search,
        Normal
    }
}
