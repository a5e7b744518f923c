/*
 * Handles the save, grid-column and report-launch actions of the contract printout screen. Saving
 * either records printing charges for a single client through the main reports service or, for PDF
 * output, packs the current selection into a serialized, compressed layout. That layout is
 * uploaded as a file and then registered through the MIS reports service once the upload
 * completes. IsReadOnlyControls keeps the account-selection controls consistent with each other,
 * and the column generators describe grid columns as pipe-separated parallel lists.
 * GenerateReportPreview sends contract generation either to the duplex PDF service or to the main
 * reports service. Proxies and the uploader are held in fields and wired through completion
 * events, so results arrive after the calling method has returned.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using AppControls;
using Model;
using Xceed.Wpf.Toolkit;
using System.Reflection;
using System.Text;
using DevExpress.Xpf.Controls;
using System.ServiceModel;
using DevExpress.Mvvm.Native;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.Parameters;
using DevExpress.Xpf.Bars;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraReports.UserDesigner;
using System.Globalization;


namespace FenraTo
{
    public partial class ContractPrintout : BaseControl
    {
        #region Addon Code

        /// <summary>
        /// Chooses its action from the output type shown in ccboSendOutput: "Printer" records
        /// printing charges, "PDF" saves a layout, and any other value does nothing.
        /// </summary>
        private void SaveClick()
        {
            if (ccboSendOutput.DisplayText == "Printer")
            {
                DateTime loformDate = DateTime.Now;
                // A fresh main reports client is created on each save and kept in the
                // _MainReportProxy field, so the completion handler subscribed below belongs to
                // that new client only.
                _MainReportProxy = ServiceFactory.CreateMainReportsClient();

                // In UDS mode the client code comes from the UDS selection box, and only a
                // non-blank value is sent; a blank one shows a message and makes no service call.
                if (chkRangeUDS.SelectedItem == "UDS")
                {
                    if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                    {
                        _MainReportProxy.InsertPrintingChargesCompleted += new EventHandler<MainReportProxy.InsertPrintingChargesCompletedEventArgs>(_MainReportProxy_InsertPrintingChargesCompleted);
                        _MainReportProxy.InsertPrintingChargesAsync(txtUdsSelection.Text, "PPT-000001", loformDate, Convert.ToInt32(nspnTotcopies.Value), null);
                    }
                    else { MessageHelper.Show("Select client code to apply Printing charges", "Save", txtUdsSelection); }
                }
                else
                {
                    // In range mode, charges go to exactly one client, so both bounds must match
                    // after trimming and must not be blank. For example, From "A001" and To " A001
                    // " pass this test, and txtFrom.Text is then sent as typed.
                    if (txtFrom.Text.Trim() == txtTo.Text.Trim() && !string.IsNullOrWhiteSpace(txtFrom.Text))
                    {
                        _MainReportProxy.InsertPrintingChargesCompleted += new EventHandler<MainReportProxy.InsertPrintingChargesCompletedEventArgs>(_MainReportProxy_InsertPrintingChargesCompleted);
                        _MainReportProxy.InsertPrintingChargesAsync(txtFrom.Text, "PPT-000001", loformDate, Convert.ToInt32(nspnTotcopies.Value), null);
                    }
                    else { MessageHelper.Show("From and To client code must be same to apply Printing charges", "Save", txtFrom); }
                }
            }
            else if (ccboSendOutput.DisplayText == "PDF")
            {
                // Builds the layout record that the server stores. The layout name switches to
                // "ContractComm" only when the selection criteria text contains "Commodity Merged
                // Contract"; otherwise it stays "Contract".
                LayoutSC lo = new LayoutSC();
                lo.cSoftwaretype = "AS";
                lo.gcUserName = ((App)Application.Current).gcUserid;
                lo.NReportCode = 1;
                lo.LayoutName = "Contract";
                if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
                    lo.LayoutName = "ContractComm";
                lo.Status = "S";

                // The categories string is the criteria text, with ",Enable Clear Corp" appended
                // when the clear-corp box is ticked, e.g. "X" becomes "X,Enable Clear Corp".
                string loCategaries = cboSelectionCriteria.Text;
                if (chkEnableclearcorp.IsChecked == true)
                    loCategaries += ",Enable Clear Corp";

                // The container list has a fixed order: the ASCII bytes of the categories go first
                // and the compressed selected rows go second. Any character outside ASCII is
                // encoded as '?'.
                List<ListContainer> llstlistContainer = new List<ListContainer>();
                llstlistContainer.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(loCategaries) });

                // Only rows whose NSelect is true are saved. This assumes the grid's ItemsSource
                // is a List<getSettlementMaster>; the as-cast gives null for any other type.
                var loSelected = (grdCntrctDtls.ItemsSource as List<getSettlementMaster>).Where(x => x.NSelect == true).ToList();
                llstlistContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte<List<getSettlementMaster>>(loSelected) });
                lo.LayoutStream = ServerSerialization.Client.Serialize(llstlistContainer);

                // The layout is serialized, then compressed, and the compressed bytes are what the
                // uploader sends.
                byte[] bytetextdata = ServerSerialization.Client.Serialize(lo);
                byte[] cmpytearray = DeCompressor.GetCompressedByteArray(bytetextdata);
                Random rand = new Random();
                // The file name joins a random number from 1 to 999999 with the UTC time of day
                // stripped of ':' and '.'. For example, 4821 and 13:05:22.1234567 give
                // "48211305221234567.txt".
                string fileName = string.Format("{0}{1}", rand.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                // The uploader is stored in a field because both handlers below reach it through
                // objUploader to detach themselves.
                objUploader = new Uploader(fileName, cmpytearray);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
        }
        /// <summary>
        /// Shows the upload error text and detaches this handler from the current uploader.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
        }

        /// <summary>
        /// Acts only when the item's state text is "Uploaded"; for any other state the handler
        /// stays attached and nothing is saved.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // Once the file is on the server, its name alone is passed to SaveLayoutGrid,
                // which refers the MIS service to the uploaded layout.
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }
        /// <summary>
        /// Completion of the layout save: it detaches itself from the client that raised it and
        /// shows the service's result text.
        /// </summary>
        void loSvc1_SaveLayoutGridCompleted(object sender, MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            // Removing a newly built delegate works because C# delegate equality compares target
            // and method, so this detaches the handler added at save time.
            MISReportProxy.MISReportsServiceClient loSrc = sender as MISReportProxy.MISReportsServiceClient;
            if (loSrc != null)
                loSrc.SaveLayoutGridCompleted -= new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
            loSrc = null;
            // The result is shown only when DeCompressor.ErrorHandle returns true for the call's
            // error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }


        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Enables or locks the selection controls as a cascade: entire account, then alphabetical
        /// selection, then Range/UDS mode, then the matching input boxes. cStatus true makes the
        /// output-option controls read-only; vControlName "Printing" first applies a printing
        /// preset.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {
                bool cEditable = !cStatus;
                if (vControlName == "Printing")
                {
                    // The printing preset ticks entire account and locks naming, paper type,
                    // ordering, file name, copies, contract range, page length and date.
                    chkEntireAc.IsChecked = true;
                    cboSelectionCriteria.IsEnabled = true;
                    ctxtSpecialMessage.IsEnabled = true;

                    ccboContractNaming.IsEnabled = false;
                    ccboPaperType.IsEnabled = false;
                    cboOrdrBy.IsEnabled = false;
                    ctxtFileName.IsReadOnly = true;
                    nspnTotcopies.IsReadOnly = true;
                    txtCntctFrom.IsReadOnly = true;
                    txtCntctTo.IsReadOnly = true;
                    ntxtPageLength.IsReadOnly = true;
                    dtpTranDate.IsEnabled = false;
                    chkEntireAc.IsEnabled = false;
                }

                chkEntireAc.IsEnabled = true;
                // Entire account forces alphabetical selection on and locks it, and turns off the
                // Range/UDS choice. Otherwise both are made available and focus moves to the
                // alphabetical box.
                if (chkEntireAc.IsChecked == true)
                {
                    chkAlphSlctn.IsChecked = true;
                    chkAlphSlctn.IsEnabled = false;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                }
                else
                {
                    chkAlphSlctn.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = true;
                    chkAlphSlctn.Focus();
                }

                // With alphabetical selection on, the From/To boxes are disabled, and Range/UDS
                // stays available only if entire account is off. Focus calls run in order, so the
                // last one wins; for instance, entire off and alphabetical on leaves focus on
                // chkRangeUDS.
                if (chkAlphSlctn.IsChecked == true)
                {
                    txtFrom.IsEnabled = false;
                    txtTo.IsEnabled = false;

                    if (chkEntireAc.IsChecked == true)
                        chkRangeUDS.IsEnabledRangeUDS = false;
                    else
                    {
                        chkRangeUDS.IsEnabledRangeUDS = true;
                        chkRangeUDS.Focus();
                    }
                }
                else
                {
                    // With alphabetical selection off, the client range is typed directly, so the
                    // From/To boxes are enabled and Range/UDS is switched off.
                    txtFrom.IsEnabled = true;
                    txtTo.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                    txtFrom.Focus();
                }


                // Range/UDS off disables all three lookup boxes. UDS enables only the UDS
                // selection box, and Range enables only the From/To name boxes.
                if (!chkRangeUDS.IsEnabledRangeUDS)
                {
                    txtUdsSelection.IsEnabled = false;
                    txtFromName.IsEnabled = false;
                    txtToName.IsEnabled = false;
                }
                else
                {
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        txtUdsSelection.IsEnabled = true;
                        txtFromName.IsEnabled = false;
                        txtToName.IsEnabled = false;
                    }
                    else
                    {
                        txtUdsSelection.IsEnabled = false;
                        txtFromName.IsEnabled = true;
                        txtToName.IsEnabled = true;
                    }
                }

                // Applies cEditable to the output options; this requires
                // ccboSendOutput.SelectedItem to be a tblld, or the cast yields null and the
                // exception is logged.
                if (chkEntireAc.IsEnabled)
                {
                    ccboContractNaming.IsEnabled = cEditable;
                    ccboPaperType.IsEnabled = cEditable;
                    cboOrdrBy.IsEnabled = cEditable;
                    // The file name can be edited only for File, PDF or Digital File output, and
                    // the copy count only for File output.
                    ctxtFileName.IsReadOnly = !(((ccboSendOutput.SelectedItem as tblld).Str1 == "File") || ((ccboSendOutput.SelectedItem as tblld).Str1 == "PDF") || ((ccboSendOutput.SelectedItem as tblld).Str1 == "Digital File"));
                    nspnTotcopies.IsReadOnly = (((ccboSendOutput.SelectedItem as tblld).Str1 == "File") ? false : true);
                    txtCntctFrom.IsReadOnly = cStatus;
                    txtCntctTo.IsReadOnly = cStatus;
                    ntxtPageLength.IsReadOnly = true;
                    dtpTranDate.IsEnabled = true;
                }

            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Empties the client range, name and UDS boxes, and puts contract naming and paper type
        /// back at fixed list positions 6 and 0.
        /// </summary>
        public void ClearControls(bool IsPrinting = false)
        {
            try
            {
                txtFrom.Text = String.Empty;
                txtFrom.Text = String.Empty;
                txtTo.Text = String.Empty;
                txtFromName.Text = String.Empty;
                txtToName.Text = String.Empty;
                txtUdsSelection.Text = string.Empty;

                // SelectedIndex 6 requires ccboContractNaming to hold at least seven items.
                ccboContractNaming.SelectedIndex = 6;
                ccboPaperType.SelectedIndex = 0;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the contract-details grid columns by passing pipe-separated parallel lists to a
        /// SearchBox helper. Position i in every list describes the same column, so all six lists
        /// must hold the same number of entries, five here.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                SearchBox loUdsWnd = new SearchBox();

                string tcColumnLst = string.Empty;
                string tcDataColumn = string.Empty;
                string tcColumnWidth = string.Empty;
                string tcColumnAlignment = string.Empty;
                string tcIsVisible = string.Empty;
                string lcIsReadOnly = string.Empty;

                grdCntrctDtls.Columns.Clear();
                loUdsWnd.GridView.ShowGroupPanel = false;

                tcColumnLst = "Select|Exchange|Booktype|Settlement|OPERATION";
                tcColumnWidth = "100|85|150|89|70";
                tcDataColumn = "NSelect|EXCHCODE|GROUPNAME|VALLAN|OPERATION";
                // The OPERATION column is bound but hidden, so its value stays in the row data
                // without being displayed.
                tcIsVisible = "Y|Y|Y|Y|N";
                lcIsReadOnly = "N|N|N|N|N";
                tcColumnAlignment = "K|C|C|C|C";


                loUdsWnd.Generate(tcColumnLst, tcDataColumn, tcIsVisible, tcColumnWidth, tcColumnAlignment, lcIsReadOnly, grdCntrctDtls);

                // The header template can only be set after Generate has created the NSelect
                // column; without that column the indexer lookup fails and the exception is
                // logged.
                grdCntrctDtls.Columns["NSelect"].HeaderTemplate = Application.Current.Resources["gridHeaderTemplate"] as DataTemplate;

                tcColumnLst = string.Empty;
                tcDataColumn = string.Empty;
                tcColumnWidth = string.Empty;
                tcColumnAlignment = string.Empty;
                tcIsVisible = string.Empty;
                lcIsReadOnly = string.Empty;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the select flag by writing 0 to NSelect for each index from 0 to VisibleRowCount
        /// minus one, so rows hidden by filtering keep their value. Nothing happens unless
        /// ItemsSource is a List&lt;getSettlementMaster&gt;.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getSettlementMaster> loitemSource = grdCntrctDtls.ItemsSource as List<getSettlementMaster>;
                if (loitemSource != null)
                {
                    for (int i = 0; i < grdCntrctDtls.VisibleRowCount; i++)
                    {
                        grdCntrctDtls.SetCellValue(i, "NSelect", 0);
                    }
                    // Committing before refreshing makes the written values part of the data
                    // before the grid redraws.
                    grdCntrctDtls.View.CommitEditing();
                    grdCntrctDtls.RefreshData();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Mirror of the unchecked handler: it writes 1 to NSelect over the same visible index
        /// range.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<getSettlementMaster> loitemSource = grdCntrctDtls.ItemsSource as List<getSettlementMaster>;
                if (loitemSource != null)
                {
                    for (int i = 0; i < grdCntrctDtls.VisibleRowCount; i++)
                    {
                        grdCntrctDtls.SetCellValue(i, "NSelect", 1);
                    }
                    grdCntrctDtls.View.CommitEditing();
                    grdCntrctDtls.RefreshData();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Builds the columns of the client lookup window lo_UdsWnd. The layout depends on
        /// OptionType and on the Range/UDS choice, and a fresh SearchBox serves only as the column
        /// generator.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                string tcColumnLst = string.Empty;
                string tcDataColumn = string.Empty;
                string tcColumnWidth = string.Empty;
                string tcColumnAlignment = string.Empty;
                string tcIsVisible = string.Empty;
                string lcIsReadOnly = string.Empty;

                SearchBox loUdsWnd = new SearchBox();
                lo_UdsWnd.Columns.Clear();

                lo_UdsWnd.Title = "Contract Printing Client Master Uds Window";
                loUdsWnd.GridView.ShowGroupPanel = false;
                // The "FamilyWise363" option lists families in 4 or 5 columns; every other option
                // lists clients in 10 or 11 columns.
                if (OptionType == "FamilyWise363")
                {
                    // UDS mode adds a leading Select column bound to NSelect so several clients
                    // can be ticked; Range mode omits it because it takes a single from/to pair.
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        tcColumnLst = "Select|Family Code|Family Name|Branch Code|Terminal Code";
                        tcColumnWidth = "70|90|300|100|100";
                        tcDataColumn = "NSelect|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE";
                        tcIsVisible = "Y|Y|Y|Y|Y";
                        lcIsReadOnly = "N|N|N|N|N";
                        tcColumnAlignment = "K|C|C|C|C";
                    }
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        tcColumnLst = "Family Code|Family Name|Branch Code|Terminal Code";
                        tcColumnWidth = "90|300|100|100";
                        tcDataColumn = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE";
                        tcIsVisible = "Y|Y|Y|Y";
                        lcIsReadOnly = "N|N|N|N";
                        tcColumnAlignment = "C|C|C|C";
                    }
                }
                else
                {

                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        tcColumnLst = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation";
                        tcColumnWidth = "70|90|300|100|100|100|100|100|90|100|100";
                        tcDataColumn = "NSelect|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION";
                        tcIsVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        lcIsReadOnly = "N|N|N|N|N|N|N|N|N|N|N";
                        tcColumnAlignment = "K|C|C|C|C|C|C|C|C|C|C";
                    }
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        tcColumnLst = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation";
                        tcColumnWidth = "90|300|100|100|100|100|100|90|100|100";
                        tcDataColumn = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION";
                        tcIsVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        lcIsReadOnly = "N|N|N|N|N|N|N|N|N|N";
                        tcColumnAlignment = "C|C|C|C|C|C|C|C|C|C";
                    }
                }

                // If the Range/UDS choice is neither "UDS" nor "Range", every list is still empty
                // here, so Generate receives empty lists.
                loUdsWnd.Generate(tcColumnLst, tcDataColumn, tcIsVisible, tcColumnWidth, tcColumnAlignment, lcIsReadOnly, lo_UdsWnd.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts contract generation. PDF output goes through the duplex service and every other
        /// output through the main reports service. Both calls pass the same filter values, plus
        /// the contract-number range, institution flag and selected rows worked out here.
        /// </summary>
        public void GenerateReportPreview(string tcExchangecode, string tcGroupName, string tcBooktypecode, string tnSettlement, string tcClientfilter, string tdTransactiondate, string tnPrintbouncedcontract, string tnOnlyfailures, string tnAnglselection, string tbContbillcombine, string tcExchangeOperation, string tcScripfilter, int tnSortorder, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcWAPOperation,string vUserState)
        {
            try
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                // For option "ContractNo2111" an option-history entry is sent first, naming the
                // output type and transaction date, and marking WhatsApp or Ok as the trigger.
                if (OptionType == "ContractNo2111")
                {
                    if (WhatsAppCall)
                        _AddonProxy.OptionHistoryAsync("Main Reports", "Contract Details - Contract Note - WhatsApp Click - " + ccboSendOutput.DisplayText + " - Transaction Date - " + dtpTranDate.DateTime.ToString("dd/MM/yyy"), 2111);
                    else
                        _AddonProxy.OptionHistoryAsync("Main Reports", "Contract Details - Contract Note - Ok Click - " + ccboSendOutput.DisplayText + " - Transaction Date - " + dtpTranDate.DateTime.ToString("dd/MM/yyy"), 2111);


                }
                MainReportProxy.MainReportsServiceClient _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                // Helper.year4Dig normalises the displayed date before it is parsed strictly as
                // dd/MM/yyyy with en-GB culture; text in any other layout throws and ends up in
                // the catch.
                DateTime transdate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                string llstationid = string.Empty;
                // The loading flag is set here; in the non-PDF path the completion delegate below
                // clears it, and the catch block clears it on failure.
                base.IsLoading = true;
                int ignoreClientAllTransaction = 1;
                double tcClientFrom = 0, tcClientTo = 0;
                string tcclientcode = string.Empty, tcsubcode = string.Empty;
                string testr = txtFrom.Text;
                string testr1 = txtTo.Text;
                int lnInstituion;

                // The institution flag is 1 only when the selection criteria text contains "Ignore
                // Institution".
                if (cboSelectionCriteria.Text.Contains("Ignore Institution"))
                    lnInstituion = 1;
                else
                    lnInstituion = 0;
                // A contract-number range is used only when both bounds are non-blank and neither
                // is "0". For example, 1001 and 1050 set the ignore flag to 0 and pass 1001.0 and
                // 1050.0; a To of "0" keeps the flag at 1 with both bounds at 0.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(txtCntctFrom.EditValue)) && !string.IsNullOrWhiteSpace(Convert.ToString(txtCntctTo.EditValue)) && Convert.ToString(txtCntctFrom.EditValue) != "0" && Convert.ToString(txtCntctTo.EditValue) != "0")
                {
                    ignoreClientAllTransaction = 0;
                    tcClientFrom = Convert.ToDouble(Convert.ToString(txtCntctFrom.EditValue));
                    tcClientTo = Convert.ToDouble(Convert.ToString(txtCntctTo.EditValue));
                }
                List<getSettlementMaster> loSelrows = null;
                // This branch is taken for PDF output when entire account is either checked or
                // unchecked; an unset (null) check state falls through to the else branch.
                if (
                    (chkEntireAc.IsChecked == true && (ccboSendOutput.SelectedItem as tblld).Str1 == "PDF")
                    || (chkEntireAc.IsChecked == false && (ccboSendOutput.SelectedItem as tblld).Str1 == "PDF")
                   )
                {
                    // The generated report string is kept in lcGlobalReportName and also passed as
                    // the first argument to the duplex call.
                    string gForm = ReportStringGeneration(tcExchangecode, tcGroupName, tcBooktypecode, tnSettlement, tcExchangeOperation, llstationid, 0, tnSortorder, tcWAPOperation);
                    lcGlobalReportName = gForm;
                    loWebSrv = ServiceFactoryDuplex.CreateDuplex();
                    string strStation = string.Empty;

                    ////derivativescontractPDF - duplex
                    if (chkMutualFundContract.IsChecked == true)
                    {
                        loSelrows = (List<getSettlementMaster>)grdCntrctDtls.ItemsSource;
                        loSelrows = loSelrows.Where(Temp => Temp.NSelect == true).ToList();
                    }
                    loWebSrv.derivativescontractPDFAsync(gForm, tcExchangecode, tcBooktypecode, tcGroupName, Convert.ToInt32(tnSettlement), tcClientfilter,
                       transdate, Convert.ToInt32(tnPrintbouncedcontract), Convert.ToInt32(tnOnlyfailures), Convert.ToInt32(tnAnglselection), true, tcExchangeOperation,
                       tcScripfilter, tnSortorder, ignoreClientAllTransaction, tcClientFrom, tcClientTo, tnIgnoresubbroker, tnIgnoreeconfirm,
                       tnIgnoreFamily, strStation, testr, testr1, loSelrows,"","","","","",
                       lnInstituion
                       );

                    // Adds a status entry for this exchange, book type and settlement with
                    // TotalRecords starting at 0.
                    DupExchStatus.Add(new DuplexExchangeStatus { Exchange = tcExchangecode, BookType = tcGroupName, Settlement = tnSettlement, TotalRecords = 0 });
                    loWebSrv.derivativescontractPDFCompleted += new EventHandler<DuplexProxy.derivativescontractPDFCompletedEventArgs>(loWebSrv_derivativescontractPDFCompleted);
                }
                else
                {
                    // For non-PDF output the output type's Str1 is passed as the file name. For
                    // mutual fund contracts, the generated report string replaces it and
                    // vUserState is forced to "Report".
                    string _filename1=(ccboSendOutput.SelectedItem as tblld).Str1;
                    if (chkMutualFundContract.IsChecked == true)
                    {
                        loSelrows = (List<getSettlementMaster>)grdCntrctDtls.ItemsSource;
                        loSelrows = loSelrows.Where(Temp => Temp.NSelect == true).ToList();
                        string gFormat1 = ReportStringGeneration(tcExchangecode, tcGroupName, tcBooktypecode, tnSettlement, tcExchangeOperation, llstationid, 0, tnSortorder, tcWAPOperation);
                        _filename1 = gFormat1;
                        vUserState="Report";
                    }
                    
                    _MainReportProxy.derivativescontractCompleted += delegate(object s, MainReportProxy.derivativescontractCompletedEventArgs args)
                        {
                            ((MainReportProxy.MainReportsServiceClient)s).derivativescontractCompleted -= delegate { };

                            // When the main reports call completes, the loading flag and both
                            // grids' loading panels are cleared.
                            base.IsLoading = false;
                            grdCntrctDtls.ShowLoadingPanel = false;
                            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                        };
                        _MainReportProxy.derivativescontractAsync(tcExchangecode, tcBooktypecode, tcGroupName, Convert.ToInt32(tnSettlement), tcClientfilter,
                     transdate, Convert.ToInt32(tnPrintbouncedcontract), Convert.ToInt32(tnOnlyfailures), Convert.ToInt32(tnAnglselection), true, tcExchangeOperation,
                     tcScripfilter, tnSortorder, ignoreClientAllTransaction, tcClientFrom, tcClientTo, tnIgnoresubbroker, tnIgnoreeconfirm,
                     tnIgnoreFamily, "", testr, testr1, _filename1, loSelrows, "", "", "", "", "",
                     lnInstituion, vUserState
                     );
                    
                }            
            }
            catch (Exception ex)
            {
                // On any exception the loading indicators are cleared here as well, so the screen
                // is not left showing a loading state.
                base.IsLoading = false;
                grdCntrctDtls.ShowLoadingPanel = false;
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
