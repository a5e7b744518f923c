/*
 * Handles asynchronous report-service results for the TransactionBook control and drives its
 * refresh. Pledge-balance results are routed by their UserState token: zoom tokens fill the zoom
 * grids, and the plain result fills grdTrnBook. Pledge-breakup results arrive on a second client,
 * mClient1, and fill grdPledBrk. Cash-equivalent results, depending on the token, start a file
 * download, open zoom tabs, show an API-response tab, or fill grdFlushOutClient plus one extra tab
 * per further list. The handlers share _PledgeBalance, _CashEquBal, mContainer, IsLoading and
 * MainTabCtrl, and double-clicking a generated grid row requests another cash-equivalent zoom.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using Microsoft.Win32;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.Xpf.Core;
using System.Xml.Serialization;
using System.Xml.Linq;
using DevExpress.Xpf.Grid.TreeList.Printing;
using TalteTra;
using FenraTo.MainReportProxy;
using System.ServiceModel;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// UserState tells the calls apart: null is the main pledge-balance request, and "2886Zoom"
        /// or "2886SplitZoom" are drill-down requests.
        /// </summary>
        private void mClient_Subscriptionchargesstatus2885Completed(object sender, SubscriptionchargesstatusCompletedEventArgs e)
        {
            IsLoading = false;
            // The handler is detached only after a call made without a token, so after a zoom call
            // it stays subscribed for the next completion.
            if (e.UserState == null)
                this.mClient.SubscriptionchargesstatusCompleted -= new EventHandler<SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed);
            // The cached list is cleared before decoding, so a failed decode leaves null rather
            // than the previous result.
            _PledgeBalance = null;
            // Nothing is shown unless DeCompressor.ErrorHandle accepts the call's error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                List<clsZipFile> mObjfile = new List<clsZipFile>();
                List<MarPOAPLedZoom> mZoom = null;
                if (Convert.ToString(e.UserState) == "2886Zoom" && DeCompressor.Execute<List<MarPOAPLedZoom>>(e.Result, out mZoom))
                {
                    // Tab index 1 of lytGrpTrans holds the zoom grids, so each zoom branch
                    // switches to it after binding.
                    grdZoom.ItemsSource = mZoom;
                    lytGrpTrans.SelectedTabIndex = 1;
                    grdZoom.Focus();
                }
                else if (Convert.ToString(e.UserState) == "2886SplitZoom" && DeCompressor.Execute<List<MarPOAPLedZoom>>(e.Result, out mZoom))
                {
                    // The split zoom uses the same result type as the plain zoom, but it binds to
                    // the second zoom grid, grdZoom1.
                    grdZoom1.ItemsSource = mZoom;
                    lytGrpTrans.SelectedTabIndex = 1;
                    grdZoom1.Focus();
                }
                else
                {
                    // For option "brMarginPled2886" the result is a list of zipped chunks, which
                    // DeSerializeLarge rebuilds into the balance list. Any other option is decoded
                    // straight into _PledgeBalance.
                    if (OptionType == "brMarginPled2886" && DeCompressor.Execute<List<clsZipFile>>(e.Result, out mObjfile))
                    {
                        // When a "Margin Repledge" selection is loaded, the selection combo is
                        // locked so the shown data keeps matching it.
                        if (cboSelection.Text.Contains("Margin Repledge"))
                            cboSelection.IsEnabled = false;
                        grdTrnBook.ItemsSource = DeCompressor.DeSerializeLarge<ModPledgeReplLdgebalanceSC>(mObjfile);
                    }
                    else if (DeCompressor.Execute<List<ModPledgeReplLdgebalanceSC>>(e.Result, out _PledgeBalance))
                    {
                        grdTrnBook.ItemsSource = _PledgeBalance;
                    }

                    // Print and Export are enabled and the grid is focused even when neither
                    // decode succeeded.
                    BtnBasic.EnableButton(ButtonType.Print, true);
                    BtnBasic.EnableButton(ButtonType.Export, true);
                    grdTrnBook.Focus();
                }
            }
        }

        /// <summary>
        /// Completion for the second client, mClient1. It follows the same detach-on-null-token
        /// rule as the handler above, but it accepts only the chunked format.
        /// </summary>
        private void mClient_Subscriptionchargesstatus2885Completed1(object sender, SubscriptionchargesstatusCompletedEventArgs e)
        {
            IsLoading = false;
            if (e.UserState == null)
                this.mClient1.SubscriptionchargesstatusCompleted -= new EventHandler<SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed1);
            _PledgeBalance = null;
            List<Model.clsZipFile> mObjfile = new List<Model.clsZipFile>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.clsZipFile>>(e.Result, out mObjfile))
            {
                // The pledge-breakup layout group stays hidden until a breakup result has been
                // decoded.
                lyGrid3.Visibility = System.Windows.Visibility.Visible;
                lyGrid3.Header = "Pledge Breakup";
                grdPledBrk.ItemsSource = DeCompressor.DeSerializeLarge<ModPledgeReplLdgebalanceSC>(mObjfile);
            }
        }

        /// <summary>
        /// Handles every cash-equivalent balance request. UserState selects the mode: export, zoom,
        /// API upload, or the normal load.
        /// </summary>
        private void mClient_getCashEquivalentBalanceCompleted(object sender, getCashEquivalentBalanceCompletedEventArgs e)
        {
            try
            {
                // The handler is detached on every completion, so each request must subscribe it
                // again.
                this.mClient.getCashEquivalentBalanceCompleted -= new EventHandler<getCashEquivalentBalanceCompletedEventArgs>(mClient_getCashEquivalentBalanceCompleted);
                IsLoading = false;
                // mContainer is reset first, so the branches below only see the container decoded
                // from this result.
                mContainer = null;

                // The export mode is matched by substring and does not decode the result. It only
                // takes the server-side file name from e.ExpFileName and asks the user where to
                // save the file. If the user cancels the dialog, nothing further happens.
                if (DeCompressor.ErrorHandle(e.Error) && Convert.ToString(e.UserState).Contains("brSEBIInspec2871Export"))
                {
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    FileName = e.ExpFileName;
                    fileDialog = new SaveFileDialog();
                    fileDialog.DefaultFileName = FileName;
                    bool? result = fileDialog.ShowDialog();
                    if (result == true)
                    {
                        // The target stream is opened before DownloadFile starts. The download
                        // finishes in DownloadEngine_DownloadFileCompleted.
                        DownloadEngine.fileStream = fileDialog.OpenFile();
                        DownloadEngine.fileDialog = fileDialog;
                        DownloadEngine.DownloadFile(FileName, fileDialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    // Zoom results hold up to four lists, and the list index picks the tab header
                    // and the column layout: 0 and 1 use layout 2, 2 uses layout 3, and 3 uses
                    // layout 4. Empty lists are skipped. The method then returns, so the main grid
                    // and the existing tabs are left untouched.
                    if (Convert.ToString(e.UserState) == "brSEBIInspec2871Zoom")
                    {
                        for (int Count = 0; Count < mContainer.Count; Count++)
                        {
                            _CashEquBal = DeCompressor.Execute<List<CashEquivalentBalance>>(mContainer[Count].ListItem);
                            if (_CashEquBal != null && _CashEquBal.Count > 0)
                            {
                                DXTabItem aNewTab = new DXTabItem();
                                GridControl aview = new GridControl();
                                EvraNex _View = new EvraNex();
                                // Zoom tabs can be hidden by the user, unlike the tabs built by
                                // the normal load.
                                aNewTab.AllowHide = DevExpress.Utils.DefaultBoolean.True;
                                aview.View = _View;
                                switch (Count)
                                {
                                    case 0:
                                        aNewTab.Header = "Creditors Balance-" + tdTranDt.ToString("dd/MM/yyyy");
                                        GridColGen_2871(aview, 2);
                                        break;
                                    case 1:
                                        aNewTab.Header = "Debtors Balance-" + tdTranDt.ToString("dd/MM/yyyy");
                                        GridColGen_2871(aview, 2);
                                        break;
                                    case 2:
                                        aNewTab.Header = "Exchange Collateral.-" + tdTranDt.ToString("dd/MM/yyyy");
                                        GridColGen_2871(aview, 3);
                                        break;
                                    case 3:
                                        aNewTab.Header = "Credit Margin Details-" + tdTranDt.ToString("dd/MM/yyyy");
                                        GridColGen_2871(aview, 4);
                                        break;
                                }
                                // Zoom grids get the same double-click handler, so the user can
                                // drill down again from a zoom tab.
                                _View.RowDoubleClick += new RowDoubleClickEventHandler(dgView_RowDoubleClick);
                                aview.ItemsSource = _CashEquBal;
                                aNewTab.Content = aview;
                                MainTabCtrl.Items.Add(aNewTab);
                            }
                        }
                        return;
                    }
                    // API mode reads only the first list and shows it with the Status column
                    // visible. If that list is empty, the code falls through to the normal load
                    // below.
                    if (Convert.ToString(e.UserState).Contains("brSEBIInspec2871API"))
                    {
                        _CashEquBal = DeCompressor.Execute<List<CashEquivalentBalance>>(mContainer[0].ListItem);
                        if (_CashEquBal != null && _CashEquBal.Count > 0)
                        {
                            DXTabItem aNewTab = new DXTabItem();
                            GridControl aview = new GridControl();
                            EvraNex _View = new EvraNex();
                            aview.View = _View;
                            GridColGen_2871(aview, 0);
                            aNewTab.Header = "API Response";
                            aview.Columns["Status"].Visible = true;
                            aview.ItemsSource = _CashEquBal;
                            aNewTab.Content = aview;
                            MainTabCtrl.Items.Add(aNewTab);
                            aNewTab.IsSelected = true;
                            MessageHelper.Show("Cash Equivalant API uploaded please check the Status on Grid");
                            return;
                        }
                    }

                    // All tabs after the first three are removed before new ones are added. For
                    // example, with 5 tabs, indices 4 and then 3 are removed. The loop runs
                    // backwards so that each removal does not shift a tab still waiting to be
                    // visited.
                    for (int Count = MainTabCtrl.Items.Count - 1; Count > 2; Count--)
                    {
                        MainTabCtrl.Items.Remove(MainTabCtrl.Items[Count]);
                    }
                    // With the new format checked, the main grid's columns are rebuilt with layout
                    // 0 before the data is bound.
                    if (chkNewFormat.IsChecked == true)
                        GridColGen_2871(grdFlushOutClient, 0);

                    if (mContainer != null && mContainer.Count > 0)
                        _CashEquBal = DeCompressor.Execute<List<CashEquivalentBalance>>(mContainer[0].ListItem);
                    // These file names are stored for the later export and API actions.
                    tcXMLFileName = e.XMLFileName;
                    tcExportFileName = e.ExpFileName;

                    if (_CashEquBal != null && _CashEquBal.Count > 0)
                    {
                        BtnBasic.EnableButton(ButtonType.ExportAPI, true);
                        grdFlushOutClient.View.AllowEditing = false;
                        grdFlushOutClient.ItemsSource = _CashEquBal;
                        grdFlushOutClient.Focus();
                        grdFlushOutClient.CurrentColumn = (ColumnBase)grdFlushOutClient.Columns[0];
                        // The main tab header is built as the first row's CommExch, three spaces,
                        // then DTRANSDATE formatted as dd-MMM-yyyy.
                        this.tabTrn.Header = _CashEquBal[0].CommExch + "   " + _CashEquBal[0].DTRANSDATE.ToString("dd-MMM-yyyy");
                    }

                    // Index 0 has already filled the main grid, so the loop starts at 1 and adds a
                    // tab for each non-empty list. When the summary option is checked, the last
                    // list becomes a "Summary" tab with layout 1 and drill-down. After the loop,
                    // _CashEquBal holds the last list decoded, not the main grid's list.
                    for (int Count = 1; Count < mContainer.Count; Count++)
                    {
                        _CashEquBal = DeCompressor.Execute<List<CashEquivalentBalance>>(mContainer[Count].ListItem);
                        if (_CashEquBal != null && _CashEquBal.Count > 0)
                        {
                            BtnBasic.EnableButton(ButtonType.ExportAPI, true);
                            grdFlushOutClient.View.AllowEditing = false;
                            DXTabItem aNewTab = new DXTabItem();
                            GridControl aview = new GridControl();
                            EvraNex _View = new EvraNex();
                            aview.View = _View;
                            if (chkSummFile.IsChecked == true && Count == (mContainer.Count - 1))
                            {
                                GridColGen_2871(aview, 1);
                                aNewTab.Header = "Summary";
                                _View.RowDoubleClick += new RowDoubleClickEventHandler(dgView_RowDoubleClick);
                            }
                            else
                            {
                                GridColGen_2871(aview, 0);
                                aNewTab.Header = _CashEquBal[0].CommExch + "   " + _CashEquBal[0].DTRANSDATE.ToString("dd-MMM-yyyy");
                            }
                            aview.ItemsSource = _CashEquBal;
                            aNewTab.Content = aview;
                            MainTabCtrl.Items.Add(aNewTab);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // IsLoading is reset here too, so a failure does not leave the loading state on.
                // The error is logged under this method's name.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The selected row's DTRANSACTIONDT is passed with the "brSEBIInspec2871Zoom" token, which
        /// the cash-equivalent handler's zoom branch checks for.
        /// </summary>
        private void dgView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            EvraNex view = (EvraNex)sender;
            CashEquivalentBalance _Cash = (CashEquivalentBalance)view.Grid.SelectedItem;
            brSEBIInspec2871("brSEBIInspec2871Zoom", _Cash.DTRANSACTIONDT);
        }

        /// <summary>
        /// Locks the filter controls, then starts the request that matches OptionType. Only
        /// "brShareRegis1441" sends a request; for any other option, only the UI changes take
        /// effect.
        /// </summary>
        public void RefreshClick()
        {
            FormatComboFlag = true;
            IsZoomClick = true;
            lblTransDate.Visibility = System.Windows.Visibility.Collapsed;
            lytTokenFrom.Visibility = System.Windows.Visibility.Collapsed;
            layoutchk.Visibility = System.Windows.Visibility.Collapsed;
            cboTransType.IsEnabled = false;
            dtStart.IsEnabled = false;
            dtEnd.IsEnabled = false;
            lblExchangeBooktype.IsEnabled = false;
            BtnBasic.EnableButton(ButtonType.Export, true);
            // A new client is created on each refresh, so the completion handler is attached to
            // that new instance.
            mClient = ServiceFactory.CreateMainReportsClient();
            switch (OptionType)
            {
                case "brShareRegis1441":
                    // When the date check fails, the method returns after the controls have
                    // already been locked and the client replaced.
                    if (!Helper.datecheckwithmindt(dtStart.DateTime, dtEnd.DateTime, null))
                        return;
                    this.mClient.getDematregisterCompleted += new EventHandler<getDematregisterCompletedEventArgs>(mClient_getDematregisterCompleted);
                    mClient.getDematregisterAsync(PrepareExchangeOption("Demat"), cboTransType.Text, dtStart.DateTime, dtEnd.DateTime, tcScripFilter, tcClientFilter, true);
                    // The grid is cleared after the asynchronous call is sent. IsLoading stays
                    // true until the completion handler resets it.
                    grdTrnBook.ItemsSource = null;
                    IsLoading = true;
                    break;
            }
        }
    }
}
