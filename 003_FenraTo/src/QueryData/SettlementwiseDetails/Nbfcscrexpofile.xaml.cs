/*
 * Drives a report screen that collects settlement from/to dates, a market date, a client filter
 * and an output type, checks them, builds a SQL filter fragment over Ldfibs columns, and starts an
 * asynchronous web-service call whose completion handler passes the result on. Selecting Screen
 * (index 0) skips the service and loads a fresh Nbfcscrexpo control into the layout instead.
 * chkAccount, chkAlpha, radRange and radUds choose the filter mode: chkAccount clears every filter
 * field, chkAlpha alone allows an account-name range or a comma list of client codes, and with
 * neither checked ntxtFrom/ntxtTo give a client-code range. ControlDisable locks the inputs before
 * a request and each completion handler calls ControlEnable to release them. The single search
 * window gcUds serves both pickers; GridColumnGenerator must set its columns before ShowDialog,
 * and gcUds_SearchDone writes the picked rows back into the text boxes.
 */
#region Using
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Layout;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Printing;
using AppControls;
using System.Globalization;
using Model;
using FenraTo;
using FenraTo.QueryDataProxy;
using System.CodeDom.Compiler;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Windows.Media;
#endregion Using

namespace FenraTo.QueryData.SettlementwiseDetails
{
    #region Class Region

    public partial class Nbfcscrexpofile : BaseControl, IBaseControl
    {
        #region Variable

        /// <summary>
        /// One search window instance is reused for every picker; SearchDone and Closed are
        /// attached once in the constructor, while RadioButtonChecked is attached each time a
        /// search button is clicked.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        AdvanceSelection lcSelect = new AdvanceSelection();
        #endregion

        #region Windows Constructor
        private String p_Error = string.Empty;
        /// <summary>
        /// Copy count read from spnCopies just before each getDosNbfcFileAsync call and passed to
        /// it.
        /// </summary>
        int lnCopies = 0;
        /// <summary>
        /// Mode word sent to getDosNbfcFileAsync: "Print" for output index 1, "Preview" for indices
        /// 2 and 4.
        /// </summary>
        string lcXmlFileName = string.Empty;
        List<GetClientMaster> _Clientcode;

        /// <summary>
        /// Runs ControlDisable before FillDetails, so the form opens with its inputs locked and the
        /// output type set to Screen.
        /// </summary>
        public Nbfcscrexpofile()
        {
            try
            {
                InitializeComponent();
                ControlDisable();
                // The marquee style keeps the progress bar moving while an asynchronous service
                // call has no known length.
                prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                FillDetails();
                ButtonNavigation();
                // The radio handlers are attached after FillDetails, so FillDetails setting
                // radRange.IsChecked does not run radRange_Checked at start-up.
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                radUds.Checked += new RoutedEventHandler(radUds_Checked);
                radRange.Checked += new RoutedEventHandler(radRange_Checked);
                gcUds.Closed += new EventHandler(SrchData_Closed);
            }
            catch (Exception ex)
            {
                // Errors are only logged; if a step throws, the steps after it in the constructor
                // are skipped.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Common

        private void ButtonNavigation()
        {
            // The OK button delegate returns true whether btnOk_Click passed validation or stopped
            // at a message.
            btnBasic.OkFunc = () =>
            {
                btnOk_Click();
                return true;
            };
        }

        /// <summary>
        /// Used to Radio Range of Client details and contains Actcode From and To field
        /// Used to enable ActCodeFrom And To field
        /// </summary>
        private void radRange_Checked(object sender, RoutedEventArgs e)
        {
            // Switching to range mode empties the UDS list, so the UDS filter and the range filter
            // are never both filled in at once.
            if (ctxtUdsSelection.Text != "")
            {
                ctxtUdsSelection.Text = "";
            }
            ctxtRange.IsEnabled = true;
            ctxtRangeTo.IsEnabled = true;
            ctxtUdsSelection.IsEnabled = false;
        }

        /// <summary>
        /// Used to chkAccount Checked to disable chkAlpha, RadRange, RadUds and Client code From and To field
        /// </summary>
        private void chkAccount_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Account mode clears and disables every client filter, so btnOk_Click builds an
                // empty lcClicodes and no client filter is sent.
                chkAlpha.IsEnabled = false;
                radUds.IsEnabled = false;
                radRange.IsEnabled = false;
                ntxtFrom.IsEnabled = false;
                ntxtTo.IsEnabled = false;
                this.ctxtRange.Text = "";
                this.ctxtRangeTo.Text = "";
                this.ctxtUdsSelection.Text = "";
                ntxtFrom.Text = "";
                ntxtTo.Text = "";
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                ctxtUdsSelection.IsEnabled= false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkAccount_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Re-enables the radio buttons and then only the text box or boxes that belong to
                // whichever radio is currently checked.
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
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkAlpha_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // ntxtFrom/ntxtTo are cleared because btnOk_Click assigns their code-range filter
                // last, which would otherwise overwrite a name-range or UDS filter.
                ntxtFrom.IsEnabled = false;
                ntxtTo.IsEnabled = false;
                ntxtFrom.Text = "";
                ntxtTo.Text = "";
                ctxtUdsSelection.IsEnabled = true;
                radUds.IsEnabled = true;
                radRange.IsEnabled = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkAlpha_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Back to client-code range mode: the name-range and UDS texts are cleared so they
                // add no filter.
                ntxtFrom.IsEnabled = true;
                ntxtTo.IsEnabled = true;
                ctxtRange.Text = "";
                ctxtRangeTo.Text = "";
                ctxtUdsSelection.Text = "";
                ctxtUdsSelection.IsEnabled = false;
                radUds.IsEnabled = false;
                radRange.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkAccount_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // On Shift+Tab from chkAccount, radRange gets a purple border and radUds loses its
            // border, marking where backward tabbing lands.
            Boolean b_Shift = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                b_Shift = true;
            }
            if (b_Shift)
            {
                if (e.Key == Key.Tab)
                {
                    radRange.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radUds.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
            }
        }


        private void ctxtRange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // The mirror of chkAccount_KeyDown: on Shift+Tab from ctxtRange, radUds is highlighted
            // and radRange is cleared.
            Boolean b_Shift = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                b_Shift = true;
            }
            if (b_Shift)
            {
                if (e.Key == Key.Tab)
                {
                    radUds.BorderBrush = new SolidColorBrush(Colors.Purple);
                    radRange.BorderBrush = new SolidColorBrush(Colors.Transparent);
                }
            }
        }

        public void GetOutputType()
        {
            // The list order fixes the indices that btnOk_Click and cboOutPut_SelectedIndexChanged
            // branch on: 0 Screen, 1 Print, 2 File, 3 Window Preview, 4 Dos Preview; reordering
            // these entries changes what each branch does.
            List<tblld> GetOutPutType = new List<tblld>();
            GetOutPutType.Add(new tblld { Str1 = "Screen" });
            GetOutPutType.Add(new tblld { Str1 = "Print" });
            GetOutPutType.Add(new tblld { Str1 = "File" });
            GetOutPutType.Add(new tblld { Str1 = "Window Preview" });
            GetOutPutType.Add(new tblld { Str1 = "Dos Preview" });

            cboOutPut.ValueMember = "Str1";
            cboOutPut.DisplayMember = "Str1";
            cboOutPut.SelectedIndex = 0;
            cboOutPut.ItemsSource = GetOutPutType;
            // Focus is queued on the dispatcher so it runs after the current event and layout work
            // rather than inside it.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                cboOutPut.Focus();
            }));
        }

        /// <summary>
        /// Used to Generate data to use based on user options.
        /// If condition true generate as text based file
        /// </summary>
        private void btnOk_Click()
        { 
            try
            {
                // These fixed values go to both service methods unchanged: lcRepAll 0 and the
                // three lcXmlAct2 values 1.
                int lcRepAll = 0;
                int lcXmlAct2Min = 1;
                int lcXmlAct2 = 1;
                int lcXmlAct2Max = 1;
                // A new client is created on each click, and the completion handler is attached to
                // that new instance.
                QuanevoDataServiceClient loWebSrv = ServiceFactory.CreateQuanevoDataClient();
                // The Screen output skips every check below and replaces the layout contents with
                // a new Nbfcscrexpo control.
                if (cboOutPut.SelectedIndex == 0)
                {
                    lyoutCtrl.Children.Clear();

                    var loData = new Nbfcscrexpo();
                    lyoutCtrl.Children.Add(loData);
                }
                else
                {
                    // With neither checkbox ticked the filter is a client-code range, so both ends
                    // are required.
                    if (chkAlpha.IsChecked == false && chkAccount.IsChecked == false)
                    {
                        
                        if (ntxtFrom.Text == string.Empty || ntxtTo.Text == string.Empty)
                        {
                            MessageHelper.Show("Start or End code cannot be Left Empty");
                            return;
                        }

                    }
                    // Name mode requires both ends for a range, or a non-empty code list for UDS.
                    if (chkAccount.IsChecked == false && chkAlpha.IsChecked == true)
                    {
                        if (radRange.IsChecked == true)
                        {
                            if (ctxtRange.Text == string.Empty || ctxtRangeTo.Text == string.Empty)
                            {
                                MessageHelper.Show("Start or End Account Names cannot be Left Empty");
                                return;
                            }

                        }
                        else if (radUds.IsChecked == true)
                        {
                            if (ctxtUdsSelection.Text == string.Empty)
                            {
                                MessageHelper.Show("Client Code cannot be Left Empty in Uds");
                                return;
                            }
                        }
                    }
                    // Blank date texts are rejected here; any other text that is not in dd/MM/yyyy
                    // form makes ParseExact throw, and the catch below only logs it.
                    if (ddpFromDate.DisplayText == "" || ddpEndDate.DisplayText == "" || ddpMkt.DisplayText == "")
                    {
                        MessageHelper.Show("Start or End or Market Date cannot be left empty");
                        return;
                    }
                    // Each date text goes through Helper.year4Dig and is then parsed strictly as
                    // dd/MM/yyyy with en-GB rules.
                    DateTime dFromDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime dEndDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(ddpEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // A negative day count means the end is earlier: from 10/04 to 05/04 gives -5
                    // and is rejected, while equal dates give 0 and pass.
                    if ((dEndDate - dFromDate).Days < 0)
                    {
                        MessageHelper.Show("From Date cannot be greater than To Date");
                        return;
                    }

                    DateTime dMktDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(ddpMkt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                    // These second parses of the same texts are the values actually sent to the
                    // service.
                    DateTime dStdt = DateTime.ParseExact(FenraTo.Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime dEnDt = DateTime.ParseExact(FenraTo.Helper.year4Dig(ddpEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                    // Helper.DateCheck compares both pickers against the company start and end
                    // dates; when it returns false the request stops here.
                    if(!FenraTo.Helper.DateCheck(ddpFromDate,ddpEndDate,CurrentCompany.Startdate,CurrentCompany.Enddate,null))
                        return;

                    // From here the inputs stay locked until a completion handler runs
                    // ControlEnable, so any early return after this point has to unlock them
                    // itself, as the File branch does.
                    ControlDisable();
                    cboOutPut.IsReadOnly = true;


                    // Each following assignment replaces the previous one, so priority runs code
                    // range, then name range, then UDS list. Single quotes are doubled: UDS text
                    // "A1,O'B" becomes And Ldfibs.Oowncode in('A1','O''B').
                    string lcClicodes = string.Empty;
                    if(ctxtUdsSelection.Text!=string.Empty)
                    {
                        lcClicodes = "And Ldfibs.Oowncode in('" + ctxtUdsSelection.Text.Replace("'", "''").Replace(",", "','") + "')";
                    }
                    if(ctxtRange.Text!=string.Empty && ctxtRangeTo.Text!=string.Empty)
                    {
                        // The name range compares Fibsacct as text, with both ends inclusive.
                        lcClicodes = "And (Ldfibs.Fibsacct >= '" + ctxtRange.Text.Replace("'", "''") + "' and Ldfibs.Fibsacct <= '" + ctxtRangeTo.Text.Replace("'", "''") + "')";
                    }
                    if(ntxtFrom.Text!=string.Empty &&  ntxtTo.Text!=string.Empty)
                    {
                        // A "_" or "%" in the start code switches to a LIKE on ntxtFrom alone. For
                        // example "AB%" gives Oowncode like 'AB%'; ntxtTo must still be non-empty
                        // but is not used.
                        if(ntxtFrom.Text.Contains("_") || ntxtFrom.Text.Contains("%"))
                        {
                            lcClicodes = "And (Ldfibs.Oowncode like '"+ntxtFrom.Text.Trim().Replace("'", "''")+"')";
                        }
                        else
                        {
                            lcClicodes = "And (Ldfibs.Oowncode >= '" + ntxtFrom.Text.Trim().Replace("'", "''") + "' and Ldfibs.Oowncode <= '" + ntxtTo.Text.Trim().Replace("'", "''") + "')";
                        }
                    }
                    
                    // The file name is passed to every getDosNbfcFileAsync call, though only File
                    // mode requires it to be filled in.
                    string lcFileName = ctxtFilename.Text;
                    // Window Preview (index 3) uses getNbfcExpoAsync, whose result is handled by
                    // loWebSrv_getNbfcExpoCompleted.
                    if (cboOutPut.SelectedIndex == 3)
                    {
                        prgrBar.Visibility = System.Windows.Visibility.Visible;

                        loWebSrv.getNbfcExpoCompleted += new EventHandler<getNbfcExpoCompletedEventArgs>(loWebSrv_getNbfcExpoCompleted);
                        loWebSrv.getNbfcExpoAsync(lcRepAll, dStdt, dEnDt, dMktDate, lcXmlAct2Min,"", lcXmlAct2, "", lcXmlAct2Max, "", "", lcClicodes);
                    }
                    // Index 3 also reaches the else below, but it matches neither 1 nor 2 there,
                    // so only one request is started.
                    if (cboOutPut.SelectedIndex == 4)
                    {
                        prgrBar.Visibility = System.Windows.Visibility.Visible;
                        prgrBar.Margin = new Thickness(0);
                        lcXmlFileName = "Preview";
                        // Convert.ToInt16 reads the spinner value, so the copy count must fit in a
                        // short.
                        lnCopies = Convert.ToInt16(spnCopies.Value);
                        loWebSrv.getDosNbfcFileCompleted += new EventHandler<getDosNbfcFileCompletedEventArgs>(loWebSrv_getDosNbfcFileCompleted);
                        loWebSrv.getDosNbfcFileAsync(lcRepAll, dStdt, dEnDt, dMktDate, lcXmlAct2Min, "", lcXmlAct2, "", lcXmlAct2Max, "", "", lcClicodes, lcXmlFileName, lcFileName, lnCopies, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME);
                   
                    }
                    else
                    {
                        // Print sends "Print" as the mode word, and its completion is handled by
                        // loWebSrv_getDosNbfcFileCompleted like the other file outputs.
                        if (cboOutPut.SelectedIndex == 1)
                        {
                            prgrBar.Visibility = System.Windows.Visibility.Visible;
                            prgrBar.Margin = new Thickness(0);
                            lcXmlFileName = "Print";
                            lnCopies = Convert.ToInt16(spnCopies.Value);
                            loWebSrv.getDosNbfcFileCompleted += new EventHandler<getDosNbfcFileCompletedEventArgs>(loWebSrv_getDosNbfcFileCompleted);
                            loWebSrv.getDosNbfcFileAsync(lcRepAll, dStdt, dEnDt, dMktDate, lcXmlAct2Min, "", lcXmlAct2, "", lcXmlAct2Max, "", "", lcClicodes, lcXmlFileName, lcFileName, lnCopies, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME);
                        }
                        else
                        {
                            if (cboOutPut.SelectedIndex == 2)
                            {
                                // ControlDisable has already run, so this early return has to
                                // restore the controls and clear the progress bar itself before
                                // moving focus to the file name box.
                                if (ctxtFilename.Text == "")
                                {
                                    MessageHelper.Show("File name should not be blank");
                                    prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                                    ControlEnable();
                                    ctxtUdsSelection.IsEnabled = false;
                                    this.Dispatcher.BeginInvoke(new Action(() =>
                                    {
                                        ctxtFilename.Focus();
                                    }));
                                    return;
                                }
                                prgrBar.Visibility = System.Windows.Visibility.Visible;
                                prgrBar.Margin = new Thickness(0);
                                lnCopies = Convert.ToInt16(spnCopies.Value);
                                // File mode sends "Preview" as the mode word, as Dos Preview does;
                                // PrintFactory later receives cboOutPut.SelectedIndex to tell the
                                // outputs apart.
                                lcXmlFileName = "Preview";
                                loWebSrv.getDosNbfcFileCompleted += new EventHandler<getDosNbfcFileCompletedEventArgs>(loWebSrv_getDosNbfcFileCompleted);
                                loWebSrv.getDosNbfcFileAsync(lcRepAll, dStdt, dEnDt, dMktDate, lcXmlAct2Min, "", lcXmlAct2, "", lcXmlAct2Max, "", "", lcClicodes, lcXmlFileName, lcFileName, lnCopies, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used to control ControlEnable and ControlDisable functions and CheckEdit and RadRange.
        /// </summary>
        private void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Returning to Screen locks the inputs, clears the name and UDS filters, and runs
                // FillDetails, which restores the default dates and checkboxes and rebinds the
                // output list at index 0.
                if (cboOutPut.SelectedIndex == 0)
                {
                    ControlDisable();
                    ctxtRange.Text = "";
                    ctxtRangeTo.Text = "";
                    ctxtUdsSelection.Text = "";
                    FillDetails();
                }
                else
                {
                    // File output enables the copy count and leaves the file name editable after
                    // ControlEnable.
                    if (cboOutPut.SelectedIndex == 2)
                    {
                        if (radRange.IsChecked == true)
                        {
                            ctxtRange.IsEnabled = false;
                            ctxtRangeTo.IsEnabled = false;
                            ctxtUdsSelection.IsEnabled = false;
                        }
                        else if (radUds.IsChecked == true)
                        {
                            ctxtUdsSelection.IsEnabled = true;
                            ctxtRange.IsEnabled = false;
                            ctxtRangeTo.IsEnabled = false;
                        }
                        // ControlEnable recalculates the range and UDS enabled states from the
                        // checkbox and radio values, so its result replaces the settings made just
                        // above.
                        ControlEnable();
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                    }
                    else if (cboOutPut.SelectedIndex == 1 || cboOutPut.SelectedIndex == 3 ||  cboOutPut.SelectedIndex == 4)
                    {
                        if (radRange.IsChecked == true)
                        {
                            ctxtRange.IsEnabled = false;
                            ctxtRangeTo.IsEnabled = false;
                            ctxtUdsSelection.IsEnabled = false;
                        }
                        else if (radUds.IsChecked == true)
                        {
                            ctxtUdsSelection.IsEnabled = true;
                            ctxtRange.IsEnabled = false;
                            ctxtRangeTo.IsEnabled = false;
                        }
                        if (cboOutPut.SelectedIndex == 1)
                        {
                            lblNoOfCopies.IsEnabled = true;
                            spnCopies.IsEnabled = true;
                        }
                        else
                        {
                            lblNoOfCopies.IsEnabled = false;
                            spnCopies.IsEnabled = false;
                        }
                        ControlEnable();
                        // Set after ControlEnable, because ControlEnable makes the file name
                        // writable again.
                        ctxtFilename.IsReadOnly = true;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used to control readonly of controls when the selectindex=0
        /// </summary>
        public void ControlDisable()
        {
            try
            {
                // Checkboxes, the copy spinner and the file name are made read-only, while dates,
                // radios and filter text boxes are disabled; cboOutPut itself is not touched here.
                chkPageSkip.IsReadOnly = true;
                chkAccount.IsReadOnly = true;
                chkAlpha.IsReadOnly = true;
                ctxtFilename.IsReadOnly = true;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                spnCopies.IsReadOnly = true;
                ddpFromDate.IsEnabled = false;
                ddpEndDate.IsEnabled = false;
                ddpMkt.IsEnabled = false;
                radRange.IsEnabled = false;
                radUds.IsEnabled = false;
                ctxtUdsSelection.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cboOutPut.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Used to control readonly of controls when the selectindex!=0
        /// </summary>
        public void ControlEnable()
        {
            try
            {
                // Undoes ControlDisable, but the filter controls follow the current mode instead
                // of simply being switched back on.
                chkPageSkip.IsReadOnly = false;
                chkAccount.IsReadOnly = false;
                chkAlpha.IsReadOnly = false;
                ctxtFilename.IsReadOnly = false;
                spnCopies.IsReadOnly = false;
                ddpFromDate.IsEnabled = true;
                ddpEndDate.IsEnabled = true;
                ddpMkt.IsEnabled = true;
                ctxtUdsSelection.IsEnabled = true;
                // The radios are enabled only in name mode. For example, chkAccount false,
                // chkAlpha true and radUds true enables both radios and ctxtUdsSelection, and
                // leaves both range boxes disabled.
                radRange.IsEnabled = (chkAccount.IsChecked == false && chkAlpha.IsChecked == true) ? true : false;
                radUds.IsEnabled = (chkAccount.IsChecked == false && chkAlpha.IsChecked == true) ? true : false;
                // These lines replace the unconditional enable of ctxtUdsSelection above; ntxtFrom
                // and ntxtTo are left as they are.
                ctxtRange.IsEnabled = (chkAccount.IsChecked == false && radRange.IsChecked == true) ? true : false;
                ctxtRangeTo.IsEnabled = (chkAccount.IsChecked == false && radRange.IsChecked == true) ? true : false;
                ctxtUdsSelection.IsEnabled = (chkAccount.IsChecked == false && radUds.IsChecked == true) ? true : false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cboOutPut.IsReadOnly = false;
            }
        }


        /// <summary>
        /// Used to control Keydown event for cboOutPut when spacekey is clicked
        /// </summary>
        private void cboOutPut_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                // Space opens or closes the drop-down instead of typing into the combo box.
                if (e.Key == System.Windows.Input.Key.Space)
                {
                    if (cboOutPut.IsPopupOpen)
                    {
                        cboOutPut.ClosePopup();
                    }
                    else
                    {
                        cboOutPut.ShowPopup();
                    }
                }
                else if (e.Key == Key.Tab)
                {
                    // Tabbing out of the output selector shows the OK button.
                    btnBasic.ShowOk = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cboOutPut.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Used to show the information in LDSearchBox like client code and name in datagrid
        /// </summary>
        private void SearchInfo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // The picker opens only in UDS mode with the radio enabled; GridColumnGenerator
                // runs first so the grid has the UDS columns, including the Select column.
                if (radUds.IsChecked == true && radUds.IsEnabled == true)
                {
                    gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                    GridColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used to show the Actrange From information in LDSearchBox like Actcode and name in datagrid
        /// </summary>
        private void SearchRangeFrom_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // Focus goes back to the range box after the dialog, except in account mode.
                if(chkAccount.IsChecked==false)
                {
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        ctxtRange.Focus();
                    }));
                }
                // Attached before the mode check, so it is added even when the dialog does not
                // open.
                gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                if (radRange.IsChecked == true && radRange.IsEnabled == true)
                {
                    // Clearing the start box makes gcUds_SearchDone treat the next pick as the
                    // start value, because it fills ctxtRange whenever ctxtRange is empty.
                    if (this.ctxtRange.Text != "")
                    {
                        this.ctxtRange.Text = "";
                    }
                    GridColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used to show the Actrange To information in LDSearchBox like Actcode and name in datagrid
        /// </summary>
        private void SearchRangeTo_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkAccount.IsChecked == false)
                {
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        ctxtRangeTo.Focus();
                    }));
                }
                gcUds.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                if (radRange.IsChecked == true && radRange.IsEnabled == true)
                {
                    // Clearing only the end box means the pick becomes the end value, unless
                    // ctxtRange is also empty, in which case it fills ctxtRange instead.
                    if (this.ctxtRangeTo.Text != "")
                    {
                        this.ctxtRangeTo.Text = "";
                    }
                    GridColumnGenerator();
                    gcUds.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used to Control the display of text of ctxtRange and ctxtRangeTo when user clickes the Radio_Uds Button
        /// </summary>
        void radUds_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Entering UDS mode makes the code list editable and empties the name range so
                // only one filter is active.
                ctxtUdsSelection.IsReadOnly = false;
                ctxtUdsSelection.IsEnabled = true;
                ctxtRange.IsEnabled = false;
                ctxtRangeTo.IsEnabled = false;
                if (ctxtRange.Text != "" || ctxtRangeTo.Text != "")
                {
                    ctxtRange.Text = "";
                    ctxtRangeTo.Text = "";
                }
                // Clearing the search grid means a list loaded for range mode is not shown again;
                // it is refilled when a radio option inside the search window is chosen.
                gcUds.ItemsSource = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region WebService Call

        //WebService Call
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // The caption of the radio option clicked in the search window becomes the list
                // filter sent to getClientlisttableAsync.
                var loRdbTemp = ((System.Windows.Controls.ContentControl) sender).Content.ToString();
                int lcType = 23;

                // The "All" option is sent to the service as "Refresh".
                if (loRdbTemp == "All")
                {
                    loRdbTemp = "Refresh";
                }


                // The loading panel stays visible until loWebSrv1_getClientlistableCompleted
                // receives a valid result.
                QuanevoDataServiceClient loWebSrvTemp = ServiceFactory.CreateQuanevoDataClient();
                gcUds.GridControl.ShowLoadingPanel = true;
                loWebSrvTemp.getClientlisttableCompleted += new EventHandler<getClientlisttableCompletedEventArgs>(loWebSrv1_getClientlistableCompleted);
                loWebSrvTemp.getClientlisttableAsync(lcType, loRdbTemp);
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completed event for the Print, File and Dos Preview output types.
        /// </summary>
        private void loWebSrv_getDosNbfcFileCompleted(object sender, getDosNbfcFileCompletedEventArgs e)
        {
            try
            {
                // The controls are unlocked before the error check, so the form recovers even when
                // the call failed.
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                ControlEnable();
                cboOutPut.IsReadOnly = false;
                // When DeCompressor.ErrorHandle returns true, the zip name and stream go to
                // PrintFactory.PrintData together with the current output index.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, cboOutPut.SelectedIndex);
                    
                    cboOutPut.IsReadOnly = false;
                    ControlEnable();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cboOutPut.IsReadOnly = false;
            }
        }


        /// <summary>
        /// Completed event for Client details based on user option.
        /// </summary>
        private void loWebSrv1_getClientlistableCompleted(object sender, getClientlisttableCompletedEventArgs e)
        {
            try
            {
                // The list is replaced only when both the error check and decompression succeed;
                // otherwise the grid and its loading panel are left as they were.
                List<getClientlisttable> loGetClientmasterslist = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out loGetClientmasterslist))
                {
                    // Rows are sorted by FIBSACCT (client name) so the range picker lists names in
                    // order.
                    gcUds.ItemsSource = loGetClientmasterslist.OrderBy(x => x.FIBSACCT);
                    gcUds.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Output type Window Preview.
        /// </summary>
        private void loWebSrv_getNbfcExpoCompleted(object sender, getNbfcExpoCompletedEventArgs e)
        {
            try
            {
                // The controls are unlocked first so the form is usable again whatever the result.
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                ControlEnable();
                cboOutPut.IsReadOnly = false;
                List<getNbfcScripDetails> loNbfcScripDetails = new List<getNbfcScripDetails>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out loNbfcScripDetails))
                {
                    prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                    // The returned zip name has ".txt" changed to ".xml", for example report.txt
                    // becomes report.xml.
                    string dutyxmlproxzippedfile = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");

                    string lcOutputType = string.Empty;
                    string lcReceiver = "SAMPLE RECEIVER CO";

                    string lcWebServiceUrl = "../ReportService/NbfcService.svc";
                    string lcSettlementFromDate = ddpFromDate.DisplayText;
                    string lcSettlementToDate = ddpEndDate.DisplayText;
                    string lcMarketDate = ddpMkt.DisplayText;
                    // A pipe-separated string is built: "454", the xml name, the receiver, the
                    // financial year, four empty fields, the from, to and market date texts, then
                    // the company run date and run time.
                    lcOutputType = lcOutputType + "454" + "|" + string.Format("{0}", dutyxmlproxzippedfile) + "|" + lcReceiver + "|" + CurrentCompany.FinancialYear + "||||" + lcSettlementFromDate + "|" +
                                  lcSettlementToDate + "|" + lcMarketDate + "|" + CurrentCompany.CRUNDATE + "|" + CurrentCompany.CRUNTIME;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                cboOutPut.IsReadOnly = false;
            }
        }

        #endregion


        /// <summary>
        /// Used to hide the LDSearchBox
        /// </summary>
        public void SrchData_Closed(object sender, EventArgs e)
        {
            // The window is hidden rather than discarded, so the same gcUds instance can be shown
            // again.
            gcUds.Hide();
        }

        /// <summary>
        /// Used To fill the Uds.ctxtUdsSelection and Range.ctxtRange,ctxtRangeTo with the string ClientCode and ClientName based on the selected rows in LDSearchBox
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                // Nothing happens unless the search window reports completed work.
                if (completedWork)
                {
                    if (radRange.IsChecked == true)
                    {
                        // Range mode uses the single focused row; a null focused row makes the
                        // next line throw, and the catch logs it.
                        getClientlisttable selectedRecords = this.gcUds.TableView.FocusedRow as getClientlisttable;
                        if (ctxtRange.Text == string.Empty)
                        {
                            ctxtRange.Text = selectedRecords.FIBSACCT;
                        }
                        else if(ctxtRange.Text!=null)
                        {
                            // string.Compare rejects an end name that sorts before the start: with
                            // start "MEHTA", picking "ARORA" gives a positive result, shows the
                            // message and clears the end box.
                            if (string.Compare(ctxtRange.Text, selectedRecords.FIBSACCT) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                ctxtRangeTo.Text = string.Empty;
                            }
                            else
                                ctxtRangeTo.Text = selectedRecords.FIBSACCT;
                        }
                        if (chkAccount.IsChecked == false)
                        {
                            this.Dispatcher.BeginInvoke(new Action(() =>
                            {
                                ctxtRange.Focus();
                            }));
                        }
                    }
                    else if (radUds.IsChecked == true)
                    {
                        // molSelectedItems holds lists of rows; every row is gathered, and only
                        // those with NSelect set contribute a client code.
                        List<getClientlisttable> ipClient = new List<getClientlisttable>();
                        string strClientMasterCode = "";
                        for (Int16 loItem = 0; loItem < gcUds.molSelectedItems.Count; loItem++)
                        {
                            var OItem = gcUds.molSelectedItems.ElementAt(loItem);
                            foreach (object item in OItem.Value as IList<object>)
                            {
                                ipClient.Add(item as getClientlisttable);
                            }
                        }
                        foreach (getClientlisttable ac in ipClient)
                        {
                            if (ac.NSelect)
                            {
                                strClientMasterCode = strClientMasterCode + ac.OOWNCODE + ",";
                            }
                        }
                        // The trailing comma is removed and the new codes are added after any
                        // existing text: existing "C1" plus picks C2 and C3 gives "C1,C2,C3".
                        // Codes already in the box are not de-duplicated.
                        if (strClientMasterCode.Length > 0)
                        {
                            string lcMergedClientMasterCode = string.Empty;
                            if(ctxtUdsSelection.Text!="")
                            {
                                lcMergedClientMasterCode = ctxtUdsSelection.Text + ",";
                            }
                            ctxtUdsSelection.Text = lcMergedClientMasterCode + strClientMasterCode.Substring(0, strClientMasterCode.Length - 1);
                        }
                    }
                    gcUds.Hide();
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used To fill the values in ddpFromDate and ddpEndDate with Company Start Date and End Date respectively
        /// Used to fill the Output type in cboOutPut
        /// disable the ddpFromDate, ddpEndDate, readio buttons, clicode.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                // The company date strings must be in dd/MM/yyyy form, or ParseExact throws and
                // the rest of this setup is skipped.
                chkPageSkip.Visibility = System.Windows.Visibility.Collapsed;
                ddpFromDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpEndDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpMkt.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The defaults are range radio plus both checkboxes, which is account mode with no
                // client filter; the radios stay disabled until chkAccount is unchecked.
                radRange.IsChecked = true;
                chkAccount.IsChecked = true;
                chkAlpha.IsChecked = true;
                radRange.IsEnabled = false;
                radUds.IsEnabled = false;
                GetOutputType();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Opens up the LDSearchBox window and generates the window based on users choice with test string containing name of the colums
        /// string containing corresponding bindings
        /// string containing corresponding width of the columns
        /// string containing corresponding horizontal alignment of the columns
        /// </summary>
        public void GridColumnGenerator()
        {
            // Each setting is a pipe-separated list whose nth entry describes the nth column:
            // heading, binding, width and type code.
            try
            {
                //Clearing the existing information
                gcUds.Columns.Clear();
                //Craeting Instance of SearchBox
                SearchBox loSearch = new SearchBox();
                //declaring local variables
                string lcHeadingtext = string.Empty;
                string lcHeadingbind = string.Empty;
                string lcColumnWidth = string.Empty;
                string lcDataType = string.Empty;
                //assigns values to variables based on the selected radio button
                if (radRange.IsChecked == true)
                {
                    // Range mode has no Select column, since gcUds_SearchDone uses only the
                    // focused row.
                    gcUds.Title = "Range Window";
                    lcHeadingtext = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                    lcHeadingbind = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                    lcColumnWidth = "100|250|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C";
                }
                else
                {
                    gcUds.Title = "UDS Window";
                    // UDS mode adds a leading Select column bound to NSelect with type code K;
                    // gcUds_SearchDone reads that flag to collect codes.
                    lcHeadingtext = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                    lcHeadingbind = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                    lcColumnWidth = "50|100|250|100|100|100|100|100|100";
                    lcDataType = "K|C|C|C|C|C|C|C|C";
                }

                // Visibility and summary settings are the same in both modes.
                string lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                string lcColumnSummary = "N|N|N|N|N|N|N|N";
                //calling function Generate()
                loSearch.Generate(lcHeadingtext, lcHeadingbind, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, gcUds.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Common

        #region IBaseControl Members

        /// <summary>
        /// GetTitle returns an empty string, DefaultFocusableControl returns null, and Dispose does
        /// nothing.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {

        }
        #endregion
    }
    #endregion Class Region
}
