using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using FenraTo.SystemSupportProxy;
using Model;

namespace FenraTo.SystemSupport.ImportDataFile
{
    /// <summary>
    /// The screen's import, export and save commands and FillGrid, written for this build from what
    /// the other pieces and the XAML show (the piece that held them is not in the source): each
    /// option sends the ticked exchange rows to the operation whose completed handler the pieces
    /// hold; options with no handler of their own go to ImportExchange with the option name.
    /// </summary>
    public partial class ImportExchange
    {
        /// <summary>
        /// Loads the exchange rows of this option; mClient_GetExchDetCompleted fills the grid.
        /// </summary>
        private void FillGrid()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.GetExchDetCompleted += new EventHandler<GetExchDetCompletedEventArgs>(mClient_GetExchDetCompleted);
            mClient.GetExchDetAsync(OptionName);
        }

        /// <summary>The ticked rows of the exchange grid.</summary>
        private List<ExchSpanMarginSC> SelectedExchRows()
        {
            System.Collections.IEnumerable rows = grdImportExchange.ItemsSource as System.Collections.IEnumerable;
            return rows == null ? new List<ExchSpanMarginSC>() : rows.OfType<ExchSpanMarginSC>().Where(x => x.Nselect).ToList();
        }

        /// <summary>
        /// Import (and export) button: sends the ticked rows for the transaction date.
        /// </summary>
        private void BtnBasic_ImportClick()
        {
            List<ExchSpanMarginSC> lstSelected = SelectedExchRows();
            if (lstSelected.Count == 0)
            {
                MessageHelper.Show("Select at least one record", "Import", grdImportExchange);
                return;
            }
            DateTime tdTransaction = dtTransaction.DateTime;
            mClient = ServiceFactory.CreateSystemSupportClient();
            if (OptionName == "brImpindfile2337")
            {
                mClient.ImportIlliquidCompleted += mClient_ImportIlliquidCompleted;
                mClient.ImportIlliquidAsync(lstSelected, OptionName, tdTransaction);
            }
            else if (OptionName == "brImpindfile2338")
            {
                mClient.ImportNavDetailsCompleted += mClient_ImportNavDetailsCompleted;
                mClient.ImportNavDetailsAsync(lstSelected, OptionName);
            }
            else if (OptionName == "brImpindfile2442")
            {
                mClient.ImportExposureMarginCompleted += mClient_ImportExposureMarginCompleted;
                mClient.ImportExposureMarginAsync(lstSelected, tdTransaction, OptionName);
            }
            else if (OptionName == "brImpindfile2538")
            {
                mClient.ImportBenTransctionCompleted += mClient_ImportBenTransctionCompleted;
                mClient.ImportBenTransctionAsync(tdTransaction, lstSelected);
            }
            else if (OptionName == "brImpindfile2539")
            {
                mClient.ImportPoolTransctionCompleted += mClient_ImportPoolTransctionCompleted;
                mClient.ImportPoolTransctionAsync(tdTransaction, lstSelected);
            }
            else if (OptionName == "braddonpart21637")
            {
                mClient.TerminalUpdateCompleted += mClient_TerminalUpdateCompleted;
                mClient.TerminalUpdateAsync(lstSelected);
            }
            else if (OptionName == "brAddonUtili1428")
            {
                mClient.CALTATRAContractSCCompleted += mClient_CALTATRAContractSCCompleted;
                mClient.CALTATRAContractSCAsync(lstSelected);
            }
            else if (OptionName == "brexpindfl2367")
            {
                mClient.focloseoutCompleted += mClient_focloseoutCompleted;
                mClient.focloseoutAsync(lstSelected, tdTransaction);
            }
            else if (OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
            {
                mClient.getExpoDemattransCompleted += mClient_getExpoDemattransCompleted;
                mClient.getExpoDemattransAsync(lstSelected);
            }
            else if (OptionName == "brImpindfile2341")
            {
                mClient.getSettleMastImportCompleted += mClient_getSettleMastImportCompleted;
                mClient.getSettleMastImportAsync(lstSelected);
            }
            else
            {
                mClient.ImportExchangeCompleted += mClient_ImportExchangeCompleted;
                mClient.ImportExchangeAsync(lstSelected, OptionName);
            }
            IsLoading = true;
        }

        /// <summary>
        /// Save button (shown where Import is hidden): the previous-year transfer (bryearend644) and
        /// the product/SIP/CP code updates send one request per ticked row; the reply's user state
        /// (exchange, group and settlement) tells the handler which row it flags.
        /// </summary>
        private void BtnBasic_SaveClick()
        {
            if (SelectedExchRows().Count == 0)
            {
                MessageHelper.Show("Select at least one record", "Save", grdImportExchange);
                return;
            }
            mClient = ServiceFactory.CreateSystemSupportClient();
            if (OptionName == "bryearend644")
                mClient.BFTransCompleted += mClient_BFTransCompleted;
            else
                mClient.prodCodeUpdateCompleted += mClient_prodCodeUpdateCompleted;
            for (int i = 0; i < grdImportExchange.VisibleRowCount; i++)
            {
                int lnRowHandle = grdImportExchange.GetRowHandleByVisibleIndex(i);
                ExchSpanMarginSC loRow = grdImportExchange.GetRow(lnRowHandle) as ExchSpanMarginSC;
                if (loRow == null || !loRow.Nselect)
                    continue;
                string lcKey = loRow.EXCHCODE + "~" + loRow.GROUPCODE + "~" + loRow.VALLAN;
                if (OptionName == "bryearend644")
                {
                    mClient.BFTransAsync(loRow.EXCHCODE, loRow.GROUPCODE, loRow.VALLAN,
                        Convert.ToDouble(grdImportExchange.GetCellValue(lnRowHandle, gcPrevYrLastSett) ?? 0),
                        Convert.ToInt32(cbMethodType.EditValue ?? 0),
                        Convert.ToInt32(grdImportExchange.GetCellValue(lnRowHandle, gcUseIntCode) ?? 0), lcKey);
                }
                else
                {
                    mClient.prodCodeUpdateAsync(loRow.EXCHCODE, loRow.GROUPCODE, loRow.VALLAN.ToString(), loRow.OPERATION, loRow.NEWFILENAME,
                        Convert.ToInt32(grdImportExchange.GetCellValue(lnRowHandle, gcOmnesysFile) ?? 0), OptionName, loRow.tcMainFilename,
                        loRow.GROUPNAME, dtTransaction.DateTime, lcKey);
                }
            }
            IsLoading = true;
        }

        /// <summary>
        /// Gives the contract-details tab its grid: a new tab and a view for grid1, whose columns
        /// come from the rows (the contract rows' fields are not in the source).
        /// </summary>
        private void CALTATRAGridGenerator()
        {
            dxTab = new DevExpress.Xpf.Core.DXTabItem();
            grid1.View = new EvraNex { ShowTotalSummary = true, ShowGroupPanel = false };
            grid1.AutoGenerateColumns = DevExpress.Xpf.Grid.AutoGenerateColumnsMode.AddNew;
        }
    }
}
