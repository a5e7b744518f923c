/*
 * Drives a report-options panel for direct client master records: the user picks an output device
 * and a selection mode, and clicking OK packs the choices into a PrintOptionsSC object that is
 * raised through OkClickEvent. The constructor starts an async fetch whose completion handler
 * stores a list of records deduplicated by DIRECTCLINTSUBCODE. A shared LDSearchWindow reads that
 * list through letter filters, either to pick a From/To client-name range or to tick several codes
 * into a comma list. The nchkentAc flag, set by the entire-account check box, gates the search
 * buttons, the radio click handlers and the OK validation. The filter handler is added each time
 * the search window opens and removed when it closes or a search completes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using System.Text.RegularExpressions;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using AppControls;
using Model;

namespace FenraTo.Master.GeneralMaster
{
    public partial class DirectClientMasterReport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Mirrors the entire-account check box (1 checked, 0 unchecked) and gates the radio
        /// clicks, both search openings and the OK validation; it starts at 1, so those paths stay
        /// blocked until the box is unchecked.
        /// </summary>
        int nchkentAc = 1;//Entire Account Checked
        /// <summary>
        /// Holds the quoted, comma-joined code list that BasicButtons_OkClick builds from
        /// ctxtUdsSel and sends as UdsSelTxt.
        /// </summary>
        string str;
        /// <summary>
        /// One search window serves both the name-range lookup and the multi-code lookup;
        /// UdsSearchGridColumnGenerator rebuilds its columns before each opening.
        /// </summary>
        LDSearchWindow UdsSearch = new LDSearchWindow();
        public event EventHandler OkClickEvent;
        /// <summary>
        /// Deduplicated copy of the loaded records; every filter in UdsSearch_RadioButtonChecked
        /// reads from it, and it stays empty when the load returns nothing.
        /// </summary>
        List<DirectClientMasterSC> _DirectClientDetailsuniq = new List<DirectClientMasterSC>();
        MasterServiceClient mClient = null;
        /// <summary>
        /// Raw record list decoded from the service reply, before deduplication.
        /// </summary>
        List<DirectClientMasterSC> _directclient = new List<DirectClientMasterSC>();

        public DirectClientMasterReport()
        {
            AllowMultipleInstance = false;            
            InitializeComponent();
            // The position of each entry sets the SelectedIndex that the rest of the class tests:
            // 0 Print, 1 File, 2 Window Preview, 3 Dos Preview.
            List<Outputype> oType = new List<Outputype>();
            oType.Add(new Outputype() { oTypes = "Print" });
            oType.Add(new Outputype() { oTypes = "File" });
            oType.Add(new Outputype() { oTypes = "Window Preview" });
            oType.Add(new Outputype() { oTypes = "Dos Preview" });            
            ccboOutputdevice.ItemsSource = oType;
            ccboOutputdevice.DisplayMember = "oTypes";            
            ccboOutputdevice.SelectedIndex = 0;
            // The fetch runs asynchronously, so _DirectClientDetailsuniq stays empty until
            // mClient_getDirectClientMasterDetailsCompleted runs, and a search opened earlier
            // finds no data.
            FillViewData();
            CrudBtn();

            // SearchDone is added here once; UdsSearch_Closed removes and re-adds it, so the
            // number of subscriptions does not grow across openings.
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
        }

        #region EventHandler . . .

        /// <summary>
        /// Captured from the sender in chkEntAcc_Loaded; BasicButtons_OkClick and Dispose both read
        /// it.
        /// </summary>
        private CheckEdit chkentireAc;
        /// <summary>
        /// Row type for the output-device combo; DisplayMember points at oTypes.
        /// </summary>
        public class Outputype
        {
            public string oTypes { get; set; }
        }

        /// <summary>
        /// Treats two records as equal when their DIRECTCLINTSUBCODE values match, so Distinct
        /// keeps the first record seen for each code, e.g. two rows with code "A1" collapse to one.
        /// </summary>
        public class ListComparer : IEqualityComparer<DirectClientMasterSC>
        {
            public bool Equals(DirectClientMasterSC obj1, DirectClientMasterSC obj2)
            {
                if (obj1.DIRECTCLINTSUBCODE == obj2.DIRECTCLINTSUBCODE)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }

            /// <summary>
            /// Hashes the same field that Equals compares, so records that compare equal land in
            /// the same bucket, as Distinct requires.
            /// </summary>
            public int GetHashCode(DirectClientMasterSC obj1)
            {
                return obj1.DIRECTCLINTSUBCODE.GetHashCode();
            }
        }

        /// <summary>
        /// The focus call is queued on the dispatcher rather than made at once, so it runs after
        /// the Loaded event finishes.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            this.Dispatcher.BeginInvoke(() =>
            {
                ccboOutputdevice.Focus();
            });
        }
        /// <summary>
        /// Enables the file-name box only for File (index 1) and the copies spinner only for Print
        /// and File (0 and 1); both preview modes turn both off, and the sort-order radios stay
        /// enabled for every device.
        /// </summary>
        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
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
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This handler and the three below it mark the focused radio of a pair with a purple
        /// border and clear the border of its partner.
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
        /// Space toggles the output-device popup whatever control raised the key event, so this
        /// handler can be shared by several combos.
        /// </summary>
        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboOutputdevice.IsPopupOpen == true)
                {
                    ccboOutputdevice.ClosePopup();
                }
                else
                {
                    ccboOutputdevice.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Switches to code-range mode: the code boxes open, the Range and Uds radios close, and
        /// any name range or typed code list is cleared so stale values are not sent with the new
        /// mode.
        /// </summary>
        private void chkAlphaSel_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtAlphaSelFrom.IsEnabled = true;
            ctxtAlphaSelTo.IsEnabled = true;
            redRange.IsEnabled = false;
            redUds.IsEnabled = false;
            if ((!string.IsNullOrEmpty(ctxtCompNamFrom.Text)
                 || !string.IsNullOrEmpty(ctxtCompNamTo.Text)
                 || !string.IsNullOrEmpty(ctxtUdsSel.Text)))
            {
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
            }
            ctxtUdsSel.IsEnabled = false;
        }

        /// <summary>
        /// Switches to name-based selection: the code range and the name range are cleared, and the
        /// code-list box opens only when the Uds radio is already the one checked.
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
        /// The handler removes itself after the first run, so a later Loaded event does not add
        /// EditValueChanged a second time.
        /// </summary>
        private void chkEntAcc_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireAc = (CheckEdit)sender;
            chkentireAc.EditValueChanged += new EditValueChangedEventHandler(chkentireAc_EditValueChanged);
            chkentireAc.Loaded -= new RoutedEventHandler(chkEntAcc_Loaded);
        }

        /// <summary>
        /// The cast assumes the editor's new value is a non-null bool.
        /// </summary>
        private void chkentireAc_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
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
        /// This pair of handlers keeps nchkentAc in step with the entire-account box, separately
        /// from chkentireAc_EditValueChanged, which only updates the controls.
        /// </summary>
        private void chkEntAcc_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkentAc = 0;
        }

        private void chkEntAcc_Checked(object sender, RoutedEventArgs e)
        {
            nchkentAc = 1;
        }

        /// <summary>
        /// Only acts when the entire account is off; choosing Range drops any typed code list,
        /// because the two selection modes are exclusive.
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
        /// The mirror of redRange_Click: choosing Uds clears the name range and moves focus to the
        /// code-list box.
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

        /// <summary>
        /// Runs when the search window reports a result; nothing happens, not even hiding the
        /// window, unless completedWork is true.
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    if (redRange.IsChecked == true)
                    {
                        var result = UdsSearch.TableView.DataControl.SelectedItem as DirectClientMasterSC;
                        if (result != null)
                        {
                            // In range mode the first pick fills From and every later pick goes to
                            // To; BasicButtons_SearchClick clears both boxes once they are full so
                            // a new pair can start.
                            if (ctxtCompNamFrom.Text == string.Empty)
                            {
                                ctxtCompNamFrom.Text = result.MAINCLINTNAME;
                            }
                            else if (ctxtCompNamFrom.Text != string.Empty)
                            {
                                // string.Compare uses the current culture, so with From "BETA", a
                                // pick of "ALPHA" returns a positive value: the message shows and
                                // To is cleared.
                                if (string.Compare(ctxtCompNamFrom.Text, result.MAINCLINTNAME) > 0)
                                {
                                    MessageHelper.Show("End Account Name Should be greater than Start Account Name", "End Account Name", ccboOutputdevice);
                                    ctxtCompNamTo.Text = string.Empty;
                                }
                                else
                                {
                                    ctxtCompNamTo.Text = result.MAINCLINTNAME;
                                    ccboOutputdevice.Focus();
                                }
                            }
                        }
                    }
                    if (redUds.IsChecked == true)
                    {
                        string strcodestr = string.Empty;
                        List<DirectClientMasterSC> result = new List<DirectClientMasterSC>();

                        // molSelectedItems holds KeyValuePair entries whose values are lists of
                        // records; the loop flattens them into a single list before the ticked
                        // rows are read.
                        if (UdsSearch.molSelectedItems.Count > 0)
                        {
                            for (Int16 icnt = 0; icnt < UdsSearch.molSelectedItems.Count; icnt++)
                            {
                                KeyValuePair<string, object> fkey = UdsSearch.molSelectedItems.ElementAt(icnt);
                                foreach (var cr in fkey.Value as IList<object>)
                                {
                                    result.Add(cr as DirectClientMasterSC);
                                }
                            }

                            foreach (DirectClientMasterSC ent in result)
                            {
                                if (ent.NSelect == true)
                                {
                                    // Only rows whose NSelect check box is ticked become codes;
                                    // each one is followed by a comma, and the trailing comma is
                                    // cut off below.
                                    strcodestr += ent.DIRECTCLINTSUBCODE + ",";
                                }
                            }
                            // Appends to any codes already in the box: with "A1" present and A2,
                            // A3 ticked, strcodestr is "A2,A3," and the box becomes "A1,A2,A3".
                            // Repeated codes are not removed.
                            if (strcodestr.Length > 0)
                            {
                                if (ctxtUdsSel.Text == string.Empty)
                                {
                                    ctxtUdsSel.Text = strcodestr.Substring(0, strcodestr.Length - 1);
                                }
                                else
                                {
                                    // Skips the joining comma when the user's text already ends
                                    // with one, so no empty entry appears between the old and new
                                    // codes.
                                    if (ctxtUdsSel.Text.EndsWith(","))
                                    {
                                        ctxtUdsSel.Text = ctxtUdsSel.Text + strcodestr.Substring(0, strcodestr.Length - 1);
                                    }
                                    else
                                    {
                                        ctxtUdsSel.Text = ctxtUdsSel.Text + "," + strcodestr.Substring(0, strcodestr.Length - 1);
                                    }
                                }
                            }
                        }
                    }
                    // Hides the window and clears its data so it is reused without old rows;
                    // ItemsSource ends as an empty string, not null.
                    UdsSearch.Hide();
                    UdsSearch.DataContext = null;
                    UdsSearch.ItemsSource = null;
                    UdsSearch.ItemsSource = string.Empty;
                    // Removes the filter handler that udsSelect_click or BasicButtons_SearchClick
                    // added before showing the window, so reopening it does not register a second
                    // copy.
                    UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The label of the clicked radio button in the search window acts as the filter key; the
        /// grid data is cleared first, so "Confirm" and unmatched labels leave the grid empty.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                UdsSearch.DataContext = null;
                UdsSearch.ItemsSource = null;
                string lcFilter = string.Empty;
                // The sender must be a ContentControl whose Content gives the label text; any
                // other sender throws, and the catch block logs it.
                lcFilter = (((System.Windows.Controls.ContentControl)(sender)).Content.ToString());
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    // "All" shows the deduplicated list in load order without sorting; an empty
                    // list still gets bound, and "No data found" is shown.
                    if (lcFilter == "All")
                    {
                        UdsSearch.GridControl.ShowLoadingPanel = true;
                        if (_DirectClientDetailsuniq.Count > 0)
                        {
                            UdsSearch.ItemsSource = _DirectClientDetailsuniq;
                            UdsSearch.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            UdsSearch.ItemsSource = _DirectClientDetailsuniq;
                            UdsSearch.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else if (lcFilter == "0-9")
                    {
                        UdsSearch.GridControl.ShowLoadingPanel = true;
                        // Keeps names whose first character is a digit, sorted by name, e.g. "3M
                        // Traders" matches and "Alpha 3" does not.
                        var itemid = _DirectClientDetailsuniq.Where(x => x.MAINCLINTNAME.StartsWith("0") || x.MAINCLINTNAME.StartsWith("1")
                                                      || x.MAINCLINTNAME.StartsWith("2") || x.MAINCLINTNAME.StartsWith("3")
                                                      || x.MAINCLINTNAME.StartsWith("4") || x.MAINCLINTNAME.StartsWith("5")
                                                      || x.MAINCLINTNAME.StartsWith("6") || x.MAINCLINTNAME.StartsWith("7")
                                                      || x.MAINCLINTNAME.StartsWith("8") || x.MAINCLINTNAME.StartsWith("9")).OrderBy(X => X.MAINCLINTNAME).ToList();
                        if (itemid.Count > 0)
                        {
                            UdsSearch.ItemsSource = itemid;
                            UdsSearch.GridControl.ShowLoadingPanel = false;
                        }
                        else
                        {
                            UdsSearch.ItemsSource = itemid;
                            UdsSearch.GridControl.ShowLoadingPanel = false;
                            MessageHelper.Show("No data found", "Data");
                            return;
                        }
                    }
                    else
                    {
                        // The pattern matches any capital letter anywhere in the label, so a label
                        // such as "B" filters to names that start with "B", sorted; "Refresh" and
                        // "Confirm" never reach this point because of the outer check.
                        var regex = new Regex("[A-Z]");
                        if (regex.IsMatch(lcFilter))
                        {
                            UdsSearch.GridControl.ShowLoadingPanel = true;
                            var itemid = _DirectClientDetailsuniq.Where(x => x.MAINCLINTNAME.StartsWith(lcFilter)).OrderBy(X => X.MAINCLINTNAME).ToList();
                            if (itemid.Count > 0)
                            {
                                UdsSearch.ItemsSource = itemid;
                                UdsSearch.GridControl.ShowLoadingPanel = false;
                            }
                            else
                            {
                                UdsSearch.ItemsSource = itemid;
                                UdsSearch.GridControl.ShowLoadingPanel = false;
                                MessageHelper.Show("No data found", "Data");
                                return;
                            }
                        }
                    }   
                }
                // Refresh binds the full deduplicated list again; it does not call the service, so
                // the data stays as first loaded.
                if (lcFilter == "Refresh")
                {
                    if (_DirectClientDetailsuniq.Count > 0)
                    {
                        UdsSearch.ItemsSource = _DirectClientDetailsuniq;
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                    }
                    else
                    {
                        UdsSearch.ItemsSource = _DirectClientDetailsuniq;
                        UdsSearch.GridControl.ShowLoadingPanel = false;
                        MessageHelper.Show("No data found", "Data");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Method to make sure the single instance of DataGridSearch on close will unsubscrive & then again subscribe
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
        }

        /// <summary>
        /// Opens the multi-code search only when the entire account is off, alpha selection is
        /// checked and the Uds radio is chosen.
        /// </summary>
        private void udsSelect_click(object sender, RoutedEventArgs e)
        {
            if (nchkentAc == 0 && chkAlphaSel.IsChecked == true)
            {
                if (redUds.IsChecked == true)
                {
                    UdsSearch.ItemsSource = null;
                    UdsSearchGridColumnGenerator();
                    // Old ticks are cleared so UdsSearch_SearchDone collects only the selections
                    // made in this opening.
                    UdsSearch.molSelectedItems.Clear();
                    // Tells the search window which property identifies a row, the same code that
                    // ListComparer deduplicates on.
                    UdsSearch.msUniqueColumn = "DIRECTCLINTSUBCODE";
                    // Must be added before ShowDialog, because the dialog blocks and the filters
                    // fire while it is open; the handler is removed again in UdsSearch_SearchDone
                    // or UdsSearch_Closed.
                    UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                    UdsSearch.ShowDialog();
                }
            }
        }

        #endregion

        #region Other Methods . . .

        /// <summary>
        /// Connects the shared button bar to this panel; both delegates return true whatever the
        /// handler does.
        /// </summary>
        private void CrudBtn()
        {
            BaicBtn.OkFunc = delegate
            {
                BasicButtons_OkClick();
                return true;
            };


            BaicBtn.SearchFunc = delegate
            {
                BasicButtons_SearchClick();
                return true;
            };

        }

        /// <summary>
        /// The completion handler is added before the async call starts, so the reply cannot arrive
        /// with no listener; IsLoading stays true until that handler runs.
        /// </summary>
        private void FillViewData()
        {
            this.mClient = ServiceFactory.CreateMasterClient();
            this.mClient.getDirectClientMasterDetailsCompleted += new EventHandler<getDirectClientMasterDetailsCompletedEventArgs>(this.mClient_getDirectClientMasterDetailsCompleted);
            this.mClient.getDirectClientMasterDetailsAsync(null);
            IsLoading = true;
        }

        /// <summary>
        /// Each setting string holds one pipe-separated entry per column, matched by position, so
        /// all six strings must have the same number of entries.
        /// </summary>
        public void UdsSearchGridColumnGenerator()
        {
            try
            {
                UdsSearch.Columns.Clear();
                SearchBox srhUds = new SearchBox();
                UdsSearch.GridControl.FilterString = string.Empty;
                string strHeader = string.Empty;
                string strBindColumn = string.Empty;
                string strColWidth = string.Empty;
                string strColType = string.Empty;
                string strReadOnly = string.Empty;
                string strVisible = string.Empty;

                // Uds mode adds a leading NSelect check-box column, which UdsSearch_SearchDone
                // reads to find ticked rows; Range mode shows the same three data columns without
                // it.
                if (redUds.IsChecked == true)
                {
                    UdsSearch.Title = "Uds Search window";
                    strHeader = "Select|Main Code|Main Client Name|Branch Code";
                    strBindColumn = "NSelect|DIRECTCLINTSUBCODE|MAINCLINTNAME|BRCODE";
                    strVisible = "Y|Y|Y|Y";
                    strColWidth = "50|110|290|100";
                    strColType = "K|C|C|C";
                    strReadOnly = "N|N|N|N";
                    srhUds.Generate(strHeader, strBindColumn, strVisible, strColWidth, strColType, strReadOnly, UdsSearch.GridControl, "");
                }
                if (redRange.IsChecked == true)
                {
                    UdsSearch.Title = "Range search window";
                    strHeader = "Main Code|Main Client Name|Branch Code";
                    strBindColumn = "DIRECTCLINTSUBCODE|MAINCLINTNAME|BRCODE";
                    strVisible = "Y|Y|Y";
                    strColWidth = "110|290|100";
                    strColType = "C|C|C";
                    strReadOnly = "N|N|N";
                    srhUds.Generate(strHeader, strBindColumn, strVisible, strColWidth, strColType, strReadOnly, UdsSearch.GridControl, "");
                }                                
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the single-pick search for the name range only when the entire account is off,
        /// alpha selection is on and the Range radio is chosen.
        /// </summary>
        private void BasicButtons_SearchClick()
        {
            try
            {
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == true && redUds.IsChecked == false)
                {
                    if (redRange.IsChecked == true)
                    {
                        // Clears a finished pair, so the next pick fills From again instead of
                        // replacing To.
                        if (ctxtCompNamFrom.Text != string.Empty && ctxtCompNamTo.Text != string.Empty)
                        {
                            ctxtCompNamFrom.Text = string.Empty;
                            ctxtCompNamTo.Text = string.Empty;
                        }
                        UdsSearch.ItemsSource = null;
                        UdsSearchGridColumnGenerator();
                        UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                        UdsSearch.ShowDialog();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Validates in order and stops at the first failure; only input that passes every check
        /// reaches OkClickEvent.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            // The file-name checks apply only to the File device (index 1); for the other devices
            // the file box may hold anything.
            if ((ccboOutputdevice.SelectedIndex == 1)
                && string.IsNullOrWhiteSpace(ctxtFilename.Text))
            {
                MessageHelper.Show("File Name cannot be left empty", "Empty File Name", ctxtFilename);
            }
            else if ((ccboOutputdevice.SelectedIndex == 1)
                && ctxtFilename.Text == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
            }
            else
            {
                // Code-range mode needs both codes, e.g. From "100" with an empty To fails here.
                if (nchkentAc == 0 && chkAlphaSel.IsChecked == false
                    && !(!string.IsNullOrEmpty(ctxtAlphaSelFrom.Text) && !string.IsNullOrEmpty(ctxtAlphaSelTo.Text)))
                {
                    MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem", ctxtAlphaSelFrom);
                }
                else
                {
                    if (nchkentAc == 0 && chkAlphaSel.IsChecked == false)
                    {
                        if (!string.IsNullOrEmpty(ctxtAlphaSelFrom.Text))
                        {
                            // The compare is culture-based and textual, so "9" after "10" counts
                            // as descending and is rejected.
                            if (string.Compare(ctxtAlphaSelFrom.Text, ctxtAlphaSelTo.Text) > 0)
                            {
                                MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem", ctxtAlphaSelTo);
                                return;
                            }
                        }                            
                    }

                    // Name-range mode needs both names; UdsSearch_SearchDone has already kept To
                    // from sorting before From.
                    if ((nchkentAc == 0 && chkAlphaSel.IsChecked == true && redRange.IsChecked == true))
                    {
                        if (!(!string.IsNullOrEmpty(ctxtCompNamFrom.Text) && !string.IsNullOrEmpty(ctxtCompNamTo.Text)))
                        {
                            MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem", ctxtCompNamFrom);
                            return;
                        }
                    }
                    // Code-list mode needs at least one character in the box.
                    if ((nchkentAc == 0 && redUds.IsChecked == true && chkAlphaSel.IsChecked == true))
                    {
                        if (!(!string.IsNullOrEmpty(ctxtUdsSel.Text)))
                        {
                            MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem", ctxtUdsSel);
                            return;
                        }
                    }
                    // Splits the list on commas and wraps each part in single quotes, doubling any
                    // quote inside, e.g. "A1,O'B" gives "'A1','O''B'"; an empty box still yields
                    // one item, "''".
                    var userSelection = ctxtUdsSel.Text.Split(',').ToList();
                    var userSelAsString = userSelection.Select(x => string.Format("'{0}'", x.Replace("'", "''"))).ToList();
                    str = string.Join(",", userSelAsString);
                    
                    // Only Print and File read the copies spinner; both preview devices always
                    // send one copy.
                    int totcopies = (ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
                    // IsCompanyEntire mirrors the Uds radio and IsClientEntire the entire-account
                    // box; all text fields are sent as typed, even for the modes that are not in
                    // use.
                    PrintOptionsSC PrintOpt = new PrintOptionsSC() {
                        PrintOption = " ",
                        OutputIndex = ccboOutputdevice.SelectedIndex,
                        cFileName = ctxtFilename.Text,
                        NoofCopies = totcopies,
                        IsCompanyEntire = (redUds.IsChecked == true) ? true : false,
                        IsReportOrderAlpha = (redAlpha.IsChecked == true) ? true : false,
                        IsClientEntire = (chkentireAc.IsChecked == true) ? true : false,
                        IsRangeSelected = (redRange.IsChecked == true) ? true : false,
                        IsAlphabeticalSelected = (chkAlphaSel.IsChecked == true) ? true : false,
                        AlphaSelFrom = ctxtAlphaSelFrom.Text,
                        AlphaSelTo = ctxtAlphaSelTo.Text,
                        CompNameFrom = ctxtCompNamFrom.Text,
                        CompNameTo = ctxtCompNamTo.Text,
                        UdsSelTxt = str
                    };
                    // The options object is passed as the sender argument, so subscribers read
                    // PrintOpt from sender, not from the event args.
                    OkClickEvent(PrintOpt, new EventArgs());
                }
            }
        }

        /// <summary>
        /// Reads the async reply: it decodes the outer container list, then the first container's
        /// ListItem into records, and keeps a copy deduplicated by code.
        /// </summary>
        private void mClient_getDirectClientMasterDetailsCompleted(object sender, getDirectClientMasterDetailsCompletedEventArgs e)
        {
            try
            {
                this.IsLoading = false;
                // The handler removes itself because the fetch is made only once, from the
                // constructor.
                this.mClient.getDirectClientMasterDetailsCompleted -= new EventHandler<getDirectClientMasterDetailsCompletedEventArgs>(this.mClient_getDirectClientMasterDetailsCompleted);
                List<ListContainer> objContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out objContainer, true, "", ""))
                    {
                        // Only the first container's ListItem is decoded into records; any other
                        // containers in the reply are ignored.
                        _directclient = DeCompressor.Execute<List<DirectClientMasterSC>>(objContainer[0].ListItem, "");
                        if (_directclient.Count > 0 && _directclient != null)
                        {
                            
                            IEqualityComparer<DirectClientMasterSC> comparer = new ListComparer();
                            // When the reply has no records, _DirectClientDetailsuniq keeps its
                            // earlier empty list, so every filter reports "No data found".
                            _DirectClientDetailsuniq = _directclient.Distinct(comparer).ToList();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        { 
            return "Direct Client Master Report";
        }

        public Control DefaultFocusableControl
        {
            get { return ccboOutputdevice; }
        }

        /// <summary>
        /// Removes handlers from the service client, the search window and the controls so they no
        /// longer refer to this panel, then drops the record lists and the button bar.
        /// </summary>
        public void Dispose()
        {
            if (this.mClient != null)
            {
                this.mClient.getDirectClientMasterDetailsCompleted -= new EventHandler<getDirectClientMasterDetailsCompletedEventArgs>(this.mClient_getDirectClientMasterDetailsCompleted);
            }
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.Closed -= new EventHandler(UdsSearch_Closed);
            UdsSearch.ItemsSource = null;

            redAlpha.GotFocus -= new RoutedEventHandler(redAlpha_GotFocus);
            redCodewise.GotFocus -= new RoutedEventHandler(redCodewise_GotFocus);
            redRange.Click -= new RoutedEventHandler(redRange_Click);
            redRange.GotFocus -= new RoutedEventHandler(redRange_GotFocus);
            redUds.Click -= new RoutedEventHandler(redUds_Click);
            chkAlphaSel.Checked -= new RoutedEventHandler(chkAlphaSel_Checked);
            chkAlphaSel.Unchecked -= new RoutedEventHandler(chkAlphaSel_Unchecked);
            chkentireAc.EditValueChanged -= new EditValueChangedEventHandler(chkentireAc_EditValueChanged);

            _directclient = null;
            _DirectClientDetailsuniq = null;
            BaicBtn = null;
        }

        #endregion
    }
}
