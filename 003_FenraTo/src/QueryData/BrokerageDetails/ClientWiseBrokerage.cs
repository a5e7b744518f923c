/*
 * Drives the account-selection part of a brokerage report screen: an all-accounts check box,
 * alphabetical versus numeric ordering, and a choice between a name range and a comma-separated
 * list of picked codes. Clicking a search button opens the shared search window gcUds. Its filter
 * radio triggers an asynchronous client or company list load, and its SearchDone callback writes
 * the picked names or codes back into the text fields and the fields ctxtRangeCodeFrom and
 * ctxtRangeCodeTo. Each search click re-attaches SearchDone because the callback detaches itself.
 * GetTitle maps OptionType to the tab title, and Dispose detaches handlers before nulling every
 * field.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace FenraTo.QueryData.BrokerageDetails
{
    /// <summary>
    /// Interaction logic for ClientWiseBrokerage.xaml
    /// </summary>
    #region class ClientWiseBrokerage
    public partial class ClientWiseBrokerage : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Methods/functions
        #region UIVisualEffects
        /// <summary>
        /// Locks the selection inputs. Check boxes and number fields become read-only, while the
        /// range fields, both radios and the code list are disabled. ControlEnable only lifts the
        /// read-only flags, so those disabled fields stay off until a check box or radio handler
        /// enables them again.
        /// </summary>
        public void ControlDisable()
        {
            try
            {
                chkAccount.IsReadOnly = true;
                chkAlpha.IsReadOnly = true;
                chkPageSkip.IsReadOnly = true;
                ctxtFilename.IsReadOnly = true;
                ntxtFrom.IsReadOnly = true;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                ntxtTo.IsReadOnly = true;
                spnCopies.IsReadOnly = true;
                radRange.IsEnabled = false;
                radUds.IsEnabled = false;
                ctxtUdsSelection.IsEnabled = false;
            }
            catch (Exception ex)
            {
                // The exception is logged with its message, stack trace and the current method
                // name and is not rethrown, so the UI event that called this method finishes
                // normally.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

                cboOutPut.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Reverses only the IsReadOnly flags set by ControlDisable. IsEnabled on the range fields,
        /// radios and code list is left as it is.
        /// </summary>
        public void ControlEnable()
        {
            try
            {
                chkAccount.IsReadOnly = false;
                chkAlpha.IsReadOnly = false;
                chkPageSkip.IsReadOnly = false;
                ctxtFilename.IsReadOnly = false;
                ntxtFrom.IsReadOnly = false;
                ntxtTo.IsReadOnly = false;
                spnCopies.IsReadOnly = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

                cboOutPut.IsReadOnly = false;
            }
        }
        #region Radio Events

        //Radio For Uds
        private void radUds_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // In code-list mode, only the code list field takes input, and both range fields
                // are turned off.
                ctxtUdsSelection.IsReadOnly = false;
                ctxtUdsSelection.IsEnabled = true;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                // Clears any leftover range text so that a range typed earlier is not kept
                // alongside a code list.
                if (ctxtRange.Text != "" || ctxtRangeTo.Text != "")
                {
                    ctxtRange.Text = "";
                    ctxtRangeTo.Text = "";
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The sender is expected to be a ContentControl, such as a radio in the search
                // window. Its Content text becomes the filter argument. Any other sender makes the
                // cast throw, which the catch below logs.
                string lsContent = ((ContentControl)sender).Content.ToString();
                int lnOptionType = 23;
                // For example, a label of "All" is sent as "Refresh", while any other label is
                // passed through unchanged.
                if (lsContent == "All")
                    lsContent = "Refresh";
                // A new service client is created on every filter change, and the results arrive
                // through the completion handler attached below.
                loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                gcUds.GridControl.ShowLoadingPanel = true;
                // "BrokerageD339" is the scrip-wise report in GetTitle, so it loads the company
                // list instead of the client list.
                if (OptionType == "BrokerageD339")
                {
                    loWebSrv.getCompanylisttableCompleted += new EventHandler<FenraTo.QueryDataProxy.getCompanylisttableCompletedEventArgs>(loWebSrv_getCompanylisttableCompleted);
                    loWebSrv.getCompanylisttableAsync(8, lsContent, null);
                }
                else
                {
                    loWebSrv.getClientlisttableCompleted += new EventHandler<FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs>(loWebSrv_getClientlistableCompleted);
                    loWebSrv.getClientlisttableAsync(lnOptionType, lsContent, null);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Radio Events

        #region CheckBox Events

        private void chkAccount_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // With all accounts selected, ordering is forced to alphabetical and every
                // narrower filter is cleared and disabled. This includes the number range, the
                // name range, the code list and lcUdsSelection, so no partial filter survives.
                chkAlpha.IsChecked = true;
                ntxtFrom.Text = "";
                ntxtTo.Text = "";
                chkAlpha.IsEnabled = false;
                radUds.IsEnabled = false;
                radRange.IsEnabled = false;
                ntxtFrom.IsEnabled = false;
                ntxtTo.IsEnabled = false;
                ctxtRange.Text = "";
                ctxtRangeTo.Text = "";
                ctxtUdsSelection.Text = "";
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                ctxtUdsSelection.IsEnabled = false;
                lcUdsSelection = string.Empty;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkAccount_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Turns selection back on, but only the input that matches the checked radio is
                // re-enabled. Text cleared by chkAccount_Checked is not restored.
                chkAlpha.IsEnabled = true;
                radUds.IsEnabled = true;
                radRange.IsEnabled = true;

                if (radRange.IsChecked == true)
                {
                    ctxtRange.IsEnabled = true;
                    ctxtRangeTo.IsEnabled = true;
                }
                else if (radUds.IsChecked == true)
                {
                    ctxtUdsSelection.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion CheckBox EVents

        #region CheckBox Events

        private void chkAlpha_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Alphabetical ordering replaces the number range, so the number range is emptied
                // and disabled and the name-based radios become usable.
                ntxtFrom.IsEnabled = false;
                ntxtTo.IsEnabled = false;
                ntxtFrom.Text = "";
                ntxtTo.Text = "";
                radUds.IsEnabled = true;
                radRange.IsEnabled = true;

                // Same rule as chkAccount_Unchecked: only the fields of the checked mode are
                // enabled, and if neither radio is checked, nothing more is enabled.
                if (radRange.IsChecked == true)
                {
                    ctxtRange.IsEnabled = true;
                    ctxtRangeTo.IsEnabled = true;
                }
                else if (radUds.IsChecked == true)
                {
                    ctxtUdsSelection.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkAlpha_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Back to numeric ordering: the number range is enabled, while the name range and
                // code list are emptied and both selection radios are disabled.
                ntxtFrom.IsEnabled = true;
                ntxtTo.IsEnabled = true;
                ctxtRange.Text = "";
                ctxtRangeTo.Text = "";
                ctxtUdsSelection.Text = "";
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                radUds.IsEnabled = false;
                radRange.IsEnabled = false;
                ctxtUdsSelection.IsEnabled = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion CheckBox EVents

        #region Buttons Events

        private void SearchInfo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Acts only in code-list mode and only while the radio is enabled, so the button
                // does nothing after chkAccount_Checked or chkAlpha_Unchecked has disabled the
                // radio.
                if (radUds.IsChecked == true && radUds.IsEnabled)
                {
                    //Clear selection
                    ctxtUdsSelection.IsReadOnly = false;
                    // The text is emptied because SearchDone rebuilds it from all rows still held
                    // in molSelectedItems.
                    ctxtUdsSelection.Text = string.Empty;

                    // Selected rows are keyed by OOWNCODE. The dictionary is replaced only when it
                    // is empty, so a non-empty selection from an earlier search is carried into
                    // this one.
                    gcUds.msUniqueColumn = "OOWNCODE";
                    if (gcUds.molSelectedItems.Count == 0)
                        gcUds.molSelectedItems = new Dictionary<string, object>();
                    GridUDSRangeColumnGenerator();
                    gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                    // Removing before adding keeps exactly one SearchDone subscription however
                    // often the button is clicked, and SearchDone also removes itself when it
                    // runs.
                    gcUds.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                    gcUds.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                    gcUds.Closed += new EventHandler(SrchData_Closed);
                    // ShowDialog blocks until the window is hidden by SearchDone or closed by the
                    // user.
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void SearchRangeFrom_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The handlers are attached even when the dialog is not shown, which happens when
                // range mode is off.
                gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                gcUds.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                if (radRange.IsChecked == true && radRange.IsEnabled)
                {
                    // Emptying ctxtRange makes SearchDone treat the next pick as the start of the
                    // range.
                    if (ctxtRange.Text != "")
                        ctxtRange.Text = "";
                    GridUDSRangeColumnGenerator();
                    gcUds.ShowDialog();

                }
                if (chkAccount.IsChecked == false)
                {
                    // Focus is queued on the dispatcher so it runs after the dialog has returned
                    // and the current input event has finished.
                    AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => ctxtRange.Focus()));
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void SearchRangeTo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                gcUds.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                if (chkAccount.IsChecked == false)
                {
                    AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => ctxtRangeTo.Focus()));
                }

                if (radRange.IsChecked == true && radRange.IsEnabled)
                {
                    // Only the end field is emptied. If ctxtRange still holds a start name,
                    // SearchDone writes the pick here after the order check. If ctxtRange is
                    // empty, the pick lands in ctxtRange instead.
                    if (ctxtRangeTo.Text != "")
                        ctxtRangeTo.Text = "";
                    GridUDSRangeColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Button Events

        #region Radio Button
        private void radRange_Checked(object sender, RoutedEventArgs e)
        {
            // Switching to range mode drops any code list and turns its field off.
            if (ctxtUdsSelection.Text != "")
                ctxtUdsSelection.Text = "";
            ctxtRange.IsEnabled = true;
            ctxtRangeTo.IsEnabled = true;
            ctxtUdsSelection.IsEnabled = false;
        }

        private void radAlpha_Checked(object sender, RoutedEventArgs e)
        {
            // radAlpha and radCode exclude each other by unchecking the other one. The purple
            // border marks the active choice, and the other border is made transparent.
            radAlpha.BorderBrush = new SolidColorBrush(Colors.Purple);
            radCode.BorderBrush = new SolidColorBrush(Colors.Transparent);
            if (radCode.IsChecked == true)
                this.radCode.IsChecked = false;
        }

        private void radCode_Checked(object sender, RoutedEventArgs e)
        {
            radCode.BorderBrush = new SolidColorBrush(Colors.Purple);
            radAlpha.BorderBrush = new SolidColorBrush(Colors.Transparent);
            if (radAlpha.IsChecked == true)
                this.radAlpha.IsChecked = false;
        }


        private void radRange_KeyDown(object sender, KeyEventArgs e)
        {
            // Moves the purple highlight to follow keyboard focus. Tab from a focused radRange
            // highlights radUds, while Shift+Tab clears radRange's border and sends focus to
            // ntxtFrom explicitly.
            bool _isShiftKeyDown = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                _isShiftKeyDown = true;
            }

            if (!_isShiftKeyDown)
            {
                if (e.Key == Key.Tab)
                {
                    if (radRange.IsFocused)
                    {
                        radUds.BorderBrush = new SolidColorBrush(Colors.Purple);
                        radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                    }
                }
            }
            else if (_isShiftKeyDown)
            {
                if (e.Key == Key.Tab)
                {
                    radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                    ntxtFrom.Focus();
                }
            }
        }

        private void radUds_KeyDown(object sender, KeyEventArgs e)
        {
            // Tab from a focused radUds clears both borders, and Shift+Tab moves the highlight
            // back to radRange.
            bool _isShiftKeyDown = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                _isShiftKeyDown = true;
            }

            if (!_isShiftKeyDown)
            {
                if (e.Key == Key.Tab)
                {
                    if (radUds.IsFocused)
                    {
                        radUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
                        radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                    }
                }
            }
            else if (_isShiftKeyDown)
            {
                if (e.Key == Key.Tab)
                {
                    radRange.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
            }
        }

        private void chkAccount_KeyDown(object sender, KeyEventArgs e)
        {
            // The sender is cast to MyLookUp, so this handler only works on that control type. The
            // Space key opens its popup.
            if (e.Key == Key.Space)
                ((AppControls.MyLookUp)sender).ShowPopup();
        }

        #endregion Radio Button

        private void ctxtRange_KeyDown(object sender, KeyEventArgs e)
        {
            // Shift+Tab out of the start field highlights radUds and clears radRange's border. Any
            // other key changes nothing.
            bool _isShiftKeyDown = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                _isShiftKeyDown = true;
            }
            if (_isShiftKeyDown)
            {
                if (e.Key == Key.Tab)
                {
                    radUds.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
            }
        }
        #endregion UIVisualEffects
        #region Handle Global Short Key

        void InfoClick()
        {
            // Raising this flag shows the shortcut list that ShortCutBind fills.
            this.ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            // Each row holds an action name, its key combination and a description, in that order,
            // and the three rows are handed to the shortcut grid.
            List<AppControls.tbllds> _tbllds = new List<AppControls.tbllds>();

            _tbllds.Add(new AppControls.tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + X",
                STr3 = "Export to Excel"
            });
            _tbllds.Add(new AppControls.tbllds()
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data"
            });
            _tbllds.Add(new AppControls.tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Option"
            });
            ShortcutKeyInfo.FillGrid(_tbllds, true);
        }
        #endregion Handle Global Short Key
        void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                // Detaches first, so each subscription handles one SearchDone. The search click
                // handlers subscribe again before the next dialog.
                gcUds.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                if (completedWork == true)
                {
                    if (radRange.IsChecked == true)
                    {
                        // In range mode, the selected grid row supplies the display name
                        // (FIBSACCT), which goes to the text field, and the code (OOWNCODE), which
                        // is kept in ctxtRangeCodeFrom or ctxtRangeCodeTo.
                        Model.getClientlisttable oGetClientlisttable = gcUds.GridControl.SelectedItem as Model.getClientlisttable;
                        if (ctxtRange.Text == string.Empty)
                        {
                            ctxtRange.Text = oGetClientlisttable.FIBSACCT;
                            ctxtRangeCodeFrom = oGetClientlisttable.OOWNCODE;
                        }
                        else if (ctxtRange.Text != null)
                        {
                            // The end must not sort before the start. For example, with the start
                            // "DELTA", picking "BRAVO" gives a positive Compare, so a message is
                            // shown and the end is emptied. Picking "FOXTROT" is accepted as the
                            // end.
                            if (string.Compare(ctxtRange.Text, oGetClientlisttable.FIBSACCT) > 0)
                            {
                                AppControls.MessageHelper.Show("End Account Name Should be greater than Start Account Name", "Message", ctxtRange);
                                ctxtRangeTo.Text = string.Empty;
                            }
                            else
                            {
                                ctxtRangeTo.Text = oGetClientlisttable.FIBSACCT;
                                ctxtRangeCodeTo = oGetClientlisttable.OOWNCODE;
                            }
                        }
                        if (chkAccount.IsChecked == false)
                        {
                            AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => ctxtRange.Focus()));
                        }
                    }
                    else if (radUds.IsChecked == true)
                    {
                        // molSelectedItems maps keys to lists of rows, and every list is flattened
                        // into one list before the codes are collected.
                        List<Model.getClientlisttable> lSelItemList = new List<Model.getClientlisttable>();
                        string lsCodechk = "";
                        for (short lsselection = 0; lsselection < gcUds.molSelectedItems.Count; lsselection++)
                        {
                            KeyValuePair<string, object> entry = gcUds.molSelectedItems.ElementAt(lsselection);

                            foreach (var item in (entry.Value as IList<object>))
                            {
                                lSelItemList.Add(item as Model.getClientlisttable);
                            }
                        }
                        foreach (Model.getClientlisttable lvSelectedData in lSelItemList)
                        {
                            // A ticked row is added when its code is not already in the
                            // comma-separated text. An unticked row empties the text, so the
                            // result depends on row order. For example, with the text "A1" and the
                            // rows [X unticked, A1 ticked], X empties the text, A1 is then missing
                            // and is added again, giving "A1".
                            if (lvSelectedData.NSelect)
                            {
                                // Whole-code test on the listed codes, so "A1" is still added
                                // when "A10" is already listed.
                                if (!ctxtUdsSelection.Text.Split(',').Contains(lvSelectedData.OOWNCODE))
                                {
                                    lsCodechk = lsCodechk + lvSelectedData.OOWNCODE + ",";
                                }
                            }
                            else
                            {
                                ctxtUdsSelection.Text = "";
                            }
                        }
                        if (lsCodechk.Length > 0)
                        {
                            // Any remaining existing text is joined with a comma, and the trailing
                            // comma of lsCodechk is cut off. For example, "A1" plus "B2,C3," gives
                            // "A1,B2,C3".
                            string remove = string.Empty; ;
                            if (ctxtUdsSelection.Text != "")
                                remove = ctxtUdsSelection.Text + ",";
                            ctxtUdsSelection.Text = remove + lsCodechk.Substring(0, lsCodechk.Length - 1);
                        }
                    }
                    // Hiding rather than closing keeps the same gcUds instance, with its selection
                    // dictionary, for later searches.
                    gcUds.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Methods/functions
        #region Properties
        public string GetTitle()
        {
            string strTitle = string.Empty;

            // Maps OptionType to a tab title, and any unlisted value yields an empty title.
            if (OptionType == "BrokerageD340")
                strTitle = "Client Wise Brokerage";
            else if (OptionType == "BrokerageD341")
                strTitle = "Terminal Wise Brokerage";
            else if (OptionType == "BrokerageD343")
                strTitle = "Settlement Wise Brokerage";
            else if (OptionType == "BrokerageD346")
                strTitle = "Daily Wise Brokerage";
            else if (OptionType == "BrokerageD339")
                strTitle = "Scrip Wise Brokerage";
            else if (OptionType == "SubBrokerW1284")
                strTitle = "Refund Brokerage Level Wise Distribution";
            else if (OptionType == "SubBrokerW939")
                strTitle = "Sub-Broker Wise Brokerage Details";
            else if (OptionType == "SubBrokerW1542")
                strTitle = "Sub-Broker Wise Gross-Refund Brokerage Details";
            else if (OptionType == "PersonalAd2588")
                strTitle = "RM/Dealer Performance Report";


            // Besides returning the title, the method stores it as the tab header and regenerates
            // the grid's report header.
            this.TabHeader = strTitle;
            grVwBrokerageView.CustomReportHeader = GenerateReportHeader(); ;
            return strTitle;
        }

        #region IBaseControl Members
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The report level combo box is the control handed out as the default focus target.
            get { return this.cbcReportLevel; }
        }
        #endregion
        #endregion Properties

        #region IDisposable Members
        public void Dispose()
        {
            // Local objects are disposed first, while the fields they may use are still set.
            DisposeLocalObjects();
            // Each handler is detached before its field is nulled, so the event source no longer
            // holds a reference to this control.
            ClientBrokFile.Opened -= new EventHandler(ClientBrokFile_Opened);
            ClientBrokFile = null;
            ClientBrokPrintFile = null;
            objClBrok = null;
            ctxtFilename = null;
            ctxtRangeCodeFrom = ctxtRangeCodeTo = null;
            ctxtRangeTo = ctxtUdsSelection = null;
            if (ctxtRange != null)
            {
                ctxtRange.KeyDown -= new KeyEventHandler(ctxtRange_KeyDown);
                ctxtRange = null;
            }

            if (mOptionHistory != null)
            {
                // The option history object is aborted before it is released.
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (chkAccount != null)
            {
                chkAccount.Checked -= new RoutedEventHandler(chkAccount_Checked);
                chkAccount.Unchecked -= new RoutedEventHandler(chkAccount_Unchecked);
                chkAccount.KeyDown -= new KeyEventHandler(chkAccount_KeyDown);
                chkAccount = null;
            }

            if (radAlpha != null)
            {
                radAlpha.Checked -= new RoutedEventHandler(radAlpha_Checked);
                radAlpha = null;
            }
            if (radCode != null)
            {
                radCode.Checked -= new RoutedEventHandler(radCode_Checked);
                radCode = null;
            }
            if (radRange != null)
            {
                radRange.Checked -= new RoutedEventHandler(radRange_Checked);
                radRange.KeyDown -= new KeyEventHandler(radRange_KeyDown);
                radRange = null;
            }
            if (radUds != null)
            {
                radUds.Checked -= new RoutedEventHandler(radUds_Checked);
                radUds.KeyDown -= new KeyEventHandler(radUds_KeyDown);
                radUds = null;
            }
            // One chained assignment nulls all the listed string fields and both range code
            // fields.
            lcReportNo = lcCodeHeading
            = lcNameHeading = lcNameHeading = lcZoneFilter
            = lcRegionFilter = lcBranchFilter
            = lcExchangeFilter = lcFirmFilter = lcProductFilter
            = lcBooktypeFilter = tcSubString = tcTransactiontype
            = tcMainString = lcIudsstring = lcMainHeading =
            tcDbfalias = tnReportOutput = lcUdsSelection =
            ctxtRangeCodeFrom = ctxtRangeCodeTo = null;
            _BookType = null;
            _Regioncode = null;
            _Branchcode = null;
            _ZonalMaster = null;
            _prodMaster = null;
            _ExchangMaster = null;
            lcLayout = null;
            cboOutPut = cboOrder = cbcZone = cbcTransactionType = cbcReportLevel = cbcProdCat = cbcFirm = cbcExchange = cbcBookType = null;
            biClientBrok = null;
            BtnBasic = null;
            chkAccount = null;
            ddpFromDate = null;
            ddpToDate = null;
            grConClientBrokData = null;
            grVwBrokerageView = null;
            lblAccount = null;
            lblAcctSel = null;
            lblActRange = null;
            lblActRangeTo = null;
            lblAlpha = null;
            lblAsce = null;
            lblBranch = null;
            lblDateFrom = null;
            lblDateTo = null;
            lblExch = null;
            lblFilename = null;
            lblFirm = null;
            lblFrom = null;
            strReoprtHeader = null;
            lblNoOfCopies = null;
            lblOrder = null;
            lblOutPut = null;
            lblProd = null;
            lblRegion = null;
            lblReportOp = null;
            lblTos = null;
            lblUds = null;
            lblZone = null;
            lgSubBrokerDetails = null;
            lyoutgrp1 = null;
            ntxtFrom = null;
            ntxtTo = null;
            OptionType = null;
            radio = null;
            radio1 = null;
            spnCopies = null;
            spnSettlement = null;
            spnSettlementTo = null;
            // The settlement numbers are value types, so they are reset to zero instead of null.
            tnEndSettlement = tnStartsettlement = 0;
            txtSubBrokerCode = null;
            txtSubBrokerName = null;
            DuplexExpStatus = null;
            // Clearing Content and DataContext detaches the visual tree and the data bindings from
            // this control.
            this.Content = this.DataContext = null;
        }

        #endregion IDisposable
    }
    #endregion class ClientWiseBrokerage
}
