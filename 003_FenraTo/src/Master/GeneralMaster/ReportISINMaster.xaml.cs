/*
 * Builds the options for an ISIN report and hands them to whoever listens on OkClickEvent. The
 * user picks an output device and either the whole account set, a typed code range, a range of two
 * security names, or a comma-separated list of codes. Names and codes are picked in a shared
 * LDSearchWindow whose letter buttons run asynchronous service queries. The replies fill
 * lolistISIN and a copy with duplicate codes removed, which the grid shows. Checkbox and radio
 * handlers keep the fields enabled or cleared to match the mode, and the nchkentAc flag decides
 * which checks the OK button runs.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using AppControls.Helpers;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using Model;

namespace FenraTo.Master.GeneralMaster
{
    public partial class ReportISINMaster : AppControls.BaseControl, AppControls.IBaseControl
    {
        public ReportISINMaster()
        {
            // Only one instance of this report screen may be open. BaicBtn becomes the current
            // action bar before CrudBtn wires its OK and Search delegates.
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = BaicBtn;
            CrudBtn();
            // The order of these entries fixes the SelectedIndex values used throughout: 0 Print,
            // 1 File, 2 Window Preview, 3 Dos Preview.
            OutTypes.Add(new Outputype() { oTypes = "Print" });
            OutTypes.Add(new Outputype() { oTypes = "File" });
            OutTypes.Add(new Outputype() { oTypes = "Window Preview" });
            OutTypes.Add(new Outputype() { oTypes = "Dos Preview" });
            ccboOutputdevice.ItemsSource = OutTypes;
            ccboOutputdevice.DisplayMember = "oTypes";
            ccboOutputdevice.SelectedIndex = 0;
            // The search window is created once with the control, and these two subscriptions last
            // for its whole life. RadioButtonChecked, by contrast, is attached each time the
            // dialog opens and detached when it finishes.
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            
        }
        /// <summary>
        /// Raised by BasicButtons_OkClick with the built PrintOptionsSC passed as the sender
        /// argument.
        /// </summary>
        public event EventHandler OkClickEvent;
        /// <summary>
        /// Assigned only in chkEntAcc_Loaded. BasicButtons_OkClick and Dispose dereference it, so
        /// both depend on that Loaded event having run first.
        /// </summary>
        private DevExpress.Xpf.Editors.CheckEdit chkentireAc;
        private string str;
        /// <summary>
        /// Holds the last query result as returned by the service. lolistuniq holds the same rows
        /// with duplicate OOWNCODE values removed, and that is the list bound to the search grid.
        /// </summary>
        List<GetListISINMaster> lolistISIN = new List<GetListISINMaster>();
        List<GetListISINMaster> lolistuniq = new List<GetListISINMaster>();
        List<Outputype> OutTypes = new List<Outputype>();
        LDSearchWindow UdsSearch = new LDSearchWindow();
        /// <summary>
        /// Mirrors the entire-account checkbox, 1 when checked and 0 when unchecked. It starts at
        /// 1, so all selection checks are skipped until the box is cleared.
        /// </summary>
        int nchkentAc = 1;
        /// <summary>
        /// Row type for the output-device combo, which shows the oTypes property through
        /// DisplayMember.
        /// </summary>
        public class Outputype
        {
            private string uqc;
            public string oTypes
            {
                get { return uqc; }
                set { uqc = value; }
            }
        }
        /// <summary>
        /// Treats two ISIN rows as equal when their OOWNCODE values match, so Distinct keeps the
        /// first row for each code. For example, rows (A1, X), (A1, Y), (B2, Z) reduce to (A1, X),
        /// (B2, Z).
        /// </summary>
        public class ListComparer : IEqualityComparer<GetListISINMaster>
        {
            public bool Equals(GetListISINMaster obj1, GetListISINMaster obj2)
            {
                if (obj1.OOWNCODE == obj2.OOWNCODE)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            public int GetHashCode(GetListISINMaster obj1)
            {
                return obj1.OOWNCODE.GetHashCode();
            }
        }
        #region generaloption
        private void CrudBtn()
        {
            // The action bar expects a bool from each delegate, and both always report true
            // whether or not the handler found a problem.
            BaicBtn.OkFunc = () =>
            {
                BasicButtons_OkClick();
                return true;
            };
            BaicBtn.SearchFunc = () =>
            {
                BasicButtons_SearchClick();
                return true;
            };
        }
        private void BasicButtons_SearchClick()
        {
            try
            {
                // The name-range search opens only when the entire-account box is cleared,
                // alphabetical selection is on, and the range mode rather than the code-list mode
                // is chosen.
                if ((nchkentAc == 0) && (chkAlphaSel.IsChecked == true) && (redUds.IsChecked == false))
                {
                    if (redRange.IsChecked == true)
                    {
                        // A completed range is wiped so the next two picks fill From and then To
                        // again. UdsSearch_SearchDone fills From first when it is empty.
                        if ((ctxtCompNamFrom.Text != "") && (ctxtCompNamTo.Text != ""))
                        {
                            ctxtCompNamFrom.Text = "";
                            ctxtCompNamTo.Text = "";
                        }
                        UdsSearch.ItemsSource = null;
                        UdsSearchGridColumnGenerator();
                        // Attached before ShowDialog so the letter buttons can query the service.
                        // UdsSearch_SearchDone and UdsSearch_Closed detach it again.
                        UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                        UdsSearch.ShowDialog();
                    }
                }
            }
            catch (System.Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void BasicButtons_OkClick()
        {
            // Checks run in a fixed order and only the first failing one shows a message, focused
            // on the offending field. File output needs a name; Print and File reject a bare ".";
            // a manual code range needs both ends.
            if ((ccboOutputdevice.SelectedIndex == 1) && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                AppControls.MessageHelper.Show("File Name cannot be left empty", "Empty File Name", ctxtFilename);
            }
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) &&  ctxtFilename.Text == ".")
            {
                AppControls.MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
            }
            else if ((nchkentAc == 0) && (chkAlphaSel.IsChecked == false) && (string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) || string.IsNullOrEmpty(ctxtAlphaSelTo.Text)))
            {
                AppControls.MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem", ctxtAlphaSelFrom);
            }
            else
            {
                if ((nchkentAc == 0) && (chkAlphaSel.IsChecked == false) && !string.IsNullOrEmpty(ctxtAlphaSelFrom.Text))
                {
                    // Uses the default culture-aware string.Compare. For example, From "B" and To
                    // "A" gives a positive result, which blocks the report; equal codes are
                    // accepted.
                    if (string.Compare(ctxtAlphaSelFrom.Text, ctxtAlphaSelTo.Text) > 0)
                    {
                        AppControls.MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem", ctxtAlphaSelTo);
                        return;
                    }
                }
                // These two checks apply to alphabetical selection: range mode needs both account
                // names, and code-list mode needs at least some code text.
                if ((nchkentAc == 0) && (chkAlphaSel.IsChecked == true) && (redRange.IsChecked == true) && (string.IsNullOrEmpty(ctxtCompNamFrom.Text) || string.IsNullOrEmpty(ctxtCompNamTo.Text)))
                {
                    AppControls.MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem", ctxtCompNamFrom);
                }
                else if ((nchkentAc == 0) && (redUds.IsChecked == true) && (chkAlphaSel.IsChecked == true) && (string.IsNullOrEmpty(ctxtUdsSel.Text)))
                {
                    AppControls.MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem", ctxtUdsSel);
                }
                else
                {
                    #region coding
                    List<string> lolist;
                    // Turns the typed code list into a quoted, comma-joined list, doubling any
                    // embedded single quote. For example, A1,B'2 becomes 'A1','B''2'. The list is
                    // built even when code-list mode is not selected.
                    var ssl = ctxtUdsSel.Text.Split(',').ToList();
                    lolist = ssl.Select(x => string.Format("'{0}'", x.Replace("'", "''"))).ToList();
                    str = string.Join(",", lolist);
                    #endregion
                    int numberOfCopies = 0;
                    // Only Print and File use the spinner value, matching the output handler that
                    // enables the spinner only for those two; preview outputs always get one copy.
                    if ((ccboOutputdevice.SelectedIndex == 0) || (ccboOutputdevice.SelectedIndex == 1))
                    {
                        numberOfCopies = Convert.ToInt32(nspnTotcopies.Value);
                    }
                    else
                    {
                        numberOfCopies = 1;
                    }
                    // Every field state is copied as-is, including selection text for modes that
                    // are not active. The receiver has to go by the Is* flags to know which values
                    // apply.
                    var co = new PrintOptionsSC { 
                        PrintOption = " ", 
                        OutputIndex = ccboOutputdevice.SelectedIndex, 
                        cFileName = ctxtFilename.Text, 
                        NoofCopies = numberOfCopies ,
                        IsCompanyEntire = (redUds.IsChecked == true),
                        IsReportOrderAlpha = (redAlpha.IsChecked == true),
                        IsClientEntire = (chkentireAc.IsChecked == true),
                        IsRangeSelected = (redRange.IsChecked == true),
                        IsAlphabeticalSelected = (chkAlphaSel.IsChecked == true),
                        AlphaSelFrom = ctxtAlphaSelFrom.Text,
                        AlphaSelTo =ctxtAlphaSelTo.Text,
                        CompNameFrom = ctxtCompNamFrom.Text,
                        CompNameTo =  ctxtCompNamTo.Text,
                        UdsSelTxt = str
                    };
                    OkClickEvent(co, new EventArgs());
                }
            }
        }
        /// <summary>
        /// Rebuilds the grid columns for the current mode from pipe-separated specs, where position
        /// n of each string describes column n. If both radios or neither are checked, the columns
        /// stay cleared.
        /// </summary>
        public void UdsSearchGridColumnGenerator()
        {
            UdsSearch.Columns.Clear();
            // Clearing the filter keeps a filter typed in an earlier search from hiding rows of
            // the new result.
            UdsSearch.GridControl.FilterString = string.Empty;
            AppControls.SearchBox columGen = new AppControls.SearchBox();
            string strHeaders = string.Empty; string strFieldNames = string.Empty; string strAllowEditing = string.Empty; string strWidth = string.Empty; string strAlignment = string.Empty; string strMask = string.Empty;
            if ((redUds.IsChecked == true)
                && (redRange.IsChecked == false))
            {
                UdsSearch.Title = "Uds Search window";
                // Code-list mode adds a leading NSelect checkbox column, which
                // UdsSearch_SearchDone reads to decide which codes the user ticked.
                strHeaders = "Select|Scrip Code|Security Name";
                strFieldNames = "NSelect|OOWNCODE|FIBSACCT";
                strAllowEditing = "Y|Y|Y";
                strWidth = "50|110|290";
                strAlignment = "K|C|C";
                strMask = "N|N|N";
                columGen.Generate(strHeaders, strFieldNames, strAllowEditing, strWidth, strAlignment, strMask, UdsSearch.GridControl);
            }
            if ((redRange.IsChecked == true)
                && (redUds.IsChecked == false))
            {
                UdsSearch.Title = "Range search window";
                strHeaders = "Scrip Code|Security Name";
                strFieldNames = "OOWNCODE|FIBSACCT";
                strAllowEditing = "Y|Y";
                strWidth = "110|290";
                strAlignment = "C|C";
                strMask = "N|N";
                columGen.Generate(strHeaders, strFieldNames, strAllowEditing, strWidth, strAlignment, strMask, UdsSearch.GridControl);
            }
        }
        /// <summary>
        /// Handles the search window finishing. In range mode it takes the focused row; in
        /// code-list mode it takes the ticked rows. In both cases it then hides the window and
        /// detaches the per-dialog query handler.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (redRange.IsChecked == true)
                    {
                        // The focused row handle is mapped to a list index and used to index
                        // lolistuniq. This relies on lolistuniq being the grid's ItemsSource,
                        // which mClient_GetISINMasterDetailsCompleted sets in range mode when rows
                        // exist.
                        int selectedRow = Convert.ToInt32(UdsSearch.GridControl.GetListIndexByRowHandle(UdsSearch.TableView.FocusedRowHandle));
                        if (selectedRow >= 0)
                        {
                            if (redRange.IsChecked == true)
                            {
                                // The first pick fills the start name. A later pick becomes the
                                // end name only if it does not sort before the start; otherwise
                                // the end is cleared and a message is shown.
                                if (ctxtCompNamFrom.Text == string.Empty)
                                {
                                    ctxtCompNamFrom.Text = lolistuniq[selectedRow].FIBSACCT;
                                }
                                else if (ctxtCompNamFrom.Text != string.Empty)
                                {
                                    if (string.Compare(ctxtCompNamFrom.Text, lolistuniq[selectedRow].FIBSACCT) > 0)
                                    {
                                        AppControls.MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        ctxtCompNamTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        ctxtCompNamTo.Text = lolistuniq[selectedRow].FIBSACCT;
                                    }
                                }
                            }
                        }
                    }
                    if ((redUds.IsChecked == true))
                    {
                        string ss = "";
                        IList<GetListISINMaster> lo = new List<GetListISINMaster>();
                        // molSelectedItems maps keys to lists of row objects, and every list is
                        // flattened into one collection of ISIN rows before the NSelect flag is
                        // checked.
                        for (short i = 0; i < UdsSearch.molSelectedItems.Count; i++)
                        {    
                            var kvp = UdsSearch.molSelectedItems.ElementAt(i);
                            foreach (var item in kvp.Value as IList<object>)
                            {
                                lo.Add(item as GetListISINMaster);
                            }
                        }
                        foreach (var items in lo)
                        {
                            if (items.NSelect == true)
                            {
                                // Builds a comma-terminated string of ticked codes. The trailing
                                // comma is cut off below, so the ticks A and B give "A,B".
                                ss = ss + items.OOWNCODE + ",";
                            }
                        }
                        if (ss.Length > 0)
                        {
                            if (ctxtUdsSel.Text == string.Empty)
                            {
                                ctxtUdsSel.Text = ss.Substring(0, ss.Length - 1);
                            }
                            else
                            {
                                // New codes are appended to what the user already typed, with
                                // exactly one comma between. For example, "X1" plus ticks A and B
                                // gives "X1,A,B", and "X1," gives the same result.
                                if (ctxtUdsSel.Text.EndsWith(","))
                                {
                                    ctxtUdsSel.Text = ctxtUdsSel.Text + ss.Substring(0, ss.Length - 1);
                                }
                                else
                                {
                                    ctxtUdsSel.Text = ctxtUdsSel.Text + "," + ss.Substring(0, ss.Length - 1);
                                }
                            }
                        }
                    }
                }
                UdsSearch.Hide();
                completedWork = false;
                UdsSearch.DataContext = null;
                UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            }
            catch (System.Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs when the search window closes. It drops the per-dialog RadioButtonChecked
        /// subscription and removes then re-adds SearchDone, which leaves that handler attached for
        /// the next opening.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.ItemsSource = string.Empty;
        }
        /// <summary>
        /// The sender's content text selects the query. "All" sends no filter; "0-9" keeps names
        /// whose first character falls outside the ASCII range 65–90 (A–Z); any other label is used
        /// as a name prefix.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // A fresh service client is created on each click, and the completion handler is
                // attached to that client only.
                MasterServiceClient mClient = ServiceFactory.CreateMasterClient();
                string isel = "";
                isel = ((ContentControl)sender).Content.ToString();
                string sSQLCmd = string.Empty;
                if ((isel != "Refresh") && (isel != "Confirm"))
                {
                    if (isel == "All")
                        sSQLCmd = "";
                    else if (isel == "0-9")
                        sSQLCmd = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else
                        sSQLCmd = sSQLCmd + " And fibsacct like '" + isel.Replace("'", "''") + "%' ";
                    mClient.GetISINMasterDetailsCompleted += new EventHandler<GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
                    // The "SearchWindow" user state comes back in the completion event, and only
                    // results carrying it are bound to the grid.
                    mClient.GetISINMasterDetailsAsync(sSQLCmd, "SearchWindow");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
                // "Refresh" reruns the query with no filter, and "Confirm" sends no query at all.
                if (isel == "Refresh")
                {
                    sSQLCmd = string.Empty;
                    mClient.GetISINMasterDetailsCompleted += new EventHandler<GetISINMasterDetailsCompletedEventArgs>(mClient_GetISINMasterDetailsCompleted);
                    mClient.GetISINMasterDetailsAsync(sSQLCmd, "SearchWindow");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (System.Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// File name entry is enabled only for File output, and the copies spinner only for Print
        /// and File. Both report-order radios stay enabled for every output.
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboOutputdevice.SelectedIndex == 0)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = true;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 1)
            {
                ctxtFilename.IsEnabled = true;
                nspnTotcopies.IsEnabled = true;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 2)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;

            }
            if (ccboOutputdevice.SelectedIndex == 3)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
                redAlpha.IsEnabled = true;
                redCodewise.IsEnabled = true;
            }
        }
        private void chkEntAcc_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkentAc = 0;
        }
        private void chkEntAcc_Checked(object sender, RoutedEventArgs e)
        {
            nchkentAc = 1;
        }
        /// <summary>
        /// Clearing alphabetical selection switches to a manual code range. The range and code-list
        /// radios are disabled, and any picked names or codes are wiped so they cannot be sent with
        /// the code range.
        /// </summary>
        private void chkAlphaSel_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtAlphaSelFrom.IsEnabled = true;
            ctxtAlphaSelTo.IsEnabled = true;
            redRange.IsEnabled = false;
            redUds.IsEnabled = false;
            if ((!string.IsNullOrEmpty(ctxtCompNamFrom.Text)) || (!string.IsNullOrEmpty(ctxtCompNamTo.Text)) || (!string.IsNullOrEmpty(ctxtUdsSel.Text)))
            {
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
            }
            ctxtUdsSel.IsEnabled = false;
        }
        /// <summary>
        /// Turning alphabetical selection on wipes the manual code range and the picked names, but
        /// keeps any typed code list. The code-list box is enabled only if code-list mode is
        /// already chosen.
        /// </summary>
        private void chkAlphaSel_Checked(object sender, RoutedEventArgs e)
        {
            redRange.IsEnabled = true;
            redUds.IsEnabled = true;
            ctxtAlphaSelFrom.IsEnabled = false;
            ctxtAlphaSelTo.IsEnabled = false;
            ctxtAlphaSelFrom.Text = string.Empty;
            ctxtAlphaSelTo.Text = string.Empty;
            ctxtCompNamFrom.Text = string.Empty;
            ctxtCompNamTo.Text = string.Empty;
            
            if (redRange.IsChecked == true)
            {
                ctxtUdsSel.IsEnabled = false;
            }
            if (redUds.IsChecked == true)
            {
                ctxtUdsSel.IsEnabled = true;
            }
        }
        /// <summary>
        /// Opens the code picker only in code-list mode with the entire-account box cleared.
        /// Earlier ticks are cleared first so the results start empty, and ISINCODE is set as the
        /// window's unique column.
        /// </summary>
        private void udsSelect_click(object sender, RoutedEventArgs e)
        {
            if ((nchkentAc == 0) && (chkAlphaSel.IsChecked == true))
            {
                if (redUds.IsChecked == true)
                {
                    UdsSearch.Title = "Uds Search window";
                    UdsSearch.molSelectedItems.Clear();
                    UdsSearch.msUniqueColumn = "ISINCODE";
                    UdsSearchGridColumnGenerator();
                    UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                    UdsSearch.ShowDialog();
                }
            }
        }
        /// <summary>
        /// Choosing range mode discards the typed code list and locks its box, so only the name
        /// range can be sent.
        /// </summary>
        private void redRange_Click(object sender, RoutedEventArgs e)
        {
            if (nchkentAc == 0)
            {
                if (redRange.IsChecked == true)
                {
                    ctxtUdsSel.Text = string.Empty;
                    ctxtUdsSel.IsEnabled = false;
                }
            }
        }
        /// <summary>
        /// Choosing code-list mode discards the name range and moves focus to the code box for
        /// typing.
        /// </summary>
        private void redUds_Click(object sender, RoutedEventArgs e)
        {
            if (nchkentAc == 0)
            {
                if (redUds.IsChecked == true)
                {
                    ctxtCompNamFrom.Text = string.Empty;
                    ctxtCompNamTo.Text = string.Empty;
                    ctxtUdsSel.IsEnabled = true;
                    ctxtUdsSel.Focus();
                }
            }
        }
        private void chkEntAcc_Loaded(object sender, RoutedEventArgs e)
        {
            // The checkbox is captured from the Loaded sender rather than by field name.
            // Unsubscribing from Loaded keeps a second Loaded event from attaching
            // EditValueChanged twice.
            chkentireAc = (DevExpress.Xpf.Editors.CheckEdit)sender;
            chkentireAc.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireAc_EditValueChanged);
            chkentireAc.Loaded -= new RoutedEventHandler(chkEntAcc_Loaded);
        }
        /// <summary>
        /// When "entire account" is turned off, the selection options open up again. When it is
        /// turned on, alphabetical selection is forced on and made read-only, and every range and
        /// code field is emptied and disabled, so none of them reach the report.
        /// </summary>
        private void chkentireAc_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (((bool)e.NewValue) == false)
            {
                chkAlphaSel.IsReadOnly = false;
                redRange.IsEnabled = true;
                redUds.IsEnabled = true;
                if (redUds.IsChecked == true)
                {
                    ctxtUdsSel.IsEnabled = true;
                }
            }
            else
            {
                chkAlphaSel.IsReadOnly = true;
                chkAlphaSel.IsChecked = true;
                redRange.IsEnabled = false;
                redUds.IsEnabled = false;
                ctxtAlphaSelFrom.Text = string.Empty;
                ctxtAlphaSelTo.Text = string.Empty;
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
                ctxtUdsSel.IsEnabled = false;
            }
        }
        /// <summary>
        /// The focused radio of each pair gets a purple border and its partner's border is cleared.
        /// The same pattern repeats for the report-order pair below.
        /// </summary>
        private void redRange_GotFocus(object sender, RoutedEventArgs e)
        {
            redRange.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Purple);
            redUds.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
        }
        private void redUds_GotFocus(object sender, RoutedEventArgs e)
        {
            redRange.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
            redUds.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Purple);
        }
        private void redAlpha_GotFocus(object sender, RoutedEventArgs e)
        {
            redAlpha.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Purple);
            redCodewise.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
        }
        private void redCodewise_GotFocus(object sender, RoutedEventArgs e)
        {
            redAlpha.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
            redCodewise.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Purple);
        }
        /// <summary>
        /// Lets Space toggle the output-device dropdown open or closed from the keyboard.
        /// </summary>
        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboOutputdevice.IsPopupOpen)
                {
                    ccboOutputdevice.ClosePopup();
                }
                else
                {
                    ccboOutputdevice.ShowPopup();
                }
            }
        }
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            // Focus is set through the dispatcher so it happens after the load pass completes,
            // when the combo can accept it.
            this.Dispatcher.BeginInvoke(() => { ccboOutputdevice.Focus(); });
        }
        /// <summary>
        /// Handles the service reply. The payload is decompressed into containers, and the first
        /// container's ListItem is decompressed into the ISIN rows. An empty container list throws
        /// here and ends in the catch, which hides the loading panel.
        /// </summary>
        void mClient_GetISINMasterDetailsCompleted(object sender, FenraTo.MasterProxy.GetISINMasterDetailsCompletedEventArgs e)
        {
            try
            {
                // The loading flag is cleared before the payload is decoded, so it resets even
                // when decoding fails.
                base.IsLoading = false;
                List<ListContainer> ilco;
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out ilco))
                {
                    lolistISIN = DeCompressor.Execute<List<GetListISINMaster>>(ilco[0].ListItem, "");
                    System.Collections.Generic.IEqualityComparer<GetListISINMaster> idc = new ListComparer();
                    // De-duplicated by OOWNCODE through ListComparer, so each code appears once in
                    // the grid even when the service returns several rows for it.
                    lolistuniq = lolistISIN.Distinct(idc).ToList();
                    if (Convert.ToString(e.UserState) == "SearchWindow")
                    {
                        if (redRange.IsChecked == true)
                        {
                            // When no rows come back, both modes bind an empty list and tell the
                            // user that no data was found.
                            if (lolistISIN.Count > 0)
                            {
                                UdsSearch.ItemsSource = lolistuniq;
                            }
                            else
                            {
                                UdsSearch.ItemsSource = lolistISIN.ToList();
                                AppControls.MessageHelper.Show("No data found", "Data");
                            }
                        }
                        else if (redUds.IsChecked == true)
                        {
                            if (lolistISIN.Count > 0)
                            {
                                UdsSearch.ItemsSource = lolistuniq;
                            }
                            else
                            {
                                UdsSearch.ItemsSource = lolistuniq;
                                AppControls.MessageHelper.Show("No data found", "Data");
                            }
                        }
                        // The loading panel shown by UdsSearch_RadioButtonChecked is hidden only
                        // for SearchWindow replies, or by the catch below.
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                    }
                    
                }
            }
            catch (System.Exception Ex)
            {
                UdsSearch.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        public string GetTitle()
        {
            return "ISIN Report";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ccboOutputdevice;
            }
        }

        /// <summary>
        /// Detaches the handlers wired to the named controls and drops both result lists. Dispose
        /// reads chkentireAc, so it expects chkEntAcc_Loaded to have run.
        /// </summary>
        public void Dispose()
        {
            ccboOutputdevice.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            chkAlphaSel.Checked -= new System.Windows.RoutedEventHandler(chkAlphaSel_Checked);
            chkAlphaSel.Unchecked -= new System.Windows.RoutedEventHandler(chkAlphaSel_Unchecked);
            chkentireAc.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireAc_EditValueChanged);
            redAlpha.GotFocus -= new System.Windows.RoutedEventHandler(redAlpha_GotFocus);
            redCodewise.GotFocus -= new System.Windows.RoutedEventHandler(redCodewise_GotFocus);
            redRange.Click -= new System.Windows.RoutedEventHandler(redRange_Click);
            redRange.GotFocus -= new System.Windows.RoutedEventHandler(redRange_GotFocus);
            redUds.Click -= new System.Windows.RoutedEventHandler(redUds_Click);
            redUds.GotFocus -= new System.Windows.RoutedEventHandler(redUds_GotFocus);
            lolistISIN = null;
            lolistuniq = null;
        }
        #endregion
    }
}
