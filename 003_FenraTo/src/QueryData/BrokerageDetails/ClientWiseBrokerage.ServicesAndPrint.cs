/*
 * Handles the replies of several asynchronous brokerage web service calls for the brokerage
 * screen, and builds the selection and output settings that are sent before a print run. Each
 * completion handler first detaches itself, turns the form controls back on and clears the busy
 * indicator, then has DeCompressor check the error and unpack the reply before binding a grid or
 * handing the stream to PrintFactory. OkClick checks the code and name inputs, stores a sort key
 * in tnReportOutput and an SQL filter fragment in lcUdsSelection, then calls OptionSelect with the
 * chosen output. FillPrintOption fills the order and output lists and sets the default check
 * states those checks depend on.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.ServiceModel;
using DevExpress.Printing.Core.Native;
using Model;
using Xceed.Wpf.Toolkit;
using AppControls;
using System.Windows.Threading;
using System.Windows.Controls;
using System.IO;
using System.Reflection;
using DevExpress.Xpf.Editors;
using System.Reflection.Emit;
using DevExpress.CodeParser;
using System.Data.SqlClient;
using DevExpress.Data;
using Microsoft.VisualBasic;
using FenraTo.QueryDataProxy;
namespace FenraTo.QueryData.BrokerageDetails
{
    public partial class ClientWiseBrokerage : BaseControl, IBaseControl
    {
        #region WebServices

        /// <summary>
        /// Binds the on-screen result. Controls, IsLoading and the busy flag are reset before the
        /// reply is checked, so the form is usable again after a server error. Only a request whose
        /// UserState is "Screen" fills the grid, and the OptionType picks which entry of the
        /// unpacked container list is read.
        /// </summary>
        void loWebSrv_getBrokerageCompleted(object sender, FenraTo.QueryDataProxy.getBrokerageCompletedEventArgs e)
        {
            try
            {
                // Detaching first means each request is handled once; otherwise every later
                // request would add another subscription and bind the grid several times.
                loWebSrv.getBrokerageCompleted -= loWebSrv_getBrokerageCompleted;
                TextEnable();
                CheckEditClick();
                cbcTransactionType.IsEnabled = true;
                cbcReportLevel.IsEnabled = true;
                DosEnableDisable(true);
                biClientBrok.IsBusy = false;
                IsLoading = false;
                List<ListContainer> lsContainer = null;
                // Both calls must succeed: ErrorHandle reports e.Error, and Execute unpacks
                // e.Result into lsContainer.
                if (DeCompressor.ErrorHandle(e.Error, "Error Window") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lsContainer))
                {

                    if (e.UserState.ToString() == "Screen")
                    {
                        List<getClientBrokerage> lsbrokWiseData = new List<getClientBrokerage>();
                        // These five option types all read the first container entry,
                        // lsContainer[0].
                        if (OptionType == "BrokerageD340" || OptionType == "SubBrokerW939" || OptionType == "SubBrokerW1542" || OptionType == "RefundBrokZoom" || OptionType == "PersonalAd2588")
                        {
                            List<getClientBrokerage> lsscrbrokWiseData = new List<getClientBrokerage>();
                            if (OptionType == "RefundBrokZoom")
                            {
                                lsscrbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[0].ListItem, "");
                            }
                            else {
                                lsscrbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[0].ListItem, "");
                            }
                            grConClientBrokData.ItemsSource = lsscrbrokWiseData;
                            lsbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[0].ListItem, "");
                        }
                        else if (OptionType == "BrokerageD339")
                        {
                            // Each remaining option type reads its own container slot:
                            // BrokerageD339 index 1, BrokerageD341 index 2, BrokerageD343 index 3
                            // and BrokerageD346 index 4.
                            grConClientBrokData.ItemsSource = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[1].ListItem, "");
                            lsbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[1].ListItem, "");
                        }
                        else if (OptionType == "BrokerageD341")
                        {
                            grConClientBrokData.ItemsSource = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[2].ListItem, "");
                            lsbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[2].ListItem, "");
                        }
                        else if (OptionType == "BrokerageD343")
                        {
                            grConClientBrokData.ItemsSource = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[3].ListItem, "");
                            lsbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[3].ListItem, "");
                        }
                        else if (OptionType == "BrokerageD346")
                        {
                            grConClientBrokData.ItemsSource = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[4].ListItem, "");
                            lsbrokWiseData = DeCompressor.Execute<List<getClientBrokerage>>(lsContainer[4].ListItem, "");
                        }
                        else if (OptionType == "SubBrokerW1284")
                        {
                            // SubBrokerW1284 reads slot 5 and binds LevelBrokSC rows, a different
                            // row type from the other branches.
                            grConClientBrokData.ItemsSource = DeCompressor.Execute<List<LevelBrokSC>>(lsContainer[5].ListItem, "");
                        }
                        // Runs for any Screen reply, including an OptionType that matched none of
                        // the branches above.
                        grVwBrokerageView.ShowTotalSummary = true;
                        lyoutgrp.IsCollapsed = true;
                    }
                }

            }
            catch (Exception ex)
            {
                // On any exception the loading and busy indicators are cleared so the screen does
                // not stay locked, and the error is logged, not rethrown.
                IsLoading = false;
                biClientBrok.IsBusy = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //For Sauda
        void loWebSrv_getCompanylisttableCompleted(object sender, FenraTo.QueryDataProxy.getCompanylisttableCompletedEventArgs e)
        {
            try
            {
                // Fills the search window for the sauda lookup; the handler detaches itself so one
                // request is handled once.
                loWebSrv.getCompanylisttableCompleted -= loWebSrv_getCompanylisttableCompleted;
                gcUds.GridControl.ShowLoadingPanel = false;
                // The list is cleared before the reply is checked, so a failed request leaves the
                // search window empty instead of showing older rows.
                gcUds.ItemsSource = "";
                List<getClientlisttable> lst = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out lst))
                {
                    gcUds.ItemsSource = lst;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                biClientBrok.IsBusy = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //For Client
        void loWebSrv_getClientlistableCompleted(object sender, FenraTo.QueryDataProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                // Same flow as the company list handler, for the client lookup request.
                loWebSrv.getClientlisttableCompleted -= loWebSrv_getClientlistableCompleted;
                gcUds.GridControl.ShowLoadingPanel = false;
                gcUds.ItemsSource = "";
                List<getClientlisttable> lst = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out lst))
                {
                    gcUds.ItemsSource = lst;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                biClientBrok.IsBusy = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles a print-file reply. The text of cboOutPut is turned into a numeric mode for
        /// PrintFactory.PrintData: "Print" gives 1, "File" gives 2 and "Dos Preview" gives 4; any
        /// other text, such as "Window Preview", leaves 0.
        /// </summary>
        void loWebSrv1_getDosFileCompleted(object sender, FenraTo.QueryDataProxy.getDosFileCompletedEventArgs e)
        {
            try
            {
                // The handler detaches itself from loWebSrv, the same service object the other
                // handlers use.
                loWebSrv.getDosFileCompleted -= loWebSrv1_getDosFileCompleted;
                TextEnable();
                CheckEditClick();
                cbcTransactionType.IsEnabled = true;
                DosEnableDisable(true);
                // The output choice is made editable again so the user can start another run.
                cboOutPut.IsReadOnly = false;
                BtnBasic.IsEnabled = true;
                biClientBrok.IsBusy = false;
                // Only the error is checked here; the reply is not unpacked by DeCompressor but
                // passed on as its zip name and stream.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    int lnprintanddisplay = 0;
                    if (cboOutPut.Text == "Print")
                    {
                        lnprintanddisplay = 1;
                    }
                    else if (cboOutPut.Text == "File")
                    {
                        lnprintanddisplay = 2;
                    }
                    else if (cboOutPut.Text == "Dos Preview")
                    {
                        lnprintanddisplay = 4;
                    }
                    biClientBrok.IsBusy = false;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnprintanddisplay, null, true);
                }

            }
            catch (Exception ex)
            {
                // On failure the output box and the other controls are turned back on before the
                // error is logged, so the form is not left disabled.
                cboOutPut.IsReadOnly = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                biClientBrok.IsBusy = false;
                ControlEnable();
            }
        }

        #endregion

        #region Functions

        /// <summary>
        /// Closes the search window and removes its three handlers, so a later search that
        /// subscribes again does not run each handler twice.
        /// </summary>
        public void SrchData_Closed(object sender, EventArgs e)
        {
            try
            {
                gcUds.Close();
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcUds.Closed -= new EventHandler(SrchData_Closed);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Doubles each single quote so the value stays text inside a quoted SQL literal; for
        /// example AB'C becomes AB''C. A null value returns null.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Runs the OK action. Each validation failure shows a message, clears the busy flag, turns
        /// BtnBasic back on and returns before any request is made.
        /// </summary>
        private void OkClick()
        {
            String lcSaudaBrokUdsSelection;
            Action abc = null;
            try
            {
                BtnBasic.IsEnabled = false;
                // The start and end codes are required only when neither chkAlpha nor chkAccount
                // is checked.
                if (chkAlpha.IsChecked == false && chkAccount.IsChecked == false)
                {
                    if (ntxtFrom.Text == string.Empty || ntxtTo.Text == string.Empty)
                    {
                        MessageHelper.Show("Start or End code cannot be Left Empty", "Message", ntxtFrom);
                        biClientBrok.IsBusy = false;
                        BtnBasic.IsEnabled = true;
                        return;
                    }
                }

                // The sort key joins an order name picked by cboOrder's index with Asc or Desc
                // picked by chkAscending. For example, BrokerageD343 with index 2 and ascending
                // unchecked gives "BookExchDesc". An index with no branch, or an indeterminate
                // check box, leaves tnReportOutput as it was.
                if (OptionType == "BrokerageD346")
                {
                    if (chkAscending.IsChecked == false)
                    {
                        if (cboOrder.SelectedIndex == 0) tnReportOutput = "DatewiseDesc";
                        else if (cboOrder.SelectedIndex == 1) tnReportOutput = "BrokDesc";
                    }
                    else if (chkAscending.IsChecked == true)
                    {
                        if (cboOrder.SelectedIndex == 0) tnReportOutput = "DatewiseAsc";
                        else if (cboOrder.SelectedIndex == 1) tnReportOutput = "BrokAsc";
                    }
                }
                else if (OptionType == "BrokerageD343")
                {
                    if (chkAscending.IsChecked == false)
                    {
                        // The six BrokerageD343 keys follow the order of the six-item cboOrder
                        // list built in FillPrintOption.
                        if (cboOrder.SelectedIndex == 0) tnReportOutput = "ExchBookDesc";
                        else if (cboOrder.SelectedIndex == 1) tnReportOutput = "VallanExchDesc";
                        else if (cboOrder.SelectedIndex == 2) tnReportOutput = "BookExchDesc";
                        else if (cboOrder.SelectedIndex == 3) tnReportOutput = "BrokDesc";
                        else if (cboOrder.SelectedIndex == 4) tnReportOutput = "NormalDesc";
                        else if (cboOrder.SelectedIndex == 5) tnReportOutput = "DelDesc";
                    }
                    else if (chkAscending.IsChecked == true)
                    {
                        if (cboOrder.SelectedIndex == 0) tnReportOutput = "ExchBookAsc";
                        else if (cboOrder.SelectedIndex == 1) tnReportOutput = "VallanExchAsc";
                        else if (cboOrder.SelectedIndex == 2) tnReportOutput = "BookExchAsc";
                        else if (cboOrder.SelectedIndex == 3) tnReportOutput = "BrokAsc";
                        else if (cboOrder.SelectedIndex == 4) tnReportOutput = "NormalAsc";
                        else if (cboOrder.SelectedIndex == 5) tnReportOutput = "DelAsc";
                    }
                }
                else if (OptionType == "BrokerageD341")
                {
                    if (chkAscending.IsChecked == false)
                    {
                        if (cboOrder.SelectedIndex == 0) tnReportOutput = "SterminalDesc";
                        else if (cboOrder.SelectedIndex == 1) tnReportOutput = "BrokDesc";
                    }
                    else if (chkAscending.IsChecked == true)
                    {
                        if (cboOrder.SelectedIndex == 0) tnReportOutput = "SterminalAsc";
                        else if (cboOrder.SelectedIndex == 1) tnReportOutput = "BrokAsc";
                    }
                }
                else
                {
                    // When both radio buttons report checked, the later test wins and the key is
                    // "Code".
                    if (radAlpha.IsChecked == true)
                    { tnReportOutput = "Alpha"; }
                    if (radCode.IsChecked == true)
                    { tnReportOutput = "Code"; }
                }

                // Name-range and UDS text are required only when chkAccount is unchecked and
                // chkAlpha is checked, with the radio button deciding which box must be filled.
                if (chkAccount.IsChecked == false)
                {
                    if (chkAlpha.IsChecked == true)
                    {
                        if (radRange.IsChecked == true)
                        {
                            if (ctxtRange.Text == string.Empty || ctxtRangeTo.Text == string.Empty)
                            {
                                MessageHelper.Show("Start or End Account Names cannot be Left Empty", "Message", ctxtRange);
                                biClientBrok.IsBusy = false;
                                BtnBasic.IsEnabled = true;
                                return;
                            }
                        }
                        else if (radUds.IsChecked == true)
                        {
                            if (ctxtUdsSelection.Text == string.Empty)
                            {
                                MessageHelper.Show("Start or End Account Code cannot be Left Empty in Uds", "Message", ctxtUdsSelection);
                                biClientBrok.IsBusy = false;
                                BtnBasic.IsEnabled = true;
                                return;
                            }
                        }
                    }
                }

                // Holds the table prefix used in the SQL filter fragment built below.
                lcSaudaBrokUdsSelection = String.Empty;

                // Later assignments overwrite earlier ones: the UDS list is applied first, then
                // the name range, then the code range, so a filled code range decides
                // lcUdsSelection. For example, UDS text "A1,B2" alone gives "And Sauda.Compcode
                // in('A1','B2')".
                if (OptionType == "BrokerageD339")
                {
                    lcSaudaBrokUdsSelection = "Sauda";
                    if (ctxtUdsSelection.Text != "")
                    {
                        lcUdsSelection = "And " + lcSaudaBrokUdsSelection + ".Compcode in('" + EscapeSql(ctxtUdsSelection.Text).Replace(",", "','") + "')";
                    }
                    if (ctxtRange.Text != string.Empty && ctxtRangeTo.Text != string.Empty)
                    {
                        // The range text boxes only decide whether this branch runs; the bounds
                        // written into the filter come from ctxtRangeCodeFrom and ctxtRangeCodeTo.
                        lcUdsSelection = "And (" + lcSaudaBrokUdsSelection + ".Compcode >= '" + EscapeSql(ctxtRangeCodeFrom) + "' and " + lcSaudaBrokUdsSelection + ".Compcode <= '" + EscapeSql(ctxtRangeCodeTo) + "')";
                    }
                    if (ntxtFrom.Text != string.Empty && ntxtTo.Text != string.Empty)
                    {
                        // A start code containing _ or % is used as a LIKE pattern and the end
                        // code is ignored; for example "A%" gives "And (Sauda.Compcode like
                        // 'A%')".
                        if (ntxtFrom.Text.Contains("_") || ntxtFrom.Text.Contains("%"))
                        {
                            lcUdsSelection = "And (" + lcSaudaBrokUdsSelection + ".Compcode like '" + EscapeSql(ntxtFrom.Text.Trim()) + "')";
                        }
                        else
                        {
                            lcUdsSelection = "And (" + lcSaudaBrokUdsSelection + ".Compcode >= '" + EscapeSql(ntxtFrom.Text.Trim()) + "' and " + lcSaudaBrokUdsSelection + ".Compcode <= '" + EscapeSql(ntxtTo.Text.Trim()) + "')";
                        }
                    }

                }
                else
                {
                    // SubBrokerW939 filters on the Subbrokerage prefix; every other option type
                    // outside BrokerageD339 uses Sauda.
                    if (OptionType == "SubBrokerW939")
                    {
                        lcSaudaBrokUdsSelection = "Subbrokerage";
                    }
                    else
                    {
                        lcSaudaBrokUdsSelection = "Sauda";
                    }

                    if (ctxtUdsSelection.Text != "")
                    {
                        string tnUdsselect = EscapeSql(ctxtUdsSelection.Text);
                        if (OptionType == "SubBrokerW939")
                        {
                            // Quotes are escaped before the commas are replaced, so each code
                            // becomes its own OR term; "A1,B2" gives " and (Subbrokerage.Subcode
                            // ='A1' Or Subbrokerage.Subcode ='B2') ".
                            lcUdsSelection = " and (" + lcSaudaBrokUdsSelection + ".Subcode ='" + tnUdsselect.Replace(",", "' Or " + lcSaudaBrokUdsSelection + ".Subcode ='") + "') ";
                        }
                        else if (OptionType == "SubBrokerW1542")
                        {
                            // SubBrokerW1542 builds the same OR chain on the Oowncode column with
                            // the Sauda prefix.
                            lcUdsSelection = " and (" + lcSaudaBrokUdsSelection + ".Oowncode ='" + tnUdsselect.Replace(",", "' Or " + lcSaudaBrokUdsSelection + ".Oowncode ='") + "') ";
                        }
                        else
                        {
                            // Every other option type builds an IN list on Oowncode, for example
                            // "And Sauda.Oowncode in('A1','B2')".
                            lcUdsSelection = "And " + lcSaudaBrokUdsSelection + ".Oowncode in('" + EscapeSql(ctxtUdsSelection.Text).Replace(",", "','") + "')";
                        }
                    }
                    if (ctxtRange.Text != string.Empty && ctxtRangeTo.Text != string.Empty)
                    {
                        // As in the BrokerageD339 branch, the range bounds come from the range
                        // code fields, and a filled code range below replaces this value.
                        lcUdsSelection = "And (" + lcSaudaBrokUdsSelection + ".OOWNCODE >= '" + EscapeSql(ctxtRangeCodeFrom) + "' and " + lcSaudaBrokUdsSelection + ".OOWNCODE <= '" + EscapeSql(ctxtRangeCodeTo) + "')";
                    }
                    if (ntxtFrom.Text != string.Empty && ntxtTo.Text != string.Empty)
                    {
                        if (ntxtFrom.Text.Contains("_") || ntxtFrom.Text.Contains("%"))
                        {
                            lcUdsSelection = "And (" + lcSaudaBrokUdsSelection + ".Oowncode like '" + EscapeSql(ntxtFrom.Text.Trim()) + "')";
                        }
                        else
                        {
                            lcUdsSelection = "And (" + lcSaudaBrokUdsSelection + ".Oowncode >= '" + EscapeSql(ntxtFrom.Text.Trim()) + "' and " + lcSaudaBrokUdsSelection + ".Oowncode <= '" + EscapeSql(ntxtTo.Text.Trim()) + "')";
                        }
                    }
                }

                // Maps the output index to the OptionSelect arguments: 0 Print, 1 File, 2 Dos
                // Preview, 3 Window Preview and 4 PDF.
                if (cboOutPut.SelectedIndex == 0)
                {
                    OptionSelect("Print", "Print");
                }
                else if (cboOutPut.SelectedIndex == 1)
                {
                    // A file name is needed only for File output; without one the controls are
                    // turned back on and focus returns to the name box.
                    if (ctxtFilename.Text == "")
                    {
                        MessageHelper.Show("File Name cannot be left empty", "Message", ctxtFilename);
                        DosEnableDisable(true);
                        ControlEnable();
                        biClientBrok.IsBusy = false;
                        BtnBasic.IsEnabled = true;
                        ctxtFilename.IsReadOnly = false;
                        cboOutPut.IsReadOnly = false;
                        // The focus call is queued on the dispatcher so it runs after the current
                        // event handling ends; abc keeps the delegate once it has been created.
                        MyExtendedMethods.BeginInvoke(Dispatcher, abc ?? (abc = delegate
                        {
                            ctxtFilename.Focus();
                        }));
                        return;
                    }

                    OptionSelect("Print", "File");
                }
                else if (cboOutPut.SelectedIndex == 2)
                {
                    OptionSelect("Print", "Preview");
                }
                else if (cboOutPut.SelectedIndex == 3)
                {
                    OptionSelect("Preview", "");
                }
                else if (cboOutPut.SelectedIndex == 4)
                {
                    OptionSelect("PDF", "PDF");
                }

                // Runs after OptionSelect has been called; the completion handlers call
                // DosEnableDisable(true) again when the reply arrives.
                DosEnableDisable(false);

            }
            catch (Exception ex)
            {
                // Clears the busy flag and shows the exception text to the user instead of logging
                // it.
                biClientBrok.IsBusy = false;
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Sets the default state of the print options. cboOrder gets two entries for report "275"
        /// or "277" and six entries for any other report number, and those orders match the index
        /// tests in OkClick.
        /// </summary>
        private void FillPrintOption()
        {
            List<tblld> lsclsitem;
            List<tblld> lsPrintItem;
            List<tblld> lsPrintitem;
            Action abc = null;
            try
            {
                lsclsitem = new List<tblld>();
                if (lcReportNo == "275")
                {
                    lsclsitem.Add(new tblld { Str1 = "Terminal" });
                    lsclsitem.Add(new tblld { Str1 = "Brokerage" });
                }
                else if (lcReportNo == "277")
                {
                    lsclsitem.Add(new tblld { Str1 = "Datewise" });
                    lsclsitem.Add(new tblld { Str1 = "Brokerage" });
                }
                else
                {
                    lsclsitem.Add(new tblld { Str1 = "Exchange+Booktype+Vallan" });
                    lsclsitem.Add(new tblld { Str1 = "Vallan+Exchange+Booktype" });
                    lsclsitem.Add(new tblld { Str1 = "Booktype+Exchange+Vallan" });
                    lsclsitem.Add(new tblld { Str1 = "Brokerage" });
                    lsclsitem.Add(new tblld { Str1 = "Normal" });
                    lsclsitem.Add(new tblld { Str1 = "Delivery" });
                }
                cboOrder.ValueMember = "Str1";
                cboOrder.DisplayMember = "Str1";
                cboOrder.SelectedIndex = 0;
                cboOrder.ItemsSource = lsclsitem;
                lsclsitem = null;
                // The page-skip box is shown only for SubBrokerW1542, although it is set to
                // checked below for every option type.
                if (OptionType == "SubBrokerW1542") chkPageSkip.Visibility = Visibility.Visible;
                else chkPageSkip.Visibility = Visibility.Collapsed;
                // The file name stays read-only until File output is chosen in
                // cboOutPut_SelectedIndexChanged.
                ctxtFilename.IsReadOnly = true;
                radAlpha.IsChecked = true;
                radRange.IsChecked = true;
                chkPageSkip.IsChecked = true;
                // With chkAccount and chkAlpha both checked by default, OkClick skips its
                // code-range and name-range checks until the user clears one of them.
                chkAccount.IsChecked = true;
                chkAlpha.IsChecked = true;
                radRange.IsEnabled = false;
                radUds.IsEnabled = false;

                // The four output entries match indexes 0 to 3 in OkClick and the text tests in
                // loWebSrv1_getDosFileCompleted.
                lsPrintItem = new List<tblld>();
                lsPrintItem.Add(new tblld { Str1 = "Print" });
                lsPrintItem.Add(new tblld { Str1 = "File" });
                lsPrintItem.Add(new tblld { Str1 = "Dos Preview" });
                lsPrintItem.Add(new tblld { Str1 = "Window Preview" });
                cboOutPut.ValueMember = "Str1";
                cboOutPut.DisplayMember = "Str1";
                cboOutPut.SelectedIndex = 0;
                cboOutPut.ItemsSource = lsPrintItem;
                lsPrintitem = new List<tblld>();
                lsPrintitem.Add(new tblld { Str2 = "Alphabetical" });
                lsPrintitem.Add(new tblld { Str2 = "Codewise" });

                lsPrintitem = null;
                // Focus is queued on the dispatcher so it is set after the current layout and
                // event work.
                MyExtendedMethods.BeginInvoke(Dispatcher, abc ?? (abc = delegate
                {
                    cboOutPut.Focus();
                }));
                // ChangeOption runs after all the defaults above have been set.
                ChangeOption(OptionType);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }



        /// <summary>
        /// Reacts to a new output choice. Only indexes 0 to 3 are handled, and lcReportSelect is
        /// set only for Print and File, so Dos Preview and Window Preview keep the previous value.
        /// </summary>
        private void cboOutPut_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                if (cboOutPut.SelectedIndex == 0 || cboOutPut.SelectedIndex == 1 || cboOutPut.SelectedIndex == 2 || cboOutPut.SelectedIndex == 3)
                {
                    if (cboOutPut.SelectedIndex == 0) lcReportSelect = "Print";
                    else if (cboOutPut.SelectedIndex == 1) lcReportSelect = "File";
                    // Both range boxes are off while chkAccount is checked; the UDS box is on only
                    // when the UDS radio button is chosen.
                    if (radRange.IsChecked == true && chkAccount.IsChecked == true)
                    {
                        ctxtRange.IsEnabled = false;
                        ctxtRangeTo.IsEnabled = false;
                        ctxtUdsSelection.IsEnabled = false;
                    }
                    else if (radUds.IsChecked == true && chkAccount.IsChecked == true)
                    {
                        ctxtUdsSelection.IsEnabled = true;
                        ctxtRange.IsEnabled = false;
                        ctxtRangeTo.IsEnabled = false;
                    }
                    // Copies and the file name can be edited only for File output; every other
                    // choice makes the file name read-only again.
                    if (cboOutPut.SelectedIndex == 1)
                    {
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsReadOnly = false;
                    }
                    else
                    {
                        lblNoOfCopies.IsEnabled = false;
                        spnCopies.IsEnabled = false;
                        ctxtFilename.IsReadOnly = true;
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors here are logged only, so a failure never blocks the change of output
                // choice.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
    }
}
