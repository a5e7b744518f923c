/*
 * Implements a WPF screen for viewing and maintaining RTGS bank records. Each record holds a bank
 * name, IFSC code, branch, city, state, address and MICR code, and all reads and writes go through
 * an asynchronous master service. LoadData wires the toolbar delegates on crud. Add and Edit only
 * unlock the fields, while Save, Delete, Search, Browse, Excel, paging and print output each
 * create a new service client, attach a completion handler and start an async call. Each
 * completion handler detaches itself, unpacks the reply through DeCompressor, and then binds a
 * record to LayoutRoot.DataContext, fills a grid or produces output. The toolbar delegates set
 * CurrCRUDState before calling their action, and the Save and Delete completion handlers read it
 * back to decide what to do next; ln_RecNo and myPager together track the record on display.
 */
#region Namespaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using DevExpress.Xpf.Grid.Printing;
using Xceed.Wpf.Toolkit;
using FenraTo.Web.Reports.Master.GeneralMaster.BankMaster;


#endregion

namespace FenraTo.Master.GeneralMaster.Bank_Master
{
    public partial class RTGSMaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the client from the most recent service call. Every call overwrites it, the
        /// completion handlers detach themselves through this field, and Dispose aborts whichever
        /// client it holds at that moment.
        /// </summary>
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Grid window used for both Browse and Excel export. BrowseClick creates it only when it
        /// is null, ExcelClick replaces it each time, and the "Browse" or "Excel" branch of
        /// mClient_GetRTGSBankMasterCompleted fills it.
        /// </summary>
        SearchBox browsebox = null;
        /// <summary>
        /// Search dialog created once in LoadData and reused by every search. Its columns are
        /// rebuilt on each use and cleared again when it closes.
        /// </summary>
        LDSearchWindow frmsearch = null;
        /// <summary>
        /// Print-options window created by PrintClick. mClient_getRTGSBankDosFileCompleted hides it
        /// once the output request returns.
        /// </summary>
        public BaseDXWindow RTGSMasterPrint = null;
        /// <summary>
        /// Record number currently shown by the pager. It starts at 1 and is set back to 1 after
        /// Cancel, after a successful delete and after a failed single-record fetch.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count from the last successful list load (e.count), used to size the pager.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Search progress flag: 0 before any search, 1 once a radio-button filter has started a
        /// search, and 2 once results or the "No Data Found" message have been shown. While it is
        /// 2, later failed search replies do not repeat the message.
        /// </summary>
        int searchcount = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. It is sent to the service as the
        /// operation with each save or delete, and the message and follow-up steps in
        /// mClient_SetRTGSBankMasterCompleted depend on it.
        /// </summary>
        string CurrCRUDState = null;

        public RTGSMaster()
        {
            AllowMultipleInstance = false;
            // InitializeComponent must run first because crud, myPager and the text boxes used
            // below are created by it.
            InitializeComponent();
            _CurrCRUDControl = crud;
            // Builds the search window, locks the fields, starts the first "Normal" load and wires
            // every toolbar delegate.
            LoadData();
            ShortCutBind();
        }

        void browsebox_Closed(object sender, EventArgs e)
        {
            try
            {
                // Focus is deferred through the dispatcher so it is applied after the closing
                // window has finished giving up focus.
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtRTGSBankName.Focus();
                });
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ctxtAddress_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager reports the new record number, and only that single record is requested.
            // FetchRecords' own completion handler binds it without touching the browse grid.
            this.ln_RecNo = e.NewValue;
            FetchRecords(this.ln_RecNo);
        }

        private void frmsearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Setting 1 tells mClient_getRTGSBankSearchCompleted that this search came from a
                // filter choice, so it should rebuild the columns and show the rows.
                searchcount = 1;
                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
                // The radio button's caption becomes the search text passed to the service. An
                // empty caption only hides the loading panel.
                string searchFilter = ((ContentControl)sender).Content.ToString();
                SearchClick(searchFilter);
                searchFilter = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void frmsearch_Closed(object sender, EventArgs e)
        {
            try
            {
                // SearchDone is removed and then added back, so this leaves the number of
                // SearchDone subscriptions unchanged after each close.
                frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                // Clearing the columns forces the next search to lay out its grid again through
                // CreateSearchWindow.
                frmsearch.Columns.Clear();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        private void frmsearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // A negative row handle means no data row is focused, and then the choice is
                    // ignored.
                    if (frmsearch.GridControl.View.FocusedRowHandle >= 0)
                    {
                        getRTGSBankMaster NroRowData = frmsearch.GridControl.SelectedItem as getRTGSBankMaster;
                        if (NroRowData.RTGSBankName == "")
                        {
                            MessageHelper.Show("No record has been selected.");
                        }
                        else
                        {
                            // NROWNUMBER is the record's position in the paged list. For example,
                            // picking a row with NROWNUMBER 7 sets the pager and ln_RecNo to 7, so
                            // the next page move continues from record 7.
                            myPager._CurrRec = (NroRowData.NROWNUMBER);

                            ln_RecNo = myPager._CurrRec;
                            LayoutRoot.DataContext = NroRowData;
                        }
                        if (NroRowData != null)
                        {
                            // The window is hidden rather than closed, so frmsearch stays usable
                            // for the next search.
                            frmsearch.Hide();
                            frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                        }
                      
                        NroRowData = null;
                    }


                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            // Focus is delayed until the window is shown so that the output selector actually
            // receives it.
            this.DelayedExecute(() =>
            {
                cboSlctOtput.Focus();
            });
        }

        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            // Removes the "Screen" entry from the output choices, leaving only the outputs that
            // getRTGS and its completion handle. The cast assumes ItemsSource is a List of
            // Model.tblld.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<Model.tblld> outputList = new List<Model.tblld>();
                outputList = (List<Model.tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                outputList = outputList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = outputList;
                outputList = null;
            }
        }

        private void wndPrintOption_GotFocus(object sender, RoutedEventArgs e)
        {
            // Sets which inputs are editable for each output kind. Printer allows a copy count but
            // no file name, both previews fix the copy count at 1, and File allows a file name and
            // a copy count.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                // A preview always produces a single copy, so the copy count is forced to 1 and
                // locked.
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            cboSlctOtput.Focus();
        }

        /// <summary>
        /// Opens the print-options window for the record on screen. With no bound record there is
        /// nothing to print, so only a message is shown.
        /// </summary>
        private void PrintClick()
        {
            // For Print Property View
            if (LayoutRoot.DataContext != null)
            {
                RTGSMasterPrint = new BaseDXWindow();
                RTGSMasterPrint.Title = Title + " Printing";
                // Hands navcrud to the print window. Its OkFunc, set in LoadData, runs
                // BasicButtons_OkClick, which starts the output request.
                RTGSMasterPrint._CurrActionControl = navcrud;

                RTGSMasterPrint.Content = this.biPrintPropertiesView;
                RTGSMasterPrint.ShowDialog();
                cboSlctOtput.IsEnableFileName = true;
                // These settings come after ShowDialog returns and give the output selector index
                // 2 and a fixed file name of "RTGSMASTER".
                cboSlctOtput.ComboSelectedIndex = 2;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.TextFileName = "RTGSMASTER";
            }
            else
            {
                MessageHelper.Show("No Records found for Print.");
            }
        }
        private void AddClick()
        {
            // Unlocks and empties the fields for a new entry. CurrCRUDState has already been set
            // to "Inserted" by crud.AddFunc.
            ReadOnly(false);
            ClearText();
            Dispatcher.BeginInvoke(() =>
            {
                ctxtRTGSBankName.Focus();
            });
            // The pager is disabled while entering data, because a page change would fetch a
            // record and replace the unsaved entry.
            myPager.IsEnabled = false;
        }

        private void SaveClick()
        {

            try
            {
                // IsLoading stays on until mClient_SetRTGSBankMasterCompleted turns it off, or
                // until the validation-failure branch below does.
                IsLoading = true;
                if (Validations())
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.SetRTGSBankMasterCompleted += new EventHandler<SetRTGSBankMasterCompletedEventArgs>(mClient_SetRTGSBankMasterCompleted); ;
                    // All seven field values are sent together with the operation from
                    // CurrCRUDState. The same call also serves delete, with CurrCRUDState
                    // "Deleted".
                    mClient.SetRTGSBankMasterAsync(
                        ctxtRTGSBankName.Text,
                    ctxtIFSCCode.Text,
                     ctxtBranch.Text,
                     ctxtCity.Text,
                     ctxtState.Text,
                     ctxtAddress.Text,
                     ctxtMicrcode.Text,
                        Convert.ToString(CurrCRUDState),
                        null
                        );
                }
                else
                {
                    // When validation fails, the toolbar is put back in the state it had before
                    // Save, and then the transaction is cancelled. For example, a blank name
                    // during an edit leaves the form in Editing.
                    if (Convert.ToString(CurrCRUDState) == "Inserted")
                        crud.CurrFormState = FormStates.Ready;
                    else if (Convert.ToString(CurrCRUDState) == "Updated")
                        crud.CurrFormState = FormStates.Editing;
                    crud.CancelTransaction();
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void EditClick()
        {
            // Edit needs a bound record. LayoutRoot.DataContext is null when the last load
            // returned no rows.
            if (LayoutRoot.DataContext != null)
            {
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtRTGSBankName.Focus();
                });
                EnableDisable(true);
                ReadOnly(false);
                // The IFSC Code is locked after ReadOnly(false), so it stays unchangeable during
                // an edit while every other field opens up.
                ctxtIFSCCode.IsReadOnly = true;
                ctxtIFSCCode.IsEnabled = false;
                myPager.IsEnabled = false;

            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        /// Sends the field values of the displayed record with CurrCRUDState "Deleted", which
        /// crud.DeleteFunc set just before this call. After a successful delete the completion
        /// handler reloads from record 1.
        /// </summary>
        private void DeleteClick()
        {
            if (LayoutRoot.DataContext != null)
            {
                // Paging is frozen until the delete reply arrives.
                myPager.IsEnabled = false;
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetRTGSBankMasterCompleted += new EventHandler<SetRTGSBankMasterCompletedEventArgs>(mClient_SetRTGSBankMasterCompleted);
                mClient.SetRTGSBankMasterAsync(
                       ctxtRTGSBankName.Text,
                    ctxtIFSCCode.Text,
                     ctxtBranch.Text,
                     ctxtCity.Text,
                     ctxtState.Text,
                     ctxtAddress.Text,
                     ctxtMicrcode.Text,
                        Convert.ToString(CurrCRUDState),
                        null
                       );

            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }

        }

        private void LoadData()
        {
            frmsearch = new LDSearchWindow();
            // An empty state means no save or delete is in progress, so
            // mClient_SetRTGSBankMasterCompleted would match none of its branches.
            CurrCRUDState = string.Empty;

            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            frmsearch.Closed += new EventHandler(frmsearch_Closed);
            frmsearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);

            ReadOnly(true);
            // The first "Normal" load also passes the reply's RoleButton value to
            // Helper.RoleButton together with crud, and it binds the first record.
            FillRecords("Normal");

            _CurrCRUDControl = crud;
            // Each toolbar delegate records the operation before running it and returns true. Save
            // and the completion handlers rely on CurrCRUDState being set before the matching
            // action starts.
            crud.AddFunc = () =>
                {
                    CurrCRUDState = "Inserted";
                    AddClick();
                    return true;
                };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                EditClick();
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                DeleteClick();
                return true;
            };
            crud.ExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            crud.PrintFunc = () =>
            {
                PrintClick();
                return true;
            };
            crud.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };
            crud.SearchFunc = () =>
            {
                SearchClick();
                return true;
            };
            crud.BrowseFunc = () => 
                { 
                    BrowseClick(); 
                    return true; 
                };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel throws away any edit by reloading from the service. It locks the fields,
            // reloads record 1 and re-enables the pager.
            crud.CancelFunc = () =>
                {
                    EnableDisable(true);
                    ReadOnly(true);
                    FillRecords("Normal");
                    ln_RecNo = 1;
                    myPager._CurrRec = 1;
                    myPager.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtRTGSBankName.Focus();
                    });
                    return true;
                };
            // OK in the print-options window starts output generation using the chosen output,
            // file name and copy count.
            navcrud.OkFunc = () =>
            {
                BasicButtons_OkClick();
                return true;
            };
        }

        private void InfoClick()
        {
            // Only sets the base-class flag. ShortCutBind has already filled the grid that this
            // flag refers to.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each row holds an action, its key combination and a description. Only Add, Edit and
            // Delete also carry an STr4 value.
            List<tbllds> shortList = new List<tbllds>();
            shortList.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RTGSNEFTMASTERADD" });
            shortList.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RTGSNEFTMASTEREDIT" });
            shortList.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RTGSNEFTMASTERDELETE" });
            shortList.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            shortList.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            shortList.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            shortList.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            shortList.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(shortList, false);
            shortList = null;
        }

        public void DisplayText(getRTGSBankMaster obj)
        {

            // Copies each property into its text box in the same order that ClearText uses. The
            // cmicrcode property feeds the MICR box.
            ctxtRTGSBankName.Text = (obj.RTGSBankName);
            ctxtIFSCCode.Text = (obj.IFSCCode);
            ctxtBranch.Text = (obj.Branch);
            ctxtCity.Text = (obj.City);
            ctxtState.Text = (obj.State);
            ctxtAddress.Text = (obj.Address);
            ctxtMicrcode.Text = (obj.cmicrcode);
        }

        public void CreateBrowseWindow()
        {
            try
            {
                // Clears any filter left from an earlier browse or export, because browsebox can
                // be reused.
                browsebox.GridControl.FilterString = null;
                browsebox.SetReportCode("501");
				browsebox.SearchTitle = "Browse RTGS Master Data";
                // The six Set calls take pipe-separated lists that must line up one-to-one in the
                // same column order. There are eight columns, and the last one, NROWNUMBER, is
                // hidden with width 0 and is the only numeric ("N") column. Adding a column needs
                // one more entry in every list.
                browsebox.SetFieldHeader("RTGS Bank Name" + "|" + "IFSC Code" + "|" + "Branch" + "|" + "City" + "|" + "State" + "|" + "Address" + "|" + "MICR Code" + "|" + "NROWNUMBER");
                browsebox.SetDataType("C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "N");
                browsebox.SetFieldName("RTGSBankName" + "|" + "IFSCCode" + "|" + "Branch" + "|" + "City" + "|" + "State" + "|" + "Address" + "|" + "cmicrcode" + "|" +  "NROWNUMBER");
                browsebox.SetColumnVisible("Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "N");
                browsebox.SetColumnWidth("200" + "|" + "100" + "|" + "200" + "|" + "100" + "|" + "200" + "|" + "200" + "|" + "200"+ "|" + "0");
                browsebox.SetColumnSummary("N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N");
                browsebox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        public void FillRecords(string cCalledFor)
        {
            try
            {
                // A list request with no record number, approved set to true, and cCalledFor
                // passed both as the mode and as the user state. The completion handler branches
                // on e.UserState, so FillRecords("Excel") ends in an export and
                // FillRecords("Browse") fills the browse tab.
                bool approved = true;
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetRTGSBankMasterCompleted += new EventHandler<GetRTGSBankMasterCompletedEventArgs>(mClient_GetRTGSBankMasterCompleted);
                mClient.GetRTGSBankMasterAsync(null, approved, cCalledFor, cCalledFor);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                // Moves the pager at once, before the reply arrives. If the fetch fails, the
                // completion handler resets it to 1.
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                this.ln_RecNo = RecordNumber;
                myPager._CurrRec = (ln_RecNo.Value);

                // This uses the separate handler ...Completed1, which only binds the record and
                // does not reinitialise the pager or touch the browse grid.
                mClient.GetRTGSBankMasterCompleted += new EventHandler<GetRTGSBankMasterCompletedEventArgs>(mClient_GetRTGSBankMasterCompleted1);
                mClient.GetRTGSBankMasterAsync(RecordNumber, false,
                "View", null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Only the bank name is required. Empty and whitespace-only text such as "   " are both
        /// rejected, and focus goes to the bank name box.
        /// </summary>
        public bool Validations()
        {
            if (string.IsNullOrWhiteSpace(ctxtRTGSBankName.Text))
            {
                MessageHelper.Show("RTGS Bank Name cannot be left Empty.", "Message", ctxtRTGSBankName);
                return false;
            }
            return true;
        }
        public void ClearText()
        {
            ctxtRTGSBankName.Text = string.Empty;
            ctxtIFSCCode.Text = string.Empty;
            ctxtBranch.Text = string.Empty;
            ctxtCity.Text = string.Empty;
            ctxtState.Text = string.Empty;
            ctxtAddress.Text = string.Empty;
            ctxtMicrcode.Text = string.Empty;
        }

        public void EnableDisable(bool status)
        {

            // The chained assignment gives all seven boxes the same value. EditClick then
            // overrides the IFSC box on its own.
            ctxtRTGSBankName.IsEnabled = ctxtIFSCCode.IsEnabled = ctxtBranch.IsEnabled
                = ctxtCity.IsEnabled = ctxtState.IsEnabled = ctxtAddress.IsEnabled = ctxtMicrcode.IsEnabled = status;

        }

        public void ReadOnly(bool status)
        {

            ctxtRTGSBankName.IsReadOnly = ctxtIFSCCode.IsReadOnly = ctxtBranch.IsReadOnly
                = ctxtCity.IsReadOnly = ctxtState.IsReadOnly = ctxtAddress.IsReadOnly = ctxtMicrcode.IsReadOnly = status;

        }
        /// <summary>
        /// Opens the search dialog with no filter and its columns laid out. The actual search
        /// starts from frmsearch_RadioButtonChecked when a filter option is chosen.
        /// </summary>
        private void SearchClick()
        {
            try
            {
                frmsearch.GridControl.FilterString = string.Empty;

                CreateSearchWindow();

                frmsearch.Title = "Account Search";
                frmsearch.Columns.Clear();
                frmsearch.ShowDialog();

                // This line runs after ShowDialog, and it subscribes the radio-button handler on
                // the search window.
                frmsearch.RadioButtonChecked += new EventHandler(frmsearch_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void CreateSearchWindow()
        {
            // Creating Layout for  Search Window.
            try
            {
                frmsearch.Columns.Clear();
                frmsearch.Title = "Account Search";
                // The search grid has two pipe-separated columns, bank name and IFSC code, and
                // each of the six lists must keep that order.
                string strFieldHeader =  "RTGS Bank Name" + "|" + "IFSC Code";
                string strFieldName = "RTGSBankName" + "|" + "IFSCCode";
                string strColumnVisible =  "Y" + "|" + "Y";
                string strColumnWidth = "300" + "|" + "100";
                string strDataType = "C" + "|" + "C";
                string strColumnSummary = "N" + "|" + "N";
                // A temporary SearchBox is used only to generate the columns into
                // frmsearch.GridControl and is then dropped.
                SearchBox sb = new SearchBox();
                sb.Generate(strFieldHeader, strFieldName, strColumnVisible, strColumnWidth, strDataType, strColumnSummary, frmsearch.GridControl, "", false, "", "");
                strColumnSummary = null;
                strDataType = null;
                strColumnWidth = null;
                strColumnVisible = null;
                strFieldName = null;
                strFieldHeader = null;
                sb = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void SearchClick(string searchFilter)
        {

            // An empty filter sends no request and only hides the loading panel.
            if (searchFilter != "")
            {
                IsLoading = true;
                CreateSearchWindow();
                // Clears the rows of the previous search so that stale results are not shown while
                // the new search runs.
                frmsearch.ItemsSource = "";
                frmsearch.GridControl.ShowLoadingPanel = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getRTGSBankSearchCompleted += new EventHandler<getRTGSBankSearchCompletedEventArgs>(mClient_getRTGSBankSearchCompleted);
                mClient.getRTGSBankSearchAsync(searchFilter, null);
            }
            else
            {
                frmsearch.GridControl.ShowLoadingPanel = false;
            }
        }
        private void BrowseClick()
        {
            // Browse needs at least one record to be loaded. The rows shown come from a new
            // "Browse" list request, not from the current record.
            if (LayoutRoot.DataContext != null)
            {
                if (browsebox == null) browsebox = new SearchBox();
                browsebox.GridDoubleClickHandler += new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                CreateBrowseWindow();

                browsebox.Open(true);
                // These settings run after Open and switch off the group panel, position keeping
                // and the loading panel.
                browsebox.GridView.ShowGroupPanel = browsebox.KeepPosition = browsebox.GridControl.ShowLoadingPanel = false;
                browsebox.HorizontalAlignment = HorizontalAlignment.Center;
                browsebox.VerticalAlignment = VerticalAlignment.Center;
                browsebox.Height = 400;
                // The grid is filled and placed in a tab by the "Browse" branch of
                // mClient_GetRTGSBankMasterCompleted.
                FillRecords("Browse");
            }
            else
            {
                MessageHelper.Show("No data found.");
            }

        }

        private void browsebox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            try
            {
                if (browsebox.GridControl.View.FocusedRowHandle >= 0)
                {
                        getRTGSBankMaster NroRowData = null;
                        NroRowData = (getRTGSBankMaster)browsebox.GridControl.GetFocusedRow();
                        // The incoming SelectedRecordNo is replaced by the row's own NROWNUMBER.
                        // For example, double-clicking a row with NROWNUMBER 12 sets the pager,
                        // its text box and ln_RecNo to 12 and binds that row.
                        SelectedRecordNo = NroRowData.NROWNUMBER;
                        myPager._CurrRec = SelectedRecordNo;
                        myPager.TxtTop.Text = Convert.ToString(NroRowData.NROWNUMBER);
                        ln_RecNo = myPager._CurrRec;
                        LayoutRoot.DataContext = NroRowData;
                        // Switches back to the first tab, so the chosen record is visible in the
                        // form.
                        SelectedTabIndex = 0;
                        NroRowData = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void BasicButtons_OkClick()
        {
            // The busy indicator is cleared in getRTGS when the file name is empty, or in
            // mClient_getRTGSBankDosFileCompleted otherwise.
            biPrintPropertiesView.IsBusy = true;
            // The selected output is passed twice, once as the action and once as the user state,
            // so the completion handler can tell which output to produce.
            getRTGS(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue),
                 CurrentCompany.Telnofen.ToString(), cboSlctOtput.SelectedItem.ToString(), cboSlctOtput.SelectedItem.ToString());
        }
        public void getRTGS(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                // An empty file name stops here without calling the service.
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    biPrintPropertiesView.IsBusy = false;
                }
                else
                {
                    // The run date and time are joined to the file name as name~date|time, so a
                    // file name of F becomes "F~" followed by the run date, "|" and the run time.
                    string updatedStringWithRunDateandTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|"
                            + Convert.ToString(CurrentCompany.CRUNTIME);
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getRTGSBankDosFileCompleted += new EventHandler<getRTGSBankDosFileCompletedEventArgs>(mClient_getRTGSBankDosFileCompleted);
                    mClient.getRTGSBankDosFileAsync(cOutputFileName + "~" + updatedStringWithRunDateandTime, tnNoOfCopies, tcCompnayName, tcAction, vUserState);
                    updatedStringWithRunDateandTime = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void ExcelClick()
        {
            try
            {
                if (LayoutRoot.DataContext != null)
                {
                    browsebox = new SearchBox();
                    CreateBrowseWindow();
                    browsebox.Open(true);
                    FillRecords("Excel");
                }
                else
                {
                    MessageHelper.Show("No record found for Export to Excel.");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        void mClient_getRTGSBankDosFileCompleted(object sender, getRTGSBankDosFileCompletedEventArgs e1)
        {
            // Detaches first, so that a reused client does not run this handler twice on a later
            // print.
            mClient.getRTGSBankDosFileCompleted -= new EventHandler<getRTGSBankDosFileCompletedEventArgs>(mClient_getRTGSBankDosFileCompleted);
            RTGSMasterPrint.Hide();
            // "Window Preview" unzips the returned XML and builds the RTGSBankMaster report with
            // its parameters. If ErrorHandle fails for a preview, neither branch runs and only the
            // busy flag is cleared.
            if (e1.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e1.Error, "", null, ""))
            {
                DeCompressor.UnZipFile(e1.Result, ".xml", false);
                RTGSBankMaster vEntity = new RTGSBankMaster();
                vEntity.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                vEntity.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                vEntity.Parameters["RunDate"].Value =  Convert.ToString(CurrentCompany.CRUNDATE);
                vEntity.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                // The report reads the unzipped XML by the zip name without its ".zip" suffix. For
                // example, a zip named "x.zip" gives "x".
                vEntity.Parameters["IMXMLFile"].Value = e1.Result.ZipName.Replace(".zip", "");
                new ReportModel(vEntity, this);
            }
            else if (e1.UserState.Equals("Dos Preview") | e1.UserState.Equals("File") | e1.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e1.Error, "", null, ""))
                {
                    // Chooses the PrintData flag by output: "File" gives 2, "Printer" gives 1, and
                    // "Dos Preview" gives 4.
                    int previewFlag = e1.UserState.Equals("File") ? 2 : (e1.UserState.Equals("Printer") ? 1 : 4);
                    PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, previewFlag);
                }
            }
            // Runs on every path, so the print window never stays busy.
            biPrintPropertiesView.IsBusy = false;
        }

        public void mClient_getRTGSBankSearchCompleted(object sender, getRTGSBankSearchCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getRTGSBankSearchCompleted -= new EventHandler<getRTGSBankSearchCompletedEventArgs>(mClient_getRTGSBankSearchCompleted);
            List<getRTGSBankMaster> getRTGSBankMaster1 = new List<getRTGSBankMaster>();
            // The rows are shown only when both the service error check and the unpacking succeed.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                && DeCompressor.Execute(e.Result, out getRTGSBankMaster1))
            {
                // Results are shown only for a search started from the radio buttons (searchcount
                // 1). An empty successful result leaves the grid empty and shows no message.
                if (searchcount == 1)
                {
                    frmsearch.Columns.Clear();
                    CreateSearchWindow();
                    if (getRTGSBankMaster1.Count > 0)
                    {
                        frmsearch.ItemsSource = getRTGSBankMaster1;
                        searchcount = 2;
                    }

                }
            }
            else
            {
                // On error or an unpacking failure, the message is shown once. Setting searchcount
                // to 2 stops it from repeating, and a refresh suppresses it entirely.
                if (searchcount != 2)
                {
                    frmsearch.ItemsSource = null;
                    if (!frmsearch.IsRefreshClick)
                    {
                        MessageHelper.Show("No Data Found");
                        searchcount = 2;
                    }
                }

            }
            // Detaches the radio-button handler, so a new subscription is needed before the next
            // filter choice is handled.
            frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
            frmsearch.GridControl.ShowLoadingPanel = false;
            getRTGSBankMaster1 = null;
        }

        private void mClient_GetRTGSBankMasterCompleted1(object sender, GetRTGSBankMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetRTGSBankMasterCompleted -= new EventHandler<GetRTGSBankMasterCompletedEventArgs>(mClient_GetRTGSBankMasterCompleted1);

            List<ListContainer> list = new List<ListContainer>();
            // Unpacks the reply into containers. The first container holds the serialized list of
            // records, and its first item is bound to the form.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                && DeCompressor.Execute(e.Result, out list, true))
            {
                if (list.Count > 0)
                {
                    List<getRTGSBankMaster> vGetRTGSBankMaster = DeCompressor.Execute<List<getRTGSBankMaster>>(list[0].ListItem, "");
                    LayoutRoot.DataContext = vGetRTGSBankMaster[0];
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtRTGSBankName.Focus();
                    });
                    vGetRTGSBankMaster = null;

                }
            }
            else
            {
                // When the fetch fails, the pager falls back to record 1, but the form keeps
                // whatever record it was showing.
                ln_RecNo = 1;
                myPager._CurrRec = ln_RecNo.Value;
            }
            list = null;
        }

        private void mClient_GetRTGSBankMasterCompleted(object sender, GetRTGSBankMasterCompletedEventArgs e)
        {
            // Passes the reply's RoleButton value to Helper.RoleButton with the toolbar before
            // anything else, and this happens even when the reply carries an error.
            Helper.RoleButton(crud, e.RoleButton);
            IsLoading = false;
            mClient.GetRTGSBankMasterCompleted -= new EventHandler<GetRTGSBankMasterCompletedEventArgs>(mClient_GetRTGSBankMasterCompleted);

            List<ListContainer> list = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                && DeCompressor.Execute(e.Result, out list, true))
            {
                List<getRTGSBankMaster> vGetRTGSBankMaster = DeCompressor.Execute<List<getRTGSBankMaster>>(list[0].ListItem, "");
                // An empty list clears the form binding. After a delete, the text boxes are also
                // emptied, because they would otherwise still show the deleted record.
                if (vGetRTGSBankMaster.Count == 0)
                {
                    if (Convert.ToString(CurrCRUDState) == "Deleted")
                        ClearText();
                    LayoutRoot.DataContext = null;
                }
                else
                {
                    // e.count is the total number of records, and the pager is resized from it on
                    // every successful list load.
                    if (list.Count > 0) LastRecordNumber = e.count;
                    myPager.InitializePager(LastRecordNumber);
                    // The same reply serves three callers, chosen by the cCalledFor value from
                    // FillRecords: "Browse" fills and opens a browse tab, "Excel" fills the grid
                    // and exports it, and any other value binds the first record.
                    if (e.UserState.Equals("Browse"))
                    {
                        browsebox.GridControl.ItemsSource = vGetRTGSBankMaster;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        AddTabItem(browsebox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        browsebox.GridControl.ItemsSource = vGetRTGSBankMaster;
                        browsebox.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        string strpara = "RTGS Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                        // The export uses the grid's current rows and puts the financial year in
                        // the heading. A non-empty returned message is shown to the user.
                        string strMessage = ExportToExcel.ExportDataGrid(browsebox.GridControl, "RTGSMaster", "RTGSMaster", strpara, CurrentCompany.Telnofen, "", "", AppResources.XLVersion,0);
                        if (!string.IsNullOrWhiteSpace(strMessage))
                            MessageHelper.Show(strMessage, "Export Done");
                        strMessage = null;
                        strpara = null;
                    }
                    else
                    {
                        LayoutRoot.DataContext = vGetRTGSBankMaster[0];
                    }

                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtRTGSBankName.Focus();
                    });
                }
            }
            list = null;
        }

        private void mClient_SetRTGSBankMasterCompleted(object sender, SetRTGSBankMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetRTGSBankMasterCompleted -= new EventHandler<SetRTGSBankMasterCompletedEventArgs>(mClient_SetRTGSBankMasterCompleted);
            // A null Result means the save or delete succeeded, and the message is built from
            // CurrCRUDState. For example, "Updated" gives "Record Updated Successfully". A
            // non-null Result shows nothing here.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result == null)
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Record", ctxtRTGSBankName);
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert, the transaction is closed and a blank record is bound,
                        // so the form is ready for another entry.
                        crud.CancelTransaction();
                        LayoutRoot.DataContext = new getRTGSBankMaster();
                    }
                    else if (CurrCRUDState.ToString() == "Updated")
                    {
                        ReadOnly(true);
                        EnableDisable(true);
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete, the form reloads from record 1, because the deleted
                        // record's position no longer exists.
                        ln_RecNo = 1;
                        myPager._CurrRec = 1;
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                }
            }
            else
            {
                // When the service reports an error, the toolbar is restored the same way as in
                // SaveClick's validation failure, and the user can correct the entry and save
                // again.
                if (Convert.ToString(CurrCRUDState) == "Inserted")
                    crud.CurrFormState = FormStates.Ready;
                else if (Convert.ToString(CurrCRUDState) == "Updated")
                    crud.CurrFormState = FormStates.Editing;
                crud.CancelTransaction();
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtRTGSBankName.Focus();
                });
            }
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            return "RTGS Master";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return this.ctxtRTGSBankName;
            }

        }
        public void Dispose()
        {
            // The client is aborted first, so no reply arrives while the handlers are being
            // detached. Removing a new delegate instance works because delegate removal matches by
            // target and method.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getRTGSBankDosFileCompleted -= new EventHandler<getRTGSBankDosFileCompletedEventArgs>(mClient_getRTGSBankDosFileCompleted);
                mClient.GetRTGSBankMasterCompleted -= new EventHandler<GetRTGSBankMasterCompletedEventArgs>(mClient_GetRTGSBankMasterCompleted);
                mClient.GetRTGSBankMasterCompleted -= new EventHandler<GetRTGSBankMasterCompletedEventArgs>(mClient_GetRTGSBankMasterCompleted1);
                mClient.getRTGSBankSearchCompleted -= new EventHandler<getRTGSBankSearchCompletedEventArgs>(mClient_getRTGSBankSearchCompleted);
                mClient.SetRTGSBankMasterCompleted -= new EventHandler<SetRTGSBankMasterCompletedEventArgs>(mClient_SetRTGSBankMasterCompleted);
                mClient = null;
            }
            // Detaches the three search-window handlers subscribed in LoadData and in the search
            // flow.
            if (frmsearch != null)
            {
                frmsearch.Closed -= new EventHandler(frmsearch_Closed);
                frmsearch.RadioButtonChecked -= new EventHandler(frmsearch_RadioButtonChecked);
                frmsearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmsearch_SearchDone);
                frmsearch = null;
            }
            // Detaches the pager and print-window handlers before the controls are dropped.
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            myPager = null;
            spnNosCopy.LostFocus -= new RoutedEventHandler(spnNosCopy_LostFocus);
           
            wndPrintOption.GotFocus -= new RoutedEventHandler(wndPrintOption_GotFocus);
            wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
            wndPrintOption.Opened -= new EventHandler(wndPrintOption_Opened);
            wndPrintOption = null;

            // Drops the browse window's handlers, so it no longer refers back to this screen.
            if (browsebox != null)
            {
                browsebox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(browsebox_GridDoubleClickHandler);
                browsebox.Closed -= new EventHandler(browsebox_Closed);
                browsebox = null;
            }
            // Releases the state and the control references.
            CurrCRUDState = null;
            ln_RecNo = null;
            crud = null;
            LayoutRoot.DataContext = null;
            _CurrActionControl = null;
            _CurrCRUDControl = null;
            biPrintPropertiesView = null;
            cboSlctOtput = null;
            ctxtRTGSBankName = ctxtIFSCCode = ctxtBranch = ctxtCity = ctxtState = ctxtAddress = ctxtMicrcode = null;
           
            lytNosCopy  = lytRepSlctn =null;
            navcrud = null;
            prgrBar = null;
            spnNosCopy = null;
            this.DataContext = null;
            LayoutRoot = null;
            this.Content = null;
            crud = null;
            myPager = null;
            ctxtRTGSBankName = null;
            ctxtIFSCCode = null;
            prgrBar = null;
            ctxtBranch = null;
            ctxtCity = null;
            ctxtState = null;
            ctxtAddress = null;
            
            wndPrintOption = null;
           
            biPrintPropertiesView = null;
           
            lytRepSlctn = null;
            cboSlctOtput = null;
            lytNosCopy = null;
            spnNosCopy = null;
            navcrud = null;
        }
        #endregion
    }
}
