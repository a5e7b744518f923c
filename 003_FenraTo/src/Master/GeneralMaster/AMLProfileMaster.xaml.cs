/*
 * A window for maintaining AML profile records, each made of a numeric code plus daily and running
 * totals for job turns, delivery turns, receipts and payments. On load, FillRecords asks the
 * master service for every record once and caches them in _listAML; the pager then moves through
 * that cache by NROWNUMBER without calling the service again. Add, Edit and Delete go through the
 * crud control's delegates, which first set CurrCRUDState; Save and Delete send Assign()'s form
 * snapshot to GetAMLProfileCodeeOprAsync, and the completion handler acts on that same state.
 * Browse and Excel reuse one SearchBox grid, and FillRecords tags each load with a caller string
 * that the completion handler branches on. Printing opens a dialog whose OK button calls getAML,
 * and the report service's reply either opens an XtraReport preview or goes to PrintFactory.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using System.Windows.Input;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using Model;
using DevExpress.XtraReports.UI;
using Xceed.Wpf.Toolkit;
using FenraTo.Web.Reports;

namespace FenraTo.Master.GeneralMaster
{
    public partial class AMLProfileMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Grid window shared by Browse and Excel export: Browse creates it on first use and then
        /// reuses it, while GenerateExcelFile replaces it with a new instance each time.
        /// </summary>
        private SearchBox browsebox = null;
        /// <summary>
        /// Print options dialog; the report completion handler closes it as soon as the service
        /// replies, before it checks for errors.
        /// </summary>
        public BaseDXWindow AMLProfilePrint = null;
        /// <summary>
        /// 1-based position of the shown record, compared against NROWNUMBER in the cached list;
        /// nullable so Dispose can clear it.
        /// </summary>
        int? ln_RecNo = 1;
        
        /// <summary>
        /// Record total returned by the last load (e.count); used to size the pager, and used as
        /// the pager position when no list has been cached yet.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// One of "Inserted", "Updated" or "Deleted", set by the crud delegates before their click
        /// handlers run, and empty after LoadData. It is sent as the operation name, its first
        /// letter becomes icuact in Assign, and it selects the follow-up in the operation
        /// completion handler.
        /// </summary>
        String CurrCRUDState = null;
        String str = String.Empty;
        String lcSql = String.Empty;
        private String sRepHdr = String.Empty;
        private String lcStr = String.Empty;


        private MasterServiceClient mClient = null;
        private MyServiceClient mobject = null;
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Stays null until the first load completes; each later load replaces it with the
        /// service's latest result.
        /// </summary>
        List<GetAMLProfileCode> _listAML = null;
        /// <summary>
        /// The print dialog's output choices, kept after "Screen" has been removed from them.
        /// </summary>
        List<tblld> _MainList = new List<tblld>();
        /// <summary>
        /// Rows for the shortcut-key help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        List<GetAMLProfileCode> _listtemp = new List<GetAMLProfileCode>();
        List<GetAMLProfileCode> _listOpr = new List<GetAMLProfileCode>();
        List<GetAMLProfileCode> _listPrinting = new List<GetAMLProfileCode>();

        /// <summary>
        /// LoadData runs first so that the async load and the crud delegates are in place before
        /// the shortcut grid is filled.
        /// </summary>
        public AMLProfileMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            LoadData();
            ShortCutBind();
        }

        #region Events
        /// <summary>
        /// A blank file name becomes the single space " ", which getAML treats as missing. The
        /// selected output text is passed twice, as the report action and as the async user state,
        /// and the completion handler reads the user state to pick the output route.
        /// </summary>
        private void BasicButtons_OkClick(object sender, BasicButtonArgs e)
        {
            biPrintPropertiesView.IsBusy = true;
            getAML(
                (string.IsNullOrWhiteSpace(cboSlctOtput.TextFileName.ToString()) == true
                    ? " "
                    : cboSlctOtput.TextFileName.ToString()), Convert.ToInt32(spnNosCopy.SelectedValue),
                CurrentCompany.Telnofen, cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }
        /// <summary>
        /// Sets the editors to match the chosen output. For Printer, copies can be edited and the
        /// file name cannot. For either preview, copies are fixed at "1" and read-only. For File,
        /// both the file name and the copies can be edited.
        /// </summary>
        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {

            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        /// <summary>
        /// Removes the "Screen" choice from the output list. The cast assumes the list's
        /// ItemsSource is a List&lt;tblld&gt;; any other type would throw here.
        /// </summary>
        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {

            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<tblld>();
                _MainList = (List<tblld>) cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
            }
        }

        /// <summary>
        /// Focus is deferred through DelayedExecute so the combo receives it once the window has
        /// finished opening.
        /// </summary>
        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() => { cboSlctOtput.Focus(); });
        }
        /// <summary>
        /// Leaving the last field, total payment, sends focus back to the profile code box. The
        /// move is queued on the dispatcher so it runs after the current focus change finishes.
        /// </summary>
        private void ctxtTotPayment_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            Dispatcher.BeginInvoke(() => { ctxtAMLProfileCode.Focus(); }
                );
        }
        #region Operations

        /// <summary>
        /// Binds a new empty record and resets the editors to "" and "0" defaults. The pager is
        /// disabled so that paging cannot swap in a stored record while a new one is being typed.
        /// </summary>
        private void btnBasic_AddClick(object sender, BasicButtonArgs e)
        {
            LayoutRoot.DataContext = new GetAMLProfileCode();
            ClearsText();
            EnableDisable(true); ReadOnly(false);
            ctxtAMLProfileCode.Focus();
            myPager.IsEnabled = false;

        }

        /// <summary>
        /// Exceptions from SaveClick, including FormatException when Assign parses non-numeric
        /// text, are only written to the error log; the user gets no message.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The profile code stays read-only and disabled while editing, so an update always carries
        /// the code of the record that was loaded. Focus moves to the first numeric field instead.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {

            if (LayoutRoot.DataContext != null)
            {
                EnableDisable(true); ReadOnly(false);
                ctxtAMLProfileCode.IsReadOnly = true;
                ctxtAMLProfileCode.IsEnabled = false;
                Dispatcher.BeginInvoke(() => { ctxtDailyJobTurn.Focus(); }
                );
                myPager.IsEnabled = false;
            }
            else
                MessageHelper.Show("No record to Edit.");
        }

        /// <summary>
        /// Delete sends the values currently in the form, not the cached record object, with
        /// CurrCRUDState "Deleted", so icuact becomes "D".
        /// </summary>
        private void btnBasic_DeleteClick(object sender, BasicButtonArgs e)
        {

            if (LayoutRoot.DataContext != null)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetAMLProfileCodeeOprCompleted += mClient_GetAMLProfileCodeeOprCompleted;
                mClient.GetAMLProfileCodeeOprAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
            else
                MessageHelper.Show("Tables does not contain any record for Deletion.");
        }

        /// <summary>
        /// The handler detaches itself from the current mClient. Success is signalled when the
        /// first returned item has a null icuact; otherwise that item's mError carries the
        /// service's message.
        /// </summary>
        private void mClient_GetAMLProfileCodeeOprCompleted(object sender,
            GetAMLProfileCodeeOprCompletedEventArgs e)
        {
            mClient.GetAMLProfileCodeeOprCompleted -= mClient_GetAMLProfileCodeeOprCompleted;
            _listOpr = new List<GetAMLProfileCode>();
            if (DeCompressor.ErrorHandle(e.Error, "") &&
                DeCompressor.Execute(e.Result, out _listOpr))
            {
                if (_listOpr[0].icuact == null)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully",
                        "Record");
                    if (result == ErrorWindow.Result.Ok)
                    {
                        Dispatcher.BeginInvoke(() => { ctxtAMLProfileCode.Focus(); }
                        );
                        // After an insert the form is cleared for the next entry, and the crud
                        // control is set back to Add before CancelTransaction is called.
                        if (
                            (CurrCRUDState.ToString() == "Inserted"))
                        {
                            ClearsText();
                            crud.CurrFormState = FormStates.Add;
                            crud.CancelTransaction();
                        }
                        else if ((CurrCRUDState.ToString() == "Updated"))
                        {
                            // After an update the form goes back to read-only and everything is
                            // reloaded; the completed load binds the first record.
                            ReadOnly(true); EnableDisable(true);
                            FillRecords("Normal");
                            myPager.IsEnabled = true;
                        }
                        else if (
                            (CurrCRUDState.ToString() == "Deleted"))
                        {
                            // After a delete the position resets to record 1 before the reload,
                            // because the deleted row's number may no longer exist.
                            ln_RecNo = 1;
                            myPager._CurrRec = 1;
                            FillRecords("Normal");
                            myPager.IsEnabled = true;
                        }
                    }
                }
                else
                {
                    // On a service-reported error, the crud control is put back into the form
                    // state that matches the failed operation before CancelTransaction is called.
                    MessageHelper.Show(_listOpr[0].mError, "Error", ctxtAMLProfileCode);
                    if (CurrCRUDState == "Inserted")
                        crud.CurrFormState = FormStates.Add;
                    else if (CurrCRUDState == "Updated")
                        crud.CurrFormState = FormStates.Edit;
                    else
                        crud.CurrFormState = FormStates.Delete;
                    crud.CancelTransaction();
                }
            }
        }

        /// <summary>
        /// Page changes read from the cached _listAML through FetchRecords; no service call is
        /// made.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        /// <summary>
        /// The print dialog is modal and hosts biPrintPropertiesView. navCrud is passed as its
        /// action control, and navCrud's OkFunc, wired in LoadData, calls BasicButtons_OkClick.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                AMLProfilePrint = new BaseDXWindow();
                AMLProfilePrint.Title = Title + " Printing";
                AMLProfilePrint.Content = biPrintPropertiesView;
                AMLProfilePrint._CurrActionControl = navCrud;
                AMLProfilePrint.ShowDialog();
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ComboSelectedIndex = 2;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.TextFileName = "AMLPROFILE";
            }
            else
                MessageHelper.Show("No Records found for Print.");
        }
        /// <summary>
        /// UserState holds the output text chosen in the dialog, because getAML passed it as
        /// vUserState.
        /// </summary>
        private void mobject_getAMLDosFileCompleted(object sender, ReportDataProxy.getAMLDosFileCompletedEventArgs e1)
        {
            AMLProfilePrint.Close();
            mobject.getAMLDosFileCompleted -= mobject_getAMLDosFileCompleted;
            _listPrinting = new List<GetAMLProfileCode>();
            // The Window Preview path checks e1.Error before reading e1.Result, like the
            // other outputs.
            if (e1.UserState.Equals("Window Preview"))
            {
                biPrintPropertiesView.IsBusy = false;
                if (!DeCompressor.ErrorHandle(e1.Error, ""))
                    return;
                DeCompressor.UnZipFile(e1.Result, ".xml", false);
                FenraTo.Web.Reports.AMLProfileMaster report = new FenraTo.Web.Reports.AMLProfileMaster();
                report.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                // The report's FileName parameter is the zip name with every ".zip" removed; for
                // example, "AMLPROFILE.zip" becomes "AMLPROFILE".
                report.Parameters["FileName"].Value = e1.Result.ZipName.Replace(".zip", "");
                new ReportModel(report, this);
            }
            else
            {
                if (DeCompressor.ErrorHandle(e1.Error, ""))
                {
                    // Maps the output choice to the PrintFactory code: "File" gives 2, "Printer"
                    // gives 1, and anything else, such as "Dos Preview", gives 4.
                    int printer = e1.UserState.Equals("File") ? 2
                        : e1.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, printer);
                }
                else
                    MessageHelper.Show("Details does Not exist for Criteria Selected by You.");
                // The busy indicator is cleared on both the success and the failure branch.
                biPrintPropertiesView.IsBusy = false;
            }
        }
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }


        /// <summary>
        /// Browse is offered only when a record is bound. It configures the grid columns, opens the
        /// window, and then asks for a load tagged "Browse"; that load's completion handler fills
        /// the grid and adds it as a tab.
        /// </summary>
        private void btnBasic_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                if (browsebox == null) browsebox = new SearchBox();
                browsebox.GridDoubleClickHandler += browsebox_GridDoubleClickHandler;
                CreateBrowseWindow();
                browsebox.Open(true);
                browsebox.GridView.ShowGroupPanel = browsebox.KeepPosition = browsebox.GridControl.ShowLoadingPanel = false;
                browsebox.HorizontalAlignment = HorizontalAlignment.Left;
                browsebox.VerticalAlignment = VerticalAlignment.Top;
                FillRecords("Browse");
            }
            else
                MessageHelper.Show("No data found.");
        }
        #endregion
        #endregion
        #region Method

        /// <summary>
        /// A file name of exactly " " is treated as missing and stops the request. Otherwise the
        /// first service argument is built as fileName~runDate|runTime, for example
        /// "AMLPROFILE~&lt;run date&gt;|&lt;run time&gt;". tcAction and vUserState both receive the
        /// chosen output.
        /// </summary>
        public void getAML(String cOutputFileName, int tnNoOfCopies, String tcCompnayName, String tcAction, String vUserState)
        {
            try
            {
                if (cOutputFileName == " ")
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    String lString = Convert.ToString(CurrentCompany.CRUNDATE) + "|" +
                                     Convert.ToString(CurrentCompany.CRUNTIME);
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.getAMLDosFileCompleted += mobject_getAMLDosFileCompleted;
                    mobject.getAMLDosFileAsync(cOutputFileName + "~" + lString, tnNoOfCopies, tcCompnayName, tcAction, vUserState);

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The record number comes from the focused row's NROWNUMBER, and the passed-in value is
        /// overwritten. A negative FocusedRowHandle means no data row is focused, so nothing
        /// changes. The pager, ln_RecNo and the form are synced to the chosen row, and the first
        /// tab is selected.
        /// </summary>
        private void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                if (browsebox.GridControl.View.FocusedRowHandle >= 0)
                {
                    GetAMLProfileCode obj = (GetAMLProfileCode)browsebox.GridControl.GetFocusedRow();
                    SelectedRecordNo = obj.NROWNUMBER;
                    myPager._CurrRec = SelectedRecordNo;
                    myPager.TxtTop.Text = Convert.ToString(obj.NROWNUMBER);
                    ln_RecNo = myPager._CurrRec;
                    LayoutRoot.DataContext = obj;
                    DisplayText(obj);
                    TabControl.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Each setter takes one pipe-delimited string with 12 entries, and all six strings must
        /// keep the same column order. NROWNUMBER is the last column: it is hidden with width 0 but
        /// still bound, so that a double-click can map the row back to a pager position.
        /// </summary>
        public void CreateBrowseWindow()
        {
            try
            {
                // The filter is cleared so that rows filtered out in an earlier session do not
                // hide records.
                browsebox.GridControl.FilterString = null;
                browsebox.SetReportCode("506");
                browsebox.SearchTitle = "Browse AML Profile Master Data";
                browsebox.SetFieldHeader(new string[]
                {
                    "AML Code|(D) Job.|(T) Job.|(D) Del.|(T) Del.|(D) Turn|(T) Turn|Daily Receipt|Total Receipts|Daily Payment|Total Payment|NROWNUMBER"
                });

                browsebox.SetDataType(new string[]
                {
                    "N|N|N|N|N|N|N|N2|N2|N2|N2|C"
                });

                browsebox.SetFieldName(new string[]
                {
                    "AMLCode|DailyJobTurn|TotalJobTurn|DailyDeliTurn|TotalDeliTurn|DeliTotTurn|TillDateTotTurn" +
                    "|DailyReceipts|TotalReceipts|DailyPayments|TotalPayments" + "|NROWNUMBER"
                });



                browsebox.SetColumnVisible(new string[]
                {
                    "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N"
                });

                browsebox.SetColumnWidth(new string[]
                {
                    "90|70|70|70|70|70|70|100|100|100|100|0"
                });

                browsebox.SetColumnSummary(new string[]
                {
                    "N|N|N|N|N|N|N|N|N|N|N|N"
                });
                browsebox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// SaveClick sends Assign()'s snapshot with CurrCRUDState as the operation. The completion
        /// handler, shared with Delete, decides what happens next. Assign runs here, so parse
        /// errors surface to btnBasic_SaveClick's catch.
        /// </summary>
        public void SaveClick()
        {
            // str is reset and set from the state: "Updated" gives "Update", "Inserted" gives
            // "Save", and any other state leaves it empty.
            str = String.Empty;

            switch (Convert.ToString(CurrCRUDState))
            {
                case "Updated": { str = "Update"; break; }
                case "Inserted": { str = "Save"; break; }
            }
            if (Validations())
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetAMLProfileCodeeOprCompleted += mClient_GetAMLProfileCodeeOprCompleted;
                mClient.GetAMLProfileCodeeOprAsync(Assign(), Convert.ToString(CurrCRUDState));
                Dispatcher.BeginInvoke(() => { ctxtAMLProfileCode.Focus(); }
                );
            }
            else
            {
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = FormStates.Add;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = FormStates.Edit;
                else if (CurrCRUDState == "Deleted")
                    crud.CurrFormState = FormStates.Delete;
                crud.CancelTransaction();
            }

        }
        /// <summary>
        /// The code box is blanked and every numeric box is set to "0", so Assign on a cleared form
        /// produces AMLCode 0 and all totals 0.
        /// </summary>
        public void ClearsText()
        {
            ctxtAMLProfileCode.Text = "";
            ctxtDailyDeliTurn.Text = "0";
            ctxtDailyJobTurn.Text = "0";
            ctxtDailyPayment.Text = "0";
            ctxtDailyReceipts.Text = "0";
            ctxtDailyTotTurn.Text = "0";
            ctxtTillDateTotTurn.Text = "0";
            ctxtTotalDeliTurn.Text = "0";
            ctxtTotalJobTurn.Text = "0";
            ctxtTotPayment.Text = "0";
            ctxtTotReceipts.Text = "0";

        }

        /// <summary>
        /// An AMLCode of 0 is shown blank, matching ClearsText. The ctxtDailyTotTurn box shows the
        /// DeliTotTurn property, and Assign reads it back into DeliTotTurn.
        /// </summary>
        public void DisplayText(GetAMLProfileCode list)
        {
            if (list.AMLCode == 0)
                ctxtAMLProfileCode.Text = "";
            else
                ctxtAMLProfileCode.Text = Convert.ToString(list.AMLCode);
            if (list.DailyJobTurn == 0)
                ctxtDailyJobTurn.Text = "0";
            else
                ctxtDailyJobTurn.Text = Convert.ToString(list.DailyJobTurn);
            if (list.TotalJobTurn == 0)
                ctxtTotalJobTurn.Text = "0";
            else
                ctxtTotalJobTurn.Text = Convert.ToString(list.TotalJobTurn);
            if (list.DailyDeliTurn == 0)
                ctxtDailyDeliTurn.Text = "0";
            else
                ctxtDailyDeliTurn.Text = Convert.ToString(list.DailyDeliTurn);
            if (list.TotalDeliTurn == 0)
                ctxtTotalDeliTurn.Text = "0";
            else
                ctxtTotalDeliTurn.Text = Convert.ToString(list.TotalDeliTurn);
            if (list.DeliTotTurn == 0)
                ctxtDailyTotTurn.Text = "0";
            else
                ctxtDailyTotTurn.Text = Convert.ToString(list.DeliTotTurn);
            if (list.TillDateTotTurn == 0)
                ctxtTillDateTotTurn.Text = "0";
            else
                ctxtTillDateTotTurn.Text = Convert.ToString(list.TillDateTotTurn);
            if (list.DailyReceipts == 0)
                ctxtDailyReceipts.Text = "0";
            else
                ctxtDailyReceipts.Text = Convert.ToString(list.DailyReceipts);
            if (list.TotalReceipts == 0)
                ctxtTotReceipts.Text = "0";
            else
                ctxtTotReceipts.Text = Convert.ToString(list.TotalReceipts);
            if (list.DailyPayments == 0)
                ctxtDailyPayment.Text = "0";
            else
                ctxtDailyPayment.Text = Convert.ToString(list.DailyPayments);
            if (list.TotalPayments == 0)
                ctxtTotPayment.Text = "0";
            else
                ctxtTotPayment.Text = Convert.ToString(list.TotalPayments);
        }
        /// <summary>
        /// Puts the form into read-only browsing, starts the first load, sets the copies spinner to
        /// a numeric two-digit mask with a minimum of 1, and wires the crud delegates. Every
        /// delegate returns true.
        /// </summary>
        private void LoadData()
        {
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            CurrCRUDState = string.Empty;
            ReadOnly(true);
            FillRecords("Normal");
            spnNosCopy.spnNoCpy.Mask = "##";
            spnNosCopy.spnNoCpy.MaskType = MaskType.Numeric;
            spnNosCopy.spnNoCpy.AllowRoundOutOfRangeValue = true;
            spnNosCopy.spnNoCpy.MinValue = 1;
            spnNosCopy.spnNoCpy.Text = "1";
            spnNosCopy.spnNoCpy.Increment = 1;
            cboSlctOtput.WidthComboSlctOutput = "120";

            _CurrCRUDControl = crud;
            // Each CRUD delegate sets CurrCRUDState before calling its handler, so that Assign and
            // the completion handler see the right operation.
            crud.AddFunc = delegate
            {
                CurrCRUDState = "Inserted";
                btnBasic_AddClick(null, null);
                return true;
            };
            crud.EditFunc = delegate
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };
            crud.DeleteFunc = delegate
            {
                CurrCRUDState = "Deleted";
                btnBasic_DeleteClick(null, null);
                return true;
            };

            crud.ExcelFunc = delegate
            {
                btnBasic_ExcelClick(null, null);
                return true;
            };
            crud.PrintFunc = delegate
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            crud.SaveFunc = delegate
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            crud.BrowseFunc = delegate
            {
                btnBasic_BrowseClick(null, null);
                return true;
            };
            crud.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
            // Cancel returns the form to read-only, reloads from the service, and resets the
            // position to record 1, since the completed load binds the first record.
            crud.CancelFunc = delegate
            {
                EnableDisable(true); ReadOnly(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                Dispatcher.BeginInvoke(() => { ctxtAMLProfileCode.Focus(); }
                );
                myPager.IsEnabled = true;
                return true;
            };
            navCrud.OkFunc =
            delegate
            {
                BasicButtons_OkClick(null, null);
                return true;
            };

        }

        /// <summary>
        /// Only sets the base-class flag ShowShortcutKeyInfo; the rows it uses come from
        /// ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Eight shortcut rows are built. Only Add, Edit and Delete also carry an STr4 key.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Add",
                STr2 = "Alt + A",
                STr3 = "Add new Data",
                STr4 = "AMLPROFILEMASTERADD"

            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Edit",
                STr2 = "Alt + E",
                STr3 = "Edit Previous Data",
                STr4 = "AMLPROFILEMASTEREDIT"


            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Delete",
                STr2 = "Alt + X",
                STr3 = "Delete Data",
                STr4 = "AMLPROFILEMASTERDEL"

            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Cancel",
                STr2 = "Alt + C",
                STr3 = "Cancel Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Browse",
                STr2 = "Alt + B",
                STr3 = "Browse Data"
            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + Q",
                STr3 = "Export to Excel"

            });
            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Data"
            });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        private GetAMLProfileCode Assign()
        {
            int AMLCode = 0;
            if (ctxtAMLProfileCode.Text != "")
                AMLCode = Convert.ToInt32(ctxtAMLProfileCode.Text);

            int DailyJobTurn = 0;
            if (ctxtDailyJobTurn.Text != "")
                DailyJobTurn = Convert.ToInt32(ctxtDailyJobTurn.Text);
            int TotalJobTurn = 0;
            if (ctxtTotalJobTurn.Text != "")
                TotalJobTurn = Convert.ToInt32(ctxtTotalJobTurn.Text);
            int DailyDeliTurn = 0;
            if (ctxtDailyDeliTurn.Text != "")
                DailyDeliTurn = Convert.ToInt32(ctxtDailyDeliTurn.Text);
            int TotalDeliTurn = 0;
            if (ctxtTotalDeliTurn.Text != "")
                TotalDeliTurn = Convert.ToInt32(ctxtTotalDeliTurn.Text);
            int DeliTotTurn = 0;
            if (ctxtDailyTotTurn.Text != "")
                DeliTotTurn = Convert.ToInt32(ctxtDailyTotTurn.Text);
            int TillDateTotTurn = 0;
            if (ctxtTillDateTotTurn.Text != "")
                TillDateTotTurn = Convert.ToInt32(ctxtTillDateTotTurn.Text);
            double DailyReceipt = 0;
            if (ctxtDailyReceipts.Text != "")
                DailyReceipt = Convert.ToDouble(ctxtDailyReceipts.Text);
            double TotalReceipt = 0;
            if (ctxtTotReceipts.Text != "")
                TotalReceipt = Convert.ToDouble(ctxtTotReceipts.Text);
            double DailyPayment = 0;
            if (ctxtDailyPayment.Text != "")
                DailyPayment = Convert.ToDouble(ctxtDailyPayment.Text);
            double TotalPayment = 0;
            if (ctxtTotPayment.Text != "")
                TotalPayment = Convert.ToDouble(ctxtTotPayment.Text);

            GetAMLProfileCode objAMLProfile = new GetAMLProfileCode
            {
                AMLCode = AMLCode,
                DailyJobTurn = DailyJobTurn,
                TotalJobTurn = TotalJobTurn,
                DailyDeliTurn = DailyDeliTurn,
                TotalDeliTurn = TotalDeliTurn,
                DeliTotTurn = DeliTotTurn,
                TillDateTotTurn = TillDateTotTurn,
                DailyReceipts = DailyReceipt,
                TotalReceipts = TotalReceipt,
                DailyPayments = DailyPayment,
                TotalPayments = TotalPayment,
                icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
            };

            return objAMLProfile;
        }
        private bool Validations()
        {
            return true;
        }
        /// <summary>
        /// cCalledFor ("Normal", "Browse" or "Excel") is passed both as a service argument and as
        /// the async user state, which the completion handler branches on. Each call creates a new
        /// client and attaches the handler, and the handler detaches itself when it runs.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                lcSql = string.Empty;
                Boolean lcSqlRet = true;
                prgrBar.Visibility = Visibility.Visible;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetAMLLoadCompleted += mClient_GetAMLLoadCompleted;
                mClient.GetAMLLoadAsync(null, lcSqlRet, cCalledFor, cCalledFor);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Role-based button rights from the reply are applied to the crud control first, before
        /// the error check.
        /// </summary>
        void mClient_GetAMLLoadCompleted(object sender, GetAMLLoadCompletedEventArgs e)
        {
            Helper.RoleButton(crud, e.RoleButton);
            mClient.GetAMLLoadCompleted -= mClient_GetAMLLoadCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out _listAML))
            {
                // An empty result unbinds the form, and LayoutRoot.DataContext == null is the
                // check that Edit, Delete, Print, Browse and Excel use to refuse with a message.
                // After a delete the text boxes are also cleared so no stale values remain.
                if (_listAML.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                    {
                        ClearsText();
                    }
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    if (_listAML.Count > 0)
                        LastRecordNumber = e.count;
                    // The pager is sized from e.count, the service's total, not from the list
                    // length.
                    myPager.InitializePager(LastRecordNumber);
                    // "Browse" feeds the grid and opens it as a tab. "Excel" feeds the grid and
                    // exports it at once. Any other tag binds the first record.
                    if (e.UserState.Equals("Browse"))
                    {
                        browsebox.GridControl.ItemsSource = _listAML;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        AddTabItem(browsebox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        browsebox.GridControl.ItemsSource = _listAML;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        sRepHdr = "AML Profile Master Details for Financial Year : " + Convert.ToString(CurrentCompany.FinancialYear);
                        lcStr = ExportToExcel.ExportDataGrid(browsebox.GridControl, "AMLProfileMaster", "AMLProfileMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                        if (!String.IsNullOrWhiteSpace(lcStr))
                            MessageHelper.Show(lcStr, "Export Done");
                    }
                    else
                        LayoutRoot.DataContext = _listAML[0];
                }
            }
            // The progress bar is hidden even when decoding or the service fails.
            prgrBar.Visibility = Visibility.Collapsed;
        }
        /// <summary>
        /// Searches the cached list for the row whose NROWNUMBER equals RecordNumber. If none
        /// matches, the form and the pager stay as they were. If nothing has been cached yet, the
        /// pager position falls back to LastRecordNumber.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                Dispatcher.BeginInvoke(() => { ctxtAMLProfileCode.Focus(); }
                );
                prgrBar.Visibility = Visibility.Visible;
                _listtemp = new List<GetAMLProfileCode>();
                if (_listAML == null)
                    myPager._CurrRec = LastRecordNumber;
                else
                {
                    _listtemp =
                        _listAML.Where(
                            p => p.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_listtemp.Count > 0)
                    {
                        LayoutRoot.DataContext = _listtemp[0];
                        ln_RecNo = RecordNumber;
                        myPager._CurrRec = ln_RecNo.Value;
                    }
                }
                prgrBar.Visibility = Visibility.Collapsed;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Needs a bound record. The SearchBox is recreated on every call. If its grid has no data,
        /// the grid is configured and a load tagged "Excel" is started, and the load's completion
        /// handler does the export. Otherwise an option-history entry is logged first, and its
        /// completion handler exports.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (LayoutRoot.DataContext != null)
            {
                browsebox = new SearchBox();
                if (browsebox.GridControl.ItemsSource == null)
                {
                    CreateBrowseWindow();
                    browsebox.Open(true); FillRecords("Excel");
                }
                else
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    String tcRemark = "General Master II - AML Profile Master - Excel Click";
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", tcRemark, 1471);

                }
            }
            else
                MessageHelper.Show("No record found for Export to Excel.");
        }
        /// <summary>
        /// Exports whatever the grid currently holds, with the filter cleared, under a header
        /// naming the financial year. A non-blank return string is shown as the result message.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            browsebox.GridControl.FilterString = null;
            sRepHdr = "AML Profile Master Details for Financial Year : " + Convert.ToString(CurrentCompany.FinancialYear);
            lcStr = ExportToExcel.ExportDataGrid(browsebox.GridControl, "AMLProfileMaster", "AMLProfileMaster", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
            if (!String.IsNullOrWhiteSpace(lcStr))
                MessageHelper.Show(lcStr, "Export Done");
        }

        #endregion
        #region PropertyChange

        /// <summary>
        /// Sets IsEnabled on all eleven entry boxes at once; the callers pair this with ReadOnly.
        /// </summary>
        public void EnableDisable(Boolean status)
        {
            ctxtAMLProfileCode.IsEnabled = ctxtDailyDeliTurn.IsEnabled = ctxtDailyJobTurn.IsEnabled = ctxtDailyPayment.IsEnabled = ctxtDailyReceipts.IsEnabled = ctxtDailyTotTurn.IsEnabled = ctxtTillDateTotTurn.IsEnabled = ctxtTotalDeliTurn.IsEnabled = ctxtTotalJobTurn.IsEnabled = ctxtTotPayment.IsEnabled = ctxtTotReceipts.IsEnabled = status;
        }

        /// <summary>
        /// Sets IsReadOnly on the same eleven boxes that EnableDisable covers.
        /// </summary>
        public void ReadOnly(Boolean status)
        {
            ctxtAMLProfileCode.IsReadOnly = ctxtDailyDeliTurn.IsReadOnly = ctxtDailyJobTurn.IsReadOnly = ctxtDailyPayment.IsReadOnly = ctxtDailyReceipts.IsReadOnly = ctxtDailyTotTurn.IsReadOnly = ctxtTillDateTotTurn.IsReadOnly = ctxtTotalDeliTurn.IsReadOnly = ctxtTotalJobTurn.IsReadOnly = ctxtTotPayment.IsReadOnly = ctxtTotReceipts.IsReadOnly = status;
        }
        #endregion

        public string GetTitle()
        {
            return "AML Profile Master";
        }
        /// <summary>
        /// Initial focus goes to the profile code box, the same box that most operations refocus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ctxtAMLProfileCode; }
        }
        /// <summary>
        /// Aborts any open service clients and detaches their completion handlers, unhooks the
        /// browse, print-window, pager and focus events, and then drops every list and control
        /// reference. Only the output combo and the copies spinner have Dispose called on them
        /// before they are nulled.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetAMLLoadCompleted -= new EventHandler<GetAMLLoadCompletedEventArgs>(mClient_GetAMLLoadCompleted);
                mClient.GetAMLProfileCodeeOprCompleted -= mClient_GetAMLProfileCodeeOprCompleted;
            }

            mClient = null;
            if (mobject != null)
            {
                mobject.Abort();
                mobject.getAMLDosFileCompleted -= mobject_getAMLDosFileCompleted;
            }
            mobject = null;

            if (browsebox != null)
            {
                browsebox.GridDoubleClickHandler -= browsebox_GridDoubleClickHandler;
                browsebox = null;
            }
            if (wndPrintOption != null)
            {
                wndPrintOption.GotFocus-= wndPrintOption_GotFocus;
                wndPrintOption.Loaded -= wndPrintOption_Loaded;
                wndPrintOption.Opened -= wndPrintOption_Opened;
                wndPrintOption = null;
            }
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            ctxtTotPayment.PreviewLostKeyboardFocus -= ctxtTotPayment_PreviewLostKeyboardFocus;

            _listAML = null;
            _MainList = null;
            lstShortcutInfo = null;
            _listtemp = null;
            _listOpr = null;
            _listPrinting = null;
            CurrCRUDState = null;
            ln_RecNo = null;
            LastRecordNumber = 0;
            str = null;
            lcSql = null;
            sRepHdr = null;
            lcStr = null;
            AMLProfilePrint = null;

            LayoutRoot = null;
            DataContext = null;
            Content = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            ctxtAMLProfileCode = null;
            prgrBar = null;
            ctxtDailyJobTurn = null;
            ctxtTotalJobTurn = null;
            ctxtDailyDeliTurn = null;
            ctxtTotalDeliTurn = null;
            ctxtDailyTotTurn = null;
            ctxtTillDateTotTurn = null;
            ctxtDailyReceipts = null;
            ctxtTotReceipts = null;
            ctxtDailyPayment = null;
            ctxtTotPayment = null;
            wndPrintOption = null;
            biPrintPropertiesView = null;
            lytRepSlctn = null;
            if (cboSlctOtput != null)
                cboSlctOtput.Dispose();
            cboSlctOtput = null;
            lytNosCopy = null;
            if (spnNosCopy != null)
                spnNosCopy.Dispose();
            spnNosCopy = null;
            navCrud = null;
        }
    }
}
