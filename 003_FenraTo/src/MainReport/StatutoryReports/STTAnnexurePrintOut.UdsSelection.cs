/*
 * Lets the user pick client accounts for a statutory printout and keeps the form's inputs
 * consistent with each other. LoadUDSWindow prepares and shows the reused search window lo_UdsWnd.
 * Its caption buttons run lo_UdsWnd_RadioButtonChecked, which queries the server. Its SearchDone
 * result is written back as From/To names in Range mode, or as a code list plus lcUDSstring in UDS
 * mode. Checkbox and output changes call IsReadOnlyControls to recompute what is editable and
 * ClearControls to reset entries. The selection, output and account checkbox handlers act only
 * after FloatingWindow_Loaded sets _IsPageLoaded.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using FenraTo.MainReportProxy;
using TalteTra;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using AppControls;
using FenraTo.LDErrorWriter;
using System.IO;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Printing;
using System.Diagnostics;
using DevExpress.Xpf.Printing.PreviewControl;
using DevExpress.Mvvm;
using System.Drawing.Printing;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Bars;
using System.Reflection;
using Model;
namespace FenraTo.MainReport.StatutoryReports
{
    public partial class STTAnnexurePrintOut : BaseControl
    {
        /// <summary>
        /// Runs when the search window reports a result. With completedWork false it does nothing
        /// and the window stays shown. The branch taken depends on the Range/UDS selector at that
        /// moment, not on the button that opened the window. Any exception is logged, and it skips
        /// the hide and handler cleanup at the end.
        /// </summary>
        private void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // Range mode uses the grid's single selected row. The first pick fills From.
                    // Once From holds a name, each later pick is offered as To. Example: From is
                    // BETA. Picking ALPHA sorts before it, so the message shows and To is emptied.
                    // Picking GAMMA sets To to GAMMA.
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        getClientlisttable selectedItemFrom = (lo_UdsWnd.GridControl).SelectedItem as getClientlisttable;

                        if (txtFromName.Text == string.Empty && selectedItemFrom != null)
                        {
                            txtFromName.Text = selectedItemFrom.FIBSACCT;
                        }
                        else if (txtFromName.Text != null)
                        {
                            if (selectedItemFrom != null)
                            {
                                // string.Compare here uses the current culture's ordering, so the
                                // test is alphabetical by account name. A pick equal to From gives
                                // 0 and is accepted as To.
                                if (string.Compare(txtFromName.Text, selectedItemFrom.FIBSACCT) > 0)
                                {
                                    MessageHelper.Show("End Account Name Should be greater than Start Account Name");

                                    txtToName.Text = string.Empty;
                                }
                                else
                                {
                                    txtToName.Text = selectedItemFrom.FIBSACCT;
                                }
                            }
                        }
                    }
                    else if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        // The list starts from what the box already shows, with a comma added when
                        // that text is not blank, so new codes go after the existing ones.
                        // Example: a box holding A1 gives a starting text of A1, with the trailing
                        // comma.
                        string ToCodeString = txtUdsSelection.Text + ((txtUdsSelection.Text.Trim() == string.Empty) ? "" : ",");

                        IList<getClientlisttable> ToCodeMole = new List<getClientlisttable>();

                        // molSelectedItems holds the ticked rows the window collected, one entry
                        // per key, and every entry's value is flattened into ToCodeMole. A value
                        // that is not an IList<object> makes the cast return null and the foreach
                        // throw, and the catch logs that.
                        for (short i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                        {
                            // Get The Next Set Available :
                            KeyValuePair<string, object> GridContents = lo_UdsWnd.molSelectedItems.ElementAt(i);

                            // Get Across All The Records :
                            foreach (object Record in GridContents.Value as IList<object>)
                            {
                                // Add The Records To The List :
                                ToCodeMole.Add(Record as getClientlisttable);
                            }
                        }
                        // Take Out Selected Records From The List :
                        foreach (getClientlisttable Row in ToCodeMole)
                        {
                            // Only rows with NSelect true are used. Each one appends a
                            // code,branch; pair to lcUDSstring, which this method never clears. It
                            // also adds the code to the visible list unless the list text already
                            // contains it. Example: ticked rows A1/B01 and C3/B02 append
                            // A1,B01;C3,B02; to lcUDSstring.
                            if (Row.NSelect == true)
                            {
                                lcUDSstring += Row.OOWNCODE + "," + Row.BRCODE + ";";

                                if (!ToCodeString.Contains(Row.OOWNCODE)) ToCodeString = ToCodeString + Row.OOWNCODE + ",";
                            }
                        }
                        // Each added code is followed by a comma, so dropping the final character
                        // gives the finished list. Example: box A1 plus ticked C3 builds A1,C3,
                        // with a trailing comma, and the box becomes A1,C3. An empty box with only
                        // C3 ticked becomes C3. With an empty box and nothing ticked the text
                        // stays empty, so nothing is written.
                        if (ToCodeString.Length > 0)
                        {
                            if (txtUdsSelection.Text == string.Empty)
                            {
                                txtUdsSelection.Text = ToCodeString.Substring(0, ToCodeString.Length - 1);
                            }
                            else
                            {
                                if (ToCodeString.EndsWith(","))
                                {
                                    txtUdsSelection.Text = ToCodeString.Substring(0, ToCodeString.Length - 1);
                                }
                                else
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + "," + ToCodeString.Substring(0, ToCodeString.Length - 1);
                                }
                            }
                        }
                    }

                    // Hiding keeps the same window instance for the next LoadUDSWindow call.
                    // Clearing DataContext drops the bound results before that call.
                    lo_UdsWnd.Hide();
                    completedWork = false;
                    lo_UdsWnd.DataContext = null;
                    // This removal pairs with the += in LoadUDSWindow. Without it, every reopening
                    // would attach one more handler, and each caption click would send that many
                    // server searches. The fresh delegate matches the attached one because
                    // delegates compare by target and method.
                    lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Switching between Range and UDS rechecks which inputs are usable, except on the
        /// BrokerageD2664 screen. It then empties every typed selection, so entries made in the
        /// other mode are dropped.
        /// </summary>
        private void chkRangeUDS_SelectedIndexChangedHandler(Object SelectedOption)
        {
            if (_IsPageLoaded)
            {
                if (OptionType != "BrokerageD2664")
                    IsReadOnlyControls(false);
                ClearControls(true);
            }
        }
        /// <summary>
        /// Handles a caption button in the search window. The sender's Content text decides the
        /// name filter sent to the server. Refresh and Confirm send no query, but the lines before
        /// the test still clear both filter strings and the window's DataContext for them.
        /// </summary>
        private void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;
                tcSubString = string.Empty;
                lo_UdsWnd.DataContext = null;

                // The e-confirmation flag stays 0 except on ConsentNot1261. There the criteria
                // text gives 1 for Ignore E-Confirmation and 2 for Only E-Confirmation Client.
                // Text containing neither phrase keeps 0.
                int llConfirmation = 0;

                string lcColName = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();

                if ((lcColName != "Refresh") && (lcColName != "Confirm"))
                {
                    if (OptionType == "ConsentNot1261")
                    {
                        DisableAll(true);
                        if (cboSelectionCriteria.Text.Contains("Ignore E-Confirmation"))
                        {
                            llConfirmation = 1;
                        }
                        else if (cboSelectionCriteria.Text.Contains("Only E-Confirmation Client"))
                        {
                            llConfirmation = 2;
                        }
                        else
                        {
                            llConfirmation = 0;
                        }

                    }

                    // The loading panel is switched off by the Completed handler when a reply
                    // arrives, or by the catch below if setting up the call throws.
                    lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                    if (lcColName == "All")
                    {
                        tcMainstring = string.Empty;
                    }
                    else if (lcColName == "0-9")
                    {
                        // 0-9 keeps names whose first character has an ASCII code below 65 or
                        // above 90. That is any character outside uppercase A to Z, so digits,
                        // symbols and lowercase letters all land here.
                        tcMainstring = " And (ascii(substr(Ldfibs.Fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.Fibsacct, 1,1)) > 90) ";
                    }
                    else
                    {
                        // tcMainstring was emptied at the start, so the result is only the prefix
                        // clause. Example: caption B gives And Ldfibs.Fibsacct like 'B%'. Single
                        // quotes in the caption are doubled so they stay inside the SQL literal.
                        tcMainstring = tcMainstring + "And Ldfibs.Fibsacct like " + "\'" + lcColName.Trim().Replace("'", "''") + "%" + "\'";
                    }

                    // settlementTo goes to the server as an integer. ConsentNot1206 sends 1 for
                    // the Cash segment and 2 otherwise. ConsentNot1245 sends 3 or 4 on the same
                    // test. ConsentNot1261 sends 5, and any other OptionType sends 0.
                    int settlementTo = 0;

                    if (OptionType == "ConsentNot1206")
                    {
                        settlementTo = ccboSegment.Text.Trim() == "Cash" ? 1 : 2;
                    }
                    else if (OptionType == "ConsentNot1245")
                    {
                        settlementTo = ccboSegment.Text.Trim() == "Cash" ? 3 : 4;
                    }
                    else if (OptionType == "ConsentNot1261")
                    {
                        settlementTo = 5;
                    }

                    // A new client and a new handler are created on every click. The handler reads
                    // the _MainReport field when the reply arrives, so it returns early if the
                    // field is null by then.
                    _MainReport = ServiceFactory.CreateMainReportsClient();
                    _MainReport.getSttClientSearchCompleted += (src, ex) =>
                    {
                        if (_MainReport == null) return;
                        lo_UdsWnd.Title = "Account Search";
                        List<ListContainer> lc = null;
                        lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                        // The reply is used only when ErrorHandle accepts it and the first Execute
                        // unpacks a container list. The first container's ListItem is then
                        // unpacked into client rows for the grid. This lambda runs after the
                        // method has returned, so an exception inside it is not caught by the
                        // catch below.
                        if (DeCompressor.ErrorHandle(ex.Error, string.Empty)
                            && DeCompressor.Execute<List<ListContainer>>(ex.Result, ex.Error, out lc))
                        {
                            lo_UdsWnd.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(lc[0].ListItem);
                           
                        }
                    };
                    _MainReport.getSttClientSearchAsync(settlementTo, tcMainstring, llConfirmation);
                }
            }
            catch (Exception Ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Hide();
        }

        /// <summary>
        /// Opens the search window for the From or To name button. From empties both name boxes. To
        /// keeps From, so SearchDone can compare the pick against it. The UDS list box is emptied
        /// in every case. A fresh selection dictionary means ticks from an earlier opening are not
        /// carried over.
        /// </summary>
        private void LoadUDSWindow(string vButtonName)
        {
            if (vButtonName == "From")
            {
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
            }
            else if (vButtonName == "UDS")
            {
            }
            txtUdsSelection.Text = string.Empty;
            lo_UdsWnd.msUniqueColumn = "OOWNCODE";
            lo_UdsWnd.molSelectedItems = new Dictionary<string, object>();
            lo_UdsWnd.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            // Columns are rebuilt before each showing because the window is reused and the Range
            // and UDS layouts differ.
            UDSGridColumnGenerator();
            lo_UdsWnd.ShowDialog();
        }
        /// <summary>
        /// Builds the search grid's columns from six pipe-separated strings. Each string lists one
        /// entry per column in the same order: eight entries in UDS mode, seven in Range mode. Only
        /// the UDS layout has the NSelect checkbox column that SearchDone reads. Range mode relies
        /// on the grid's single selected row. If neither mode is selected, every string stays
        /// empty.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                string laHeader = string.Empty,
                lastring = string.Empty,
                 laFtrWidth = string.Empty,
                 laFtrForm = string.Empty,
                laAlign = string.Empty,
                laFreez = string.Empty;

                SearchBox lo_Search = new SearchBox();

                // Existing columns are removed first, so switching modes never leaves columns from
                // the previous layout in the grid.
                lo_UdsWnd.Columns.Clear();
                lo_Search.GridView.ShowGroupPanel = false;
                if (chkRangeUDS.SelectedItem == "UDS")
                {
                    lo_UdsWnd.Title = "UDS Search Window";
                                   
                    laHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family";
                  
                    laFtrWidth = "70|90|300|100|100|100|100|100";
                    
                    lastring = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|CFAMILYCODE|CSUBCODE|CSUBFAMILY";
                  

                    laFreez = "Y|Y|Y|Y|Y|Y|Y|Y";
                  
                    laFtrForm = "N|N|N|N|N|N|N|N";
               
                    laAlign = "K|C|C|C|C|C|C|C";
                   

                }
                if (chkRangeUDS.SelectedItem == "Range")
                {
                    lo_UdsWnd.Title = "Range Search Window";
                  
                    laHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family";
                
                    laFtrWidth = "90|300|100|100|100|100|100";

                    lastring = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|CFAMILYCODE|CSUBCODE|CSUBFAMILY";
                    
                    laFreez = "Y|Y|Y|Y|Y|Y|Y";
                 
                    laAlign = "C|C|C|C|C|C|C";
                   
                    laFtrForm = "N|N|N|N|N|N|N";
                  
                }
                lo_Search.Generate(laHeader, lastring, laFreez, laFtrWidth,
                    laAlign, laFtrForm, lo_UdsWnd.GridControl);

                lastring = null;
                laFreez = null;
                laAlign = null;
                laFtrWidth = null;
                laHeader = null;
                laFtrForm = null;
                lo_Search = null;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Set once the window has loaded. Until then the selection, output and account checkbox
        /// handlers skip their work, so setting initial values before load does not clear any
        /// fields.
        /// </summary>
        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            _IsPageLoaded = true;
        }
        /// <summary>
        /// Space opens the combo's list from the keyboard, and the next two handlers do the same.
        /// The sender is cast with as, so attaching this to anything other than a ComboBoxEdit
        /// makes the call throw NullReferenceException.
        /// </summary>
        private void ccboSendOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        private void ccboOutputFormat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }
        private void ccboExchangeSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// After load, a new output choice first updates the file box and then the enabled inputs.
        /// Example on BrokerageD2664: File sets the label File Name and the text INVOICE. PDF first
        /// gets the same values, then the branch below replaces them with File Location and the
        /// output folder and makes the box editable.
        /// </summary>
        private void ccboSendOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_IsPageLoaded)
                {
                    if (ccboSendOutput.SelectedItem != null)
                    {
                        if (OptionType == "BrokerageD2664")
                            if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer" || (ccboSendOutput.SelectedItem as tblld).Str1 == "File" || (ccboSendOutput.SelectedItem as tblld).Str1 == "DOS Preview" ||
                               (ccboSendOutput.SelectedItem as tblld).Str1 == "Window Preview" || (ccboSendOutput.SelectedItem as tblld).Str1 == "PDF")
                            {
                                lytFileName.Label = "File Name";
                                ctxtFileName.Text = "INVOICE";
                            }
                        // Printer goes through IsReadOnlyControls with Printing and then again
                        // through the unconditional call below. The second call still takes the
                        // printer branch, because that method checks the selected output itself.
                        if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer")
                            IsReadOnlyControls(true, "Printing");
                        else if ((ccboSendOutput.SelectedItem as tblld).Str1 == "PDF" || (ccboSendOutput.SelectedItem as tblld).Str1 == "Digital File" || (ccboSendOutput.SelectedItem as tblld).Str1 == "Digital")
                        {
                            lytFileName.Label = "File Location";
                            ctxtFileName.Text = "c:\\ldoutput\\";
                            ctxtFileName.IsReadOnly = false;
                        }
                        IsReadOnlyControls(false);
                    }
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Toggling Entire A/c or the alphabetical box recalculates the enabled inputs and empties
        /// the entered selections, once the page has loaded. The four handlers differ only in that
        /// unchecking Entire A/c also moves focus to the alphabetical box.
        /// </summary>
        private void chkEntireAc_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }

        private void chkEntireAc_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
                chkAlphSlctn.Focus();
            }
        }

        private void chkAlphSlctn_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }
        private void chkAlphSlctn_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }
      
        /// <summary>
        /// Recomputes which inputs are usable from the selected output, OptionType, vControlName
        /// and the two account checkboxes. The steps run in order and later ones overwrite earlier
        /// ones. Entire A/c is settled first, then the alphabetical box, and the resulting
        /// IsEnabledRangeUDS decides which selection boxes are enabled. With no output selected,
        /// the first cast gives null, the catch logs the exception and nothing changes.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {
                // The printer branch runs when Printer is selected or the caller passes Printing.
                // Any other output takes the else branch, which enables the segment, book type,
                // settlement and date inputs.
                if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer" | vControlName == "Printing")
                {
                    ctxtFileName.IsEnabled = ((ccboSendOutput.SelectedItem as tblld).Str1 == "File" ? true : false);
                    ntxtNoOfCopies.IsEnabled = ((ccboSendOutput.SelectedItem as tblld).Str1 == "Digital" ? false : true);
                    lytFileName.Label = "File Name";
                    chkPageSkip.IsEnabled = true;
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;
                    chkAlphSlctn.IsEnabled = true;
                    ccboSendOutput.IsReadOnly = false;
                    ccboSendOutput.IsEnabled = true;
                    dtpFromDate.IsEnabled = true;
                    dtpToDate.IsEnabled = true;

                    chkEntireExchange.IsEnabled = true;
                    // The exchange combo is usable only while Entire Exchange is not ticked. An
                    // unset (null) state counts as not ticked.
                    ccboExchange.IsEnabled = chkEntireExchange.IsChecked != true;
                    ccboSegment.IsEnabled = false;
                    cbcBookType.IsEnabled = false;

                    // In the printer branch, BrokerageD2664 gets both the settlement and date
                    // inputs, and other screens lose both. The three consent screens then get
                    // their dates back, and ConsentNot1245 and ConsentNot1261 also get the
                    // segment. Example: ConsentNot1206 ends with dates enabled and the segment
                    // disabled.
                    if (OptionType == "BrokerageD2664")
                    {
                        spnSettlement.IsEnabled = spnSettleTo.IsEnabled = true;
                        dtpFromDate.IsEnabled = dtpToDate.IsEnabled = true;
                    }
                    else
                    {
                        spnSettlement.IsEnabled = spnSettleTo.IsEnabled = false;
                        dtpFromDate.IsEnabled = dtpToDate.IsEnabled = false;
                        chkEntireExchange.IsEnabled = true;
                        ccboExchange.IsEnabled = chkEntireExchange.IsChecked != true;
                    }

                    if (OptionType == "ConsentNot1206" || OptionType == "ConsentNot1245" || OptionType == "ConsentNot1261")
                    {
                        dtpFromDate.IsEnabled = dtpToDate.IsEnabled = true;
                    }
                    if (OptionType == "ConsentNot1245" || OptionType == "ConsentNot1261")
                        ccboSegment.IsEnabled = true;
                }
                else
                {
                    ctxtFileName.IsEnabled = ((ccboSendOutput.SelectedItem as tblld).Str1 == "File" ? true : false);
                    ccboSegment.IsEnabled = true;
                    cbcBookType.IsEnabled = true;
                    spnSettlement.IsEnabled = true;
                    spnSettleTo.IsEnabled = true;
                    dtpFromDate.IsEnabled = true;
                    dtpToDate.IsEnabled = true;
                }
                // Printer output forces Entire A/c on and locks it, whatever vControlName is.
                // Other outputs unlock the box but leave its tick as it was.
                if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Printer")
                {
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;
                }
                else
                {
                    chkEntireAc.IsEnabled = true;
                }

                // A ticked Entire A/c forces the alphabetical box on and locks it, and it disables
                // the Range/UDS selector.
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

                // With the alphabetical box ticked, the From and To code boxes become read-only,
                // and Range/UDS is usable only when Entire A/c is off. Unticked, the code boxes
                // accept typing, Range/UDS is turned off and focus moves to From.
                if (chkAlphSlctn.IsChecked == true)
                {
                    txtFrom.IsReadOnly = true;
                    txtTo.IsReadOnly = true;
                    if (chkEntireAc.IsChecked == true)
                        chkRangeUDS.IsEnabledRangeUDS = false;
                    else
                    {
                        chkRangeUDS.IsEnabledRangeUDS = true;
                        chkAlphSlctn.Focus();
                    }

                }
                else
                {
                    txtFrom.IsReadOnly = false;
                    txtTo.IsReadOnly = false;
                    txtFrom.IsEnabled = true;
                    txtTo.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                    txtFrom.Focus();
                }
                // Example: Entire A/c off, alphabetical on and UDS chosen enables only the UDS
                // list box. With Range chosen, the two name boxes are enabled instead. With
                // Range/UDS turned off, all three are disabled.
                if (chkRangeUDS.IsEnabledRangeUDS == false)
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
                // Digital affects only the call that passes it. The file box is enabled,
                // relabelled Location and filled with DigDownLocation.
                if (vControlName == "Digital")
                {
                    ctxtFileName.IsEnabled = true;
                    lytFileName.Label = "Location";
                    ctxtFileName.Text = DigDownLocation;
                }
                if (vControlName == "Digital")
                {
                    ctxtFileName.IsEnabled = true;
                    lytFileName.Label = "Location";
                    ctxtFileName.Text = DigDownLocation;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Resets the typed selections, sets copies to 1 and ticks page skip. Dates are filled only
        /// when the To date is empty: From becomes the day before today and To the current time.
        /// Dates already entered therefore survive a clear.
        /// </summary>
        public void ClearControls(bool IsPrinting = false)
        {
            try
            {
                txtFrom.Text = string.Empty;
                txtFrom.Text = string.Empty;
                txtTo.Text = string.Empty;
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
                txtUdsSelection.Text = string.Empty;
                ntxtNoOfCopies.Text = "1";
                chkPageSkip.IsChecked = true;
                if (dtpToDate.Text == string.Empty)
                {
                    dtpFromDate.DateTime = DateTime.Today.AddDays(-1);
                    dtpToDate.DateTime = DateTime.Now;
                }


            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the output is File and the box is left blank, a default name is filled in: STTANEX
        /// for ConsentNot1206 and STTSUM for every other screen.
        /// </summary>
        private void ctxtFileName_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ccboSendOutput.DisplayText == "File" & ctxtFileName.Text.Trim() == string.Empty)
            {
                ctxtFileName.Text = OptionType == "ConsentNot1206" ? "STTANEX" : "STTSUM";
            }
        }

        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("From");
        }

        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("To");
        }

        /// <summary>
        /// Ticking Entire Exchange disables the single-exchange combo, and unticking enables it
        /// again. The book-type pair below works the same way with its own combo.
        /// </summary>
        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExchange.IsChecked == true)
            {
                ccboExchange.IsEnabled = false;
            }
        }

        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExchange.IsChecked == false)
            {
                ccboExchange.IsEnabled = true;
            }
        }

        private void chkEntireBookType_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireBookType.IsChecked == true)
            {
                cbcBookType.IsEnabled = false;
            }
        }

        private void chkEntireBookType_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireBookType.IsChecked == false)
            {
                cbcBookType.IsEnabled = true;
            }
        }

        /// <summary>
        /// Tab without Shift from a ticked alphabetical box moves focus to the Range/UDS selector.
        /// Shift+Tab, and Tab from an unticked box, are left to the normal tab order.
        /// </summary>
        private void chkAlphSlctn_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab && chkAlphSlctn.IsChecked == true && !((Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift))
                chkRangeUDS.Focus();
        }

        /// <summary>
        /// A read-only output combo closes its list as soon as it opens, so its choice cannot be
        /// changed through the drop-down.
        /// </summary>
        private void ccboSendOutput_PopupOpened(object sender, RoutedEventArgs e)
        {
            if ((sender as ComboBoxEdit).IsReadOnly)
                (sender as ComboBoxEdit).IsPopupOpen = false;
            else
                (sender as ComboBoxEdit).IsPopupOpen = true;
        }
    }
}
