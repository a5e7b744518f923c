/*
 * Handles the SMS, save and default-setting commands of the ageing screen, and branches on the
 * menu option in tcOption and on the selected tab. fnSmsClick turns the rows currently visible in
 * a grid into SMSSEND rows and shows them in a new LDSendSMS dialog. SaveClick asks for
 * confirmation, collects the client codes whose Inactive cell is "1", sends them through an
 * asynchronous service call and locks the filters with EnableDisable(false). CommandSaveSetting
 * copies the filter controls into a normalageingsetting, serializes it and stores it under a key
 * chosen from tcOption, or deletes that key when the user cancels. The methods share the fields
 * gcSMS, _lcSortedList, CallSMS, lcString and loSvc1.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.TreeList;
using LD;
using TalteTra;
using Model;
using FenraTo.Common;
using DevExpress.Xpf.Editors;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Ageingacrossyear.xaml
    /// </summary>
    public partial class Ageingacrossyear : AppControls.BaseControl
    {
        // The menu options this screen opens under and the keys its default settings are saved under;
        // only their names are used (ToString).
        private enum EnumKeyForSetDefaultSetting { brDebtorsCre1834, brDebtorsCre1837, brNOWFrontEn2573, brclistats2968, DebtorsCre1834, DebtorsCre1837 }

        #region SMSClick

        /// <summary>
        /// Follows one of three paths: the brclistats2968 option always uses the debtor/creditor
        /// grid, and for other options tab 1 uses the SEBI grid and any other tab uses the
        /// debtor/creditor grid. The paths differ in their client-count gate and in how they filter
        /// rows on SendSMS.
        /// </summary>
        private void fnSmsClick()
        {
            AppControls.ErrorWindow.Result msgResult;
            if (tcOption == EnumKeyForSetDefaultSetting.brclistats2968.ToString())
            {
                msgResult = AppControls.MessageHelper.Show("Would you like to send the SMS for SEBI Creditors ", "Download Data", AppControls.MsgBoxBtnType.YesNo);
                if (msgResult == AppControls.ErrorWindow.Result.No)
                    return;

                if (grdDebtCredtAnalysis.ItemsSource != null)
                {
                    // Distinct client codes come from the backing list _lstDebtCredtAgeing, not
                    // from the grid. Only their count is used, as a gate before the dialog is
                    // built.
                    var lstSEBICode = _lstDebtCredtAgeing.Select(x => x.ClientCode).Distinct().ToList();
                    if (lstSEBICode.Count() > 0)
                    {
                        // A fresh LDSendSMS is created on every click, so selections and statuses
                        // from an earlier dialog are not carried over.
                        CallSMS = false;
                        gcSMS = new LDSendSMS();
                        gcSMS.grdSMSDetails.Width = 1060;
                        gcSMS.grdSMSDetails.Height = 500;
                        gcSMS.nReportCode = 1;
                        gcSMS.IsSizable = true;
                        gcSMS.btnSrchCnfm.IsEnabled = true;
                        gcSMS.btnSrchCncl.IsEnabled = true;
                        gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.GridControl.ShowLoadingPanel = true;
                        List<AgeingAcrossYearSC> filteredItems = new List<AgeingAcrossYearSC>();
                        // Only VisibleItems are read, so rows hidden by the grid's own filtering
                        // get no SMS. What the user sees decides the recipients.
                        foreach (AgeingAcrossYearSC loSC in grdDebtCredtAnalysis.VisibleItems)
                        {
                            filteredItems.Add(loSC);
                        }
                        if (filteredItems != null && filteredItems.Count > 0)
                        {
                            _lcSortedList = null;
                            // This path drops rows with an empty Mobile or message and rows whose
                            // SendSMS is exactly "N". Any other SendSMS value, including blank,
                            // still gets a message. Each row starts selected with an empty status
                            // and is sorted by client name.
                            _lcSortedList = filteredItems.Where(a => a.Mobile != "" && a.SMSMessage != "" && a.SendSMS != "N").Select(a => new SMSSEND
                            {
                                CCLIENTCODE = a.ClientCode,
                                CCLIENTNAME = a.ClientName,
                                CMOBILE = a.Mobile,
                                CMESSAGE = a.SMSMessage,
                                CSTATUS = "",
                                NSelect = true,
                            }).OrderBy(a => a.CCLIENTNAME).ToList();
                            if (_lcSortedList == null)
                                AppControls.MessageHelper.Show("No Data Found ", "MessageBox");
                            else
                            {
                                gcSMS.GridControl.ItemsSource = _lcSortedList;
                                gcSMS.GridControl.ShowLoadingPanel = false;
                            }
                            // The dialog opens even when every visible row was filtered out, and
                            // then shows an empty grid.
                            gcSMS.ShowDialog();
                        }
                    }
                }
                else
                    AppControls.MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                // Returns so the tab-based prompt below does not also run for this option.
                return;
            }

            // The prompt names the report from the tab: index 0 reads "Ageing Report", any other
            // index reads "SEBI Ageing".
            msgResult = AppControls.MessageHelper.Show("Would you like to send the SMS for " + (tbCntl.SelectedIndex == 0 ? "Ageing Report" : "SEBI Ageing"), "Download Data", AppControls.MsgBoxBtnType.YesNo);
            if (msgResult == AppControls.ErrorWindow.Result.No)
                return;

            // Tab 1 reads grdSEBI and _lstSEBItAgeing. Every other tab falls through to the
            // debtor/creditor grid.
            if (tbCntl.SelectedIndex == 1) //SEBI        
            {
                if (grdSEBI.ItemsSource != null)
                {
                    var lstSEBICode = _lstSEBItAgeing.Select(x => x.ClientCode).Distinct().ToList();
                    // Here one distinct client is enough to open the dialog. With none, CallSMS is
                    // set to true instead.
                    if (lstSEBICode.Count() > 0)
                    {
                        CallSMS = false;
                        gcSMS = new LDSendSMS();
                        gcSMS.grdSMSDetails.Width = 1060;
                        gcSMS.grdSMSDetails.Height = 500;
                        gcSMS.nReportCode = 1;
                        gcSMS.IsSizable = true;
                        gcSMS.btnSrchCnfm.IsEnabled = true;
                        gcSMS.btnSrchCncl.IsEnabled = true;
                        gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.GridControl.ShowLoadingPanel = true;
                        List<AgeingAcrossYearSC> filteredItems = new List<AgeingAcrossYearSC>();
                        foreach (AgeingAcrossYearSC loSC in grdSEBI.VisibleItems)
                        {
                            filteredItems.Add(loSC);
                        }
                        if (filteredItems != null && filteredItems.Count > 0)
                        {
                            _lcSortedList = null;
                            // The SEBI path projects first and then filters on CMOBILE and
                            // CMESSAGE. It does not look at SendSMS at all.
                            _lcSortedList = filteredItems.Select(a => new SMSSEND
                            {
                                CCLIENTCODE = a.ClientCode,
                                CCLIENTNAME = a.ClientName,
                                CMOBILE = a.Mobile,
                                CMESSAGE = a.SMSMessage,
                                CSTATUS = "",
                                NSelect = true,
                            }).Where(a => a.CMOBILE != "" && a.CMESSAGE != "").OrderBy(a => a.CCLIENTNAME).ToList();
                            gcSMS.GridControl.ItemsSource = _lcSortedList;
                            gcSMS.GridControl.ShowLoadingPanel = false;
                            gcSMS.ShowDialog();
                        }
                    }
                    else
                    {
                        // CallSMS is set to true, rather than false, when the backing list holds
                        // no client codes.
                        CallSMS = true;
                    }
                }
                else
                {
                    AppControls.MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                }                
            }
            else// Other
            {
                if (grdDebtCredtAnalysis.ItemsSource != null)
                {
                    var lstClientCode = _lstDebtCredtAgeing.Select(x => x.ClientCode).Distinct().ToList();
                    // This path needs more than one distinct client code. With exactly one client,
                    // e.g. a list holding only one code, no dialog opens and CallSMS becomes true.
                    if (lstClientCode.Count() > 1)
                    {
                        CallSMS = false;
                        gcSMS = new LDSendSMS();
                        gcSMS.grdSMSDetails.Width = 1060;
                        gcSMS.grdSMSDetails.Height = 500;
                        gcSMS.nReportCode = 1;
                        gcSMS.IsSizable = true;
                        gcSMS.btnSrchCnfm.IsEnabled = true;
                        gcSMS.btnSrchCncl.IsEnabled = true;
                        gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.GridControl.ShowLoadingPanel = true;
                        List<AgeingAcrossYearSC> filteredItems = new List<AgeingAcrossYearSC>();
                        foreach (AgeingAcrossYearSC loSC in grdDebtCredtAnalysis.VisibleItems)
                        {
                            filteredItems.Add(loSC);
                        }
                        if (filteredItems != null && filteredItems.Count > 0)
                        {
                            _lcSortedList = null;
                            // Requires SendSMS to equal "Y" exactly, which is stricter than the
                            // brclistats2968 path that only excludes "N".
                            _lcSortedList = filteredItems.Where(a => a.Mobile != "" && a.SendSMS == "Y" && a.SMSMessage != "").Select(a => new SMSSEND
                            {
                                CCLIENTCODE = a.ClientCode,
                                CCLIENTNAME = a.ClientName,
                                CMOBILE = a.Mobile,
                                CMESSAGE = a.SMSMessage,
                                CSTATUS = "",
                                NSelect = true,
                            }).OrderBy(a => a.CCLIENTNAME).ToList();
                            gcSMS.GridControl.ItemsSource = _lcSortedList;
                            gcSMS.GridControl.ShowLoadingPanel = false;
                            gcSMS.ShowDialog();
                        }
                    }
                    else
                    {
                        CallSMS = true;
                    }
                }
                else
                {
                    AppControls.MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                }                
            }
            
        }

        #endregion

        #region SaveClick

        /// <summary>
        /// Does nothing while lRefreshedClicked is true. Otherwise it needs at least one visible
        /// row before it asks for confirmation.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                if (!lRefreshedClicked)
                {
                    if (grdDebtCredtAnalysis.VisibleRowCount > 0)
                    {
                        // Commits any cell edit in progress so that a checkbox the user just
                        // ticked is included in the GetCellValue reads.
                        grvwDebtCredtAgeing.CommitEditing();
                        // Cleared before the dialog opens. The confirmation callback appends to
                        // this field later.
                        lcString = String.Empty;

                        ConfirmationWindow saveConfirmationWindow = new ConfirmationWindow("Mark Client Inactive on the basis of Financial Balance ?", "Confirmation Window");
                        // WorkDone runs when the user answers, after SaveClick has returned, so
                        // the grid is read at that moment. A false flag leaves everything
                        // unchanged.
                        saveConfirmationWindow.WorkDone += delegate(bool paraFlag)
                        {
                            if (paraFlag)
                            {
                                // Walks the visible row handles 0 to VisibleRowCount-1 and appends
                                // each client code whose Inactive cell text is "1", ending it with
                                // "~". Codes a1 and B2 give "a1~B2~", which becomes "A1~B2~" after
                                // ToUpper.
                                for (int lnMnCounter = 0; lnMnCounter <= grdDebtCredtAnalysis.VisibleRowCount - 1; lnMnCounter++)
                                {
                                    if ((grdDebtCredtAnalysis.GetCellValue(lnMnCounter, grdDebtCredtAnalysis.Columns["Inactive"]).ToString().Trim() == "1"))
                                        lcString = lcString + (grdDebtCredtAnalysis.GetCellValue(lnMnCounter, grdDebtCredtAnalysis.Columns["ClientCode"])) + "~";
                                }
                                if (!string.IsNullOrEmpty(lcString))
                                {
                                    lcString = lcString.ToUpper();
                                    // A new service client is made per save. The completed handler
                                    // is attached before the async call so that its result is not
                                    // missed.
                                    loSvc1 = ServiceFactory.CreateService1Client();
                                    loSvc1.LD_DebtCrdtSaveCompleted += new EventHandler<ServiceReference1.LD_DebtCrdtSaveCompletedEventArgs>(loSvc1_LD_DebtCrdtSaveCompleted);
                                    //Service Call - start                            
                                    loSvc1.LD_DebtCrdtSaveAsync(lcString, CurrentCompany.Firmnumber, app.gcDataString,
                                                                app.gcUserid, app.gcUserPass, CurrentCompany.FinancialYear, "", null);
                                    //Service Call - end
                                    IsLoading = true;
                                    //Disable the all the field when client is making changes
                                    EnableDisable(false);
                                }
                                else
                                {
                                    AppControls.MessageHelper.Show("Please Select atleast Record to Save Data");
                                }
                            }
                        };
                        saveConfirmationWindow.Show();

                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Data does not exist for the Criteria Specified");
                    }
                }
            }
            catch (Exception loEx)
            {
                // Errors are written to the error log under this method's name and are not
                // rethrown. The user sees no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// for Disable & Enable for the required field when marking client inactive
        /// </summary>
        /// <param name="p_Opt"></param>
        private void EnableDisable(bool p_Opt)
        {
            // For brclistats2968 the method returns at once, so that option's filters are never
            // disabled or re-enabled here.
            try
            {
                if (tcOption == EnumKeyForSetDefaultSetting.brclistats2968.ToString())
                    return;

                //Disable Entire filter
                dtxtFinDate.IsEnabled = p_Opt;
                // Core filter controls follow p_Opt unconditionally. Once disabled, they stay
                // locked until EnableDisable(true) is called.
                ntxtAmount.IsEnabled = p_Opt;
                nchkEntireExch.IsEnabled = p_Opt;
                nchkEntireBr.IsEnabled = p_Opt;
                nchkProd.IsEnabled = p_Opt;
                nchkIgnoreSpanMargin.IsEnabled = p_Opt;
                nchkMergeMarginAccount.IsEnabled = p_Opt;
                ccboFirm.IsEnabled = p_Opt;
                nchkIgnoreOffsetEntries.IsEnabled = p_Opt;
                ntxtActiveClients.IsEnabled = p_Opt;
                dtxtMarketDate.IsEnabled = p_Opt;
                dtxtPOADate.IsEnabled = p_Opt;
                if (tcOption != EnumKeyForSetDefaultSetting.brNOWFrontEn2573.ToString())
                {
                    //This is disabled for NOW | Future & Options
                    ccboDataCriteria.IsEnabled = p_Opt;
                }
                ccboSegmentSelect.IsEnabled = p_Opt;

                // Dependent controls change only when their parent checkbox allows them. A null
                // IsChecked matches neither == false nor == true, so the control is left as it is.
                // With "entire exchange" checked, EnableDisable(true) does not re-enable
                // ccboExchange.
                if (nchkEntireExch.IsChecked == false)
                {
                    ccboExchange.IsEnabled = p_Opt;
                }

                if (nchkEntireBr.IsChecked == false)
                {
                   leBranch.IsEnabled = p_Opt;
                }

                // The product category combo follows p_Opt only while the product checkbox is
                // checked, which is the opposite test to the exchange and branch checks above.
                if (nchkProd.IsChecked == true)
                {
                    ccboProdCat.IsEnabled = p_Opt;
                }
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region SaveSetting

        /// <summary>
        /// Acts only for brDebtorsCre1834 and brDebtorsCre1837. Yes builds, saves and returns true.
        /// Cancel deletes the stored default and returns false. No, and every other option, return
        /// false without saving.
        /// </summary>
        private bool CommandSaveSetting()
        {
            if (tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1834.ToString() || tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1837.ToString())
            {
                AppControls.ErrorWindow.Result lnMsgResult = AppControls.MessageHelper.Show("Do you want to Save ?", "", AppControls.MsgBoxBtnType.YesNoCancel, "");
                if (lnMsgResult == AppControls.ErrorWindow.Result.Yes)
                {
                    // Builds a new settings object on each save and sets isSaveSetting to true.
                    _normalAgeing = new normalageingsetting();
                    isSaveSetting = true;
                    if (tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1834.ToString() || tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1837.ToString())
                    {
                        // Besides recording the checkbox, this step also sets the enabled state of
                        // the exchange combo. When "entire exchange" is checked, lnExchange keeps
                        // the new object's default.
                        if ((bool)nchkEntireExch.IsChecked)
                        {
                            _normalAgeing.lnEntireExchange = (bool)nchkEntireExch.IsChecked;
                            ccboExchange.IsEnabled = false;
                        }
                        else
                        {
                            _normalAgeing.lnEntireExchange = (bool)nchkEntireExch.IsChecked;
                            ccboExchange.IsEnabled = true;
                            _normalAgeing.lnExchange = string.Empty;
                            // Joins the selected exchange CODE values, each followed by ";". Codes
                            // 1 and 3 give "1;3;".
                            for (int lnMnCounter = 0; lnMnCounter <= ccboExchange.SelectedItems.Count - 1; lnMnCounter++)
                                _normalAgeing.lnExchange = _normalAgeing.lnExchange + (((getExchangemaster)(ccboExchange.SelectedItems[lnMnCounter])).CODE).ToString() + ";";
                        }
                        _normalAgeing.ignoreoffsetentries = nchkIgnoreOffsetEntries.IsChecked == true;
                        _normalAgeing.ignorepreviousyear = nchkInclPrvYear.IsChecked == true;
                        _normalAgeing.sebiageing = nchkSebiAge.IsChecked == true;
                        _normalAgeing.ignoreCTClprovider = nchkIgProvider.IsChecked == true;
                        if ((bool)nchkEntireBr.IsChecked)
                        {
                            _normalAgeing.Entirebranch = (bool)nchkEntireBr.IsChecked;
                            leBranch.IsEnabled = false;
                        }
                        else
                        {
                            _normalAgeing.Entirebranch = (bool)nchkEntireBr.IsChecked;
                            leBranch.IsEnabled = true;
                            // Stores the branch objects whose NSelect is true, taken from the
                            // lookup's ItemsSource list.
                            _normalAgeing.branch = ((List<GetBranchMaster>)leBranch.ItemsSource).Where(obj => obj.NSelect == true).ToList();
                        }
                        _normalAgeing.ignorespan = nchkIgnoreSpanMargin.IsChecked == true;
                        _normalAgeing.runningbalmethod = nchkRunBalMethod.IsChecked == true;
                        _normalAgeing.excludeinstitution = nchkExclInst.IsChecked == true;
                        _normalAgeing.terminalcode = nchkTermCd.IsChecked == true;
                        // The product list is saved only if the checkbox is checked and the combo
                        // is enabled. Otherwise productselection is false and the combo is
                        // disabled.
                        if (nchkProd.IsChecked == true && ccboProdCat.IsEnabled)
                        {
                            _normalAgeing.productselection = (bool)nchkProd.IsChecked;
                            ccboProdCat.IsEnabled = true;
                            _normalAgeing.product = string.Empty;
                            // Product descriptions are joined like the exchanges: descriptions A
                            // and B give "A;B;".
                            for (int lnMnCounter = 0; lnMnCounter <= ccboProdCat.SelectedItems.Count - 1; lnMnCounter++)
                                _normalAgeing.product = _normalAgeing.product + (((GetProductMaster)(ccboProdCat.SelectedItems[lnMnCounter])).CPRODUCTDESCRIPTION).ToString() + ";";
                        }
                        else
                        {
                            ccboProdCat.IsEnabled = false;
                            _normalAgeing.productselection = false;
                        }
                        _normalAgeing.mergemargin = nchkMergeMarginAccount.IsChecked == true;
                        _normalAgeing.ignorebouncecheque = nchkIgBouncedChq.IsChecked == true;
                        _normalAgeing.onlyreconciledentries = nchkRecEntr.IsChecked == true;
                        _normalAgeing.includesetupacc = nchkSetupAcc.IsChecked == true;
                        if (!string.IsNullOrWhiteSpace(ntxtAmount.Text))
                        {
                            _normalAgeing.amt = Convert.ToDouble(ntxtAmount.Text);
                        }
                        if (!string.IsNullOrWhiteSpace(ccboDataCriteria.Text))
                        {
                            _normalAgeing.datacriteria = ccboDataCriteria.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(ccboSegmentSelect.Text))
                        {
                            _normalAgeing.segmentselect = ccboSegmentSelect.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(ccboFirm.Text))
                        {
                            _normalAgeing.firmselection = ccboFirm.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(ntxtCashPayinDt.Text))
                        {
                            _normalAgeing.cashpayindate = ntxtCashPayinDt.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(ntxtFoPayinDt.Text))
                        {
                            _normalAgeing.fopayindate = ntxtFoPayinDt.Text;
                        }
                        _normalAgeing.ontransdate = nchkTrnDt.IsChecked == true;
                        _normalAgeing.drcr = nchkTplus.IsChecked == true;
                        _normalAgeing.createdate = nchkCreateDt.IsChecked == true;
                        _normalAgeing.defaultsqoff = nchkDefaultSqOff.IsChecked == true;
                        if (!string.IsNullOrWhiteSpace(leBenDp.Text))
                        {
                            _normalAgeing.beneficiary = leBenDp.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(ntxtActiveClients.Text))
                        {
                            _normalAgeing.markclientinactiveabove = Convert.ToDouble(ntxtActiveClients.Text);
                        }
                        // The twelve tnTotaldays fields are copied as they currently stand on the
                        // control.
                        _normalAgeing.tntotaldays1 = tnTotaldays1;
                        _normalAgeing.tntotaldays2 = tnTotaldays2;
                        _normalAgeing.tntotaldays3 = tnTotaldays3;
                        _normalAgeing.tntotaldays4 = tnTotaldays4;
                        _normalAgeing.tntotaldays5 = tnTotaldays5;
                        _normalAgeing.tntotaldays6 = tnTotaldays6;
                        _normalAgeing.tntotaldays7 = tnTotaldays7;
                        _normalAgeing.tntotaldays8 = tnTotaldays8;
                        _normalAgeing.tntotaldays9 = tnTotaldays9;
                        _normalAgeing.tntotaldays10 = tnTotaldays10;
                        _normalAgeing.tntotaldays11 = tnTotaldays11;
                        _normalAgeing.tntotaldays12 = tnTotaldays12;
                        // Both ignorebouncecheque and includeBouncedCheques are set from the same
                        // nchkIgBouncedChq checkbox.
                        _normalAgeing.includeBouncedCheques = nchkIgBouncedChq.IsChecked == true;
                        // Packs the financial, market and POA dates into one string as
                        // "fin|market|poa". A reader must split on '|' in the same order.
                        _normalAgeing.DateSetting = String.Format("{0}|{1}|{2}", Helper.DateFormat(dtxtFinDate), Helper.DateFormat(dtxtMarketDate), Helper.DateFormat(dtxtPOADate));

                        // The serialized bytes are stored under the option name without its "br"
                        // prefix, so brDebtorsCre1834 saves to the key DebtorsCre1834.
                        byte[] bb = ServerSerialization.Client.Serialize(_normalAgeing);
                        if (tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1834.ToString())
                        {
                            new CommonAsyncMethods().SaveDefSetting(EnumKeyForSetDefaultSetting.DebtorsCre1834.ToString(), bb);
                        }
                        else if (tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1837.ToString())
                        {
                            new CommonAsyncMethods().SaveDefSetting(EnumKeyForSetDefaultSetting.DebtorsCre1837.ToString(), bb);
                        }
                        // Clears the settings object once it has been handed to SaveDefSetting.
                        _normalAgeing = null;
                        return true;
                    }
                }
                else if (lnMsgResult == AppControls.ErrorWindow.Result.Cancel)
                {
                    // On Cancel, the stored default for the current option is deleted, using the
                    // same key mapping as on save.
                    if (tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1834.ToString())
                    {
                        new CommonAsyncMethods().DeleteeDefSetting(EnumKeyForSetDefaultSetting.DebtorsCre1834.ToString());
                    }
                    else if (tcOption == EnumKeyForSetDefaultSetting.brDebtorsCre1837.ToString())
                    {
                        new CommonAsyncMethods().DeleteeDefSetting(EnumKeyForSetDefaultSetting.DebtorsCre1837.ToString());
                    }
                }
            }
            // This line is reached after No, after Cancel and for any other option.
            return false;
        }
        #endregion
    }
}
