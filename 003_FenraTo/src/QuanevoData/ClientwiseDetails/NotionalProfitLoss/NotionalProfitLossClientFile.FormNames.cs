/*
 * Adds a private enumeration of nine form names to the partial NotionalProfitLossClientFile
 * control.
 */
using System.Windows;
using Model;
using AppControls;

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// Interaction logic for NotionalProfitLossClientFile.xaml
    /// </summary>
    public partial class NotionalProfitLossClientFile : BaseControl
    {
        /// <summary>
        /// Members get default values by declaration order, Notional 0 through Collateral 8, so
        /// reordering shifts their numbers.
        /// </summary>
        private enum FormNameDefined
        {
            Notional,
            Transaction,
            UltimateStatus,
            SpanMargin,
            RunningBalance,
            DelSharesDemat,
            DeliveryPosition,
            ControlStatement,
            Collateral
        }
    }
}
