/*
 * Builds the contract-number range and selection flags for a contract-note client search, sends
 * them to the main reports service and fills the search window's grid from the reply.
 * ContractNoFilter checks the From/To contract fields before a search. FillData reads the combo,
 * checkbox and date controls, turns them into flags and filter strings, and binds the result in a
 * completion callback. Import loads first-column values from a CSV file into the UDS selection
 * box. Dispose aborts every service proxy, detaches the handlers that the other members and the UI
 * rely on, then nulls the control's fields so callbacks that run later find nothing to touch.
 */
namespace FenraTo
{
	using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Windows.Threading;
	using System.ComponentModel;
	using AppControls;
	using DevExpress.Xpf;
	using DevExpress.Xpf.Grid;
	using System.IO;
	using FenraTo.DraleVik;
	using FenraTo.ReportDataProxy;
	using System.ServiceModel;
	using System.ServiceModel.Channels;
	using DevExpress.Xpf.Editors;
	using System.Globalization;
	using DevExpress.Xpf.Editors.Helpers;
	using FenraTo.ReportProgressDuplexProxy;
	using System.Windows.Markup;
	using DevExpress.Xpf.Layout.Core;
    using System.Windows.Interactivity;
	using DevExpress.Xpf.Controls;
    using DevExpress.XtraReports.UI;
	using Model;
	
	public partial class ContractPrintout : BaseControl, IBaseControl
	{
		 private bool ContractNoFilter(int lnExchangSelected)
        {
            try
            {
                
                // Blank text can never equal "0", so this branch is reached only when both boxes
                // are blank, meaning no range is filtered.
                if (string.IsNullOrWhiteSpace(Convert.ToString(txtCntctFrom.EditValue)) && string.IsNullOrWhiteSpace(Convert.ToString(txtCntctTo.EditValue)) && Convert.ToString(txtCntctFrom.EditValue) != "0" && Convert.ToString(txtCntctTo.EditValue) != "0")
                {
                    return true;
                }
                else if (!string.IsNullOrWhiteSpace(Convert.ToString(txtCntctFrom.EditValue)) && string.IsNullOrWhiteSpace(Convert.ToString(txtCntctTo.EditValue)))
                {
                    MessageHelper.Show("End Contract number cannot be left empty");
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(Convert.ToString(txtCntctFrom.EditValue)) && !string.IsNullOrWhiteSpace(Convert.ToString(txtCntctTo.EditValue)))
                {
                    MessageHelper.Show("Start Contract number cannot be left empty");
                    return false;
                }
                else if (Convert.ToDouble(Convert.ToString(txtCntctFrom.EditValue)) > Convert.ToDouble(Convert.ToString(txtCntctTo.EditValue)))
                {
                    MessageHelper.Show("End Contract number cannot be Less than the Start Contract number");
                    return false;

                }
                return true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
            
        }
		 #region FillData

        /// <summary>
        /// Starts an asynchronous client search and returns before any result arrives; the grid is
        /// filled later in the ContclifilterCompleted callback. vUserState is passed through to the
        /// service as well, and "UDS" also turns on the loading panel. The optional digital and
        /// contract filters are used only as fallbacks when the control's own state gives no value.
        /// </summary>
        public void FillData(string tcCashfilter,string tcFuturefilter,string vUserState = "Report", string tcDigitalFilter="",string tcContractFilter="")
        {
            try
            {
                // When both filters are blank, the same fixed NOT LIKE clause is put into each one
                // so the service always receives a non-empty condition.
                if (string.IsNullOrWhiteSpace(tcCashfilter) & string.IsNullOrWhiteSpace(tcFuturefilter))
                {
                    tcCashfilter = " And Ldfibs.Fibsacct not like '@!#$%%'";
                    tcFuturefilter = " And Ldfibs.Fibsacct not like '@!#$%%'";
                }
                if(vUserState == "SEARCH")
                {
                }
                else if (vUserState == "UDS")
                {
                    lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                }
                #region Contract No Filter
                
       
                // iCheckFlag defaults to 1 and may be set to 2 or 4 below. iContractFlag stays at
                // 1 unless a contract range is applied, in which case it becomes 0.
                int iCheckFlag = 1;
                int iContractFlag = 1;
                double lfFromNo = 0, lfToNo = 0;
                string strQuery = string.Empty;

                // A range is applied only when both boxes are non-blank and neither is "0";
                // otherwise lfFromNo and lfToNo stay at 0 and strQuery stays empty.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(txtCntctFrom.EditValue)) & !string.IsNullOrWhiteSpace(Convert.ToString(txtCntctTo.EditValue)) && Convert.ToString(txtCntctFrom.EditValue) != "0" && Convert.ToString(txtCntctTo.EditValue) != "0")
                {
                    iContractFlag = 0;
                    lfFromNo = Convert.ToDouble(Convert.ToString(txtCntctFrom.EditValue));
                    lfToNo = Convert.ToDouble(Convert.ToString(txtCntctTo.EditValue));
                    
                    // The cash filter is renamed to the Contract table first, so the clause
                    // removed on the next line must be written with the "Contract." prefix to
                    // match.
                    strQuery = tcCashfilter.Replace(OraTableName, "Contract");
                    
                    strQuery = strQuery.Replace("And Contract.SAUDATYPE != 'B/'", "");

                    strQuery = strQuery.Replace("EXCHCODE", "EXCHANGE");
                }
                #endregion


                #region OtherFilter
                // Each flag is 1 when its phrase appears anywhere in the selection-criteria text,
                // so several flags can be set at once.
                int lcIgnoreSubBroker = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Contains("Ignore Sub-Broker") ? 1 : 0;
                int lcIgnoreEConfirm = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Contains("Ignore E-Confirm Flag") ? 1 : 0;
                int IgnoreFamilyGroup = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Contains("Ignore Family Group") ? 1 : 0;
                int lcIgnoreBounceCont = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Contains("Print Only Bounced Contracts") ? 1 : 0;
                int lcIgnoreFailure = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Contains("Print Only Failures") ? 1 : 0;


                #endregion

               // Bounced-only or failure-only printing clears the main grid string and switches to
               // the family filter with check flag 2.
               if (lcIgnoreBounceCont == 1 | lcIgnoreFailure == 1)
                {
                    this._grdDigitalString = lcFamilyFilter ;

                    this._grdString = string.Empty;
                    iCheckFlag = 2;

                }

                // This runs after the bounced/failure test, so for FamilyWise363 check flag 4 wins
                // even when that test also matched.
                if (OptionType == "FamilyWise363")
                {
                    this._grdDigitalString = lcFamilyFilter;

                    this._grdNameString = tcMainstring;
                    
                    this._grdString = string.Empty;
                    iCheckFlag = 4;

                }
                
                // The caller's digital filter applies only if neither branch above set one.
                // Likewise the contract filter applies only when no From/To range built strQuery.
                if (string.IsNullOrWhiteSpace(_grdDigitalString) && !string.IsNullOrWhiteSpace(tcDigitalFilter) ) _grdDigitalString = tcDigitalFilter;
                if (string.IsNullOrWhiteSpace(strQuery) && !string.IsNullOrWhiteSpace(tcContractFilter)) strQuery = tcContractFilter;
                MainReportProxy.MainReportsServiceClient mClient = ServiceFactory.CreateMainReportsClient();
                // The displayed date is first passed through Helper.year4Dig, then parsed strictly
                // as dd/MM/yyyy. A mismatch throws and is caught below, so no request is sent.
                DateTime tcRetentionDate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText),"dd/MM/yyyy",new CultureInfo("en-GB")); ;


                // A new client is created on each call, and this handler is attached to it alone,
                // so earlier searches cannot fire it again.
                mClient.ContclifilterCompleted += new EventHandler<MainReportProxy.ContclifilterCompletedEventArgs>((src, e) =>
                {
                    // Dispose nulls these fields, so a reply that arrives after the control is
                    // torn down is ignored.
                    if (grdCntrctDtls == null || lo_UdsWnd == null) return;
                    grdCntrctDtls.ShowLoadingPanel = false;
                    lo_UdsWnd.GridControl.ShowLoadingPanel = false;

                    List<ListContainer> loListContainer;
                    // The reply is decompressed into containers. The first container's ListItem is
                    // decompressed again into client rows.
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loListContainer))
                    {
                        List<getContractClientMaster> loClients = DeCompressor.Execute<List<getContractClientMaster>>(loListContainer[0].ListItem);
                        if (loClients.Count() > 0)
                        {
                      
                            // Rows are given to the search window itself, while the empty and
                            // error paths clear the grid's ItemsSource directly.
                            lo_UdsWnd.ItemsSource = loClients;
                        }
                        else lo_UdsWnd.GridControl.ItemsSource = null;
                    }
                    else
                    {
                        lo_UdsWnd.GridControl.ItemsSource = null;
                    }

                    

                });
                // The argument order must match the service contract exactly, because every value
                // is positional.
                mClient.ContclifilterAsync(_grdString, tcRetentionDate, lcIgnoreBounceCont, lcIgnoreFailure,iCheckFlag,iContractFlag,lfFromNo,lfToNo,strQuery,lcIgnoreSubBroker,lcIgnoreEConfirm,IgnoreFamilyGroup,tcCashfilter,tcFuturefilter,_grdDigitalString,_grdNameString,vUserState);
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion


        /// <summary>
        /// Pressing Space opens the combo's dropdown. The three handlers below do the same for
        /// their combos, and Dispose detaches all four.
        /// </summary>
        private void ccboSendOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void ccboContractNaming_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void ccboPaperType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void cboOrdrBy_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }
        /// <summary>
        /// Lets the user pick a file and loads the first field of each CSV line into the UDS
        /// selection box as a comma-joined list. Every path returns true, including cancel and
        /// errors; the caller learns nothing from the result.
        /// </summary>
        private bool Import()
        {

            Microsoft.Win32.OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog();

            System.IO.Stream fileStream = null;
            StreamReader fileReader = null;
            try
            {
                // For this option type an import click is logged to the option history service,
                // and the call is not awaited.
                if (OptionType == "ContractNo2111")
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.OptionHistoryAsync("Main Reports", "Contract Details - Contract Note - Import Click", 2111);
                }
                string ContentLine = string.Empty;
                dlg.Multiselect = false;
                dlg.Filter = "All files (*.*)|*.*";
                if (dlg.ShowDialog() == true)
                {
                    // Only a .csv extension is read, compared case-insensitively through ToUpper.
                    // With any other file, the message is shown and the code falls through with
                    // ContentLine still empty.
                    if (System.IO.Path.GetExtension(dlg.FileName).ToUpper() == ".CSV")
                    {
                        fileStream = dlg.OpenFile();
                        fileReader = new StreamReader(fileStream, false);
                        string line;
                        while ((line = fileReader.ReadLine()) != null)
                        {
                            string[] SplitCotent = line.Split(',');
                            // Blank first fields are skipped, and each kept value ends with a
                            // comma. Example: lines "A101,x" and "B202,y" give "A101,B202,".
                            if (SplitCotent[0] != string.Empty) ContentLine += Convert.ToString((SplitCotent[0])) + ",";
                        }
                    }
                    else MessageHelper.Show("File is in an incorrect format", "", navPrintOk);
                }
                else
                {
                    // Cancelling the dialog leaves every control as it was.
                    return true;
                }
                // After a file is chosen, the form switches to UDS mode with the imported list in
                // the box and the related controls enabled.
                chkEntireAc.IsChecked = false;
                chkRangeUDS.SelectedItem = "UDS";
                chkRangeUDS.IsCheckedRangeUDS = true;
                chkAlphSlctn.IsEnabled = true;
                chkEntireAc.IsEnabled = true;
                chkRangeUDS.IsEnabledRangeUDS = true;
                txtUdsSelection.IsEnabled = true;
                txtUdsSelection.Text = ContentLine;
                txtUdsSelection.Focus();
                dlg = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
            finally
            {
                // The reader is disposed before the stream it wraps, and both are released even
                // when reading throws.
                if (fileReader != null) fileReader.Dispose();
                if (fileStream != null) fileStream.Dispose();
                fileReader = null;
                fileStream = null;
            }
            return true;


        }
		public string GetTitle()
        {
            return "Contract Note";
        }
        /// <summary>
        /// Returns null, so no control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }





        /// <summary>
        /// Each proxy is aborted and its completion handlers detached, so replies that are still
        /// pending cannot run against the nulled fields below.
        /// </summary>
        public void Dispose()
        {
            if (_ReportData != null)
            {
                _ReportData.Abort();
                _ReportData.MergedContractCompleted -= new EventHandler<FenraTo.ReportDataProxy.MergedContractCompletedEventArgs>(mClient_MergedContractCompleted);
                _ReportData.GenerateEntirePdfCompleted -= new EventHandler<FenraTo.ReportDataProxy.GenerateEntirePdfCompletedEventArgs>(_ReportData_GenerateEntirePdfCompleted);
                _ReportData = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.GeneratePdfCompleted -= new EventHandler<AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                // This event is static on ServiceFactory; while subscribed it would keep this
                // control reachable after disposal.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                _ReportProgressDuplexProxy = null;
            }
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.ContdigitalclifilterCompleted -= new EventHandler<MainReportProxy.ContdigitalclifilterCompletedEventArgs>(_MainReportProxy_ContdigitalclifilterCompleted);
                _MainReportProxy.InsertPrintingChargesCompleted -= new EventHandler<MainReportProxy.InsertPrintingChargesCompletedEventArgs>(_MainReportProxy_InsertPrintingChargesCompleted);
                _MainReportProxy = null;
            }
            // Columns, items and DataContext are cleared before the search window is disposed,
            // which releases its references to the bound data.
            if (lo_UdsWnd != null)
            {
                lo_UdsWnd.Closed -= new EventHandler(lo_UdsWnd_Closed);
                lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
                lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
                lo_UdsWnd.GridControl.Columns.Clear();
                lo_UdsWnd.GridControl.ItemsSource = null;
                lo_UdsWnd.DataContext = null;
                lo_UdsWnd.Dispose();
                lo_UdsWnd = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.derivativescontractPDFCompleted -= new EventHandler<DuplexProxy.derivativescontractPDFCompletedEventArgs>(loWebSrv_derivativescontractPDFCompleted);
                loWebSrv.derivativescontractFinalPDFCompleted -= new EventHandler<DuplexProxy.derivativescontractFinalPDFCompletedEventArgs>(loWebSrv_derivativescontractFinalPDFCompleted);
                loWebSrv.SendContractReportMailCompleted -= new EventHandler<DuplexProxy.SendContractReportMailCompletedEventArgs>(loWebSrv_SendContractReportMailCompleted);
                // Also a static event, on ServiceFactoryDuplex, and it has to be detached for the
                // same reason.
                ServiceFactoryDuplex.PdfStatusReceived -= new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (mUtility != null)
            {
                mUtility.GetCommodityCompleted -= new EventHandler<UtilityServiceProxy.GetCommodityCompletedEventArgs>(mUtility_GetCommodityCompleted);
                mUtility.Abort();
                mUtility = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            if (_MISReportProxy != null)
            {
                _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
                _MISReportProxy.Abort();
                _MISReportProxy = null;
            }
            // Handlers that are wired to the form's own controls are removed before those controls
            // are nulled below.
            cboOrdrBy.KeyDown -= new KeyEventHandler(cboOrdrBy_KeyDown);
            ccboPaperType.KeyDown -= new KeyEventHandler(ccboPaperType_KeyDown);
            ccboContractNaming.KeyDown -= new KeyEventHandler(ccboContractNaming_KeyDown);
            ccboSendOutput.KeyDown -= new KeyEventHandler(ccboSendOutput_KeyDown);
            ctxtSpecialMessage.LostFocus -= new RoutedEventHandler(ctxtSpecialMessage_LostFocus);
            dtpTranDate.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(dtpTranDate_PreviewLostKeyboardFocus);
            chkRangeUDS.SelectedIndexChangedHandler -= new CheckboxRangeUDS.RangeUDSChangedEventHandler(chkRangeUDS_SelectedIndexChangedHandler);
            chkAlphSlctn.Unchecked -= new RoutedEventHandler(chkAlphSlctn_Unchecked);
            chkAlphSlctn.Checked -= new RoutedEventHandler(chkAlphSlctn_Checked);
            chkEntireAc.Unchecked -= new RoutedEventHandler(chkEntireAc_Unchecked);
            chkEntireAc.Checked -= new RoutedEventHandler(chkEntireAc_Checked);
            ccboSendOutput.SelectedIndexChanged -= new RoutedEventHandler(ccboSendOutput_SelectedIndexChanged);
			   if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            btnFromName = null;
            btnToName = null;
            btnUDS = null;
            cboOrdrBy = null;
            cboSelectionCriteria = null;
            ccboContractNaming = null;
            ccboPaperType = null;
            ccboSendOutput = null;
            chkAlphSlctn = null;
            chkEntireAc = null;
            chkMergedContract = null;
            chkRangeUDS = null;
            // The email status window's members are nulled before wndEmailStatus itself. The code
            // reads wndEmailStatus without a null check, so it must still be set when Dispose
            // runs.
            wndEmailStatus.ClBookType = null;
            wndEmailStatus.ClCode = null;
            wndEmailStatus.ClExchange = null;
            wndEmailStatus.ClSettlement = null;
            wndEmailStatus.ClStatus = null;
            wndEmailStatus.CltName = null;
            ctxtFileName = null;
            ctxtSpecialMessage = null;
            dtpTranDate = null;
            DupExchStatus = null;
            DuplexExpStatus = null;
            DupStatus = null;
            wndEmailStatus.ExBookType = null;
            wndEmailStatus.ExCompletedRecords = null;
            wndEmailStatus.ExExchange = null;
            wndEmailStatus.ExSettlement = null;
            wndEmailStatus.ExTotalRecords = null;
            wndEmailStatus.grConEmailStatus = null;
            wndEmailStatus.grConExchangeStatus = null;
            grdCntrctDtls = null;
            wndEmailStatus.grVwEmailStatus = null;
            wndEmailStatus.grVwExchangeStatus = null;
            layoutItem3 = null;
            lcFamilyFilter = null;
            lcGlobalReportName = null;
            lcPreviousUDS = null;
            listEmailCount = null;
            lstCntnrRptSrch = null;
            lstCntrctNmg = null;
            lstOrderBy = null;
            lstPaperType = null;
            lstSlctOutput = null;
            wndEmailStatus.lyoutEmailStautus = null;
            lytAlphSlctn = null;
            lytCntctFrom = null;
            lytCntctNmg = null;
            lytCntctTo = null;
            lytEntireAc = null;
            lytFileName = null;
            lytFrom = null;
            lytFromName = null;
            lytGrpMain = null;
            lytGrpMdl = null;
            lytGrpMdlLft = null;
            lytGrpMdlRght = null;
            lytMergedContract = null;
            lytOrdrBy = null;
            lytPageLngth = null;
            lytPaprTyp = null;
            lytRangeUDS = null;
            lytRepSlctn = null;
            lytSpecialMessage = null;
            lytTo = null;
            lytToName = null;
            lytUdsRange = null;
            MainTab = null;
            mlist = null;
            navPrintOk = null;
            nspnTotcopies = null;
            ntxtPageLength = null;
            OptionName = null;
            OptionType = null;
            OraTableName = null;
            tabExport = null;
            tcMainstring = null;
            txtCntctFrom = null;
            txtCntctTo = null;
            txtFrom = null;
            txtFromName = null;
            txtTo = null;
            txtToName = null;
            txtUdsSelection = null;
            vewCntrct = null;
            wndEmailStatus = null;
            ccboDelStatus = null;
            chkMutualFundContract = null;
            gridColumn1 = null;
            gridColumn2 = null;
            gridColumn3 = null;
            gridColumn4 = null;
            gridColumn5 = null;
            lcCALTATRAExchange = null;
            lytMutualFundContract = null;
            SelCri = null;
            app = null;
            lstSlctOutput = null;
            lstCntrctNmg = null;
            lstPaperType = null;
            lstOrderBy = null;
            lstCntnrRptSrch = null;
            _RptTabCntr = 0;
            lo_UdsWnd = null;
            _grdString = null;
            _grdCashString = null;
            _grdFutureString = null;
            _grdDigitalString = null;
            _grdNameString = null;
            tcMainstring = null;
            OptionName = null;
            OraTableName = null;
            lcPreviousUDS = null;
            DupStatus = null;
            DupExchStatus = null;
            _ReportData = null;
            _IsPageLoaded = false;

            // Emptying the content and DataContext last detaches the visual tree and its bindings
            // from this control.
            LayoutRoot = null;

            DataContext = null;
            this.Content = null;
        }


        #region Binding Short Cut keys
        /// <summary>
        /// Fills the shortcut help grid with two rows: the label, the key, a description, and a
        /// report key that only the Ok row carries.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _listShortcut = new List<tbllds>();
            _listShortcut.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok To Proceed", STr4 = "CONTRACTREPORT" });
            _listShortcut.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });

            ShortcutKeyInfo.FillGrid(_listShortcut, true);
        }
        #endregion

		/// <summary>
		/// Checking merged contract replaces the whole selection-criteria text with a fixed list,
		/// which drops "GST Implementation" when lnCommodity is 1. It also disables the mutual fund
		/// checkbox, since the two options exclude each other.
		/// </summary>
		private void chkMergedContract_Checked(object sender, RoutedEventArgs e)
        {
            if (chkMergedContract.IsChecked==true)
            {
                if(lnCommodity==1) cboSelectionCriteria.Text = "Ignore Institution;Alternate Colour;Print Inland Letter;Original Copy";
                else cboSelectionCriteria.Text = "GST Implementation;Ignore Institution;Alternate Colour;Print Inland Letter;Original Copy";
                chkMutualFundContract.IsEnabled = false;
            }
            else
            {
                // Removes only the phrase, so separators stay. Example: "Alternate Colour;Original
                // Copy" becomes "Alternate Colour;".
                cboSelectionCriteria.Text = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Replace("Original Copy", "");
                chkMutualFundContract.IsEnabled = true;
            }
        }

        /// <summary>
        /// Mirrors the merged-contract handler: while mutual fund is checked, merged contract
        /// cannot be chosen.
        /// </summary>
        private void chkMutualFundContract_Checked(object sender, RoutedEventArgs e)
        {
            if (chkMutualFundContract.IsChecked == true)
                chkMergedContract.IsEnabled = false;
            else

                chkMergedContract.IsEnabled = true;
        }

        /// <summary>
        /// Does the same cleanup as the else branch of the Checked handler, for when the Unchecked
        /// event fires.
        /// </summary>
        private void chkMergedContract_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkMergedContract.IsChecked == false)
            {
                cboSelectionCriteria.Text = ((DevExpress.Xpf.Editors.TextEditBase)this.cboSelectionCriteria).Text.Replace("Original Copy", "");
                chkMutualFundContract.IsEnabled = true;
            }
        }

        /// <summary>
        /// Re-enables merged contract once mutual fund is cleared.
        /// </summary>
        private void chkMutualFundContract_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkMutualFundContract.IsChecked ==false)
                chkMergedContract.IsEnabled = true;
        }
	}
}
