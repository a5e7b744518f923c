/*
 * Drives a contract printout screen. Leaving the transaction date field loads the settlement rows
 * for that date into the grid. The user ticks settlements and may limit clients by a name range or
 * a list of client codes picked in a shared search window. The OK handler then checks the
 * selection against the date and requests the report data. A completed mail request is followed by
 * a download of a zip file that the user may save and open. The _IsPageLoaded flag, set only when
 * the window has loaded, keeps the selection handlers from acting on changes made while the screen
 * is being built.
 */
#pragma warning disable 1591

namespace FenraTo {
    #region Using Directives
    
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Linq;
    using System.Reflection;
    using System.ServiceModel;
    using System.Linq.Expressions;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Input;
    using System.Windows.Media.Animation;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Windows.Markup;
    using AppControls ;
    using System.Resources ;
    using DevExpress.Xpf.Bars;
    
    using FenraTo.DraleVik;
    using Microsoft.VisualBasic ;
   
    #endregion

    


    /// <summary>
    /// Summary description for Contract_Printout.
    /// </summary>
    /// 
    public partial class ContractPrintout: BaseControl, IBaseControl {

        private void loWebSrv_SendContractReportMailCompleted(object sender, DuplexProxy.SendContractReportMailCompletedEventArgs e)
       {
            // Detaches itself first, so one send request gets exactly one completion pass and
            // handlers do not pile up on the shared loWebSrv across repeated sends.
            loWebSrv.SendContractReportMailCompleted -= new EventHandler<DuplexProxy.SendContractReportMailCompletedEventArgs>(loWebSrv_SendContractReportMailCompleted);
            try
            {
                // ErrorHandle returns true when there is no error; otherwise nothing is
                // downloaded. The service's result string is kept and used as the key passed to
                // DownloadFileAsync.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {

                    string lcReturnMessage = e.Result;
                    // A new addon client is created for each completion, so the lambda below is
                    // attached to a fresh proxy and fires once for this download.
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.DownloadFileCompleted += (srv, e1) =>
                    {
                        if (!DeCompressor.ErrorHandle(e1.Error, "", null, "")) return;
                        // A response without a zip name carries nothing to save, so the handler
                        // stops quietly.
                        if (e1.Result.ZipName == null) return;
                        byte[] lstrZipName = e1.Result.ZipStream;
                        // The first four characters of the zip name, with underscores removed,
                        // label the message; a name starting "AB_C" shows as "ABC". A name shorter
                        // than four characters makes Substring throw before the try below.
                        string lstrFileName = e1.Result.ZipName.ToString().Substring(0, 4);
                        lstrFileName = lstrFileName.Replace("_", "");

                        ErrorWindow.Result PDFResult = MessageHelper.Show(lstrFileName.Trim() + " Contract Wise PDF File Generated Sucessfully. Click OK to Save Files.", "PDF Export Completed", MsgBoxBtnType.OkCancel);

                        try
                        {
                            SaveFileDialog FileName = new SaveFileDialog();
                            FileName.DefaultExt = "*.zip";
                            FileName.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            FileName.DefaultFileName = e1.Result.ZipName;
                            FileName.FilterIndex = 1;
                            // ShowDialog returns a nullable bool, and GetValueOrDefault treats a
                            // cancelled or dismissed dialog as false, so nothing is written.
                            if (FileName.ShowDialog().GetValueOrDefault())
                            {
                                // The downloaded bytes are written unchanged to the chosen stream.
                                // Closing the writer flushes them before the user is offered to
                                // open the file.
                                BinaryWriter oBw = new BinaryWriter(FileName.OpenFile());
                                oBw.Write(lstrZipName);
                                oBw.Close();
                                ErrorWindow.Result PDFResult2;
                                PDFResult2 = MessageHelper.Show("Files Saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                                // Only the Open_File answer from the OkOpen box unzips and opens
                                // the saved archive.
                                if (PDFResult2 == ErrorWindow.Result.Open_File)
                                    DeCompressor.UnZipFileOpen(FileName.FileName);
                            }
                        }
                        catch (Exception loError)
                        {
                            // Save failures are shown to the user here, while the outer catch only
                            // logs failures from the mail completion itself.
                            MessageHelper.Show(loError.Message, "Error");
                        }
                    };
                    _AddonProxy.DownloadFileAsync(lcReturnMessage);
                }
            }
            catch (Exception loError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            // Until this runs, every handler guarded by _IsPageLoaded ignores its event. This
            // stops the initial control values from clearing or locking fields during load.
            _IsPageLoaded = true;
        }

        #region ChkEntireAccount

        private void ccboSendOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_IsPageLoaded)
                {
                    // The label is reset on every change, so switching away from PDF or Digital
                    // File restores "File Name".
                    lytFileName.Label = "File Name";
                    // The selected item is expected to be a Model.tblld. Any other item makes the
                    // cast yield null, and the resulting exception is logged by the catch.
                    if ((ccboSendOutput.SelectedItem as Model.tblld).Str1 == "Printer")
                        IsReadOnlyControls(true, "Printing");
                    else
                    {

                        if ((ccboSendOutput.SelectedItem as Model.tblld).Str1 == "PDF" || (ccboSendOutput.SelectedItem as Model.tblld).Str1 == "Digital File")
                        {
                            // File outputs take a folder rather than a name. The box is pre-filled
                            // with a default path and made editable.
                            lytFileName.Label = "File Location";
                            ctxtFileName.Text = "c:\\ldoutput\\";
                            ctxtFileName.IsReadOnly = false;
                        }
                        IsReadOnlyControls(false, "MyControl");
                    }
                }

            }
            catch (Exception loError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region "Range Controling"

        private void chkEntireAc_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                // Each change to the account selection mode unlocks the controls and clears what
                // was entered, so values from the previous mode are not carried over.
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }

        private void chkEntireAc_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
                // After leaving "entire account", focus moves to the alphabetical selection box as
                // the next choice.
                chkAlphSlctn.Focus();
            }
        }

        private void chkAlphSlctn_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }
        private void chkAlphSlctn_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }
        #endregion


        #region "Range Controling"

        private void chkRangeUDS_SelectedIndexChangedHandler(object SelectedOption)
        {
            if (_IsPageLoaded)
            {
                // Switching between Range and UDS resets the fields, so From/To names and the UDS
                // code list never both stay filled.
                IsReadOnlyControls(false, "MyControl");
                ClearControls(true);
            }
        }
        #endregion

        #region UDS Menu Section

        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            // Pending grid edits are committed first, so a tick just made in the NSelect column is
            // counted.
            vewCntrct.CommitEditing();
            int lnSettCount = 0;
            List<Model.getSettlementMaster> llstSetle = (List<Model.getSettlementMaster>)grdCntrctDtls.ItemsSource;
            if (llstSetle != null && llstSetle.Count > 0)
            {
                // Only rows with NSelect set count as chosen settlements. With none ticked, the
                // search window is not opened.
                llstSetle = llstSetle.Where(Temp => Temp.NSelect == true).ToList();
                lnSettCount = llstSetle.Count;
            }
            if (grdCntrctDtls.ItemsSource == null || lnSettCount == 0)
            {
                MessageHelper.Show("Exchange Selection not done");
                return;
            }
            LoadUDSWindow("From");
        }

        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            vewCntrct.CommitEditing();
            List<Model.getSettlementMaster> llstSetle = (List<Model.getSettlementMaster>)grdCntrctDtls.ItemsSource;
            if (llstSetle != null)
                llstSetle = llstSetle.Where(Temp => Temp.NSelect == true).ToList();

            // An ItemsSource that is not a List<getSettlementMaster> leaves llstSetle null, so the
            // count is 0 and the message is shown.
            int lnSettCount = llstSetle != null ? llstSetle.Count : 0;
            if (grdCntrctDtls.ItemsSource == null || lnSettCount == 0)
            {
                MessageHelper.Show("Exchange Selection not done");
                return;
            }
            LoadUDSWindow("To");

        }

        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {       
            vewCntrct.CommitEditing();
            List<Model.getSettlementMaster> llstSetle = (List<Model.getSettlementMaster>)grdCntrctDtls.ItemsSource;
            // An empty settlement list returns silently, without the message the From and To
            // buttons show.
            if (llstSetle != null && llstSetle.Count == 0) return;           
            if (llstSetle != null)
                llstSetle = llstSetle.Where(Temp => Temp.NSelect == true).ToList();

            int lnSettCount = llstSetle != null ? llstSetle.Count : 0;
            if (grdCntrctDtls.ItemsSource == null || lnSettCount == 0)
            {
                MessageHelper.Show("Exchange Selection not done");
                return;
            }
            // The current code list is stored before LoadUDSWindow clears the box.
            lcPreviousUDS = txtUdsSelection.Text.Trim();
            LoadUDSWindow("UDS");
        }

        private void LoadUDSWindow(string vButtonName)
        {
            // A new "From" pick starts a new range, so both ends are cleared. A "To" pick keeps
            // the From name, which SearchDone compares against.
            if (vButtonName == "From")
            {
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
            }
            else if (vButtonName == "UDS")
            { }

            // The UDS code box is cleared whichever button opened the window.
            txtUdsSelection.Text = string.Empty;
            lo_UdsWnd.msUniqueColumn = "CCLIENTCODE";
            // A fresh dictionary drops the selections of the previous search. CCLIENTCODE is the
            // column used to key selected rows.
            lo_UdsWnd.molSelectedItems = new Dictionary<string, object>();
            // Subscribed on every opening and removed again in SearchDone or Closed, so each
            // opening has a single handler.
            lo_UdsWnd.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            // Columns are generated before ShowDialog, so the grid is laid out when the window
            // appears.
            UDSGridColumnGenerator();
            lo_UdsWnd.ShowDialog();
        }

        private void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // In Range mode one clicked row fills the From name first and the To name on
                    // the next pick.
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        Model.getContractClientMaster loRow = lo_UdsWnd.GridControl.SelectedItem as Model.getContractClientMaster;
                        if (txtFromName.Text == string.Empty)
                        {
                            txtFromName.Text = loRow.CCLIENTNAME;
                        }
                        else if (txtFromName.Text != null)
                        {
                            // Ordinal string order decides validity. With From "MEHTA", picking
                            // "DESAI" gives Compare > 0, so the pick is rejected and To is
                            // cleared.
                            if (string.Compare(txtFromName.Text, loRow.CCLIENTNAME) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                txtToName.Text = string.Empty;
                            }
                            else
                            {
                                txtToName.Text = loRow.CCLIENTNAME;
                            }
                        }
                    }
                    else if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        string lcTxtToName = "";
                        var llstObject = new List<Model.getContractClientMaster>();
                        // Each dictionary value holds a list of rows, and these are flattened into
                        // one list. Values that are not IList<object> make the foreach throw, and
                        // the catch logs it.
                        for (short lnCountRow = 0; lnCountRow < lo_UdsWnd.molSelectedItems.Count; lnCountRow++)
                        {

                            var item = lo_UdsWnd.molSelectedItems.ElementAt(lnCountRow);
                            foreach (object lnVar in item.Value as IList<object>)
                            {
                                llstObject.Add(lnVar as Model.getContractClientMaster);
                            }
                        }
                        foreach (Model.getContractClientMaster loRow in llstObject)
                        {
                            if (loRow.NSelect)
                            {
                                // Codes of ticked rows are joined with trailing commas. For
                                // example, "C1" and "C2" give "C1,C2,", and the last comma is cut
                                // off below.
                                lcTxtToName = lcTxtToName + loRow.CCLIENTCODE + ",";
                            }
                        }
                        if (lcTxtToName.Length > 0)
                        {
                            if (txtUdsSelection.Text == string.Empty)
                            {
                                txtUdsSelection.Text = lcTxtToName.Substring(0, lcTxtToName.Length - 1);
                            }
                            else
                            {
                                // New codes are appended to existing text with exactly one comma
                                // between them. "A1" plus "C1,C2" gives "A1,C1,C2", and "A1,"
                                // gives the same.
                                if (txtUdsSelection.Text.EndsWith(","))
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + lcTxtToName.Substring(0, lcTxtToName.Length - 1);
                                }
                                else
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + "," + lcTxtToName.Substring(0, lcTxtToName.Length - 1);
                                }
                            }
                        }
                    }

                    lo_UdsWnd.Hide();
                    completedWork = false;
                    // The window's data context is dropped and the radio handler detached, so the
                    // next LoadUDSWindow starts from a clean window.
                    lo_UdsWnd.DataContext = null;
                    lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
                }
            }
            catch (Exception loError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Cleared on entry, so a filter from an earlier letter never carries into this
                // query, including the early-return cases.
                tcMainstring = string.Empty;
                if (lo_UdsWnd == null || sender == null) return;

                lo_UdsWnd.DataContext = null;

                if (((ContentControl)sender).Content != null)
                {
                    string lcRadEditValue = ((ContentControl)sender).Content.ToString();
                    // Refresh and Confirm are action buttons, not letter filters, so they build no
                    // clause and load nothing.
                    if (lcRadEditValue != "Refresh" && lcRadEditValue != "Confirm")
                    {

                        // The family-wise option filters on the family account column. Other
                        // options filter on the ldfibs account column.
                        if (OptionType == "FamilyWise363")
                        {
                            // "All" adds no filter. "0-9" keeps accounts whose first character has
                            // an ASCII code outside 65–90, that is, not an uppercase A–Z letter.
                            // Any other letter, such as "M", adds a prefix match like fibsacct
                            // like 'M%', with single quotes doubled.
                            if (lcRadEditValue == "All") tcMainstring = string.Empty;
                            else if (lcRadEditValue == "0-9")
                                tcMainstring = " And (ascii(substr(family.fibsacct, 1,1)) < 65 or ascii(substr(family.fibsacct, 1,1)) > 90) ";
                            else tcMainstring = tcMainstring + " And family.fibsacct like '" + lcRadEditValue.Replace("'", "''") + "%'";
                        }
                        else
                        {
                            if (lcRadEditValue == "All") tcMainstring = string.Empty;
                            else if (lcRadEditValue == "0-9")
                                tcMainstring = " And (ascii(substr(ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(ldfibs.fibsacct, 1,1)) > 90) ";
                            else tcMainstring = tcMainstring + "And ldfibs.fibsacct like '" + lcRadEditValue.Replace("'", "''") + "%'";
                        }
                        // GetClientData is called with "UDS" only after tcMainstring holds the
                        // clause for this button.
                        GetClientData("UDS");
                    }
                }
            }
            catch (Exception loError)
            {
                // If building or loading fails, the search grid's loading panel is hidden so it
                // does not stay on screen.
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Hide();
            // SearchDone is detached and attached again, so the window keeps reporting completion
            // on its next opening. RadioButtonChecked stays detached because LoadUDSWindow adds it
            // each time.
            lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
            lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
            lo_UdsWnd.SearchDone += new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
        }
       // END UDS Menu Section
        #endregion
      

        #region BasicButtons

        private void BasicButtons_OkClick()
        {
            if (_IsPageLoaded)
            {
                // Pending grid edits are committed before selection and dates are checked.
                vewCntrct.CommitEditing();

                if (grdCntrctDtls.ItemsSource == null)
                {
                    MessageHelper.Show("Settlement Details has not been selected");
                    return;
                }
                // Multy Setle Check
                Model.getSettlementMaster loSetleVars = ((List<Model.getSettlementMaster>)grdCntrctDtls.ItemsSource).Where(x => x.NSelect == true).FirstOrDefault();

                if (loSetleVars == null)
                {
                    MessageHelper.Show("Settlement Details has not been selected");
                    return;
                }
                // DateVal 
                else if (dtpTranDate.DateTime < loSetleVars.OP_DATE || dtpTranDate.DateTime > loSetleVars.CL_DATE)
                {
                    MessageHelper.Show("Transaction Date does not fall with in the settlement selected by you");
                    return;
                }

                // The previous run's email and exchange status grids are emptied before new report
                // data is requested.
                wndEmailStatus.grConEmailStatus.ItemsSource = null;
                wndEmailStatus.grConExchangeStatus.ItemsSource = null;

                GetClientData("Report");
            }
        }


        #endregion
        
        #region "Child Window Setting of Client Level"

        public void FillGrid()
        {
            try
            {
                DateTime ldSrtDate;
                var mClient = ServiceFactory.CreateMainReportsClient();

                // The displayed text is parsed strictly as dd/MM/yyyy in the en-GB culture after
                // Helper.year4Dig. Text that does not match throws, and the catch logs it.
                ldSrtDate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // The old rows are removed and the loading panel shown until the asynchronous
                // reply arrives. Both the success and error paths hide the panel.
                grdCntrctDtls.ItemsSource = null;
                grdCntrctDtls.ShowLoadingPanel = true;
                // The settlement query type is 88 when the mutual fund box is ticked, and 89
                // otherwise, including when its state is null.
                int lnCheckType = chkMutualFundContract.IsChecked.GetValueOrDefault() && chkMutualFundContract.IsChecked.HasValue ? 88 : 89;

                // The handler is attached to a new client created on each call, so it runs once
                // for this request only.
                mClient.getSettlementmasterCompleted += (sr, srvResult) =>
                {
                    grdCntrctDtls.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(srvResult.Error))
                    {
                        grdCntrctDtls.ItemsSource = srvResult.Result;
                        // On success, the first row is focused and selected, so there is a current
                        // settlement by default.
                        grdCntrctDtls.View.FocusedRowHandle = 0;
                        grdCntrctDtls.SelectItem(0);
                    }
                };
                mClient.getSettlementmasterAsync(lnCheckType, "", "", 0, ldSrtDate);
            }
            catch (Exception loError)
            {
                grdCntrctDtls.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
       
        #endregion

        private void dtpTranDate_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            try
            {
                // The grid is reloaded only when it is empty or its first row's OP_DATE differs
                // from the entered date. This avoids a service call each time focus leaves an
                // unchanged date.
                if (grdCntrctDtls.ItemsSource != null && ((List<Model.getSettlementMaster>)grdCntrctDtls.ItemsSource).Count > 0)
                {
                    DateTime SetleStart = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    if (Convert.ToDateTime(grdCntrctDtls.GetCellValue(0, "OP_DATE")) != SetleStart)
                    {
                        FillGrid();
                    }
                }
                else
                {
                    FillGrid();
                }
            }
            catch (Exception loError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loError.Message, loError.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ctxtSpecialMessage_LostFocus(object sender, RoutedEventArgs e)
        {
            // Focus moves straight to the contract grid view when the message box loses focus.
            vewCntrct.Focus();
        }

    }
}
