/*
 * Moves the cash-segment cumulative screen to the client picked by a record counter, and resets
 * its client state. SetControlAccCounter copies the matching client's codes into the shared
 * criteria object and empties the totals and grid. ClearClient disables the account lookup, swaps
 * the client list and grid data for empty lists and nulls the criteria codes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Grid;
using AppControls;
using Model;
using System.Windows;
using System.Reflection;
namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegCumulative.xaml
    /// </summary>
    public partial class CashSegCumulative : BaseControl
    {
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {
                if (this.listClients != null)
                    if (this.listClients.Count > 0)
                    {
                        // Totals are blanked before the lookup, so they stay empty even when no
                        // client matches the counter.
                        txtMktValue.Content = string.Empty;
                        txtNetDrCr.Content = string.Empty;
                        txtOnlyLoss.Content = string.Empty;
                        txtProftLoss.Content = string.Empty;

                        // Only the first match is used if several clients share a counter; with no
                        // match the criteria keep their previous codes.
                        List<getClientlisttable> _setSelectedCLient = this.listClients.Where(x => x.CurrRecord == _currRecord).ToList();

                        if (_setSelectedCLient.Count > 0)
                        {
                            this.objClientListCriteria.OOWNCODE = _setSelectedCLient[0].OOWNCODE;
                            this.objClientListCriteria.FIBSACCT = _setSelectedCLient[0].FIBSACCT;
                            this.objClientListCriteria.BrCode = _setSelectedCLient[0].BRCODE;
                            // Only these two option types load the client's details through
                            // SetClientcode here.
                            if(OptionType=="ShortTermL2559" || OptionType=="ShortTermL2561")
                            SetClientcode(_setSelectedCLient[0], false);
                            // Unbinding drops the previous client's rows until new data is bound.
                            grConCashSegCul.ItemsSource = null;
                        }
                    }
            }

            catch (System.Exception _exception)
            {
                // Errors are logged with the method name and swallowed, so the screen keeps
                // whatever partial state it reached.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(_exception.Message, _exception.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ClearClient()
        {
            this.leAccCode.IsEnabled = false;
            // The field is replaced rather than cleared, so the lookup and listClients share the
            // same new empty list.
            leAccCode.ItemsSource = listClients = new List<getClientlisttable>();
            leAccCode.DisplayMember = "OOWNCODE";
            leAccCode.ValueMember = "OOWNCODE";
          
            this.objClientListCriteria.OOWNCODE =this.objClientListCriteria.FIBSACCT= null;
            if (OptionType == "ArbitrageO1672")
                this.grConCashSegCul.ItemsSource = listNetFinalDel1 = new List<getArbitrageCashDerivative>();
            else
            this.grConCashSegCul.ItemsSource = listNetFinalDel = new List<CashSegmentCumulativeSC>();
            // This runs for every option type, so the grid ends bound to the empty transaction
            // list, while the list chosen above is still reset.
            grConCashSegCul.ItemsSource = listTransFinalDel = new List<CashTransactionSegSC>();
        }

    }
}
