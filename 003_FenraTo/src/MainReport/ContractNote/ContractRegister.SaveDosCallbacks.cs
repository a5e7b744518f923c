/*
 * Handles the completion events of asynchronous calls made on two service proxies, mClient and
 * mReport. Most handlers first detach themselves, so each subscription fires once. They then clear
 * IsLoading and check the call's error before using the result. Depending on the call, the result
 * is shown as a message, bound to a grid or combo, sent as a zip to PrintFactory, or unzipped to
 * XML and rendered as a report whose parameters come from the form's controls. The
 * transaction-details handler keeps the three settlement lists in fields, and its third case reads
 * lists that only its first two cases fill, so those calls must complete first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Windows;
using System.Windows.Controls;

using AppControls;

using DevExpress.Utils;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;

using TalteTra;

using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;


using LookUpEdit = DevExpress.Xpf.Grid.LookUp.LookUpEdit;
using TextEdit = DevExpress.Xpf.Editors.TextEdit;
using FenraTo.Web;

namespace FenraTo.MainReport.ContractNote
{
    public partial class ContractRegister
    {
        #region sebi mtf 2015
        /// <summary>
        /// Shows Tab3 and fills the square-off grid only when the decompressed list has at least
        /// one row; an empty list leaves the tab, grid and export button as they were, with no
        /// message.
        /// </summary>
        private void mClient_SEBIMTF_MalphodoCompleted(object sender, FenraTo.MainReportProxy.SEBIMTF_MalphodoCompletedEventArgs e)
        {
            mClient.SEBIMTF_MalphodoCompleted -= new EventHandler<FenraTo.MainReportProxy.SEBIMTF_MalphodoCompletedEventArgs>(mClient_SEBIMTF_MalphodoCompleted);
            base.IsLoading = false;
            List<Model.modSebiMtfSqrOff> lstModSebiMtfSqrOff = new List<Model.modSebiMtfSqrOff>();
            // Execute runs only after ErrorHandle passes. The else branch shows a message only
            // when e.Error is set, so a result that fails to decompress without an error shows
            // nothing here.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstModSebiMtfSqrOff))
            {
                if (lstModSebiMtfSqrOff != null && lstModSebiMtfSqrOff.Count > 0)
                {
                    Tab3.Visibility = Visibility.Visible;
                    // Columns are generated only when the grid has none, so repeated loads reuse
                    // the columns built on the first successful call.
                    if (this.grdSebiMtfSqrOff.Columns != null && this.grdSebiMtfSqrOff.Columns.Count <= 0)
                        this.GenerateGrid(grdSebiMtfSqrOff);
                    grdSebiMtfSqrOff.ItemsSource = lstModSebiMtfSqrOff;
                    BtnBasic.ShowExport = true;
                }
            }
            else if (e.Error != null) { MessageHelper.Show(e.Error.Message); }
        }

        /// <summary>
        /// Confirms the shortfall save with a fixed message when ErrorHandle accepts the error
        /// value; otherwise it shows the error's text.
        /// </summary>
        private void mClient_SaveSebiMTFshortfallCompleted(object sender, FenraTo.MainReportProxy.SaveSebiMTFshortfallCompletedEventArgs e)
        {
            mClient.SaveSebiMTFshortfallCompleted -= new EventHandler<FenraTo.MainReportProxy.SaveSebiMTFshortfallCompletedEventArgs>(mClient_SaveSebiMTFshortfallCompleted);
            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("SEBI MTF Shortfall is updated ");
            }
            else { MessageHelper.Show(e.Error.Message); }
        }

        /// <summary>
        /// A failed save shows no message from this handler. On success, dtTransaction is passed to
        /// MessageHelper along with the text and title.
        /// </summary>
        private void mClient_SaveProvauctiondrCompleted(object sender, FenraTo.MainReportProxy.SaveProvauctiondrCompletedEventArgs e)
        {
            // This unhooks the auction handler, so the SaveProvauctiondrCompleted
            // subscription does not stay attached after this call.
            mClient.SaveProvauctiondrCompleted -= new EventHandler<FenraTo.MainReportProxy.SaveProvauctiondrCompletedEventArgs>(mClient_SaveProvauctiondrCompleted);
            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Data updated to the database", "Save Data", dtTransaction);
            }
        }
        #endregion

        /// <summary>
        /// Detaches itself and shows the uploader's message text; unlike the service handlers, it
        /// does not change IsLoading.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Same pattern as the auction save: on success it shows a fixed confirmation, and on
        /// failure this handler shows nothing.
        /// </summary>
        private void mClient_SaveDematreversalCompleted(object sender, FenraTo.MainReportProxy.SaveDematreversalCompletedEventArgs e)
        {
            mClient.SaveDematreversalCompleted -= new EventHandler<FenraTo.MainReportProxy.SaveDematreversalCompletedEventArgs>(mClient_SaveDematreversalCompleted);
            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Demat Reversal updated to the database", "Demat Reversal Details", dtTransaction);
            }
        }

        /// <summary>
        /// Fills one of three settlement combos, chosen by PurDtOTransT (1, 2 or 3). The result is
        /// a list of ListContainer, and only the first container's ListItem is decompressed, so the
        /// service is expected to return at least one container.
        /// </summary>
        private void mClient_getTransactionDetailsCompleted(object sender, FenraTo.MainReportProxy.getTransactionDetailsCompletedEventArgs e)
        {
            mClient.getTransactionDetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClient_getTransactionDetailsCompleted);
            base.IsLoading = false;
            List<Model.ListContainer> lstitems = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstitems))
            {
                if (PurDtOTransT.Equals(1))
                {
                    _listSettlementEntity = DeCompressor.Execute<List<Model.getSettlementMaster>>(lstitems[0].ListItem);
                    if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                    {
                        this.cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                        foreach (var item in _listSettlementEntity)
                        {
                            var x = item;
                            // Rows whose GROUPCODE is NM, C, NN, RN or NW start ticked; other rows
                            // keep their current NSelect. Example: rows coded C and X leave only C
                            // ticked.
                            if (x.GROUPCODE == "NM") x.NSelect = true;
                            if (x.GROUPCODE == "C") x.NSelect = true;
                            if (x.GROUPCODE == "NN") x.NSelect = true;
                            if (x.GROUPCODE == "RN") x.NSelect = true;
                            if (x.GROUPCODE == "NW") x.NSelect = true;
                        }
                    }
                }
                else if (PurDtOTransT.Equals(2))
                {
                    // Same default ticking as case 1, applied to the purchase-side list and its
                    // combo.
                    _listPurSettlementEntity = DeCompressor.Execute<List<Model.getSettlementMaster>>(lstitems[0].ListItem);
                    if (_listPurSettlementEntity != null && _listPurSettlementEntity.Count > 0)
                    {
                        this.cboPurExchangeBooktype.ItemsSource = _listPurSettlementEntity;
                        foreach (var item in _listPurSettlementEntity)
                        {
                            var x = item;
                            if (x.GROUPCODE == "NM") x.NSelect = true;
                            if (x.GROUPCODE == "C") x.NSelect = true;
                            if (x.GROUPCODE == "NN") x.NSelect = true;
                            if (x.GROUPCODE == "RN") x.NSelect = true;
                            if (x.GROUPCODE == "NW") x.NSelect = true;
                        }
                    }
                }
                else if (PurDtOTransT.Equals(3))
                {
                    _listDemSettlementEntity = DeCompressor.Execute<List<Model.getSettlementMaster>>(lstitems[0].ListItem);
                    // Case 3 takes the ticked rows of both earlier lists as its basis, so
                    // _listSettlementEntity and _listPurSettlementEntity must already hold data
                    // from calls with PurDtOTransT 1 and 2.
                    _listMergeSettlement = _listSettlementEntity.Where(p => p.NSelect == true).ToList();
                    _listMergeSettlement.AddRange(_listPurSettlementEntity.Where(p => p.NSelect == true));

                    // Distinct exchange codes of the ticked rows. Example: ticked rows with
                    // EXCHCODE NSE, NSE, BSE give demo = [NSE, BSE].
                    var demo = _listMergeSettlement.Select(x => x.EXCHCODE).Distinct().ToList();

                    for (int i = 0; i < demo.Count; i++)
                    {
                        // The Any check makes sure FirstOrDefault on the next line finds a row.
                        // Only the first demat row per matching code is ticked; later rows with
                        // the same code keep their value.
                        if (_listDemSettlementEntity.Any(p => p.EXCHCODE == demo[i]))
                        {
                            _listDemSettlementEntity.Where(x => x.EXCHCODE == demo[i]).FirstOrDefault().NSelect = true;
                        }
                    }
                    // Bound after the flags are set, so the combo opens with the derived
                    // selection.
                    this.cboDematExchangeBooktype.ItemsSource = _listDemSettlementEntity;
                }
                // Runs after whichever branch was taken, including when the decompressed list came
                // back empty and no combo source changed.
                FormatComboString();
               
                // Focus moves to the combo for the same PurDtOTransT case that was just handled.
                if (PurDtOTransT.Equals(1))
                    cboExchangeBooktype.Focus();
                else if (PurDtOTransT.Equals(2))
                    cboPurExchangeBooktype.Focus();
                else if (PurDtOTransT.Equals(3))
                    cboDematExchangeBooktype.Focus();
            }
            else
            {
                // On an error or a failed decompress, only the combo for the current case loses
                // its source and text; the other two keep their data, and focus returns to
                // dtTransaction.
                if (PurDtOTransT.Equals(1))
                {
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = String.Empty;
                }
                else if (PurDtOTransT.Equals(2))
                {
                    cboPurExchangeBooktype.ItemsSource = null;
                    cboPurExchangeBooktype.Text = String.Empty;
                }
                else if (PurDtOTransT.Equals(3))
                {
                    cboDematExchangeBooktype.ItemsSource = null;
                    cboDematExchangeBooktype.Text = String.Empty;
                }
                dtTransaction.Focus();

            }
        }

        /// <summary>
        /// Sends the zipped result to PrintFactory. OutputIndex 0, 1 and 3 map to modes 1, 2 and 4;
        /// any other index, for example 2, does nothing. A null result shows "No Data Exist".
        /// </summary>
        private void mClient_DosNbfcctrlCompleted(object sender, FenraTo.MainReportProxy.DosNbfcctrlCompletedEventArgs e)
        {
            base.IsLoading = false;

            mClient.DosNbfcctrlCompleted -= new EventHandler<FenraTo.MainReportProxy.DosNbfcctrlCompletedEventArgs>(mClient_DosNbfcctrlCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (_PrintOptionsSC.OutputIndex == 0) //Print
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtFrm, true);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1) //Mail
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtFrm, true);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 3) //PDF
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtFrm, true);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", dtFrm);
                }
            }
        }

        /// <summary>
        /// Report variant of the NBFC control call: on an error it shows the error; otherwise it
        /// unzips the XML and fills the NBFC control sheet report's parameters from the form.
        /// </summary>
        private void mReport_DosNbfcctrlCompleted(object sender, FenraTo.ReportDataProxy.DosNbfcctrlCompletedEventArgs e)
        {
            mReport.DosNbfcctrlCompleted -= new EventHandler<FenraTo.ReportDataProxy.DosNbfcctrlCompletedEventArgs>(mReport_DosNbfcctrlCompleted);
            base.IsLoading = false;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                FenraTo.Web.Reports.NBFCControlSheetRpt xrpt = new FenraTo.Web.Reports.NBFCControlSheetRpt();
                // Gives "Yes" when the stock balance combo's text contains "Clear Stocks"; the
                // test is a case-sensitive substring match.
                xrpt.Parameters["ClearStocks"].Value = cboStockBal.Text.Contains("Clear Stocks") ? "Yes" : "No"; 
                xrpt.Parameters["ClearFinBalance"].Value = cboStockBal.Text.Contains("Clear Stocks") ? "Yes" : "No";
                xrpt.Parameters["PoaFirm"].Value = cboTranTyp.Text.ToString();
                // The dates use dd/MM/yyyy. FinanceDate comes from dtCurrFrm, PoaDate from
                // dtCurrTo and MarketDate from dtPrvFrm.
                xrpt.Parameters["FinanceDate"].Value = dtCurrFrm.DateTime.ToString("dd/MM/yyyy");
                xrpt.Parameters["PoaDate"].Value = dtCurrTo.DateTime.ToString("dd/MM/yyyy");
                xrpt.Parameters["MarketDate"].Value = dtPrvFrm.DateTime.ToString("dd/MM/yyyy");

                // The report gets the zip name with ".zip" removed; Replace removes every
                // occurrence, so "abc.zip" becomes "abc".
                xrpt.Parameters["XMLNBFCControl"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(xrpt, this,null,true);
            }
        }

        /// <summary>
        /// Same output dispatch as the NBFC control handler: indexes 0, 1 and 3 print, mail or make
        /// a PDF, and a null result shows "No Data Exist".
        /// </summary>
        private void mClient_getdosbrokdatecompareCompleted(object sender, FenraTo.MainReportProxy.getdosbrokdatecompareCompletedEventArgs e)
        {
            base.IsLoading = false;

            mClient.getdosbrokdatecompareCompleted -= new EventHandler<FenraTo.MainReportProxy.getdosbrokdatecompareCompletedEventArgs>(mClient_getdosbrokdatecompareCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (_PrintOptionsSC.OutputIndex == 0) //Print
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtFrm, true);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1) //Mail
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtFrm, true);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 3) //PDF
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtFrm, true);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", dtFrm);
                }
            }
        }

        /// <summary>
        /// Builds the previous-versus-current comparison report and returns early if the call
        /// failed, before any unzip.
        /// </summary>
        private void mReport_getdosbrokdatecompareCompleted(object sender, FenraTo.ReportDataProxy.getdosbrokdatecompareCompletedEventArgs e)
        {
            mReport.getdosbrokdatecompareCompleted -= new EventHandler<FenraTo.ReportDataProxy.getdosbrokdatecompareCompletedEventArgs>(mReport_getdosbrokdatecompareCompleted);
            base.IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                return;
            }

            DeCompressor.UnZipFile(e.Result, ".xml", false);
            FenraTo.Web.Reports.PreviousTodayComparisionRpt xrpt = new FenraTo.Web.Reports.PreviousTodayComparisionRpt();
            xrpt.Parameters["ComparisionFile"].Value = e.Result.ZipName.Replace(".zip", "");
            string[] _splitexch = cbcExchange.Text.Split(';');
            // Shows "All" when chkEntireExch is ticked. Three or fewer entries are joined with
            // commas and no space; longer lists keep the first three plus "...". Example: "A;B"
            // gives "A,B", and "A;B;C;D" gives "A, B, C...".
            xrpt.Parameters["Exch"].Value = chkEntireExch.IsChecked == true ? "All" : _splitexch.Count() <= 3 ? cbcExchange.Text.Replace(";", ",") : _splitexch[0] + ", " + _splitexch[1] + ", " + _splitexch[2] + "...";
            string[] _splitBook = cbcBookType.Text.Split(';');
            // Same rule for book types, but keyed on chkBookType instead of chkEntireExch.
            xrpt.Parameters["Book"].Value = chkBookType.IsChecked == true ? "All" : _splitBook.Count() <= 3 ? cbcBookType.Text.Replace(";", ",") : _splitBook[0] + ", " + _splitBook[1] + ", " + _splitBook[2] + "...";
            // Both settlement bounds are blank when the entire exchange is chosen; otherwise they
            // take the spin editors' text as it is.
            xrpt.Parameters["SettelFrom"].Value = chkEntireExch.IsChecked == true ? "" : spnSettlement.Text;
            xrpt.Parameters["SettelTo"].Value = chkEntireExch.IsChecked == true ? "" : spnSettleTo.Text;
            xrpt.Parameters["PrevFDt"].Value = dtPrvFrm.DateTime.ToString("dd/MM/yyyy");
            xrpt.Parameters["PrevTDt"].Value = dtPrvTo.DateTime.ToString("dd/MM/yyyy");
            xrpt.Parameters["CuurFDt"].Value = dtCurrFrm.DateTime.ToString("dd/MM/yyyy");
            xrpt.Parameters["CuurTDt"].Value = dtCurrTo.DateTime.ToString("dd/MM/yyyy");
            new ReportModel(xrpt, this,null,true);//PreviousTodayComparisionRpt
        }

        /// <summary>
        /// Renders the contract register report. The date range comes from dtFrm and dtTo, and the
        /// file parameter is the unzipped file's name without ".zip".
        /// </summary>
        private void mReport_getDosContractregisterCompleted(object sender, FenraTo.ReportDataProxy.getDosContractregisterCompletedEventArgs e)
        {
            mReport.getDosContractregisterCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosContractregisterCompletedEventArgs>(mReport_getDosContractregisterCompleted);
            base.IsLoading = false;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                RepContractReg xrpt = new FenraTo.Web.RepContractReg();
                xrpt.Parameters["DtFrom"].Value = dtFrm.DateTime.ToString("dd/MM/yyyy");
                xrpt.Parameters["DtTo"].Value = dtTo.DateTime.ToString("dd/MM/yyyy");
                xrpt.Parameters["ContractRegFile"].Value = e.Result.ZipName.Replace(".zip", "");
                 new ReportModel(xrpt, this,null,true);
            }
        }

        /// <summary>
        /// Same print, mail and PDF dispatch for the contract register output; OutputIndex 2 and
        /// other values produce nothing.
        /// </summary>
        private void mClient_getDosContractregisterCompleted(object sender, FenraTo.MainReportProxy.getDosContractregisterCompletedEventArgs e)
        {
            base.IsLoading = false;
            mClient.getDosContractregisterCompleted -= new EventHandler<FenraTo.MainReportProxy.getDosContractregisterCompletedEventArgs>(mClient_getDosContractregisterCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (_PrintOptionsSC.OutputIndex == 0) //Print
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, dtFrm, true);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1) //Mail
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, dtFrm, true);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 3) //PDF
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, dtFrm, true);
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", dtFrm);
                }
            }
        }

        private void mClient_getbrokdatecompareCompleted(object sender, FenraTo.MainReportProxy.getbrokdatecompareCompletedEventArgs e)
        {
            // This unhooks getbrokdatecompareCompleted, so this handler does not stay
            // subscribed after it runs.
            mClient.getbrokdatecompareCompleted -= new EventHandler<FenraTo.MainReportProxy.getbrokdatecompareCompletedEventArgs>(mClient_getbrokdatecompareCompleted);
            base.IsLoading = false;

            List<Model.ListContainer> lstitems = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstitems))
            {
                // Only the first container's ListItem is decompressed into _BrokDetail, which
                // keeps the rows for use after this handler.
                _BrokDetail = DeCompressor.Execute<List<Model.ModbrokdatecompareSC>>(lstitems[0].ListItem);
                if (_BrokDetail != null && _BrokDetail.Count > 0)
                {
                    // On data, the selection group collapses so the grid gets the space, and focus
                    // lands on the first column; this needs the grid to have at least one column.
                    grdContractReg.ItemsSource = _BrokDetail;
                    lyGroupSelect.IsCollapsed = true;
                    grdContractReg.Focus();
                    grdContractReg.CurrentColumn = grdContractReg.Columns[0];
                }
                else
                {
                    // An empty or null list clears the grid before the message, so rows from an
                    // earlier comparison are not left on screen.
                    grdContractReg.ItemsSource = null;
                    MessageHelper.Show("No data Found", "No Data", dtFrm);
                }
            }
        }
    }
}
