/*
 * Drives the output side of a control statement screen: print, the data grid, Excel export and the
 * filter lists. A print completion either builds a report preview from the current filter controls
 * or passes the returned zip stream to PrintFactory for DOS preview, file or printer output. A
 * data completion binds client control rows to grConClientControl and keeps the zip stream and
 * file names in fields. The Excel action exports that grid with a header built from the filters.
 * Advanced selection calls FillDetails, which loads region, zone, branch, firm and other master
 * lists asynchronously, then opens a modal window over lytQueryFilter. The zone, region and branch
 * handlers rely on the _Regioncode, _Branchcode and _ZonalMaster lists that FillDetails stores.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.ServiceModel;
//Service Proxies
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
/* DevExpress Controls  */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
/* Custom Controls */
using AppControls;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using TalteTra;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Printing;

namespace FenraTo.QueryData.ClientwiseDetails
{
    public partial class ControlStatement : BaseControl
    {
        #region PRINT
        /// <summary>
        /// Completion of the print request; e.UserState carries the output choice that was sent
        /// with the request.
        /// </summary>
        private void mdosPrint_GetDosClientControlCompleted(object sender, FenraTo.ReportDataProxy.GetDosClientControlCompletedEventArgs e)
        {
            try
            {
                // The progress bar, timer and print option window are reset before the error
                // check, so the screen is usable again even when the call failed.
                prgrBar.Visibility = System.Windows.Visibility.Hidden;
                IsLoading = false;
                myFlipper.StartTimer();
                wndPrintOption1.Hide();

                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {


                    // Window Preview builds the report from the screen's current filter values;
                    // only the zip name is taken from the result.
                    if (e.UserState == "Window Preview")
                    {
                        string lcStatus = cboStatusSelection.Text;
                        // Maps the order caption to a column name, e.g. "Code Wise" gives
                        // CCLIENTCODE; any other caption leaves it empty.
                        string lcOrderBy = string.Empty;
                        if (cboOrderDataBy.Text.Trim() == "Alphabetical")
                        {
                            lcOrderBy = "CCLIENTNAME";
                        }
                        else if (cboOrderDataBy.Text.Trim() == "Code Wise")
                        {
                            lcOrderBy = "CCLIENTCODE";
                        }
                        else if (cboOrderDataBy.Text.Trim() == "Debit-Credit")
                        {
                            lcOrderBy = "NOVERALLDRCR";
                        }
                        // Removes every ".txt" from the returned zip name, e.g. "abc.txt" becomes
                        // "abc", which is sent below as pcZipFileName.
                        var zipName = e.Result.ZipName.ToString().Replace(".txt", "");
                        var reportModel = new ReportPreviewModel() { ReportName = "LDMain.Web.Reports.ControlStatementReportDetl", ServiceClientFactory = ReportServiceFactory.Instance };
                        string lcIgnoreDecimalPoint = "Y";
                        var lcAscnOrder = chkAscendingOrder.IsChecked == true ? 1 : 0;
                        var lcGeneratedBy = e.p_OutputType;
                        // Each Y/N flag comes from a substring search of the selection criteria
                        // text, so one combo text holding several captions can turn on several
                        // flags.
                        var lcIncludeSubBrokerAc = "N";
                        if (cboSelectionCriteria.Text.Contains("Ignore Sub-Broker A/c"))
                        {
                            lcIncludeSubBrokerAc = "Y";
                        }
                        var lcApplyCreditMAc = "N";
                        if (cboSelectionCriteria.Text.Contains("Apply Credit in Margin A/c"))
                        {
                            lcApplyCreditMAc = "Y";
                        }
                        var lcIncludeLogicalStocks = "N";
                        if (cboSelectionCriteria.Text.Contains("Include Logical Stocks"))
                        {
                            lcIncludeLogicalStocks = "Y";
                        }

                        reportModel.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        reportModel.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        // Each exchange caption is trimmed and gets " Dr-Cr" appended, e.g. "X "
                        // becomes "X Dr-Cr".
                        reportModel.Parameters["lcExchange1"].Value = lcFirstexchange.Trim() + " Dr-Cr";
                        reportModel.Parameters["lcExchange2"].Value = lcSecondexchange.Trim() + " Dr-Cr";
                        reportModel.Parameters["lcExchange3"].Value = lcThirdexchange.Trim() + " Dr-Cr";
                        reportModel.Parameters["lcExchange4"].Value = lcFourthexchange.Trim() + " Dr-Cr";
                        reportModel.Parameters["lcExchange5"].Value = lcFifthexchange.Trim() + " Dr-Cr";
                        reportModel.Parameters["lcExchange6"].Value = lcSixthexchange.Trim() + " Dr-Cr";
                        // The dates go to the report as raw editor values, without conversion to
                        // DateTime.
                        reportModel.Parameters["lcDateStart"].Value = ddpStartDate.EditValue;
                        reportModel.Parameters["lcDateEnd"].Value = ddpEndDate.EditValue;
                        reportModel.Parameters["lcDatePOA"].Value = ddpPOADate.EditValue;
                        reportModel.Parameters["lcDateSPAN"].Value = ddpSPANDate.EditValue;
                        reportModel.Parameters["lcIncludeSubBrokerAc"].Value = lcIncludeSubBrokerAc;
                        reportModel.Parameters["lcApplyCreditMarginAc"].Value = lcApplyCreditMAc;
                        reportModel.Parameters["lcIncludeLogicalStocks"].Value = lcIncludeLogicalStocks;
                        reportModel.Parameters["lcIgnoreDecimalPoint"].Value = lcIgnoreDecimalPoint;
                        reportModel.Parameters["pcZipFileName"].Value = zipName;
                        // The parameters panel is hidden so the preview renders with the values
                        // set above and does not prompt the user.
                        reportModel.AutoShowParametersPanel = false;
                        PrintFactory.ShowReportWindow(reportModel);
                    }
                    else if (e.UserState == "Dos Preview" | e.UserState == "File" | e.UserState == "Printer")
                    {
                        if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                        {
                            // Maps the tag to an output code: File gives 2, Printer gives 1, and
                            // Dos Preview gets 4.
                            int lcOutputType = e.UserState == "File" ? 2 : e.UserState == "Printer" ? 1 : 4;
                            // Unlike Window Preview, these outputs pass the returned zip name and
                            // stream straight to PrintFactory.
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOutputType, null, true);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception here is logged under this method's name and is not rethrown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region BASIC BUTTONS
        /// <summary>
        /// Refresh enables the Excel button again and reloads the grid through DataCall with the
        /// "Screen" tag.
        /// </summary>
        private void BasicButtons_RefreshClick()
        {
            this.navCrud.EnableButton(AppControls.ButtonType.JustExcel, true);
            DataCall("Screen");
        }
        #region CLIENT CONTROL COMPLETED

        /// <summary>
        /// Completion of the client control data call, which fills the grid.
        /// </summary>
        void loWebSrv1_ClientControlCompleted(object sender, ClientControlCompletedEventArgs e)
        {
            // The handler detaches itself first, so it runs once for each time it is attached.
            mClient.ClientControlCompleted -= loWebSrv1_ClientControlCompleted;
            IsLoading = false;
            myFlipper.StopTimer();

            // Execute fills mClientControl only after ErrorHandle reports no error; if either
            // fails, the grid and the fields keep their previous values.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<Model.ClientControl>>(e.Result, e.Error, out mClientControl))
            {
                myFlipper.StopTimer();

                wndQueryFilter.IsCollapsed = true;

                // Keeps the output type, zip stream and base data file name in fields of the
                // control; e.g. a ZipName of "a.zip" gives lcDataFile "a".
                lcReportFile = e.p_OutputType;
                lcFileName = e.p_OutputType;
                mZipFile = e.Result.ZipStream;
                lcDataFile = System.IO.Path.GetFileNameWithoutExtension(e.Result.ZipName);
                _lstClientControl = mClientControl;

                // Each row copies the headers of grid columns 4 to 9 as its exchange labels, so
                // the grid must have at least ten columns or the indexing throws.
                mClientControl.ForEach(x =>
                {
                    x.LblFirstDrCr = grConClientControl.Columns[4].Header.ToString();
                    x.LblSecondDrCr = grConClientControl.Columns[5].Header.ToString();
                    x.LblThirdDrCr = grConClientControl.Columns[6].Header.ToString();
                    x.LblFourthDrCr = grConClientControl.Columns[7].Header.ToString();
                    x.LblFifthDrCr = grConClientControl.Columns[8].Header.ToString();
                    x.LblSixthDrCr = grConClientControl.Columns[9].Header.ToString();
                });

              

                grConClientControl.ItemsSource = mClientControl;
                // lnDR sums the positive OtherDrCr values and lnCR sums the negative ones and then
                // flips the sign; e.g. 50, -20 and -30 give a DR of 50, a CR of 50 and a total of
                // 0.
                double lnTotOtherDrCr = mClientControl.Sum(pkg => pkg.OtherDrCr);
                double lnDR = mClientControl.Where(el => el.OtherDrCr > 0).Sum(el => el.OtherDrCr);
                double lnCR = mClientControl.Where(el => el.OtherDrCr < 0).Sum(el => el.OtherDrCr);
                lnCR = lnCR * -1;
            }
        }
        #endregion CLIENT CONTROL COMPLETED
        #region EXCEL
        /// <summary>
        /// Exports the bound grid to Excel with a three-part header built from the filter controls.
        /// </summary>
        private void BasicButtons_ExcelClick()
        {
            try
            {
                //Option History
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the Excel action with the displayed date range through the option
                // history service; the asynchronous call is started here and its result is not
                // waited for.
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise Details - Control Statement - Excel Click, Start Date: " + ddpStartDate.DisplayText + " End Date: " + ddpEndDate.DisplayText, 1256, null);

                this.Cursor = Cursors.Wait;
                GridControl lGridControl = grConClientControl;
                // Convert.ToDateTime gives DateTime.MinValue for a null editor value and throws
                // for a value it cannot parse, which sends control to the catch block.
                DateTime lcFromDate = Convert.ToDateTime(ddpStartDate.EditValue);
                DateTime lcEndDate = Convert.ToDateTime(ddpEndDate.EditValue);
                DateTime lcPOADate = Convert.ToDateTime(ddpPOADate.EditValue);
                DateTime lcSPANDate = Convert.ToDateTime(ddpSPANDate.EditValue);
                DateTime lcMarketDate = Convert.ToDateTime(ddpMarketDate.EditValue);

                // The flags repeat the same substring checks that the print preview uses; the
                // dates are formatted as dd/MM/yyyy.
                string selCriteria = ("Ignore Firmnumber : " + (IsEntireCompany ? "Y" : "N")
                    + "  Ignore Sub-Broker : " + (cboSelectionCriteria.Text.Contains("Ignore Sub-Broker A/c") ? "Y" : "N")
                    + "  Apply Credit : " + (cboSelectionCriteria.Text.Contains("Apply Credit in Margin A/c") ? "Y" : "N")
                    + "  Include Beneficiary A/c : " + (cboSelectionCriteria.Text.Contains("Include Logical Stocks") ? "Y" : "N")
                    + "  POA Date :" + lcPOADate.ToString("dd/MM/yyyy")
                    + "  Span Date : " + lcSPANDate.ToString("dd/MM/yyyy")
                );

                // Each Entire flag replaces the control text with "All".
                string selCriteria1 = ("Zone : " + (IsEntireZone ? "All" : cbcZone.Text)
                    + "  Region : " + (IsEntireRegion ? "All" : leRegion.Text)
                    + "  Branch : " + (IsEntireBranch ? "All" : leBranch.Text)
                );

                // The period line and the two criteria lines are joined with "|" into a single
                // group description for the exporter.
                string groupDescribe = "Control Statement for the Period : " + lcFromDate.ToString("dd/MM/yyyy") + " To "
                    + lcEndDate.ToString("dd/MM/yyyy") + "|" + selCriteria + "|" + selCriteria1;

                // The check is on ItemsSource being null, not on the row count, so an empty bound
                // list still goes to the exporter.
                if (lGridControl.ItemsSource != null)
                {
                    // The row and colour condition strings are pipe-delimited and passed to
                    // ExportDataGrid as they stand.
                    string conditionRow = "ClientCode|ClientName";
                    string conditionCell = "Cyan|Yellow|";
                    string exportSucess = ExportToExcel.ExportDataGrid(lGridControl, "ControlStatement.xml",
                        "Control Statement", groupDescribe, CurrentCompany.Telnofen,
                        conditionRow, conditionCell, AppResources.XLVersion);
                    // A non-blank return string is shown to the user as an information message.
                    if (!string.IsNullOrWhiteSpace(exportSucess))
                        MessageHelper.Show(exportSucess, "Information Window");
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    this.Cursor = Cursors.Arrow;
                    MessageHelper.Show("No records found for Export to Excel");
                }
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
      
        #endregion
        #region GRID VIEW COLUMNS

        private void grVwClientControl_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            try
            {
                if (e.MenuType == DevExpress.Xpf.Grid.GridMenuType.Column)
                {
                }
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion GRIDVIEW COLULMNS
        #endregion BASIC BUTTONS

        #region ADVANCED SELECTION
        /// <summary>
        /// Puts the filter controls into their current state, reloads the lists and opens the
        /// advanced selection dialog.
        /// </summary>
        private void BasicButtons_AdvSelClick()
        {
            // Each Entire flag disables its control and writes the stored filter text back into
            // it; when a flag is off, the control is enabled and gets the same stored text.
            if (IsEntireCompany)
            {

                cbcFirm.IsEnabled = false;

            }
            else
            {
                cbcFirm.IsEnabled = true;
            }
            if (IsEntireZone)
            {
                cbcZone.IsEnabled = false;
                cbcZone.Text = this.lcZoneFilter;
            }
            else
            {
                cbcZone.IsEnabled = true;
                // For a specific zone, SelectedText is set as well as Text, so the stored zone is
                // shown as the selection.
                cbcZone.SelectedText = this.lcZoneFilter;
                cbcZone.Text = this.lcZoneFilter;
            }
            if (IsEntireRegion)
            {
                leRegion.IsEnabled = false;
                leRegion.Text = this.lcRegionFilter;
            }
            else
            {
                leRegion.IsEnabled = true;
                leRegion.Text = this.lcRegionFilter;
            }
            if (IsEntireBranch)
            {
                leBranch.IsEnabled = false;
                leBranch.Text = this.lcBranchFilter;
            }
            else
            {
                leBranch.IsEnabled = true;
                leBranch.Text = this.lcBranchFilter;
            }
            // IsLoading is set before the asynchronous load; the FillDetails callback clears it
            // once the lists are bound.
            this.IsLoading = true;
            FillDetails();

            // A new window is created on each click with lytQueryFilter as its content; ShowDialog
            // blocks until that window closes.
            WndAdvSelection1 = new DXWindow();
            WndAdvSelection1.Title = this.Title + " Print Window";
            WndAdvSelection1.Top = 0;
            WndAdvSelection1.Left = 0;
            WndAdvSelection1.WindowStartupLocation = WindowStartupLocation.CenterScreen;
            WndAdvSelection1.ResizeMode = ResizeMode.NoResize;
            WndAdvSelection1.SizeToContent = SizeToContent.WidthAndHeight;
            WndAdvSelection1.HorizontalAlignment = HorizontalAlignment.Left;
            WndAdvSelection1.VerticalAlignment = VerticalAlignment.Center;
            WndAdvSelection1.Content = lytQueryFilter;
            this.WndAdvSelection._CurrActionControl = navAdvnCrud;
            WndAdvSelection1.ShowDialog();
        }
        /// <summary>
        /// Cancel reloads the lists and hides the dialog without applying a selection.
        /// </summary>
        private void btnSrchClientCncl_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                FillDetails();
                WndAdvSelection1.Hide();
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        public void FillDetails()
        {
            try
            {
                // Each call creates a new client, stores it in mClient and attaches an anonymous
                // completion handler to it.
                mClient = ServiceFactory.CreateQuanevoDataClient();
                mClient.ClientControlDetailsCompleted += delegate(object src, ClientControlDetailsCompletedEventArgs e)
                {

                    List<Model.ListContainer> lstContainer = null;
                    // The container list is read by position: 0 regions, 1 zones, 2 branches, 4
                    // firms, 5 families, 6 subfamilies, 7 team leaders, 8 introducers, 9
                    // relationships and 10 dealers; index 3 is not read.
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out lstContainer))
                    {
                        List<Model.GetRegionMaster> RegMstr = DeCompressor.Execute<List<Model.GetRegionMaster>>(lstContainer[0].ListItem, string.Empty);
                        var rg = RegMstr.OrderBy(f => f.CROCODE);
                        this.leRegion.ItemsSource = RegMstr; ;
                        // The region list is deserialized again into _Regioncode for the
                        // DataSelection calls; only its last entry gets the PropertyChanged
                        // handler.
                        _Regioncode = DeCompressor.Execute<List<Model.GetRegionMaster>>(lstContainer[0].ListItem, string.Empty);
                        _Regioncode.Last().PropertyChanged += RegionMaster_PropertyChanged;
                        leRegion.SelectAllItems();
                        List<Model.GetBranchMaster> _BranMstr = DeCompressor.Execute<List<Model.GetBranchMaster>>(lstContainer[2].ListItem, string.Empty);
                        var br = _BranMstr.OrderBy(f => f.BRANCHCODE);
                        this.leBranch.ItemsSource = _BranMstr;
                        _Branchcode = DeCompressor.Execute<List<Model.GetBranchMaster>>(lstContainer[2].ListItem, string.Empty);
                        _Branchcode.Last().PropertyChanged += _Branchcode_PropertyChanged;
                        // FirstOrDefault on an empty branch list returns null, so this line needs
                        // at least one branch or it throws.
                        leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                        leBranch.SelectAllItems();

                        // Zones load only when lcZoneFilter is blank after trimming; with a stored
                        // zone, cbcZone keeps its items and no handler is attached here.
                        // lcZoneFilter must not be null.
                        if (lcZoneFilter.Trim() == string.Empty)
                        {
                            List<Model.GetZonalMaster> ZnMstr = DeCompressor.Execute<List<Model.GetZonalMaster>>(lstContainer[1].ListItem, string.Empty);
                            var rz = ZnMstr.OrderBy(f => f.CZOCODE);
                            this.cbcZone.ItemsSource = ZnMstr;
                            _ZonalMaster = DeCompressor.Execute<List<Model.GetZonalMaster>>(lstContainer[1].ListItem, string.Empty);
                            cbcZone.SelectedIndexChanged += cbcZone_SelectedIndexChanged;
                            cbcZone.DisplayMember = "CZOCODE";
                            cbcZone.ValueMember = "CZONAME";
                            // SelectedIndex is set after the handler is attached, so a change to
                            // the first zone reaches cbcZone_SelectedIndexChanged.
                            cbcZone.SelectedIndex = 0;
                            cbcZone.SelectAllItems();
                        }
                        // The family list is bound, sorted by FIBSACCT, to both the start and end
                        // code pickers, and their text is then cleared.
                        _Familycode = DeCompressor.Execute<List<Model.GetFamilyMaster>>(lstContainer[5].ListItem, string.Empty);
                        leStartCode.ItemsSource = _Familycode.OrderBy(f => f.FIBSACCT);
                        leEndCode.ItemsSource = _Familycode.OrderBy(f => f.FIBSACCT);
                        leStartCode.Text = string.Empty;
                        leEndCode.Text = string.Empty;
                        _SubFamilycode = DeCompressor.Execute<List<Model.GetSubfamily>>(lstContainer[6].ListItem, string.Empty);
                        _TeamLeadercode = DeCompressor.Execute<List<Model.GetTeamLeaderMaster>>(lstContainer[7].ListItem, string.Empty);
                        _Introducercode = DeCompressor.Execute<List<Model.GetIntroducerMaster>>(lstContainer[8].ListItem, string.Empty);
                        _Relationshipcode = DeCompressor.Execute<List<Model.GetRelationshipMaster>>(lstContainer[9].ListItem, string.Empty);
                        _Dealercode = DeCompressor.Execute<List<Model.GetDealerMaster>>(lstContainer[10].ListItem, string.Empty);
                        cbcFirm.ItemsSource = DeCompressor.Execute<List<Model.GetFirmMaster>>(lstContainer[4].ListItem, string.Empty);
                        List<Model.GetFirmMaster> _entityMaster = DeCompressor.Execute<List<Model.GetFirmMaster>>(lstContainer[4].ListItem, string.Empty);
                        // Scans every firm and keeps the last index whose CUSERFIRMCODE equals the
                        // current firm, e.g. matches at 1 and 3 select 3; with no match, the
                        // selection stays as it was.
                        for (int loPtr = 0; !(loPtr > _entityMaster.Count - 1); loPtr++)
                        {
                            if (_entityMaster[loPtr].CUSERFIRMCODE == CurrentCompany.Firmnumber)
                            {
                                cbcFirm.SelectedIndex = loPtr;
                            }
                        }
                        // IsLoading is cleared only on a successful load; on an error it stays
                        // set.
                        IsLoading = false;
                    }
                };
                // Starts the load with a null user state; the handler above runs when the reply
                // arrives.
                mClient.ClientControlDetailsAsync(null); 
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Checks the zone choice when its popup closes before the region and branch lists are
        /// narrowed.
        /// </summary>
        private void cbcZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // An empty zone clears the region and branch text. Focus is queued through the
                // dispatcher so it runs after the popup has finished closing.
                if (cbcZone.Text == "")
                {
                    ErrorWindow.Result loResult = MessageHelper.Show("Please Select Zone");
                    leRegion.Text = "";
                    leBranch.Text = "";
                    this.Dispatcher.BeginInvoke(new Action(() => { this.cbcZone.Focus(); }));
                    return;
                }
                DataSelection.cbcZone_PopupClosed(sender, e, leRegion, leBranch, cbcZone);
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void cbcZone_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Narrows the region and branch controls to the chosen zone, using the lists
                // stored by FillDetails; before that load they are unset.
                DataSelection.cbcZoneSelectedValue(cbcZone, leRegion, _Regioncode, _Branchcode, leBranch, _ZonalMaster);
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                // After a failure is logged, focus returns to the zone box so the user can choose
                // again.
                this.cbcZone.Focus();
            }
        }
        private void cbcZone_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                // The space key toggles the zone popup: it closes it if it is open and opens it
                // otherwise.
                if (e.Key == Key.Space)
                {
                    if (cbcZone.IsPopupOpen)
                    {
                        cbcZone.ClosePopup();
                    }
                    else
                    {
                        cbcZone.ShowPopup();
                    }
                }
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // Narrows the branch control to the chosen regions, using the stored branch and
                // region lists.
                DataSelection.leRegionPopupClosed(leBranch, leRegion, _Branchcode, _Regioncode);
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // Syncs the branch and region controls after the branch choice, using the stored
                // branch list.
                DataSelection.leBranchPopupClosed(leBranch, leRegion, _Branchcode);
            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion ADVANCED SELECTION
    }
}
