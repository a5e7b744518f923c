/*
 * Lets a user pick a firm, a transaction date range, a report format and an optional imported
 * client list, then fetches contract control rows from the MIS reports service, shows them in a
 * grid and saves them as comma-separated text or a SpreadsheetML workbook. The constructor
 * connects the shared action bar's callbacks to the local click methods and starts three
 * asynchronous requests: the role check, the default to-date and the firm list. Their completion
 * handlers fill the inputs. Choosing a firm fills cboFormat, and together the format text, the
 * bounce checkbox and the firm's commodity flag decide both the grid column layout and which
 * service method Refresh calls. Refresh locks the inputs and sends the request; the completion
 * handler binds the grid and sets the action buttons, and export then walks the grid's rows. With
 * the PersonalAd2764 option only a fixed column layout is built and the selection panel is hidden.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Reflection;
using System.ComponentModel;
using System.Globalization;

using FenraTo.AddonProxy;
using Microsoft.Win32;
using TalteTra;

using FenraTo.MISReportProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using AppControls;
using Model;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for OutSourceStatic.xaml
    /// </summary>
    public partial class OutSourceStatic : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client for the MIS reports service. FillDetails, FillDates and Refreshdata each store a
        /// new client here, and each completion handler detaches itself from whichever client this
        /// field holds when the reply arrives.
        /// </summary>
        private MISReportsServiceClient mObjList = null;
        /// <summary>
        /// Client for the add-on service, used for the role check and for option-history logging.
        /// CheckRole reuses an existing client, while import and export each create a fresh one.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Builds the grid columns from the pipe-separated layout strings that GridColumnGenerator
        /// fills in.
        /// </summary>
        private SearchBox grdColumnGenerate = new SearchBox();
        private OpenFileDialog objOFD = null;
        private SaveFileDialog objSFD = null;
        /// <summary>
        /// Collects every exported row in ExportDataGrid before anything is written, so the file is
        /// written in one pass after all rows are built.
        /// </summary>
        private StringBuilder strBuilder = null;
        /// <summary>
        /// Commodity flag of the selected firm, taken from GetFirmMaster.NCOMMODITY. Zero offers
        /// the Old and New formats and the non-commodity column layouts. Any other value adds
        /// New_Comm and switches to the commodity layouts. The value is also sent with every
        /// refresh request.
        /// </summary>
        private int lnCommodity = 0;
        /// <summary>
        /// These five strings are the column definition built by GridColumnGenerator: headers,
        /// bound field names, widths, data type codes and visibility flags. They hold one
        /// pipe-separated entry per column, in the same order in each string.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        private string lcFirmNumber = string.Empty;
        /// <summary>
        /// Cleared at the start of every Refresh attempt and on failure, and set to R once
        /// validation passes.
        /// </summary>
        private string mcUact = string.Empty;
        /// <summary>
        /// Firm code text read from ccboFirm just before each date or data request.
        /// </summary>
        private string tcfirmnumber = string.Empty;
        /// <summary>
        /// Comma-joined client codes read by btnImport_Click. They are sent with the next refresh
        /// and then emptied, so one import applies to one refresh. When nothing was imported, an
        /// empty string is sent.
        /// </summary>
        private string ImportClientList = string.Empty;
        #region Private Properties
        private string filename = string.Empty;
        private string lcTelnoFen = string.Empty;
        private string lcFinancialYear = string.Empty;
        /// <summary>
        /// Text of the current cell during export, after its commas have been removed.
        /// </summary>
        private string strValue = string.Empty;
        #endregion
        /// <summary>
        /// Option passed to the constructor. The value PersonalAd2764 gives a fixed column layout
        /// with no selection panel, no shortcut list and no service calls at startup.
        /// </summary>
        private string lcOptiontype = string.Empty;
        /// <summary>
        /// Last lists returned by the old-format and new-format calls. The grid shows whichever one
        /// was bound most recently.
        /// </summary>
        private List<Model.OutSourceStaticEntity> mOutSourceStatic = null;
        private List<Model.OutSourceStaticnewformat> mOutSourceStaticnewformat = null;
        /// <summary>
        /// Items of cboFormat, rebuilt each time a firm is selected.
        /// </summary>
        private List<tblld> _Format = null;
        private List<GetFirmMaster> mFirmdetails = null;
        private List<string> lstFields = null;
        /// <summary>
        /// Wrapper returned by the firm list call. Its first item carries the packed firm list.
        /// </summary>
        private List<ListContainer> mContainer = null;
        /// <summary>
        /// Reply of the to-date lookup. Only its first record is read.
        /// </summary>
        private List<Model.GetTranlessdate> mDateDetails = null;

        /// <summary>
        /// tcOption defaults to empty, which selects the normal screen.
        /// </summary>
        public OutSourceStatic(string tcOption = "")
        {
            InitializeComponent();
            
            // Stored before ShortCutBind runs, because ShortCutBind reads it to decide whether to
            // list any shortcuts.
            lcOptiontype = tcOption;
            ShortCutBind();

            if (lcOptiontype != "PersonalAd2764")
            {
                // Sets the action bar this screen drives; Actionfunction then attaches the
                // callbacks to it.
                _CurrActionControl = btnbasic;
                Actionfunction();
                // Starts with Refresh and Import enabled and Excel and Clear disabled. The role
                // check started next may switch Import off again when its reply arrives.
                EnableDisablebutton(true, false, false, true);
                CheckRole();
                // Pageload puts the current date in the from-date before FillDates reads it to
                // request the matching to-date.
                Pageload();
                // FillDates runs before FillDetails has requested the firm list, so it sends
                // whatever ccboFirm displays at this point.
                FillDates();
                FillDetails();
            }
            else
            {
                // For the special option only the fixed 25-column layout is built and the
                // selection panel is collapsed. No buttons, role check or data requests are set
                // up.
                GridColumnGenerator();
                grpSelection.Visibility = Visibility.Collapsed;
            }
        }

        #region Private Methods

        /// <summary>
        /// Sets the from-date to now, starts with empty result and firm lists, and leaves the firm
        /// combo editable.
        /// </summary>
        private void Pageload()
        {
            dtpfromDate.DateTime = DateTime.Now;

            mOutSourceStatic = new List<OutSourceStaticEntity>();
            mFirmdetails = new List<GetFirmMaster>();
            ccboFirm.IsReadOnly = false;
        }

        /// <summary>
        /// Routes the action bar's Clear, Refresh, Import, Excel and Info commands to this screen.
        /// Each lambda returns true once its method has run, even when that method stopped at a
        /// validation message.
        /// </summary>
        private void Actionfunction()
        {
            btnbasic.ClearDataFunc = () => { btnClear_Click(); return true; };
            btnbasic.RefreshFunc = () => { btnRefresh_Click(); return true; };
            btnbasic.ImportFunc = () => { btnImport_Click(); return true; };
            btnbasic.ExportToExcelFunc = () => { btnExcel_Click(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
        }

        #region Control Events

        private void cboFormat_Keydown(object sender, KeyEventArgs e)
        {
            // Space opens the format list, but not while a refresh has the inputs locked.
            if (e.Key == Key.Space && !cboFormat.IsReadOnly)
                cboFormat.ShowPopup();
        }

        private void cboFormat_Popupclosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // The format decides the column layout, so the grid is rebuilt every time the popup
            // closes, even if the same format was picked again.
            GridColumnGenerator();
        }

        private void chkBouncecontract_Editvaluechanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // In the commodity new-format layouts the bounce flag chooses between column sets, so
            // the columns are rebuilt whenever it changes.
            GridColumnGenerator();
        }

        /// <summary>
        /// This event Import the Client list from a csv file
        /// </summary>
        private void btnImport_Click()
        {
            try
            {
                // Logs the import click to the option history without waiting for the reply; no
                // completion handler is attached for this call.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Contract Control File - Import Click", 2076);

                objOFD = new OpenFileDialog();
                objOFD.Multiselect = false;
                // One csv or txt file is read.
                objOFD.Filter = "CSV files (*.csv)|*.csv|txt files (*.txt)|*.txt";

                if (objOFD.ShowDialog() == true)
                {
                    string ClientListfromFile = null;
                    StreamReader sr = new StreamReader(objOFD.OpenFile());
                    //First Line Check
                    ClientListfromFile = sr.ReadLine();
                    //To read the first line as it has the comma for 2 variables
                    string[] ClientInFile = ClientListfromFile.Split(',');
                    // The first line is treated as a header: it is checked but never added to the
                    // list. It is rejected when it splits into more than two parts (for example
                    // a,b,c gives three), when it starts with a comma, or when it is blank.
                    if (ClientInFile.Length > 2)                                //For 2 commas
                    {
                        MessageHelper.Show("Invalid File for Client List");
                        return;
                    }
                    else if (ClientListfromFile.Substring(0, 1) == ",")        //Record that begins with "," 
                    {
                        MessageHelper.Show("Invalid File for Client List");
                        return;
                    }
                    else if (String.IsNullOrWhiteSpace(ClientListfromFile))
                    {
                        MessageHelper.Show("Invalid File for Client List");
                        return;
                    }
                    // Each following line is appended with a trailing comma until the end of the
                    // file or the first blank line, and lines after a blank one are ignored. The
                    // blank line itself is appended before the loop stops. The text is added to
                    // any list left over from an earlier import that has not yet been sent.
                    do
                    {
                        ClientListfromFile = sr.ReadLine();
                        if (ClientListfromFile != null)
                        {
                            ImportClientList = ImportClientList + ClientListfromFile + ",";
                        }
                    } while (ClientListfromFile != null && !String.IsNullOrWhiteSpace(ClientListfromFile));

                    // Cuts the final comma. For the lines Code, A1, B2 followed by the end of the
                    // file, the list becomes A1,B2. With a blank line after B2 it becomes A1,B2,
                    // with an empty last entry.
                    ImportClientList = ImportClientList.Substring(0, ImportClientList.Length - 1);
                }
                // Import is disabled once the dialog closes, whether or not a file was picked.
                // EnableDisableDate(false), called through Clearform or after a failed refresh,
                // enables it again.
                btnbasic.EnableButton(ButtonType.Import, false);
            }
            catch (Exception ex)
            {
                // Failures are only logged; the user sees no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This event bound to the Clear dropdown button
        /// </summary>
        //Clear Button Clicked
        private void btnClear_Click()
        {
            // Clearform runs only when the dialog returns Ok. Any other answer leaves the grid and
            // the inputs as they are.
            ErrorWindow.Result res = MessageHelper.Show("Do you want to Clear the details? ", "Clear", MsgBoxBtnType.YesNo);
            if (res == ErrorWindow.Result.Ok)
            {
                Clearform();
            }
        }

        /// <summary>
        /// This event converts the grid data to csv file
        /// </summary>

        //Excel Button Clicked
        private void btnExcel_Click()
        {
            try
            {
                // Export is offered only when the grid shows rows; ExportToExcel checks this
                // again.
                if (grConOutSourcestaticDet.VisibleRowCount > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    // The completion handler removes itself from the client, so this subscription
                    // lasts for a single call.
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Contract Control File - Excel Click", 2076);

                    // IsLoading covers the whole export, including the save dialog, because
                    // ExportToExcel runs synchronously on this thread.
                    IsLoading = true;
                    ExportToExcel();
                    IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("Data does not Exist");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// This event fetch the data from the service and set it to the grid
        /// </summary>

        //Refresh Button Click
        private void btnRefresh_Click()
        {
            try
            {
                // Reset on every attempt, so it holds R only after all the checks below pass.
                mcUact = string.Empty;
                if (string.IsNullOrWhiteSpace(dtpfromDate.Text))
                {
                    MessageHelper.Show("Transaction Start Date cannot be blank", "Transaction Start Date problem", dtpfromDate);
                    return;
                }
                if (string.IsNullOrWhiteSpace(dtptoDate.Text))
                {
                    MessageHelper.Show("Transaction Less Date cannot be blank", "Transaction Less Date problem", dtptoDate);
                    return;
                }
                // Rejects a from-date that lies at least one whole day after now. Because Days
                // truncates, a later time today gives 0 and passes, while the same time tomorrow
                // gives 1 and is refused.
                if ((dtpfromDate.DateTime - DateTime.Now).Days > 0)
                {
                    MessageHelper.Show("Current Transaction date cannot be greater than Today's date", "Transaction Date problem", dtpfromDate);
                    return;
                }
                // The from-date must be at least one full day after the to-date. The 10th at
                // midnight minus the 9th at midnight gives 1.0 and passes. Two equal dates give 0
                // and are refused, and a to-date after the from-date gives a negative value and is
                // refused here as well.
                TimeSpan Days = dtpfromDate.DateTime - dtptoDate.DateTime;
                if (Days.TotalDays < 1)
                {
                    MessageHelper.Show("Previous Transaction date must be 1 day earlier than Current Date", "Transaction Date problem", dtptoDate);
                    return;
                }
                int compValue = System.DateTime.Compare(dtptoDate.DateTime, dtpfromDate.DateTime);
                if (compValue > 0)
                {
                    MessageHelper.Show("Previous Transaction date has to be Less than Current Date", "Transaction Date problem", dtptoDate);
                    dtpfromDate.Clear();
                    return;
                }
                // From here the inputs are locked and the flip animation runs until a completion
                // handler or the catch below undoes this.
                IsLoading = true;
                mcUact = "R";
                EnableDisableDate(true);
                // Refreshdata logs and rethrows its own failures, so this inner catch stops the
                // timer, clears mcUact and unlocks the inputs again.
                try
                {
                    myFlipper.StartTimer();
                    this.Refreshdata();
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    myFlipper.StopTimer();
                    mcUact = string.Empty;
                    EnableDisableDate(false);
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                // The outer catch covers failures in the checks above. It also empties the grid
                // and restores the starting button state through Clearform.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                Clearform();
            }
        }

        /// <summary>
        /// This event bound to the Shortcut key - just enables the control's ShowShortcutKeyInfo which is bound to the UserControl's Style
        /// </summary>

        //Info is Clicked to show info regarding Shortcutkeys
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// This event is used to do the popup of combo
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>

        //Call In ComboBox in Space Event
        private void ccboFirm_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the firm list unless a refresh has made the combo read-only.
            if (e.Key == Key.Space && !ccboFirm.IsReadOnly)
            {
                ccboFirm.ShowPopup();
            }

        }

        /// <summary>
        /// To call the fill Dates Method
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>

        private void dtpfromdate_keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Leaving the from-date with Tab requests the matching to-date. A date changed any
            // other way does not refresh the to-date.
            if (e.Key == Key.Tab)
            {
                this.FillDates();

            }

        }

        /// <summary>
        /// To fill the Format list for the selected Firm
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ccboFirm_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // SelectedItem is null when the selection is cleared, and then nothing is rebuilt
            // here.
            GetFirmMaster selectfirm = ccboFirm.SelectedItem as GetFirmMaster;
            if (selectfirm == null)
                return;
            // NCOMMODITY is converted to int. Zero versus non-zero then selects the format list
            // here, and later the column layouts and the value sent to the service.
            lnCommodity = Convert.ToInt32(selectfirm.NCOMMODITY);

            // Old and New are always offered; New_Comm is added only for firms with a non-zero
            // commodity flag.
            if (lnCommodity == 0)
            {
                _Format = new List<tblld>();
                _Format.Add(new tblld() { Str1 = "Old" });
                _Format.Add(new tblld() { Str1 = "New" });
            }
            else
            {
                _Format = new List<tblld>();
                _Format.Add(new tblld() { Str1 = "Old" });
                _Format.Add(new tblld() { Str1 = "New" });
                _Format.Add(new tblld() { Str1 = "New_Comm" });
            }


            cboFormat.ValueMember = "Str1";
            cboFormat.DisplayMember = "Str1";
            // ItemsSource is set before SelectedIndex. GridColumnGenerator then reads
            // cboFormat.Text to pick the column set, so it depends on which format ends up shown.
            cboFormat.ItemsSource = _Format;
            cboFormat.SelectedIndex = 0;
            // Rebuilds the columns for Old, the entry that SelectedIndex 0 has just chosen.
            GridColumnGenerator();
        }

        /// <summary>
        /// This is used to collapse the selection panel when clicking outside
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void path_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Clicking the backdrop folds the selection panel away.
            grpSelection.IsCollapsed = true;
        }

        #endregion
        /// <summary>
        /// This method is called from the RefreshButton Click - It fetches the control file data from the service based on the selection criteria and binds to the grid
        /// </summary>
        private void Refreshdata()
        {
            try
            {
                // Reads the firm and both dates from the text the controls display. A date that
                // still does not match dd/MM/yyyy after year4Dig throws here and ends in the catch
                // below.
                tcfirmnumber = ccboFirm.DisplayText;
                DateTime fromdate = DateTime.ParseExact(Helper.year4Dig(dtpfromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime todate = DateTime.ParseExact(Helper.year4Dig(dtptoDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // A new client is created for every refresh and stored in mObjList, and the
                // completion handler later detaches itself from that field.
                mObjList = ServiceFactory.CreateMISReportsClient();
                // Old goes to OutSourceStatic. New and New_Comm both go to
                // OutSourceStaticnewformat, which also receives the upper-cased format name and
                // the bounce flag as 1 or 0; an unchecked or indeterminate box sends 0.
                if (cboFormat.Text.ToString().ToUpperInvariant().Equals("OLD"))
                {
                    mObjList.OutSourceStaticCompleted += new EventHandler<OutSourceStaticCompletedEventArgs>(mObjList_OutSourceStaticCompleted);
                    mObjList.OutSourceStaticAsync(tcfirmnumber, fromdate, todate, lnCommodity, ImportClientList);
                }
                else
                {
                    mObjList.OutSourceStaticnewformatCompleted += new EventHandler<OutSourceStaticnewformatCompletedEventArgs>(mObjList_OutSourceStaticnewformatCompleted);
                    mObjList.OutSourceStaticnewformatAsync(tcfirmnumber, fromdate, todate, lnCommodity, ImportClientList, chkBouncecontract.IsChecked == true ? 1 : 0, cboFormat.Text.ToString().ToUpperInvariant());
                }
                // The imported client list is used for this one request and then dropped.
                ImportClientList = string.Empty;

                // All four action buttons stay disabled until a completion handler sets them
                // again.
                this.EnableDisablebutton(false, false, false, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                grConOutSourcestaticDet.ShowLoadingPanel = false;
                Cursor = Cursors.Arrow;
                mcUact = string.Empty;
                // Rethrown so that btnRefresh_Click's inner catch can stop the timer and unlock
                // the inputs.
                throw;
            }
        }

        /// <summary>
        /// This method is called from the ExcelButton Click - It Converts the Grid details to a csv format
        /// </summary>
        private void ExportToExcel()
        {
            try
            {
                if (grConOutSourcestaticDet.VisibleRowCount > 0)
                {
                    // ExportDataGrid does all the work, including the save dialog. The message it
                    // returns is not shown.
                    this.Cursor = Cursors.Wait;
                    string ErrorMeg = ExportDataGrid(grConOutSourcestaticDet);
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("Data does not Exist");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This method is called from the ExportToExcel Method - It Converts the Grid details to a csv format and to the destination specified by user
        /// </summary>
        /// <param name="dGrid">Grid Definition</param>
        /// <returns>returns the error message or "" based upon success or failure</returns>
        private string ExportDataGrid(GridControl dGrid)
        {
            try
            {
                // The extension the user chooses in this dialog decides the output: a .csv name
                // writes comma-separated text and a .xml name writes a SpreadsheetML workbook.
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.csv";
                objSFD.Filter = "All files (*.*)|*.*";
                objSFD.FileName = "Dalvezo Contract Control file.csv";

                int isHeaderRow = 0;
                string ErrorMsg = string.Empty;
                if (objSFD.ShowDialog() == true)
                {
                    // Takes the extension without its dot, in upper case: report.xml gives XML and
                    // report.csv gives CSV. BuildStringOfRow appends rows only for these two
                    // values, so any other extension leaves strBuilder empty.
                    string lcFormat = System.IO.Path.GetExtension(objSFD.FileName).Replace(".", "").ToUpper();
                    strBuilder = new StringBuilder();
                    // Returns an empty message without writing anything when the grid has no
                    // source.
                    if (dGrid.ItemsSource == null)
                        return "";

                    lstFields = new List<string>();

                    //Not to have these column names in Old format so to itterate to it based on Old or Other
                    if (cboFormat.Text.ToUpperInvariant().Equals("NEW") || cboFormat.Text.ToUpperInvariant().Equals("NEW_COMM"))
                    {

                        // New and New_Comm exports start with a header row made of the grid column
                        // captions minus UCC Category; Old exports have no header row. The null
                        // style sends this header row through the plain-row branch of
                        // BuildStringOfRow.
                        foreach (GridColumn dColumn in dGrid.Columns)
                        {
                            if (!dColumn.Header.ToString().Equals("UCC Category"))
                            {
                                lstFields.Add(FormatField(dColumn.Header.ToString(), lcFormat, "ItemStyle"));
                            }

                        }
                        BuildStringOfRow(strBuilder, lstFields, lcFormat, null);
                    }

                    // isHeaderRow is 1 when the data loop starts and flips after every row. Rows
                    // therefore alternate between style s73 (grey fill) and ItemStyle (white
                    // fill), beginning with s73.
                    isHeaderRow++;
                    //Header
                    lcTelnoFen = ((App)System.Windows.Application.Current).gcTelnofen;
                    lcFinancialYear = ((App)System.Windows.Application.Current).gcFinancialYear;

                    for (int i = 0; i <= dGrid.VisibleRowCount - 1; i++)
                    {

                        // lstFields is emptied and refilled for each row, so the same list serves
                        // every output row.
                        lstFields.Clear();


                        // Old rows get two cells before the grid columns: the constant 1 and the
                        // from-date with slashes turned into dashes, so 09/01/2024 becomes
                        // 09-01-2024.
                        if (cboFormat.Text.ToUpperInvariant().Equals("OLD"))
                        {
                            if (isHeaderRow == 0)
                            {
                                ///Added ContractMode field as static value
                                lstFields.Add(FormatField("1", lcFormat, "ItemStyle"));
                                lstFields.Add(FormatField(dtpfromDate.DisplayText.Replace('/', '-'), lcFormat, "ItemStyle"));
                            }
                            else
                            {
                                lstFields.Add(FormatField("1", lcFormat, "s73"));
                                lstFields.Add(FormatField(dtpfromDate.DisplayText.Replace('/', '-'), lcFormat, "s73"));
                            }
                        }

                        for (int j = 0; j <= dGrid.Columns.Count - 1; j++)
                        {
                            // Each cell loses its commas, so 1,250.00 is written as 1250.00 and
                            // cannot split a comma-separated row.
                            strValue = dGrid.GetCellValue(i, dGrid.Columns[j]).ToString().Replace(",", "");// Cell formatting not to concatenate

                            // Columns 0 and 2 take the row's alternating style.
                            if (j == 0 || j == 2)
                            {
                                if (isHeaderRow == 0)
                                {
                                    lstFields.Add(FormatField(strValue, lcFormat, "ItemStyle"));
                                }
                                else
                                {
                                    lstFields.Add(FormatField(strValue, lcFormat, "s73"));
                                }
                            }
                            else if (j == 1)            //to Hide the Date and Time part in a DateTime Field in Transaction Date
                            {
                                // Column 1 holds the date. Old keeps its full text with an empty
                                // style name. The other formats keep its first ten characters, for
                                // example 09/01/2024 out of 09/01/2024 00:00:00, and always use
                                // ItemStyle.
                                if (cboFormat.Text.ToUpperInvariant().Equals("OLD"))
                                    lstFields.Add(FormatField(strValue, lcFormat, ""));
                                else
                                    lstFields.Add(FormatField(strValue.Substring(0, 10), lcFormat, "ItemStyle"));
                            }
                            else
                            {
                                if (cboFormat.Text.ToUpperInvariant().Equals("NEW"))        //Dont have to show this in New Format
                                {
                                    // For the New format the UCC Category column is left out, which matches
                                    // the UCC Category header being dropped at line 527. New_Comm
                                    // keeps every column.
                                    if (!dGrid.Columns[j].Header.ToString().Equals("UCC Category"))
                                    {
                                        if (isHeaderRow == 0)
                                        {
                                            lstFields.Add(FormatField(strValue, lcFormat, "ItemStyle"));
                                        }
                                        else
                                        {
                                            lstFields.Add(FormatField(strValue, lcFormat, "s73"));
                                        }
                                    }
                                }
                                else
                                {
                                    // Old and New_Comm keep every remaining column in the row's
                                    // alternating style.
                                    if (isHeaderRow == 0)
                                    {
                                        lstFields.Add(FormatField(strValue, lcFormat, "ItemStyle"));
                                    }
                                    else
                                    {
                                        lstFields.Add(FormatField(strValue, lcFormat, "s73"));
                                    }
                                }
                            }
                        }
                        // The finished row goes into strBuilder; the file is not touched until
                        // every row has been built.
                        BuildStringOfRow(strBuilder, lstFields, lcFormat, null);
                        // Flips the style for the next row.
                        if (isHeaderRow == 0)
                        {
                            isHeaderRow = 1;
                        }
                        else
                        {
                            isHeaderRow = 0;
                        }
                    }

                    // The stream comes from the save dialog and is closed after the last line. For
                    // XML, the workbook header, the style table and the worksheet opening are
                    // written before the rows, and the closing tags after them.
                    StreamWriter sw = new StreamWriter(objSFD.OpenFile());
                    if (lcFormat == "XML")
                    {
                        sw.WriteLine("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
                        sw.WriteLine("<?mso-application progid=\"Excel.Sheet\"?>");
                        sw.WriteLine("<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<DocumentProperties xmlns=\"urn:schemas-microsoft-com:office:office\">");
                        sw.WriteLine("<Created>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</Created>");
                        sw.WriteLine("<LastSaved>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</LastSaved>");
                        sw.WriteLine("<Company>Apex Fendaria (India) P. Ltd.,</Company>");
                        sw.WriteLine("<Version>12.00</Version>");
                        sw.WriteLine("</DocumentProperties>");
                        // Cells and rows refer to these style IDs by name (ItemStyle, s73, s156,
                        // s70, HeaderStyle), so renaming one here means renaming it where
                        // FormatField and BuildStringOfRow are called too.
                        sw.WriteLine("<Styles>");
                        //default Style   
                        sw.WriteLine("<Style ss:ID=\"Default\" ss:Name=\"Normal\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />");
                        sw.WriteLine("<Borders />");
                        sw.WriteLine("<Font ss:FontName=\"Arial\" ss:Size=\"10\" ss:Color=\"#000000\" />");
                        sw.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                        sw.WriteLine("<NumberFormat />");
                        sw.WriteLine("<Protection />");
                        sw.WriteLine("</Style>");
                        //Header Style
                        sw.WriteLine("<Style ss:ID=\"s65\" >");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                        sw.WriteLine("<Interior ss:Color=\"#66FFFF\" ss:Pattern=\"Solid\"/>");
                        sw.WriteLine("<NumberFormat/>");
                        sw.WriteLine("<Protection/>");
                        sw.WriteLine("</Style>");

                        sw.WriteLine("<Style ss:ID=\"s66\" >");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                        sw.WriteLine("<Interior ss:Color=\"#FFFF00\" ss:Pattern=\"Solid\"/>");
                        sw.WriteLine("<NumberFormat/>");
                        sw.WriteLine("<Protection/>");
                        sw.WriteLine("</Style>");
                        //To Show the name of the generated data
                        sw.WriteLine("<Style ss:ID=\"s70\">");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Color=\"#000000\"/>");
                        sw.WriteLine("</Style>");
                        //Header Row style
                        sw.WriteLine("<Style ss:ID=\"s62\">");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                        sw.WriteLine("</Style>");
                        //Additional Header
                        sw.WriteLine("<Style ss:ID=\"s156\">");
                        sw.WriteLine("<Interior ss:Color=\"#DCE6F1\" ss:Pattern=\"Solid\"/>");
                        sw.WriteLine("</Style>");
                        //DetailNumeric Total Style
                        sw.WriteLine("<Style ss:ID=\"s79\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\"/>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                        sw.WriteLine("<NumberFormat ss:Format=\"##,###,##0.0000\"/>");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("</Style>");

                        //Header Style
                        sw.WriteLine("<Style ss:ID=\"s73\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                        sw.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                        sw.WriteLine("<NumberFormat/>");
                        sw.WriteLine("<Protection/>");
                        sw.WriteLine("</Style>");

                        //Table Column Format styles
                        sw.WriteLine("<Style ss:ID=\"HeaderStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\" />");
                        sw.WriteLine("<Interior ss:Color=\"#BFBFBF\" ss:Pattern=\"Solid\" />");
                        sw.WriteLine("<NumberFormat />");
                        sw.WriteLine("<Protection />");
                        sw.WriteLine("</Style>");
                        //Table Row Item Data
                        sw.WriteLine("<Style ss:ID=\"ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                        sw.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                        sw.WriteLine("<NumberFormat />");
                        sw.WriteLine("<Protection />");
                        sw.WriteLine("</Style>");

                        sw.WriteLine("<Style ss:ID=\"NumberItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                        sw.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                        sw.WriteLine("<NumberFormat ss:Format=\"##,###,##0.0000\"/>");
                        sw.WriteLine("<Protection />");
                        sw.WriteLine("</Style>");
                        //Table Row Item Data
                        sw.WriteLine("<Style ss:ID=\"Number2ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                        sw.WriteLine("<Borders>");
                        sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                        sw.WriteLine("</Borders>");
                        sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                        sw.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                        sw.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                        sw.WriteLine("<Protection />");
                        sw.WriteLine("</Style>");
                        sw.WriteLine("</Styles>");
                        // The worksheet and table opened here are closed after the rows from
                        // strBuilder are written.
                        sw.WriteLine("<Worksheet ss:Name=\"Dalvezo OutSourceStatic\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                        sw.WriteLine("<Table>");
                    }

                    // For CSV this single write is the whole file content.
                    sw.Write(strBuilder.ToString());
                    if (lcFormat == "XML")
                    {
                        // An empty row is added at the end of the table before the closing tags.
                        sw.WriteLine("<Row ss:Height=\"18\">");
                        sw.WriteLine("</Row>");
                        sw.WriteLine("</Table>");
                        sw.WriteLine("</Worksheet>");
                        sw.WriteLine("</Workbook>");
                    }
                    sw.Close();


                    // OKOpen lets the user open the result right away, in which case UnZipFileOpen
                    // is given the saved path.
                    ErrorWindow.Result res = MessageHelper.Show("Excel File Generated Successfully", "Message", MsgBoxBtnType.OKOpen);

                    if (res == ErrorWindow.Result.OpenFile)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);                         //Added to unZip and Open the File

                    // Export is re-enabled both after a save and after a cancelled dialog.
                    btnbasic.EnableButton(ButtonType.Export, true);
                }
                else
                {
                    btnbasic.EnableButton(ButtonType.Export, true);
                    Cursor = Cursors.Arrow;
                }

                return ErrorMsg;

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // On failure Refresh is disabled, Export and Print are enabled, and the cursor is
                // restored.
                btnbasic.EnableButton(ButtonType.Refresh, false);
                btnbasic.EnableButton(ButtonType.Export, true);
                btnbasic.EnableButton(ButtonType.Print, true);
                Cursor = Cursors.Arrow;
                return "";
            }
        }

        /// <summary>
        /// This method is called to format the field for File Format
        /// </summary>
        /// <param name="data">string to be formatted</param>
        /// <param name="format">format type</param>
        /// <returns>returns - formatted data</returns>
        private static string FormatField(string data, string format, string lcStyle)
        {
            switch (format)
            {
                // In XML every value becomes a String cell, and SecurityElement.Escape turns
                // characters such as < and & into entities so the markup stays well formed. The
                // style name is placed between single quotes as it is given.
                case "XML":
                    // Every value is written as an XML-escaped String cell.
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                // Line breaks are removed so a value cannot end the row early: Line1 and Line2 on
                // two lines become Line1Line2. Commas are not handled here, because ExportDataGrid
                // strips them before calling.
                case "CSV":
                    return string.Format("{0}", data.Replace("\n", "").Replace("\r", ""));
                // Any other format returns the text unchanged.
                default:
                    return data;
            }
        }

        /// <summary>
        /// This method is used to Build the String of the Row
        /// </summary>
        /// <param name="strBuilder">Row String</param>
        /// <param name="lstFields">List of Fields</param>
        /// <param name="strFormat">format Type</param>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            string lcHeader;
            // This lcTelnoFen is a local that hides the field of the same name. It and
            // lcfinancialYear only hold title text built in the HeaderStyle branch.
            string lcTelnoFen;
            string lcfinancialYear;
            switch (strFormat)
            {
                case "XML":
                    // The HeaderStyle branch writes sixteen column widths, then four single-cell
                    // title rows in style s70 built from CurrentCompany values and both dates,
                    // then the fields as a row of height 34.
                    if (lcStyle == "HeaderStyle")
                    {
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"80\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"60\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"70\"/>");
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");
                        lcHeader = "Firm Number : " + CurrentCompany.Firmnumber;
                        // Both dates pass through ToLocalTime and ToShortDateString, so their
                        // layout follows the machine's culture settings.
                        lcTelnoFen = "Transaction Date : " + Convert.ToDateTime(dtpfromDate.EditValue).ToLocalTime().ToShortDateString();
                        lcfinancialYear = " Transaction Less Date  " + Convert.ToDateTime(dtptoDate.EditValue).ToLocalTime().ToShortDateString();

                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + CurrentCompany.Telnofen + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">Dalvezo Contract Control file for the Financial Year " + CurrentCompany.FinancialYear + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcHeader + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcTelnoFen + lcfinancialYear + "</Data></Cell></Row>");


                        strBuilder.AppendLine("<Row ss:Height=\"34\">");
                        strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                        strBuilder.AppendLine("</Row>");
                    }
                    else
                    {
                        // Every other XML row has height 18 and row style s156, while its cells
                        // carry their own style IDs.
                        strBuilder.AppendLine("<Row ss:Height=\"18\" ss:StyleID=\"s156\">");
                        strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                        strBuilder.AppendLine("</Row>");
                    }
                    break;
                case "CSV":
                    // CSV joins the cells with commas. A format other than CSV or XML appends
                    // nothing.
                    strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                    break;
            }
        }

        /// <summary>
        /// This method is called to format the field for representing numbers as numbers in Excel XML
        /// </summary>
        /// <param name="data">string to be formatted</param>
        /// <param name="format">format type</param>
        /// <returns>returns - formatted data</returns>
        private static string NumberFormatField(string data, string format, string lcStyle)
        {
            // Same shape as FormatField, but the XML cell is tagged Number and the value is
            // inserted without escaping.
            switch (format)
            {
                case "XML":
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                case "CSV":
                    return string.Format("{0}", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));

                default:
                    return data;
            }
        }
        
        /// <summary>
        /// This method FillDetails is used to populate combo boxes
        /// </summary>
        private void FillDetails()
        {
            try
            {
                // The firm list arrives in mObjList_GetFirmListCompleted, which binds ccboFirm and
                // selects the logged-in firm.
                mObjList = ServiceFactory.CreateMISReportsClient();
                mObjList.GetFirmListCompleted += new EventHandler<GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
                mObjList.GetFirmListAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This method Clear Form is used to clear fields in the User Control
        /// </summary>
        private void Clearform()
        {
            // Empties the grid, restores the starting button state (Refresh and Import on, Excel
            // and Clear off) and unlocks the inputs. EnableDisableDate(false) turns Import on as
            // well. The last result lists are kept in their fields.
            grConOutSourcestaticDet.ItemsSource = null;
            EnableDisablebutton(true, false, false, true);
            EnableDisableDate(false);
        }

        /// <summary>
        /// This method is used to Generate the Grid Column
        /// </summary>
        private void GridColumnGenerator()
        {
            // Columns are cleared first, so each call starts from an empty grid layout.
            grConOutSourcestaticDet.Columns.Clear();
            if (lcOptiontype != "PersonalAd2764")
            {
                // Old layouts depend only on the commodity flag. Non-commodity firms get 27
                // columns. Commodity firms get 15, whose exchange headers are bound to the same
                // first field names; for example NCDX reads _NNSEROLLING.
                if (cboFormat.Text.ToUpperInvariant().Equals("OLD"))
                {
                    if (lnCommodity == 0)
                    {
                        lcFieldHeader = "Service Branch Code|Client Branch code|Client Code|UCC Category|NSE Rolling|NSE T2T|BSE Rolling|BSE T2T|NSE Future|NSE Currency|NSE Future Bill|NSE Currency Bill|MCXCMCR|CALTATRA Bill|Margin STMT|Special Env.|BSE_D|BSE Bill|CALTATRA-SX Rolling|CALTATRA-SX T2T|MCXSX Future|MCXSX Bill|BSE OFS|NSE OFS|BSE Currency|BSE Curr Bill|ECN Flag";
                        lcFieldName = "_CSERVICEBRANCH|_CBRANCHCODE|_CCLIENTCODE|_UCCCLIENTCATEGORY|_NNSEROLLING|_NNSET2T|_NBSEROLLING|_NBSET2T|_NNSEFUTURES|_NNSECURRENCY|_NNSEFUTURESBILL|_NNSECURRENCYBILL|_NMCXCURRENCY|_NMCXCURRENCYBILL|_NMARGINSTMT|_NSPECIALENVELOPE|_NBSEFUTURES|_NBSEBILL|_NMCXSXROLLING|_NMCXSXT2T|_NMCXSXFUTURES|_NMCXSXBILL|_NBSEOFS|_NNSEOFS|_NBSECURR|_NBSECURRBILL|_NECONFIRMATION";
                        lnColumnWidth = "100|80|100|150|60|50|60|50|60|60|60|60|60|60|60|60|60|60|60|60|60|60|50|50|60|60|60";
                        lcDataType = "C|C|C|C|C|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    }
                    else
                    {
                        lcFieldHeader = "Service_Branch_Code|Branch_Code|Client_Code|UCC Category|NCDX|CALTATRA|NCDX Bill|CALTATRA Bill|NCDS|NCDS Bill|NSEL|NSEL Bill|NMCE|NMCE Bill|ECN Flag";
                        lcFieldName = "_CSERVICEBRANCH|_CBRANCHCODE|_CCLIENTCODE|_UCCCLIENTCATEGORY|_NNSEROLLING|_NNSET2T|_NBSEROLLING|_NBSET2T|_NNSEFUTURES|_NNSECURRENCY|_NNSEFUTURESBILL|_NNSECURRENCYBILL|_NMCXCURRENCY|_NMCXCURRENCYBILL|_NECONFIRMATION";
                        lnColumnWidth = "150|100|100|150|80|80|100|100|80|80|80|80|80|80|80";
                        lcDataType = "C|C|C|C|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                }
                else
                {
                    // Non-commodity New has 16 columns, with UCC Category in fourth place; the New
                    // export leaves that column out.
                    if (lnCommodity == 0)
                    {
                        lcFieldHeader = "No. of Copy|Date|Branch|UCC Category|Printing Branch|Client Code|Client Name|Add1|Add2|Add3|City|Pin|State|Contract Note|Margin Stmt|Pledge Stmt.";
                        lcFieldName = "_NNOOFCONTRACT|_DTRANDATE|_CBRANCHCODE|_UCCCLIENTCATEGORY|_CSERVICEBRANCH|_CCLIENTCODE|_CCLIENTNAME|_CADDRESS1|_CADDRESS2|_CADDRESS3|_CCITY|_NPINCODE|_CSTATE|_NPRINTCONT|_NPRINTMARG|NPRNPLEDGE";
                        lnColumnWidth = "80|80|60|90|60|90|130|110|110|100|90|60|80|60|60|60";
                        lcDataType = "NF|D|C|C|C|C|C|C|C|C|N|C|C|NF|NF|NF";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                    else
                    {

                        // For commodity firms, New_Comm with bounce checked gets 20 columns and
                        // bounce unchecked gets 23. Every other case, such as New with bounce
                        // checked or an indeterminate box, gets the 23-column set whose margin
                        // header reads MarginCTR.
                        if (cboFormat.Text.ToUpperInvariant().Equals("NEW_COMM") && chkBouncecontract.IsChecked == true)
                        {
                            lcFieldHeader = "No. of Copy|Date|Branch|Client Code|Client Name|Add1|Add2|Add3|City|State|Pin|Printing Branch|Exch3 Cont|Exch3 Bill|Exch4 Cont|Exch4 Bill|MarginCTR|E-Confirmation|Common Contract|Common Bill";
                            lcFieldName = "_NNOOFCONTRACT|_DTRANDATE|_CBRANCHCODE|_CCLIENTCODE|_CCLIENTNAME|_CADDRESS1|_CADDRESS2|_CADDRESS3|_CCITY|_CSTATE|_NPINCODE|_CPRINTBRANCH|_NEXCH3CONT|_NEXCH3BILL|_NEXCH4CONT|_NEXCH4BILL|_NMARGIN|_CECONFIRMATION|NCOMMONCONTCTR|NCOMMONBILLCTR";
                            lnColumnWidth = "80|80|60|90|100|100|100|110|90|90|80|60|60|60|60|60|60|60|60|60";
                            lcDataType = "NF|D|C|C|C|C|C|C|C|C|C|NF|NF|NF|NF|NF|NF|NF|C|N";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        else if (chkBouncecontract.IsChecked == false)
                        {
                            lcFieldHeader = "No. of Copy|Date|Branch|Client Code|Client Name|Add1|Add2|Add3|City|State|Pin|Printing Branch|CALTATRA Cont|CALTATRA Bill|NCDX Cont|NCDX Bill|Exch3 Cont|Exch3 Bill|Exch4 Cont|Exch4 Bill|Margin|E-Confirmation|Common Contract";
                            lcFieldName = "_NNOOFCONTRACT|_DTRANDATE|_CBRANCHCODE|_CCLIENTCODE|_CCLIENTNAME|_CADDRESS1|_CADDRESS2|_CADDRESS3|_CCITY|_CSTATE|_NPINCODE|_CPRINTBRANCH|_NMCXCONTCTR|_NMCXBILLCTR|_NNCDXCONTCTR|_NNCDXBILLCTR|_NEXCH3CONT|_NEXCH3BILL|_NEXCH4CONT|_NEXCH4BILL|_NMARGIN|_CECONFIRMATION|NCOMMONCONTCTR";
                            lnColumnWidth = "80|80|60|90|100|100|100|110|90|90|80|60|60|60|60|60|60|60|60|60|60|60|60";
                            lcDataType = "NF|D|C|C|C|C|C|C|C|C|C|NF|NF|NF|NF|NF|NF|NF|NF|NF|NF|C|N";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        else
                        {
                            lcFieldHeader = "No. of Copy|Date|Branch|Client Code|Client Name|Add1|Add2|Add3|City|State|Pin|Printing Branch|CALTATRA Cont|CALTATRA Bill|NCDX Cont|NCDX Bill|Exch3 Cont|Exch3 Bill|Exch4 Cont|Exch4 Bill|MarginCTR|E-Confirmation|Common Contract";
                            lcFieldName = "_NNOOFCONTRACT|_DTRANDATE|_CBRANCHCODE|_CCLIENTCODE|_CCLIENTNAME|_CADDRESS1|_CADDRESS2|_CADDRESS3|_CCITY|_CSTATE|_NPINCODE|_CPRINTBRANCH|_NMCXCONTCTR|_NMCXBILLCTR|_NNCDXCONTCTR|_NNCDXBILLCTR|_NEXCH3CONT|_NEXCH3BILL|_NEXCH4CONT|_NEXCH4BILL|_NMARGIN|_CECONFIRMATION|NCOMMONCONTCTR";
                            lnColumnWidth = "80|80|60|90|100|100|100|110|90|90|80|60|60|60|60|60|60|60|60|60|60|60|60";
                            lcDataType = "NF|D|C|C|C|C|C|C|C|C|C|NF|NF|NF|NF|NF|NF|NF|NF|NF|NF|C|N";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                    }
                }
            }
            else
            {
                // Fixed 25-column layout for the special option, independent of firm, format and
                // bounce flag.
                lcFieldHeader = "Remarks|Client Code|Stkcode|Symbol|Series|Settlement|Dtoftran|Buy Qty|Sell Qty|Buy Netrate|Sell Net Rate|Buy Mkt Rate|Sell Mkt Rate|Service Tax|Regulatory Chg.|Stamp Duty|Delivery Stt|Jobbing Stt|Buy Sell|Portfolio Type|Exchange|Isincode|Termcode|Booktype|Txnmodel";
                lcFieldName = "cRemarks|cClientcode|cStkcode|cSymbol|cSeries|cSettlement|nDtoftran|nBuyqty|nSellqty|nBuynetrate|nSellnetrate|nBuymktrate|nSellmktrate|nServicetax|nRegulatorychg|nStampduty|nDeliverystt|nJobbingstt|cBuysell|cPortfoliotype|cExchange|cIsincode|cTermcode|cBooktype|cTxnmodel";
                lnColumnWidth = "120|120|100|100|60|90|100|100|100|100|100|100|100|100|100|100|100|100|60|100|80|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|N|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            // All the layout strings are handed to the column builder together with the grid it
            // fills.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConOutSourcestaticDet, "");

        }

        /// <summary>
        /// This method Enable or Disable the buttons based on the inputs for the User control
        /// </summary>
        /// <param name="lbRefresh">Enable for Refresh</param>
        /// <param name="lbExcel">Enable for Excel</param>
        /// <param name="lbClear">Enable for Clear</param>
        /// <param name="lbImport">Enable for Import</param>
        private void EnableDisablebutton(bool lbRefresh, bool lbExcel, bool lbClear, bool lbImport)
        {
            // Each flag maps directly to one action-bar button; Print is not touched here.
            btnbasic.EnableButton(ButtonType.Export, lbExcel);
            btnbasic.EnableButton(ButtonType.Clear, lbClear);
            btnbasic.EnableButton(ButtonType.Import, lbImport);
            btnbasic.EnableButton(ButtonType.Refresh, lbRefresh);
        }

        /// <summary>
        /// This method is used to Enable or Disable the date while refreshing
        /// </summary>
        /// <param name="lbBool">Boolean Value true or false</param>
        private void EnableDisableDate(bool lbBool)
        {
            // True locks the firm, dates, format and bounce inputs and disables Import; false
            // unlocks them and enables Import. After a successful refresh they stay locked until
            // Clearform runs.
            dtpfromDate.IsReadOnly = lbBool;
            dtptoDate.IsReadOnly = lbBool;
            ccboFirm.IsReadOnly = lbBool;
            cboFormat.IsReadOnly = lbBool;
            chkBouncecontract.IsReadOnly = lbBool;
            btnbasic.EnableButton(ButtonType.Import, lbBool == true ? false : true);
        }

        /// <summary>
        /// Fills the Default Dates
        /// </summary>
        private void FillDates()
        {
            try
            {
                // Sends the firm text and the from-date. The reply fills dtptoDate in
                // mObjList_GetTransactiondate.
                tcfirmnumber = ccboFirm.DisplayText;
                // Helper.year4Dig widens an 8-character date like 09/01/24 to a four-digit year.
                DateTime fromdate = DateTime.ParseExact(Helper.year4Dig(dtpfromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Replaces mObjList with a new client, as Refreshdata and FillDetails also do.
                mObjList = ServiceFactory.CreateMISReportsClient();
                mObjList.GetTransactionlessdateCompleted += new EventHandler<GetTransactionlessdateCompletedEventArgs>(mObjList_GetTransactiondate);
                mObjList.GetTransactionlessdateAsync(tcfirmnumber, fromdate);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region ShortCut Key Parent
        /// <summary>
        /// Shortcut key definitions for binding in the Info Screen
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> ListItems = new List<tbllds>();

            // The special option gets an empty list, so the info grid shows no shortcuts.
            if (lcOptiontype != "PersonalAd2764")
            {
                ListItems.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                ListItems.Add(new tbllds { STr1 = "Import", STr2 = "Alt + E", STr3 = "Import Data", STr4 = "CONTRACTCONTROLFILE" });
                ListItems.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                ListItems.Add(new tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            }

            ShortcutKeyInfo.FillGrid(ListItems, true);
        }
        #endregion

        /// <summary>
        /// Checks the User Role
        /// </summary>
        private void CheckRole()
        {
            // Creates the add-on client only if none exists yet. The reply arrives in
            // mOptionHistory_GetRolesDetailsCompleted and can switch Import on or off.
            if (mOptionHistory == null)
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("CONTRACTCONTROLFILE", "", "");
        }

        /// <summary>
        /// User Entry Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches itself so that each option-history call made by export is answered by a
            // single handler.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #endregion

        #region Event Methods
        /// <summary>
        /// This event fetch the OutSourceStaticnew format from the service and set it to the grid
        /// Newformat Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mObjList_OutSourceStaticnewformatCompleted(object sender, OutSourceStaticnewformatCompletedEventArgs e)
        {
            try
            {
                // Detaches from mObjList first, then ends the flip animation and the loading state
                // whatever the outcome.
                mObjList.OutSourceStaticnewformatCompleted -= new EventHandler<OutSourceStaticnewformatCompletedEventArgs>(mObjList_OutSourceStaticnewformatCompleted);
                myFlipper.StopTimer();
                this.IsLoading = false;
                // ErrorHandle screens the reply's error and Execute unpacks the result into the
                // list. If either returns false, the form is cleared.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mOutSourceStaticnewformat, true))
                    {
                        // When rows are found, the grid is bound, Excel and Clear are enabled, and
                        // Refresh and Import stay off, so the user must Clear before running
                        // again. With no rows, a message is shown and Refresh and Clear are
                        // enabled, while the inputs stay read-only.
                        if (mOutSourceStaticnewformat.Count > 0)
                        {
                            grConOutSourcestaticDet.ItemsSource = mOutSourceStaticnewformat;
                            EnableDisablebutton(false, true, true, false);
                        }
                        else
                        {
                            MessageHelper.Show("No Data found for selected date ");
                            EnableDisablebutton(true, false, true, false);
                        }
                    }
                    else
                    {

                        this.Clearform();
                    }
                }
                else
                {
                    this.Clearform();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
                this.Clearform();

            }
        }
        /// <summary>
        /// This event fetch the OutSourceStatic format from the service and set it to the grid
        /// Old Format
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mObjList_OutSourceStaticCompleted(object sender, OutSourceStaticCompletedEventArgs e)
        {
            try
            {
                // Same flow as the new-format handler, filling mOutSourceStatic instead.
                mObjList.OutSourceStaticCompleted -= new EventHandler<OutSourceStaticCompletedEventArgs>(mObjList_OutSourceStaticCompleted);
                myFlipper.StopTimer();
                this.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mOutSourceStatic, true))
                    {
                        if (mOutSourceStatic.Count > 0)
                        {
                            grConOutSourcestaticDet.ItemsSource = mOutSourceStatic;
                            EnableDisablebutton(false, true, true, false);
                        }
                        else
                        {
                            MessageHelper.Show("No Data found for selected date ");
                            EnableDisablebutton(true, false, true, false);
                        }
                    }
                    else
                    {

                        this.Clearform();
                    }
                }
                else
                {
                    this.Clearform();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
                this.Clearform();
            }
        }

        /// <summary>
        /// to fill the Firm List in the ccbo Firm
        /// GetFirm
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mObjList_GetFirmListCompleted(object sender, GetFirmListCompletedEventArgs e)
        {
            try
            {
                mObjList.GetFirmListCompleted -= new EventHandler<GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
                // Reset before unpacking, so a failed call leaves no earlier wrapper in place.
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer, true))
                {

                    // The firm list is unpacked from the first container item. An empty container
                    // throws here, and the exception is logged below.
                    mFirmdetails = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[0].ListItem);
                    ccboFirm.ItemsSource = mFirmdetails;
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    string lcFirmNum = CurrentCompany.Firmnumber;

                    // Every firm whose trimmed code equals the logged-in firm number is selected
                    // in turn, so with duplicates the last match stays selected.
                    // ccboFirm_SelectedIndexChanged handles this selection to fill the formats and
                    // columns.
                    for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                    {
                        if (mFirmdetails[i].CUSERFIRMCODE.ToString().Trim() == lcFirmNum.Trim())
                        {
                            ccboFirm.SelectedIndex = i;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To fill the transaction less date in dtptoDate
        /// GetTransactiondate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mObjList_GetTransactiondate(object sender, GetTransactionlessdateCompletedEventArgs e)
        {
            try
            {
                mObjList.GetTransactionlessdateCompleted -= new EventHandler<GetTransactionlessdateCompletedEventArgs>(mObjList_GetTransactiondate);
                mDateDetails = new List<Model.GetTranlessdate>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mDateDetails, true))
                {
                    // Only the first record is used.
                    if (mDateDetails.Count > 0)
                    {
                        // The date is turned into text and its first ten characters are parsed as
                        // dd/MM/yyyy, so 09/01/2024 00:00:00 gives 9 January 2024. Text in any
                        // other shape throws and is logged.
                        DateTime lcDateFormat = DateTime.ParseExact((Convert.ToString(mDateDetails[0]._TdTransactionlessdate).Substring(0, 10)), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtptoDate.DateTime = lcDateFormat;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// User Role Check
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // A service error is shown to the user. Otherwise, if the result has items, its first
            // item converted to bool enables or disables Import. An empty or null result leaves
            // Import as it was.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null)
                if (e.Result.Count > 0)
                    btnbasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
        }

        #endregion

        #region IBaseControl Context

        public string GetTitle()
        {
            // Title shown for this screen.
            return "Contract Control File";
        }

        public Control DefaultFocusableControl
        {
            // ccboFirm receives the initial focus.
            get { return ccboFirm; }
        }
        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            // Aborts any pending call and detaches every completion handler before dropping the
            // client, so none of those handlers runs after Dispose.
            if (mObjList != null)
            {
                mObjList.Abort();
                mObjList.GetFirmListCompleted -= new EventHandler<GetFirmListCompletedEventArgs>(mObjList_GetFirmListCompleted);
                mObjList.GetTransactionlessdateCompleted -= new EventHandler<GetTransactionlessdateCompletedEventArgs>(mObjList_GetTransactiondate);
                mObjList.OutSourceStaticCompleted -= new EventHandler<OutSourceStaticCompletedEventArgs>(mObjList_OutSourceStaticCompleted);
                mObjList.OutSourceStaticnewformatCompleted -= new EventHandler<OutSourceStaticnewformatCompletedEventArgs>(mObjList_OutSourceStaticnewformatCompleted);
                mObjList = null;
            }
            // The add-on client is released the same way, including its option-history and role
            // handlers.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            // Removes the handlers on the firm combo and the from-date.
            ccboFirm.SelectedIndexChanged -= new RoutedEventHandler(ccboFirm_SelectedIndexChanged);
            ccboFirm.KeyDown -= new KeyEventHandler(ccboFirm_KeyDown);
            ccboFirm.SelectedIndexChanged -= new RoutedEventHandler(ccboFirm_SelectedIndexChanged);
            dtpfromDate.KeyDown -= new KeyEventHandler(dtpfromdate_keydown);

            // Unbinds the grid and the firm combo before their lists are cleared and dropped.
            grConOutSourcestaticDet.ItemsSource = null;
            ccboFirm.ItemsSource = null;

            if (mOutSourceStatic != null)
                mOutSourceStatic.Clear();
            mOutSourceStatic = null;


            if (mOutSourceStaticnewformat != null)
                mOutSourceStaticnewformat.Clear();
            mOutSourceStaticnewformat = null;

            if (mFirmdetails != null)
                mFirmdetails.Clear();
            mFirmdetails = null;

            if (lstFields != null)
                lstFields = null;
            lstFields = null;

            if (mContainer != null)
                mContainer = null;
            mContainer = null;

            if (mDateDetails != null)
                mDateDetails = null;
            mDateDetails = null;

            filename = null;
            // All string state is set to null, so the control is not meant to be used after
            // Dispose.
            lcFirmNumber = ImportClientList = tcfirmnumber = mcUact = lcFirmNumber = null;

            lcFieldHeader = lcFieldName = lnColumnWidth = lcDataType = lcColumnVisible = lcColumnSummary = lcFirmNumber =
                mcUact = tcfirmnumber = ImportClientList = filename = lcTelnoFen = lcFinancialYear = strValue =
                null;

            grdColumnGenerate = null;

            // The named elements from the markup are released one by one, ending with the grid and
            // its view.
            _CurrActionControl = null;
            LayoutRoot = null;
            grpSelection = null;
            lblFirm = null;
            ccboFirm = null;
            dtpfromDate = null;
            dtptoDate = null;
            lblFormat = null;
            cboFormat = null;
            lblBounceCont = null;
            chkBouncecontract = null;
            btnbasic = null;
            grdBrwsMxmz = null;
            txtFlScrn = null;
            RectMainWnd = null;
            MnPgSpLn = null;
            ClosLeft1 = null;
            ClosRght1 = null;
            MxBtn = null;
            RectTopWnd = null;
            brdrClosBtn = null;
            ClosLeft = null;
            ClosRght = null;
            TpPgSpLn = null;
            MxBtnTop = null;
            layoutFlip = null;
            myFlipper = null;
            lyoutGrid = null;
            grConOutSourcestaticDet = null;
            grVwOutSourcestaticDet = null;
        }

        #endregion
    }
}
