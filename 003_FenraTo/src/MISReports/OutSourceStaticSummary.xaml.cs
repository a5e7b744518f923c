/*
 * Shows a per-firm summary for a date range and a chosen format, fetched from the MIS reports
 * service, in a grid that can be exported. On construction the control requests the
 * transaction-less date for the start date and the list of firms. Choosing a firm fills the format
 * list and rebuilds the grid columns. Refresh checks the dates, locks the inputs and sends firm,
 * both dates, format text and lnCommodity to the service. Each remote call creates a fresh client
 * in mObjList and hooks a completion handler, which unhooks itself before unpacking the reply
 * through DeCompressor. Dispose aborts the clients, unhooks handlers and nulls fields and
 * controls.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Globalization;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;

using AppControls;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.AddonProxy;

using Xceed.Wpf.Toolkit;

using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Serialization;
using DevExpress.Xpf.CodeView;
using DevExpress.Xpf.Editors;



namespace FenraTo.MISReports
{
    public partial class OutSourceStaticSummary : BaseControl, IBaseControl
    {
        #region Variable Declaration
        // Services
        MISReportsServiceClient mObjList = null;
        /// <summary>
        /// Addon service client. ExportToExcel creates a new one for each export to log the click.
        /// CheckRole reuses it if it exists, or creates one, to ask whether Refresh is allowed.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        //Initialization  
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Set from the selected firm's NCOMMODITY. It decides whether the format list includes
        /// New_Comm, which column layout a non-Old format gets, and it is sent as the last argument
        /// of the summary request.
        /// </summary>
        int lnCommodity = 0;

        /// <summary>
        /// Both keyboard shortcuts run only while this is false. In this class it is only ever
        /// assigned false, here and in Dispose.
        /// </summary>
        bool lRefreshedClicked = false;

        // String        
        string lcFirmNumber = string.Empty;
        /// <summary>
        /// Only ever assigned here and in Dispose; no method in this class reads it.
        /// </summary>
        string mcUact = string.Empty;
        /// <summary>
        /// Holds the firm combo's display text at the moment of the last date or summary request.
        /// </summary>
        string tcfirmnumber = string.Empty;
        string ImportClientList = string.Empty;
        string filename = string.Empty;

        /// <summary>
        /// Parallel pipe-separated lists handed to SearchBox.Generate. The n-th entry of each list
        /// describes the same grid column, so adding a column means adding an entry at the same
        /// position in every list.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        /// <summary>
        /// Never assigned a non-empty value here, so Generate always receives an empty summary
        /// list.
        /// </summary>
        string lcColumnSummary = string.Empty;
        string lcStr = string.Empty;


        //list
        List<Model.tblld> _Format = null;
        /// <summary>
        /// Firm list bound to ccboFirm. Pageload starts it empty and the firm-list reply replaces
        /// it.
        /// </summary>
        List<Model.GetFirmMaster> mFirmdetails = null;
        List<Model.GetTranlessdate> mDateDetails = null;
        List<Model.ListContainer> mContainer = null;
        /// <summary>
        /// Rows bound to the grid after a successful summary call.
        /// </summary>
        List<Model.OutSourceSummary> mOutSourceSummary = null;
        #endregion

        #region  Constructor

        /// <summary>
        /// Order matters here. Pageload sets the start date before FillDates parses its display
        /// text. The two service calls then start, Actionfunction wires the toolbar callbacks, and
        /// ShortCutBind fills the shortcut help grid.
        /// </summary>
        public OutSourceStaticSummary()
        {
            InitializeComponent();
            LayoutRoot.KeyUp += new KeyEventHandler(LayoutRoot_KeyUp);
            EnableDisablebutton(true, false, false);
            Pageload();
            FillDates();
            FillDetails();
            _CurrActionControl = btnbasic;
            Actionfunction();
            ShortCutBind();
        }

        #endregion
        #region Page Load
        private void Pageload()
        {
            // Gives the start date a value, including the current time of day. FillDates and the
            // refresh checks read this value.
            dtpfromDate.DateTime = System.DateTime.Now;
            mFirmdetails = new List<Model.GetFirmMaster>();
            ccboFirm.IsEnabled = true;
        }
        #endregion
        #region Action Button
        /// <summary>
        /// Wires each toolbar action to its handler. Every delegate returns true once the handler
        /// has run.
        /// </summary>
        private void Actionfunction()
        {
            btnbasic.ClearDataFunc = () => { btnClear_Click(); return true; };
            btnbasic.RefreshFunc = () => { btnRefresh_Click(); return true; };
            btnbasic.ExportToExcelFunc = () => { btnExcel_Click(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion
        #region Key Press

        /// <summary>
        /// Pressing Tab on the start date asks the service again for the transaction-less date. The
        /// reply overwrites the end date.
        /// </summary>
        private void dtpfromdate_keydown(object sender, KeyEventArgs e)
        {

            if (e.Key == Key.Tab)
            {
                FillDates();
            }

        }

        /// <summary>
        /// Space opens the format popup only while the combo is editable. RefreshClick makes it
        /// read-only until Clearform runs.
        /// </summary>
        private void cboFormat_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (!cboFormat.IsReadOnly)
                {
                    cboFormat.ShowPopup();
                }

            }
        }


        #endregion
        #region Combobox Events
        /// <summary>
        /// Rebuilds the grid columns from whatever text the format combo shows after the popup
        /// closes.
        /// </summary>
        private void cboFormat_Popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            GridColumnGenerator();
        }

        #endregion

        #region Button Events
        private void btnRefresh_Click()
        {
            RefreshClick();
        }

        private void btnClear_Click()
        {
            // Nothing is cleared unless the user answers Yes.
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Clear the Details? ", "", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.Yes)
            {
                Clearform();
            }
        }


        private void btnExcel_Click()
        {
            ExportToExcel();
        }
        /// <summary>
        /// Shows the shortcut help that ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }


        #endregion

        #region ComboBox

        /// <summary>
        /// Space opens the firm popup only while the combo is not read-only.
        /// </summary>
        private void ccboFirm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (!ccboFirm.IsReadOnly)
                {
                    ccboFirm.ShowPopup();
                }
            }

        }

        private void ccboFirm_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // With no firm selected, nothing is rebuilt here.
            Model.GetFirmMaster lotemp = ccboFirm.SelectedItem as Model.GetFirmMaster;
            if (lotemp == null)
                return;
            // A value of 0 offers Old and New. Any other value also offers New_Comm.
            lnCommodity = Convert.ToInt32(lotemp.NCOMMODITY);

            if (lnCommodity == 0)
            {
                _Format = new List<Model.tblld>();

                _Format.Add(new Model.tblld { Str1 = "Old" });
                _Format.Add(new Model.tblld { Str1 = "New" });
            }
            else
            {

                _Format = new List<Model.tblld>();

                _Format.Add(new Model.tblld { Str1 = "Old" });
                _Format.Add(new Model.tblld { Str1 = "New" });
                _Format.Add(new Model.tblld { Str1 = "New_Comm" });

            }
            cboFormat.ValueMember = "Str1";
            cboFormat.DisplayMember = "Str1";
            // ItemsSource is set before SelectedIndex. GridColumnGenerator reads cboFormat.Text,
            // so the columns follow whatever text the combo holds at that point.
            cboFormat.ItemsSource = _Format;
            cboFormat.SelectedIndex = 0;
            GridColumnGenerator();
        }


        #endregion

        #region LayoutRoot
        /// <summary>
        /// Ctrl+Shift+R refreshes. Ctrl+Shift+E exports, but only when the grid has visible rows.
        /// </summary>
        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.R && Keyboard2.IsControlPressed && Keyboard2.IsShiftPressed)
            {
                if (!lRefreshedClicked)
                {
                    RefreshClick();
                }

            }
            else if (e.Key == Key.E && Keyboard2.IsControlPressed && Keyboard2.IsShiftPressed)
            {
                if (!lRefreshedClicked)
                {
                    if (grConOutSourcestaticSummary.VisibleRowCount > 0)
                    {
                        // ExcelClick checks the row count again and shows a message if there are
                        // no rows.
                        ExcelClick();
                    }
                }
            }
        }
        #endregion
        #region Events
        /// <summary>
        /// Only unhooks itself, so the next export's fresh client is not tied to this control. The
        /// reply is not inspected.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        //Transaction less Date
        private void mObjList_GetTransactiondate(object sender, GetTransactionlessdateCompletedEventArgs e)
        {
            // Completion of the transaction-less date request started in FillDates.
            try
            {
                // Unhooked first so this handler does not run again on a later reply.
                mObjList.GetTransactionlessdateCompleted -= new EventHandler<GetTransactionlessdateCompletedEventArgs>(mObjList_GetTransactiondate);
                mDateDetails = new List<Model.GetTranlessdate>();

                // The end date changes only when DeCompressor accepts the error state and unpacks
                // at least one row. Otherwise the end date is left as it was.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mDateDetails))
                {
                    if (mDateDetails.Count > 0)
                    {
                        // Takes the first ten characters of the first row's date text and parses
                        // them as day/month/four-digit year. Text shorter than ten characters
                        // makes Substring throw, and the catch below only logs it.
                        DateTime ldtTempDate = DateTime.ParseExact((Convert.ToString(mDateDetails[0]._TdTransactionlessdate)).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtptoDate.DateTime = ldtTempDate;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }



        //Firm List
        private void mObjList_GetFirmListCompleted(object sender, GetFirmListCompletedEventArgs e)
        {
            // Completion of the firm-list request sent by FillDetails.
            try

            {
                mObjList.GetFirmListCompleted -= new EventHandler<GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
                mContainer = null;
                // The reply is a container list. Its first entry's ListItem is unpacked a second
                // time into the firm list. An empty container makes the index throw, and the catch
                // below logs it.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    mFirmdetails = DeCompressor.Execute<List<Model.GetFirmMaster>>(mContainer[0].ListItem);
                    ccboFirm.ItemsSource = mFirmdetails;
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    string lcSelectedFirm = CurrentCompany.Firmnumber;
                    // find firm index to select by default
                    for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                    {
                        // The loop does not stop at a match, so if several firm codes equal the
                        // current company's number after trimming, the last one is selected. If
                        // none match, no firm is selected and the format list stays unfilled.
                        if (mFirmdetails[i].CUSERFIRMCODE.ToString().Trim() == lcSelectedFirm.Trim())
                        {
                            ccboFirm.SelectedIndex = i;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }

        }

        // Outsource static summary
        void mObjList_OutSourceStaticSummaryCompleted(object sender, OutSourceStaticSummaryCompletedEventArgs e)
        {
            // Completion of the summary request sent by Refreshdata.
            try
            {
                mObjList.OutSourceStaticSummaryCompleted -= new EventHandler<OutSourceStaticSummaryCompletedEventArgs>(mObjList_OutSourceStaticSummaryCompleted);
                mOutSourceSummary = new List<Model.OutSourceSummary>();
                // The timer stops and loading is cleared before the reply is checked, so the busy
                // state ends whether the call succeeded or not.
                myFlipper.StopTimer();
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mOutSourceSummary))
                {
                    // With rows, the grid is filled and only Excel and Clear are enabled. With no
                    // rows, a message is shown and Refresh and Clear are enabled. In both cases
                    // the inputs stay read-only until Clearform runs.
                    if (mOutSourceSummary.Count > 0)
                    {
                        grConOutSourcestaticSummary.ItemsSource = mOutSourceSummary;
                        EnableDisablebutton(false, true, true);
                    }
                    else
                    {
                        MessageHelper.Show("Data does not exist for Criteria Selected");
                        EnableDisablebutton(true, false, true);
                    }

                }
                else
                {
                    // A failed or unreadable reply resets the grid, the buttons and the inputs.
                    Clearform();
                }
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                base.IsLoading = false;
                Clearform();
            }
        }
        //option history
        void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Completion of the role query sent by CheckRole.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // An error is shown to the user. Otherwise the first result, converted to a boolean,
            // enables or disables Refresh.
            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (((e.Result != null) && (e.Result.Count > 0)))
                btnbasic.EnableButton(ButtonType.Refresh, Convert.ToBoolean(e.Result[0]));
        }


        #endregion

        #region Private Methods
        // Refresh Function
        private void Refreshdata()
        {
            // Builds the summary request from the current inputs. RefreshClick has already
            // validated the dates.
            try
            {
                // All three buttons are disabled until the reply handler sets them again.
                EnableDisablebutton(false, false, false);
                tcfirmnumber = ccboFirm.DisplayText;
                DateTime ldtPvalue = DateTime.ParseExact(Helper.year4Dig(dtpfromDate.DisplayText), format: "dd/MM/yyyy", provider: new CultureInfo("en-GB"));
                DateTime ldtPvalues = DateTime.ParseExact(Helper.year4Dig(dtptoDate.DisplayText), format: "dd/MM/yyyy", provider: new CultureInfo("en-GB"));

                mObjList = ServiceFactory.CreateMISReportsClient();
                mObjList.OutSourceStaticSummaryCompleted += new EventHandler<OutSourceStaticSummaryCompletedEventArgs>(mObjList_OutSourceStaticSummaryCompleted);
                // The format text is upper-cased before sending, so New_Comm goes out as NEW_COMM.
                // lnCommodity is the value taken from the last firm selection.
                mObjList.OutSourceStaticSummaryAsync(tcfirmnumber, ldtPvalue, ldtPvalues, cboFormat.Text.ToUpperInvariant(), lnCommodity);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                myFlipper.StopTimer();
                base.IsLoading = false;
                mcUact = string.Empty;
                Clearform();
            }
        }

        //clear function
        private void Clearform()
        {
            // Returns the form to its initial state.
            grConOutSourcestaticSummary.ItemsSource = null;
            // Only Refresh stays enabled, and the four inputs become editable again.
            EnableDisablebutton(true, false, false);
            EnableDisableDate(false);
        }


        // click function

        private void RefreshClick()
        {
            // Checks the dates, then locks the form and starts the request. Each failed check
            // shows a message and returns without changing the form.
            try
            {
                mcUact = string.Empty;
                if (string.IsNullOrWhiteSpace(dtpfromDate.Text))
                {
                    MessageHelper.Show("Transaction Start Date cannot be blank", "Transaction Start Date problem", dtpfromDate);
                    return;
                }
                else if (string.IsNullOrWhiteSpace(dtptoDate.Text))
                {
                    MessageHelper.Show("Transaction Less Date cannot be blank", "Transaction Less Date problem", dtptoDate);
                    return;
                }
                else if (((dtpfromDate.DateTime - DateTime.Now).Days) > 0)
                {
                    MessageHelper.Show("Current Transaction date cannot be greater than Today's date", "Transaction Date problem", dtpfromDate);
                    return;
                }
                // The end date must be at least 24 hours before the start date. The start date
                // keeps the time it was set with, so a start at 10:00 and an end at midnight of
                // the previous day differ by 34 hours and pass. An end at 12:00 of the previous
                // day differs by 22 hours and is rejected.
                TimeSpan TS = dtpfromDate.DateTime - dtptoDate.DateTime;
                if (TS.TotalDays < 1)
                {
                    MessageHelper.Show("Previous Transaction date must be 1 day earlier than Current Date", "Transaction Date problem", dtptoDate);
                    return;
                }

                // If the end date is later than the start date, a message is shown and the start
                // date is cleared.
                int returnValue = DateTime.Compare(dtptoDate.DateTime, dtpfromDate.DateTime);
                if (returnValue > 00)
                {

                    MessageHelper.Show("Previous Transaction date has to be Less than Current Date", "Transaction Date problem", dtptoDate);
                    dtpfromDate.Clear();
                    return;
                }
                // Marks the control busy and locks the inputs before the request starts, so they
                // cannot change while it runs.
                base.IsLoading = true;
                mcUact = "R";
                EnableDisableDate(true);
                try
                {
                    myFlipper.StartTimer();
                    Refreshdata();
                }
                catch (Exception ex)
                {
                    myFlipper.StopTimer();
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                    mcUact = string.Empty;
                    base.IsLoading = false;
                    EnableDisableDate(true);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                base.IsLoading = false;
                Clearform();
            }
        }
        /// <summary>
        /// Used by the Ctrl+Shift+E shortcut. It exports only when the grid shows rows; otherwise
        /// it tells the user there is no data.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                if (grConOutSourcestaticSummary.VisibleRowCount > 0)
                {
                    ExportToExcel();
                }
                else
                {
                    MessageHelper.Show("Data does not Exist");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }
        }

        //EnableEnable Date
        private void EnableDisableDate(bool lbBool)
        {
            // True makes the firm, both dates and the format read-only. False makes them editable.
            dtpfromDate.IsReadOnly = lbBool;
            ccboFirm.IsReadOnly = lbBool;
            dtptoDate.IsReadOnly = lbBool;
            cboFormat.IsReadOnly = lbBool;
        }

        // EnableDisable Button
        private void EnableDisablebutton(bool lbRefresh, bool lbExcel, bool lbClear)
        {
            // The arguments are, in order, the Refresh, Excel and Clear button states.
            btnbasic.EnableButton(ButtonType.ExcelFile, lbExcel);
            btnbasic.EnableButton(ButtonType.VoucherClear, lbClear);
            btnbasic.EnableButton(ButtonType.Refresh, lbRefresh);
        }
        /// <summary>
        /// Requests the firm list with a null argument. The reply handler binds the list and
        /// selects the current company's firm.
        /// </summary>
        private void FillDetails()
        {
            try
            {

                mObjList = ServiceFactory.CreateMISReportsClient();
                mObjList.GetFirmListCompleted += new EventHandler<GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
                mObjList.GetFirmListAsync(null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        //Fill Dates

        private void FillDates()
        {
            // Requests the transaction-less date for the firm text and start date shown at call
            // time. The reply handler sets the end date.
            try
            {
                tcfirmnumber = ccboFirm.DisplayText;

                // Helper.year4Dig widens an eight-character "dd/MM/yy" text to a four-digit year.
                DateTime ldtDate = DateTime.ParseExact(Helper.year4Dig(dtpfromDate.DisplayText), format: "dd/MM/yyyy", provider: new CultureInfo("en-GB"));
                // Each call creates a new client and overwrites mObjList, so mObjList refers to
                // the client of the most recent request.
                mObjList = ServiceFactory.CreateMISReportsClient();
                mObjList.GetTransactionlessdateCompleted += new EventHandler<GetTransactionlessdateCompletedEventArgs>(mObjList_GetTransactiondate);
                mObjList.GetTransactionlessdateAsync(tcfirmnumber, ldtDate);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);

            }
        }

        //Export To excel
        private void ExportToExcel()
        {
            // Exports the grid only when it shows rows.
            try
            {
                if (grConOutSourcestaticSummary.VisibleRowCount > 0)
                {
                    base.IsLoading = true;
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // Records the export through the addon service before the export itself runs.
                    mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Contract Control Summary - Excel Click", 2081);
                    // The export runs synchronously between setting and clearing IsLoading. Its
                    // return value is kept in lcStr.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grConOutSourcestaticSummary, "Dalvezo Contract Control Summary.csv", "ContractSummary", "", CurrentCompany.Telnofen, "ACCTNAME", "Cyan", AppResources.XLVersion, 0);
                    base.IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("Data does not Exist");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }
        // Grid Header
        private void GridColumnGenerator()
        {
            // Existing columns are removed first, so each call replaces the layout completely.
            grConOutSourcestaticSummary.Columns.Clear();

            // The combo text is compared without regard to case. Any text other than Old,
            // including New and New_Comm, takes the second branch.
            if ((cboFormat.Text.ToUpperInvariant()).Equals("OLD"))
            {
                // Old layout: 12 columns, starting with exchange and book type.
                lcFieldHeader = "Exchange|BookType|No. of Clients Traded|Contract Note Serial # Start|Contract Note Serial # End|Total Contract Note Generated|CN Generate for No. of Clients|Difference|Physical Printing|Physical %|Bills Generated|Bills Printed   ";
                lcFieldName = "_CEXCHCODE|_CBOOKTYPE|_NOWNCODE|_NMINCOTRACT|_NMAXCOTRACT|_NTOTALCONTRACT|_NCNGENERATED|_NCONTRACTDIFF|_NPHYSICALCONTRACT|_NPHYPRINTPERC|_NBILLGENERATED|_NBILLPRINTED";
                lnColumnWidth = "80|200|120|100|100|110|110|100|80|80|80|80";
                lcDataType = "C|C|N|N|N|N|N|N|N|N|N|N";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
            }
            else
            {
                // Because the choice depends on lnCommodity and not on the text, a commodity firm
                // gets the same 14-column layout for both New and New_Comm. A firm with
                // lnCommodity 0 gets the 15-column layout that starts with the date.
                if (lnCommodity == 0)
                {
                    lcFieldHeader = "Date|No. of Client Traded|Contract Note Serial # Start|Contract Note Serial # End|Total Contract Note Generated|CN Generate for No. of Clients|Difference|Physical Printing|Physical %|Total Marg. Stmt|Phy. Print of Marg. Stmt|% of Phy. Print of Marg. Stmt|Total Pledge Rec.|Phy. Pledge Rec.|% of Phy. Pledge Rec.";
                    lcFieldName = "_DTRANDATE|_NOWNCODE|_NMINCOTRACT|_NMAXCOTRACT|_NTOTALCONTRACT|_NCNGENERATED|_NCONTRACTDIFF|_NPHYSICALCONTRACT|_NPHYPRINTPERC|_NTOTALMARGSTMT|_NPHYSPRINASPERMARG|_NPHYSPRINASPERMARGPERC|nTotalPledge|nPledgePhysical|nPledgePercent";
                    lnColumnWidth = "80|110|100|100|110|110|100|80|80|90|90|90|90|90|90";
                    lcDataType = "D|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else
                {
                    lcFieldHeader = "Exchange|Date|No. of Client Traded|Contract Note Serial # Start|Contract Note Serial # End|Total Contract Note Generated|CN Generate for No. of Clients|Difference|Physical Printing|Physical %|Bill Generated|Bill Printed|Margin Generated|Margin Printed";
                    lcFieldName = "_CEXCHCODE|_DTRANDATE|_NTOTALTRADEDCL|_NMINCOTRACT|_NMAXCOTRACT|_NTOTALCONTRACT|_NCNGENERATED|_NCONTRACTDIFF|_NPHYSICALCONTRACT|_NPHYPRINTPERC|_NBILLGENERATED|_NBILLPRINTED|_nMargingenerated|_nMarginprinted";
                    lnColumnWidth = "80|110|100|100|110|110|100|80|80|90|90|90|100|100";
                    lcDataType = "C|D|NF|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
            }
            // Builds the grid columns from the pipe lists chosen above.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConOutSourcestaticSummary);

        }

        // Roles
        private void CheckRole()
        {
            // Reuses the export's addon client if one exists; otherwise it creates one. The reply
            // enables or disables Refresh.
            if (mOptionHistory == null)
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("CONTRACTCONTROLSUMMARY", "", "");
        }

        #endregion

        #region ShortCutKeys

        /// <summary>
        /// Fills the shortcut help grid with two entries. InfoClick shows it.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstShortCutKeyList;
            lstShortCutKeyList = new List<tbllds>();
            lstShortCutKeyList.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortCutKeyList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortCutKeyList, true);
        }
        #endregion

        #region Dispose
        //Dispose
        public void Dispose()
        {
            // Aborts both service clients and unhooks their handlers, then clears the lists and
            // nulls fields and controls. After this any handler that touches a control would hit a
            // null, so it must be the last call made on the control.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            if (mObjList != null)
            {
                mObjList.Abort();
                mObjList.GetTransactionlessdateCompleted -= new EventHandler<GetTransactionlessdateCompletedEventArgs>(mObjList_GetTransactiondate);
                mObjList.GetFirmListCompleted -= new EventHandler<GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
                mObjList.OutSourceStaticSummaryCompleted -= new EventHandler<OutSourceStaticSummaryCompletedEventArgs>(mObjList_OutSourceStaticSummaryCompleted);
                mObjList = null;
            }
            //List 
            if (_Format != null)
                _Format.Clear();
            _Format = null;
            if (mFirmdetails != null)
                mFirmdetails.Clear();
            mFirmdetails = null;
            if (mDateDetails != null)
                mDateDetails.Clear();
            mDateDetails = null;
            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;
            if (mOutSourceSummary != null)
                mOutSourceSummary.Clear();
            mOutSourceSummary = null;
            //Grid
            grConOutSourcestaticSummary.ItemsSource = null;
            //Combox
            cboFormat.ItemsSource = null;
            //Key Events
            ccboFirm.KeyDown -= new KeyEventHandler(ccboFirm_KeyDown);
            // Unhooking the handlers stops further selection or key events from rebuilding the
            // grid against fields that are now null.
            ccboFirm.SelectedIndexChanged -= new RoutedEventHandler(ccboFirm_SelectedIndexChanged);
            LayoutRoot.KeyUp -= new KeyEventHandler(LayoutRoot_KeyUp);
            dtpfromDate.KeyDown -= new KeyEventHandler(dtpfromdate_keydown);
            cboFormat.KeyDown -= new KeyEventHandler(cboFormat_Keydown);
            cboFormat.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboFormat_Popupclosed);

            //String
            lcFirmNumber = null;
            mcUact = null;
            tcfirmnumber = null;
            ImportClientList = null;
            filename = null;
            lRefreshedClicked = false;

            //String            
            mcUact = null;
            tcfirmnumber = null;
            ImportClientList = null;
            filename = null;

            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcStr = null;

            grVwOutSourcestaticSummary = null;
            grdColumnGenerate = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            _CurrActionControl = null;

            // Nulls the references to the named controls. Nothing in the control can be used after
            // this point.
            LayoutRoot = null;
            grpSelection = null;
            lblFirm = null;
            ccboFirm = null;
            lblTransactionDate = null;
            dtpfromDate = null;
            dtptoDate = null;
            lblFormat = null;
            cboFormat = null;
            btnbasic = null;
            layoutFlip = null;
            myFlipper = null;
            grConOutSourcestaticSummary = null;
            grVwOutSourcestaticSummary = null;

        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Title shown for this control.
        /// </summary>
        public string GetTitle()
        {
            return "Contract Control Summary";
        }

        /// <summary>
        /// The firm combo is the control that receives focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ccboFirm;
            }
        }


        #endregion
    }
}
