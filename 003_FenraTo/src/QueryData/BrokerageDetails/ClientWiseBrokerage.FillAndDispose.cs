/*
 * Drives the client-wise brokerage query screen. It switches the text-output controls on and off
 * and sets up the filter defaults. It loads the exchange, book type, product, firm, branch, region
 * and zone lists from one asynchronous service call. It also detaches event handlers and releases
 * control and service references when the screen is torn down. FillDetails should run before the
 * lists are used, and DisposeLocalObjects is the matching teardown.
 */
using DevExpress.Xpf.Charts;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media;

using System.Windows.Controls;
using System.Windows.Documents;

using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using System.Reflection;
using FenraTo.LDErrorWriter;
using DevExpress;
using DevExpress.Data;
using System.Windows.Controls.Primitives;


namespace FenraTo.QueryData.BrokerageDetails
{
    public partial class ClientWiseBrokerage : AppControls.BaseControl
    {
        /// <summary>
        /// Only the file name, copies, account, output, order and ascending controls follow flag
        /// directly. The range, user-defined selection and from/to controls are set from the
        /// current check states whatever flag is.
        /// </summary>
        public void DosEnableDisable(bool flag)
        {
            ctxtFilename.IsEnabled = flag;
            spnCopies.IsEnabled = flag;
            chkAccount.IsEnabled = flag;
            cboOutPut.IsEnabled = flag;
            cboOrder.IsEnabled = flag;
            // The range and user-defined radio buttons are usable only when the account box is
            // unchecked and the alphabetic box is checked; a null check state counts as neither.
            radRange.IsEnabled = (chkAccount.IsChecked == false && chkAlpha.IsChecked == true);
            radUds.IsEnabled = (chkAccount.IsChecked == false && chkAlpha.IsChecked == true);

            // The two range boxes need their radio button both enabled and checked. So if the
            // alphabetic box is unchecked, the range stays locked even if radRange is still
            // checked.
            ctxtRange.IsEnabled = (radRange.IsEnabled && radRange.IsChecked == true) ? true : false;
            ctxtRangeTo.IsEnabled = (radRange.IsEnabled && radRange.IsChecked == true) ? true : false;
            // Unlike the range boxes, this depends only on radUds being checked, not on whether
            // radUds is enabled.
            ctxtUdsSelection.IsEnabled = (radUds.IsChecked == true) ? true : false;

            // Account numbers can be typed unless the account box is checked. An unchecked or null
            // state leaves these boxes enabled.
            ntxtFrom.IsEnabled = (chkAccount.IsChecked == true) ? false : true;
            ntxtTo.IsEnabled = (chkAccount.IsChecked == true) ? false : true;

            chkAscending.IsEnabled = flag;
        }

        /// <summary>
        /// Resets the filters to their defaults and then starts the master-data request. The
        /// dropdowns are filled later, in the completion handler, once the service returns.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                chkEntireExch.IsChecked = true;
                chkEntireBookType.IsChecked = true;
                cbcProdCat.IsEnabled = false;
                leRegion.IsEnabled = false;
                leBranch.IsEnabled = false;
                cbcZone.IsEnabled = false;
                spnSettlement.IsEnabled = false;
                spnSettlementTo.IsEnabled = false;
                cbcFirm.IsEnabled = true;

                // Both ends of the settlement range start at the company value and stay disabled
                // until other code enables them.
                spnSettlement.Text = CurrentCompany.NVALLAN;
                spnSettlementTo.Text = CurrentCompany.NVALLAN;

                // The report level choice is fixed at two local entries, and both display and
                // value come from Str1.
                System.Collections.Generic.List<Model.tblld> loReportTypes = new System.Collections.Generic.List<Model.tblld>();
                loReportTypes.Add(new Model.tblld() { Str1 = "Consolidated" });
                loReportTypes.Add(new Model.tblld() { Str1 = "Exchange Level" });
                cbcReportLevel.ValueMember = "Str1";
                cbcReportLevel.DisplayMember = "Str1";
                cbcReportLevel.SelectedIndex = 0;
                cbcReportLevel.ItemsSource = loReportTypes;

                loReportTypes = null;
                ChangeOption(OptionType);
                // For this option type the print action is hidden and the OK button group is
                // disabled, after ChangeOption has applied its own settings.
                if (OptionType == "PersonalAd2588")
                {
                    //Now Hide The Print Functionality 
                    BtnBasic.ShowPrint = false;
                    BtnBasic.EnableButton(AppControls.ButtonType.CRUD_grpOK, false);
                }

                // Both company dates must be exactly day/month/four-digit year, for example
                // "05/03/2024". Any other form throws, which skips the service call below and ends
                // in the catch block.
                ddpFromDate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalStartdate, @"dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                ddpToDate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalEnddate, @"dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));


                // Marks the screen busy until the completion handler below clears it.
                IsLoading = true;

                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                // Runs when the request completes, after FillDetails has returned. Exceptions
                // thrown here are not caught by this method's try block.
                loWebSrv.getBrokergeDetailsCompleted += new EventHandler<getBrokergeDetailsCompletedEventArgs>((src, e) =>
                    {

                        IsLoading = false;
                        List<Model.ListContainer> loResult = null;

                        // The lists are filled only when no error was reported and the result
                        // unpacked into loResult.
                        if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out loResult))
                        {
                            // The result is positional: 0 exchanges, 1 book types, 2 products, 3
                            // firms, 4 branches, 5 regions, 6 zones.
                            cbcExchange.ItemsSource = (DeCompressor.Execute<List<Model.getExchangemaster>>(loResult[0].ListItem));
                            _ExchangMaster = DeCompressor.Execute<List<Model.getExchangemaster>>(loResult[0].ListItem);
                            cbcExchange.DisplayMember = "CODE";
                            cbcExchange.ValueMember = "CODE";
                            cbcExchange.SelectedIndex = 0;

                            cbcProdCat.ItemsSource = (DeCompressor.Execute<List<Model.GetProductMaster>>(loResult[2].ListItem));
                            _prodMaster = DeCompressor.Execute<List<Model.GetProductMaster>>(loResult[2].ListItem);
                            cbcProdCat.DisplayMember = "CPRODUCTDESCRIPTION";
                            cbcProdCat.ValueMember = "NPRODUCTCODE";
                            cbcProdCat.SelectedIndex = 0;

                            cbcFirm.ItemsSource = (DeCompressor.Execute<List<Model.GetFirmMaster>>(loResult[3].ListItem));
                            cbcFirm.DisplayMember = "CUSERFIRMCODE";
                            cbcFirm.ValueMember = "CFIRMNAME";
                            // Selects the firm whose code matches the company's firm number. If
                            // several match, the last one wins; if none match, no index is set
                            // here.
                            List<Model.GetFirmMaster> objfirm = (List<Model.GetFirmMaster>)cbcFirm.ItemsSource;
                            int cbcfirmCount = cbcFirm.Items.Count;
                            for (int values = 0; values <= objfirm.Count - 1; values++)
                            {
                                if (objfirm[values].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                                {
                                    cbcFirm.SelectedIndex = values;
                                }
                            }

                            // Rebuilds the book type list from the exchanges currently selected.
                            // Each pass replaces ItemsSource, so with several exchanges only the
                            // last one's book types remain.
                            for (int values = 0; values <= cbcExchange.SelectedItems.Count - 1; values++)
                            {
                                Model.getExchangemaster cbcExchSelectedItem = (Model.getExchangemaster)cbcExchange.SelectedItems[values];

                                var objbook = new List<Model.Booktype>();

                                objbook.AddRange((from item in DeCompressor.Execute<List<Model.Booktype>>(loResult[1].ListItem)
                                                  where item._nexchcode == cbcExchSelectedItem._nexchcode
                                                  select item).ToList<Model.Booktype>());
                                cbcBookType.ItemsSource = objbook;
                                cbcBookType.DisplayMember = "BookType";
                                cbcBookType.ValueMember = "BookType";
                                cbcBookType.SelectedIndex = 0;

                                // Keeps the full, unfiltered book type list so it can be filtered
                                // again when the exchange changes.
                                _BookType = DeCompressor.Execute<List<Model.Booktype>>(loResult[1].ListItem);
                            }


                            _Branchcode = DeCompressor.Execute<List<Model.GetBranchMaster>>(loResult[4].ListItem);
                            leBranch.ItemsSource = _Branchcode;
                            // Branch and region default to the first entry, and only when the list
                            // is non-empty.
                            if (_Branchcode.Any())
                                leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;

                            _Regioncode = DeCompressor.Execute<List<Model.GetRegionMaster>>(loResult[5].ListItem);
                            leRegion.ItemsSource = _Regioncode;
                            if (_Regioncode.Any())
                                leRegion.Text = _Regioncode.FirstOrDefault().CROCODE;

                            _ZonalMaster = DeCompressor.Execute<List<Model.GetZonalMaster>>(loResult[6].ListItem);
                            cbcZone.ItemsSource = _ZonalMaster;
                            cbcZone.DisplayMember = "CZOCODE";
                            cbcZone.ValueMember = "CZOCODE";
                            cbcZone.SelectedIndex = 0;


                            // Selecting all zones before attaching the SelectedIndexChanged
                            // handler keeps that initial bulk selection from reaching
                            // cbcZone_SelectedIndexChanged.
                            cbcZone.SelectAllItems();
                            cbcZone.SelectedIndexChanged += new System.Windows.RoutedEventHandler(cbcZone_SelectedIndexChanged);
                        }

                        // This is attached whether or not the call succeeded, so the zone popup is
                        // handled even when the lists failed to load.
                        cbcZone.PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcZone_PopupClosed);

                    });

                // Returns at once. The handler above fills the controls when the response arrives.
                loWebSrv.getBrokergeDetailsAsync();

                GetTtype();
                // Focus is deferred so it is applied after the current layout pass rather than
                // while the screen is still being built.
                this.DelayedExecute(() =>
                    {
                        chkEntireExch.Focus();
                    });
                chkEntireExch.BorderBrush = System.Windows.Media.Brushes.Orange;
            }
            catch (Exception excep)
            {
                // Clears the busy flag so a failure in the synchronous part, such as a date parse
                // error, does not leave the screen marked as loading.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(excep.Message, excep.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Tears down the screen in a fixed order: it stops pending service calls, removes
        /// handlers, then drops references. Several controls, such as cbcZone, cbcExchange,
        /// leRegion and leBranch, are used without a null check and are then set to null, so a
        /// second call would throw.
        /// </summary>
        private void DisposeLocalObjects()
        {
            // The client is aborted before its completion handlers are removed, so an in-flight
            // reply is not processed against a screen being torn down.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getBrokerageCompleted -= loWebSrv_getBrokerageCompleted;
                loWebSrv.getClientlisttableCompleted -= loWebSrv_getClientlistableCompleted;
                loWebSrv.getCompanylisttableCompleted -= loWebSrv_getCompanylisttableCompleted;
                loWebSrv.getDosFileCompleted -= loWebSrv1_getDosFileCompleted;
                loWebSrv = null;
            }
            if (loRptBrokSrv != null)
            {
                loRptBrokSrv.Abort();
                // Removing a freshly built delegate still works, because C# delegate equality
                // compares the target object and method, not the instance.
                loRptBrokSrv.getBrokerageCompleted -= new EventHandler<FenraTo.ReportDataProxy.getBrokerageCompletedEventArgs>(loRptBrokSrv_getBrokerageCompleted);
                loRptBrokSrv = null;
            }
            ClientBrokFile.Closed -= new EventHandler(ClientBrokFile_Closed);
            cbcZone.KeyDown -= ComboBoxKeyEvent;
            cbcExchange.KeyDown -= ComboBoxKeyEvent;
            cbcBookType.KeyDown -= ComboBoxKeyEvent;
            cbcFirm.KeyDown -= ComboBoxKeyEvent;
            cbcProdCat.KeyDown -= ComboBoxKeyEvent;
            cboOrder.KeyDown -= ComboBoxKeyEvent;
            cboOutPut.KeyDown -= ComboBoxKeyEvent;
            cbcZone.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cbcZone_PopupClosed);

            ((DevExpress.Xpf.Grid.TableView)grVwBrokerageView).RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grVwBrokerageView_RowDoubleClick);
            if (gcUds != null)
            {
                gcUds.SearchDone -= gcUds_SearchDone;
                gcUds.RadioButtonChecked -= gc_RadioButtonChecked;
                gcUds = null;
            }

            // Each handler is detached before its field is set to null, because unsubscribing
            // through a null field would throw NullReferenceException.
            cbcZone.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cbcZone_SelectedIndexChanged);
            cbcZone.ItemsSource = null;
            cbcZone = null;


            cbcExchange.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            cbcExchange.ItemsSource = null;
            cbcExchange = null;
            cbcFirm.ItemsSource = null;
            cbcFirm = null;

            leRegion.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leRegion_PopupClosed);
            leRegion.ItemsSource = null;
            leRegion = null;

            leBranch.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leBranch_PopupClosed);
            leBranch.ItemsSource = null;
            leBranch = null;

            // These controls are checked for null first, so earlier steps or the layout can leave
            // them unset without breaking teardown.
            if (chkAlpha != null)
            {
                chkAlpha.Checked -= new System.Windows.RoutedEventHandler(chkAlpha_Checked);
                chkAlpha.Unchecked -= new System.Windows.RoutedEventHandler(chkAlpha_Unchecked);
                chkAlpha = null;
            }
            if (chkBranch != null)
                chkBranch.Checked -= new System.Windows.RoutedEventHandler(chkBranch_Checked);
            if (chkEntireBookType != null)
            {
                chkEntireBookType.Checked -= new System.Windows.RoutedEventHandler(chkEntireBookType_Checked);
                chkEntireBookType.Unchecked -= new System.Windows.RoutedEventHandler(chkEntireBookType_Unchecked);
            }
            if (chkEntireExch != null)
                chkEntireExch.Checked -= new System.Windows.RoutedEventHandler(chkEntireExch_Checked);
            if (chkFirm != null)
                chkFirm.Checked -= new System.Windows.RoutedEventHandler(chkFirm_Checked);
            // The remaining fields are only cleared, not unhooked. Any handlers they need removed
            // were detached above, before the fields were set to null.
            if (chkPageSkip != null)
                chkPageSkip = null;
            if (chkAscending != null)
                chkAscending = null;
            if (chkZone != null)
                chkZone = null;
            if (chkRegion != null)
                chkRegion = null;
            if (chkProduct != null)
                chkProduct = null;
            if (chkFirm != null)
                chkFirm = null;
            if (chkEntireExch != null)
                chkEntireExch = null;
            if (chkEntireBookType != null)
                chkEntireBookType = null;
            if (chkBranch != null)
                chkBranch = null;
            if (lygrpBranch != null)
                lygrpBranch = null;
            if (lyoutCtrl != null)
                lyoutCtrl = null;
            if (lyoutCtrl1 != null)
                lyoutCtrl1 = null;
            if (lyoutgr1 != null)
                lyoutgr1 = null;
            if (lyoutgrp != null)
                lyoutgrp = null;
            if (lytactaplha != null)
                lytactaplha = null;
            if (lytascignore != null)
                lytascignore = null;
            if (lytfromto != null)
                lytfromto = null;
            if (lytProduct != null)
                lytProduct = null;
            if (lytReport != null)
                lytReport = null;
            if (lytZone != null)
                lytZone = null;
            if (navCrudOK != null)
                navCrudOK = null;
        }
    }
}
