/*
 * Handles the turnover screen's option setup, client lookups and the print-options dialog, and
 * turns the dialog's choices into fields on the shared _Turnover request object. The output combo
 * writes _Turnover.tnAngleselection, and both the OK handler and the search-window callback read
 * it to decide how the client filter string is built. The OK handler then sends the request either
 * through the query proxy (Printer, File, Dos Preview) or through ReportDataProxy, whose reply is
 * handled by ReportDataProxy_getDosClientTurnplusbrokCompleted. The search window is kept in
 * mSearchBox and shared by the open, close and search-done handlers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Linq.Expressions;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Globalization;
using System.IO;
using AppControls;
using Model;
using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using FenraTo.MasterProxy;
using System.Windows.Markup;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UserDesigner;
using DevExpress.XtraPdfViewer;
using System.Collections;
using DevExpress.Xpf.DocumentViewer;
using Xceed.Wpf.Toolkit;
using Microsoft.VisualBasic.FileIO;
using System.Globalization;
using System.Windows.Forms;
using FenraTo.CustomControl;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraPrinting.Native;
using DevExpress.XtraPrintingLinks;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.WindowsUI;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class Turnoverdetails : BaseControl, IBaseControl          
    {
        /// <summary>
        /// Syncs the pager with the chosen account, but only when the client list holds more than
        /// one entry; with zero or one client nothing happens. The pager index is written only when
        /// it differs, which avoids setting the same index again.
        /// </summary>
        private void CheckEnteredCode()
        {
            if (!string.IsNullOrEmpty(cboAccount.Text) && _listClients != null)
            {
                if (_listClients.Count > 1)
                {
                    getClientlisttable mSel = (getClientlisttable)cboAccount.SelectedItem;
                    if (mSel == null)
                        return;
                    SetClientcode(mSel);
                    if (mSel.RECORDNUMBER != myActionCtrl.ActiveIndex)
                        myActionCtrl.ActiveIndex = mSel.RECORDNUMBER;
                }
            }
        }

        void _QuanevoProxy_getDateCriteriaCompleted(object sender, getDateCriteriaCompletedEventArgs e)
        {
            // Detached first, so a later date request on the same mClient does not run this
            // handler twice.
            mClient.getDateCriteriaCompleted -= _QuanevoProxy_getDateCriteriaCompleted;
            List<tblDates> _Tranpresentdates;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _Tranpresentdates))
            {
                // Only the first row is read, so the reply must hold at least one row. The dates
                // must be exactly dd/MM/yyyy, or ParseExact throws.
                dtFin.DateTime = DateTime.ParseExact(_Tranpresentdates[0].CASHPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The last trade date feeds four pickers at once, and the date two trades back
                // feeds the fund date.
                DateTime Temp1 = dtMkt.DateTime = dtVar.DateTime = dtSqOffDt.DateTime = DateTime.ParseExact(_Tranpresentdates[0].LastTrdDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtFundDt.DateTime = DateTime.ParseExact(_Tranpresentdates[0].Last2TrdDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
        }

        /// <summary>
        /// Loads data that depends on the option. brCglobal1469 relabels the start date as "Cash
        /// From", hides the output and sort controls and fetches demat clients. brVyajBadlaS2680
        /// fetches the product master and the date criteria for the transaction date.
        /// </summary>
        void FillView()
        {
            if (OptionName.Equals("brCglobal1469"))
            {
                LytStartDt.Label = "Cash From";
                LytEndDt.Label = "To";
                lytOutput.Visibility = LytSort.Visibility = Visibility.Collapsed;
                dtFoStart.DateTime = ldStartsysdate;
                dtFoEnd.DateTime = ldEndsysdate;
                mClient = ServiceFactory.CreateQuanevoDataClient();
                mClient.getDematClientCompleted += new EventHandler<getDematClientCompletedEventArgs>(mClient_getDematClientCompleted);
                mClient.getDematClientAsync();
            }
            else if (OptionName.Equals("brVyajBadlaS2680"))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getProductMasterCompleted += new EventHandler<getProductMasterCompletedEventArgs>(_MasterProxy_getProductMasterCompleted);
                _MasterProxy.getProductMasterAsync("");

                mClient = ServiceFactory.CreateQuanevoDataClient();
                mClient.getDateCriteriaCompleted += new EventHandler<getDateCriteriaCompletedEventArgs>(_QuanevoProxy_getDateCriteriaCompleted);
                mClient.getDateCriteriaAsync(dtTrans.DateTime);

                // The product list is cleared here and filled again when the product master reply
                // arrives.
                cboProduct.ItemsSource = null;

            }

            IsLoading = true;
        }

        /// <summary>
        /// Maps the output level to the angle code that later picks the client filter format.
        /// brClientWise208 gives 1 (group) or 101 (product), and brScripWiseD265 gives 2 or 102.
        /// Product level also shows the product code column at position 4. Other options, or other
        /// texts, leave the angle unchanged.
        /// </summary>
        private void cboOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (OptionName.Equals("brClientWise208"))
            {
                if (cboOutput.Text.Equals("Group Level"))
                {
                    _Turnover.tnAngleselection = 1;
                    grdTurnover.Columns["NPRODUCTCODE"].Visible = false;
                }
                else if (cboOutput.Text.Equals("Product Level"))
                {
                    // A value of 101 or 102 matches none of the 1, 2 or 3 branches in the OK
                    // handler, so the client filter stays empty for product level.
                    _Turnover.tnAngleselection = 101;
                    grdTurnover.Columns["NPRODUCTCODE"].Visible = true;
                    grdTurnover.Columns["NPRODUCTCODE"].VisibleIndex = 4;
                }
            }
            else if (OptionName.Equals("brScripWiseD265"))
            {
                if (cboOutput.Text.Equals("Group Level"))
                {
                    _Turnover.tnAngleselection = 2;
                    grdTurnover.Columns["NPRODUCTCODE"].Visible = false;
                }
                else if (cboOutput.Text.Equals("Product Level"))
                {
                    _Turnover.tnAngleselection = 102;
                    grdTurnover.Columns["NPRODUCTCODE"].Visible = true;
                    grdTurnover.Columns["NPRODUCTCODE"].VisibleIndex = 4;
                }
            }
        }
         


        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            // Clearing the reference matters because the OK handler closes dxWindow through this
            // field.
            dxWindow = null;
        }

        /// <summary>
        /// Checks the dialog's selection, builds the client filter on _Turnover and sends the
        /// report request. Any failed check shows a message and returns before anything is sent or
        /// closed.
        /// </summary>
        void ReportClientDematConf_OkClickEvent(object sender, EventArgs e)
        {
            #region Selected Checks
            // With neither entered-account nor alpha-select ticked, the alphabetic code range is
            // in use, so both ends are required.
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false && (string.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelFrom.Text) || string.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelTo.Text)))
            {
                MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem", ReportClientDematConf.ctxtAlphaSelFrom);
                return;
            }
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false && (!string.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelFrom.Text)))
            {
                // string.Compare here uses the current culture. For example, From "B100" and To
                // "A200" gives a positive result, so the request is rejected.
                if (string.Compare(ReportClientDematConf.ctxtAlphaSelFrom.Text, ReportClientDematConf.ctxtAlphaSelTo.Text) > 0)
                {
                    MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem", ReportClientDematConf.ctxtAlphaSelTo);
                    return;
                }
            }
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == true && ReportClientDematConf.rdRange.IsChecked == true && (string.IsNullOrEmpty(ReportClientDematConf.ctxtClientFrom.Text) || string.IsNullOrEmpty(ReportClientDematConf.ctxtClientTo.Text)))
            {
                MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem", ReportClientDematConf.ctxtClientFrom);
                return;
            }
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.rdUds.IsChecked == true && ReportClientDematConf.chkAlphaSel.IsChecked == true && string.IsNullOrEmpty(ReportClientDematConf.ctxtUdsSel.Text))
            {
                MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem", ReportClientDematConf.ctxtUdsSel);
                return;
            }

            #endregion
            List<getClientlisttable> lslstGrpList;
            string mAccountStatus;

            // Filter and code are reset before every run, so values from an earlier request never
            // leak into this one.
            _Turnover.tcClientCode = _Turnover.tcClientFilter = string.Empty;
            string cboAccountDup = string.Empty;
            GetTurnoversParam();
            // IsOKClick decides which box supplies the single account code: the account combo or
            // the typed code box.
            if (IsOKClick)
                cboAccountDup = cboAccount.Text.Trim();
            else
                cboAccountDup = ctxtAccCode.Text.Trim();

            #region Client checkbox
            if (!string.IsNullOrWhiteSpace(cboAccountDup) && ReportClientDematConf.chkSelectClient.IsChecked == true)
            {
                lslstGrpList = _ClientUDS.Where(s => s.OOWNCODE == cboAccountDup).ToList();
                // For angle 1, brCglobal1469, or brVyajBadlaS2680 with angle 2, the code must
                // exist in _ClientUDS and is sent as "code,branch;". For example, code C01 with
                // branch B1 gives "C01,B1;".
                if (_Turnover.tnAngleselection == 1 || OptionName.Equals("brCglobal1469") || (OptionName.Equals("brVyajBadlaS2680") && _Turnover.tnAngleselection == 2))
                {
                    if (lslstGrpList.Count == 0)
                    {
                        MessageHelper.Show("Account Code not found");
                        return;
                    }
                    _Turnover.tcClientFilter = lslstGrpList.First().OOWNCODE + "," + lslstGrpList.FirstOrDefault().BRCODE + ";";
                    _Turnover.tcClientCode = lslstGrpList.First().OOWNCODE;
                }
                else if (_Turnover.tnAngleselection == 2)
                    _Turnover.tcClientFilter = cboAccount.Text + ",";
                else if (_Turnover.tnAngleselection == 3)
                    _Turnover.tcClientFilter = cboAccount.Text;
            }
            #endregion
            else
            {
                #region Entered account radio is checked
                // Entered-account mode leaves the filter empty, which selects every account.
                if (ReportClientDematConf.chkEntAcc.IsChecked == true)
                    _Turnover.tcClientFilter = string.Empty;
                #endregion
                else
                {
                    #region Alpha Select Range for Client Filter
                    if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false)
                    {
                        _Turnover.tcStartclientcode = ReportClientDematConf.ctxtAlphaSelFrom.Text;
                        _Turnover.tcEndclientcode = ReportClientDematConf.ctxtAlphaSelTo.Text;
                    }
                    #endregion
                    #region Client Selection
                    else if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == true && ReportClientDematConf.rdRange.IsChecked == true)
                    {
                        _Turnover.tcStartclientname = ReportClientDematConf.ctxtClientFrom.Text;
                        _Turnover.tcEndclientname = ReportClientDematConf.ctxtClientTo.Text;
                    }
                    #endregion
                    #region UDS Code Selection
                    else if (ReportClientDematConf.chkEntAcc.IsChecked == false)
                    {
                        if (ReportClientDematConf.rdUds.IsChecked == true && ReportClientDematConf.chkAlphaSel.IsChecked == true)
                        {
                            #region Fill Purpose Code in LOV for Select

                            // Each comma-separated UDS code is looked up, and the found ones are
                            // joined as "code,branch;". Unknown codes are skipped without a
                            // message. For example, "C01,X9" where only C01 exists gives
                            // "C01,B1;". Nothing is set when _ClientUDS is empty.
                            if (_Turnover.tnAngleselection == 1 || OptionName.Equals("brCglobal1469") || (OptionName.Equals("brVyajBadlaS2680") && _Turnover.tnAngleselection == 2))
                            {
                                mAccountStatus = string.Empty;
                                if (_ClientUDS.Count > 0)
                                {
                                    List<string> mClientUDs = ReportClientDematConf.ctxtUdsSel.Text.Split(',').ToList();
                                    foreach (var item in mClientUDs)
                                    {
                                        lslstGrpList = _ClientUDS.Where(s => s.OOWNCODE == item).ToList();
                                        if (null != lslstGrpList && lslstGrpList.Count() > 0)
                                            mAccountStatus = mAccountStatus + lslstGrpList.First().OOWNCODE + "," + lslstGrpList.FirstOrDefault().BRCODE + ";";
                                    }
                                    _Turnover.tcClientFilter = mAccountStatus;
                                    _Turnover.tcClientCode = ReportClientDematConf.ctxtUdsSel.Text;
                                }
                            }
                            else if (_Turnover.tnAngleselection == 2)
                                _Turnover.tcClientFilter = ReportClientDematConf.ctxtUdsSel.Text.Trim() + ",";
                            else if (_Turnover.tnAngleselection == 3)
                                _Turnover.tcClientFilter = ReportClientDematConf.ctxtUdsSel.Text.Trim();
                            #endregion
                        }
                    }
                    #endregion
                }

            }
            if (OptionName.Equals("brVyajBadlaS2680"))
            {
                // These three check boxes become 1/0 flags only for brVyajBadlaS2680.
                _Turnover.tnEconfirmflag = ReportClientDematConf.chkEConf.IsChecked == true ? 1 : 0;
                _Turnover.tnPrintonlybounced = ReportClientDematConf.chkPrtBoun.IsChecked == true ? 1 : 0;
                _Turnover.tnPrintonlyFailures = ReportClientDematConf.chkPrtFail.IsChecked == true ? 1 : 0;
            }
            _Turnover.tnTurnonStrike = 0;
            // The sender must be the PrintOptionsSC dialog, or the cast throws. The dialog window
            // is closed before the request goes out.
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();
            // Output indexes 0 and 1 pass through, and any other value becomes 1. For example,
            // index 3 gives 1. The raw index is still sent as its own argument.
            Int32 liOutputIndex = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;
            // Printer, File and Dos Preview go through the query service. Every other output goes
            // through ReportDataProxy, whose completion handler either starts bulk PDF/Email
            // tracking or opens a report.
            if (ReportClientDematConf.ccboOutput.DisplayText == "Printer" || (ReportClientDematConf.ccboOutput.DisplayText == "File" || ReportClientDematConf.ccboOutput.DisplayText == "Dos Preview"))
            {
                mClient = ServiceFactory.CreateQuanevoDataClient();
                mClient.getDosClientTurnplusbrokCompleted += new EventHandler<FenraTo.QueryDataProxy.getDosClientTurnplusbrokCompletedEventArgs>(mClient_getDosClientTurnplusbrokCompleted);
                mClient.getDosClientTurnplusbrokAsync(_Turnover, ReportClientDematConf.ctxtFilename.Text, liOutputIndex, _PrintOptionsSC.OutputIndex, OptionName);
            }
            else
            {
                ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                ReportDataProxy.getDosClientTurnplusbrokCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosClientTurnplusbrokCompletedEventArgs>(ReportDataProxy_getDosClientTurnplusbrokCompleted);
                ReportDataProxy.getDosClientTurnplusbrokAsync(_Turnover, ReportClientDematConf.ctxtFilename.Text, liOutputIndex, _PrintOptionsSC.OutputIndex, OptionName);

                if (ReportClientDematConf.ccboOutput.DisplayText == "Export To PDF" || ReportClientDematConf.ccboOutput.DisplayText == "Email" )
                {
                    // The Export Status tab is created only once and then reused. Its grid, values
                    // and timer are reset on each run. Entire PDF does not get this tab here.
                    if (!ContainsTab("Export Status"))
                    {
                        DuplexExpStatus = new DuplexExportStatus();
                        AddTabItem(DuplexExpStatus, "Export Status");

                    }
                    DuplexExpStatus.IntializeValue();
                    DuplexExpStatus.grSendStatus.ItemsSource = null;
                    DuplexExpStatus.myFlipper.StartTimer();
                    _Turnover.cFiletyp = ReportClientDematConf.ccboOutput.DisplayText;
                    this.SelectedTabIndex = 1;
                }
            }
            IsLoading = true;
        }
        private void cboAccount_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CheckEnteredCode();
        }
        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtAccCode.Text))
            {
                mClient = ServiceFactory.CreateQuanevoDataClient();
                if (OptionName.Equals("brCglobal1469"))
                {
                    mClient.getCashSegClientListCompleted += new EventHandler<getCashSegClientListCompletedEventArgs>(mClient_getCashSegClientListCompleted);
                    // Single quotes in the code are doubled because the code is embedded in a
                    // filter clause string.
                    mClient.getCashSegClientListAsync(tnClieAngleselection, string.Empty, " and Substr(Ldfibs.Code,1,2)='In' And Ldfibs.Oowncode = '" + ctxtAccCode.Text.Trim().Replace("'", "''") + "'", string.Empty, "Ok");
                }
                else if (OptionName.Equals("brVyajBadlaS2680"))
                {
                    mClient.getSEBIMTFClientlistCompleted += new EventHandler<getSEBIMTFClientlistCompletedEventArgs>(mClient_getSEBIMTFClientlistCompleted);
                    mClient.getSEBIMTFClientlistAsync(getClientAsyn(" and cClientcode = '" + ctxtAccCode.Text.Replace("'", "''") + "'"), "Ok");

                }
                else
                {
                    mClient.getTurnovrClientCompleted += new EventHandler<getTurnovrClientCompletedEventArgs>(mClient_getTurnovrClientCompleted);
                    // The default lookup passes the code as its own argument and takes the sort
                    // field from cboSort, so the selected item must be a FinancialSorting.
                    mClient.getTurnovrClientAsync(tnClieAngleselection, ((FinancialSorting)cboSort.SelectedItem).SortingField, "", "",
                               "", "", ctxtAccCode.Text.Trim(),
                               null, "Ok");
                }
                IsLoading = true;
            }
        }
        private void ActionControl_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);
        }
        void ReportClientDematConf_UDSClickEvent(object sender, EventArgs e)
        {

            // The sender is a string naming the field being searched, and an empty string maps to
            // "ClientFrom".
            OptionCalledFor = (string)sender == string.Empty ? "ClientFrom" : (string)sender;

            // A new search window is built on every click and kept in mSearchBox, which the close
            // and search-done handlers use.
            mSearchBox = new LDSearchWindow();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            GridSearchColumnGenerator();
            mSearchBox.Show();

        }

        void mSearchBox_Closed(object sender, EventArgs e)
        {
            // All three handlers are detached, then SearchDone is attached again, so only that one
            // stays subscribed to the closed window.
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

        }

        /// <summary>
        /// Copies the search result into the dialog. In range mode, the first pick fills From and
        /// later picks fill To. In UDS mode, every ticked row is appended to the UDS code list.
        /// </summary>
        void mSearchBox_SearchDone(Boolean completedWork)
        {
            if (completedWork)
            {
                getClientlisttable mClientlist;
                string mUDSCodes;
                IList<getClientlisttable> selectObjectItems = new List<getClientlisttable>();
                #region  Client Search Section - From Account, To Account
                if (ReportClientDematConf.rdRange.IsChecked == true)
                {
                    mClientlist = mSearchBox.GridControl.CurrentItem as getClientlisttable;
                    if (mClientlist != null)
                    {
                        if (ReportClientDematConf.rdRange.IsChecked == true)
                        {
                            if (ReportClientDematConf.ctxtClientFrom.Text == string.Empty)
                            {
                                ReportClientDematConf.ctxtClientFrom.Text = mClientlist.FIBSACCT;
                            }
                            else if (ReportClientDematConf.ctxtClientFrom.Text != string.Empty)
                            {
                                // A pick that sorts before From clears To instead of setting it.
                                // For example, From "MEHTA" and pick "DESAI" gives a positive
                                // compare, so To is emptied.
                                if (string.Compare(ReportClientDematConf.ctxtClientFrom.Text, mClientlist.FIBSACCT) > 0)
                                {
                                    MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                    ReportClientDematConf.ctxtClientTo.Text = string.Empty;
                                }
                                else
                                    ReportClientDematConf.ctxtClientTo.Text = mClientlist.FIBSACCT;
                            }
                        }
                    }
                }
                #endregion

                if (ReportClientDematConf.rdUds.IsChecked == true)
                {
                    _Turnover.tcClientFilterString = string.Empty;
                    // Existing codes are kept, and a comma is added only if some text is already
                    // there, so new picks append to the list. Duplicates are not removed.
                    mUDSCodes = ReportClientDematConf.ctxtUdsSel.Text + (ReportClientDematConf.ctxtUdsSel.Text.Trim() == string.Empty ? string.Empty : ",");
                    selectObjectItems = new List<getClientlisttable>();
                    // molSelectedItems maps keys to lists of rows, so the lists are flattened into
                    // one row list before the ticked rows are read.
                    for (ushort j = 0; j < mSearchBox.molSelectedItems.Count; j++)
                    {
                        KeyValuePair<string, object> Item = mSearchBox.molSelectedItems.ElementAt(j);
                        foreach (var item in (Item.Value as IList<Object>))
                        {
                            selectObjectItems.Add(item as getClientlisttable);
                        }
                    }
                    foreach (getClientlisttable mclient in selectObjectItems)
                    {
                        if (mclient.NSelect)
                        {
                            mUDSCodes += mclient.OOWNCODE + ",";
                            if (_Turnover.tnAngleselection == 1)
                                _Turnover.tcClientFilterString += mclient.OOWNCODE + "," + mclient.BRCODE + ";";
                        }
                    }
                    if (mUDSCodes.Length > 0)
                    {
                        // The trailing comma is dropped. For example, existing "C01" plus a pick
                        // of C02 gives "C01,C02," and then "C01,C02". With empty text and no
                        // picks, the length is 0 and the box is left alone.
                        ReportClientDematConf.ctxtUdsSel.Text = mUDSCodes.Substring(0, mUDSCodes.Length - 1);
                    }
                }
            }
            // The window is hidden, not closed, and its data context is cleared. This runs whether
            // or not the search completed.
            mSearchBox.Hide();
            completedWork = false;
            mSearchBox.DataContext = null;
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
        }
    }
}
