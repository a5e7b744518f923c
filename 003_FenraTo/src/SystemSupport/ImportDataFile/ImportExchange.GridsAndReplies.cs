/*
 * Builds grid column layouts and handles the replies of asynchronous service calls for an exchange
 * import screen. Each reply handler first unsubscribes itself, clears IsLoading, and checks the
 * reply with DeCompressor.ErrorHandle and DeCompressor.Execute. Only then does it bind the decoded
 * lists to grdImportExchange or to extra result tabs in tabDemat. The handlers share several
 * fields: grid1, dxTab, rowhandle, myTimer and the cached lists. The margin merge casts
 * grdImportExchange.ItemsSource to a settlement-master list, so that grid must already hold such a
 * list. FindSampleFiles either asks the addon service for a sample file or looks one up in the
 * preloaded loSampleFiles list.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.MasterProxy;
using Microsoft.Win32;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Xceed.Wpf.Toolkit;
using Model;
using FenraTo.LDErrorWriter;
using TalteTra;
using System.Reflection;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : BaseControl, IBaseControl
    {
        private void FindSampleFiles()
        {
            Model.SampleFiles lsampleFile = new Model.SampleFiles();
            string lsFileName = string.Empty;
            string lsFileName1 = string.Empty;

            // The selected row must be an ExchSpanMarginSC; with no selection, or a row of another
            // type, the method returns without doing anything.
            var obj = ((DevExpress.Xpf.Grid.DataControlBase)grdImportExchange).SelectedItem as Model.ExchSpanMarginSC;
            if (obj == null) return;
            // Resets the flag on every call. The only line that sets it back to true is the local
            // lookup further down, so service-backed options leave it false here.
            obj.IsFileExists = false;
            lsampleFile = new Model.SampleFiles();
            lsFileName = "";
            lsFileName1 = "";

            // Options 2331, 2858 and 2341 ask the addon service for the file by a built name.
            // Every other option searches the preloaded loSampleFiles list for a fixed file name.
            if (OptionName == "brImpindfile2331")
            {
                if (obj.Nselect == true)
                {
                    // With EXCHCODE "10" and GROUPNAME "FO", the two names are "10-FO-File1" and
                    // "10-FO-File2". The service then receives "Exchange-Obligation-10-FO-File1"
                    // and the matching File2 name.
                    lsFileName = obj.EXCHCODE + "-" + obj.GROUPNAME + "-File1";
                    lsFileName1 = obj.EXCHCODE + "-" + obj.GROUPNAME + "-File2";
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getSampleFilesCompleted += new EventHandler<FenraTo.AddonProxy.getSampleFilesCompletedEventArgs>(mOptionHistory_getSampleFiles1Completed);
                    mOptionHistory.getSampleFilesAsync("Exchange-Obligation-" + lsFileName, "Tab Delimited", this, null);
                    // A second client is created so the second request gets its own completed
                    // handler. Afterwards mOptionHistory refers only to this later client.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getSampleFilesCompleted += new EventHandler<FenraTo.AddonProxy.getSampleFilesCompletedEventArgs>(mOptionHistory_getSampleFiles2Completed);
                    mOptionHistory.getSampleFilesAsync("Exchange-Obligation-" + lsFileName1, "Tab Delimited", this, null);
                }
                // The names are filled only when Nselect is true, so an unselected row reaches
                // this message with both names still empty.
                if (string.IsNullOrWhiteSpace(lsFileName + lsFileName1))
                    MessageHelper.Show("Sample File not available for the selected criteria");
            }
            else if (OptionName == "brImpindfile2858")  //stamp_file
            {
                if (obj.Nselect == true)
                {
                    lsFileName = obj.EXCHCODE;
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getSampleFilesCompleted += new EventHandler<FenraTo.AddonProxy.getSampleFilesCompletedEventArgs>(mOptionHistory_getSampleFiles1Completed);
                    mOptionHistory.getSampleFilesAsync("Exchange-Stamp-File-" + lsFileName, "Tab Delimited", this, null);
                }
                // Same rule as the obligation branch: the name stays empty unless the row is
                // selected.
                if (string.IsNullOrWhiteSpace(lsFileName))
                    MessageHelper.Show("Sample File not available for the selected criteria");
            }
            else if (OptionName == "brImpindfile2341")
            {
                if (obj.Nselect == true)
                {
                    // TrType is optional. EXCHCODE "10" with TrType "T" gives "10-T", while a
                    // blank TrType gives just "10".
                    lsFileName = obj.EXCHCODE + (string.IsNullOrWhiteSpace(obj.TrType) ? "" : "-" + obj.TrType);
                    if (!string.IsNullOrWhiteSpace(lsFileName))
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.getSampleFilesCompleted += new EventHandler<FenraTo.AddonProxy.getSampleFilesCompletedEventArgs>(mOptionHistory_getSampleFiles1Completed);
                        mOptionHistory.getSampleFilesAsync("Settlement-Master-Import-" + lsFileName, "Tab Delimited", this, null);
                    }
                    else
                        MessageHelper.Show("Sample File not available for the selected criteria");
                }
            }
            else
            {
                // If loSampleFiles is null, or the row is not selected, nothing is looked up and
                // no message is shown.
                if (obj.Nselect == true && loSampleFiles != null)
                {
                    if (OptionName == "brImpindfile2342")  //bse Bhav File
                    {
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "BSE-Bhavcopy-File").FirstOrDefault();
                    }
                    else if (OptionName == "brImpindfile2735")  //caltatra Bhav file
                    {
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "CALTATRA-Bhavcopy-File").FirstOrDefault();
                    }
                    else if (OptionName == "brImpindfile2442")  //NseTm file
                    {
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "NSE-TM-Bhavcopy-File").FirstOrDefault();
                    }
                    else if (OptionName == "brImpindfile2538")  //nse fo fill bhav copy file
                    {
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "NSE-FO-File-Bhavcopy-File").FirstOrDefault();
                    }
                    else if (OptionName == "brImpindfile2539")  //NSE FO Security Bhavcopy 
                    {
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "NSE-FO-Security-Bhavcopy-File").FirstOrDefault();
                    }
                    else if (OptionName == "braddonpart22504")
                    {
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "Bhavcopy-File-BSE").FirstOrDefault();
                    }
                    else
                    {
                        // Any option not matched above falls back to this file name.
                        lsampleFile = loSampleFiles.Where(p => p.CFILENAME == "Bhavcopy-File-NSE-FO").FirstOrDefault();
                    }
                    // FirstOrDefault returns null when no entry has the wanted CFILENAME, so the
                    // message is shown instead of the flag being set.
                    if (lsampleFile != null) obj.IsFileExists = true;
                    else MessageHelper.Show("Sample File not available for the selected criteria");
                }
            }
        }

        private void mOptionHistory_getSampleFiles1Completed(object sender, FenraTo.AddonProxy.getSampleFilesCompletedEventArgs e)
        { }

        private void mOptionHistory_getSampleFiles2Completed(object sender, FenraTo.AddonProxy.getSampleFilesCompletedEventArgs e)
        { }

        /// <summary>
        /// Builds a new tab item, grid and view on every call, and stores them in the shared dxTab,
        /// grid1 and dgv1 fields. The exposure reply handler then fills these fields and adds them
        /// to tabDemat.
        /// </summary>
        private void ExposureGridGenerator()
        {
            string GridColumn = string.Empty;
            string GridFieldName = string.Empty;
            string AllowEditing = string.Empty;
            string GridColumnWidth = string.Empty;
            string GridFieldType = string.Empty;
            string AllowFocused = string.Empty;

            TabItemDematMain.Visibility = System.Windows.Visibility.Visible;
            TabItemDematMain.Header = "Exposure Margin";
            dxTab = new DevExpress.Xpf.Core.DXTabItem { Header = "Exposure Margin Details" };
            grid1 = new DevExpress.Xpf.Grid.GridControl { HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch, VerticalAlignment = System.Windows.VerticalAlignment.Stretch };
            dgv1 = new EvraNex { ShowTotalSummary = true, ShowGroupPanel = false };
            grid1.View = dgv1;

            grdColumnGenerate = new SearchBox();

            // The six pipe-separated specs line up by position, so each needs four entries. For
            // example, the first column is "Sr.No.", bound to NSRNO with type "N", width 50,
            // focusable and not editable.
            GridColumn = "Sr.No.|Symbol|MvmMargin|Remark";
            GridFieldName = "NSRNO|CSYMBOL|NMVMMARGIN|CRECORDFOUND";
            GridFieldType = "N|C|N2|C";
            GridColumnWidth = "50|150|80|50";
            AllowFocused = "Y|Y|Y|Y";
            AllowEditing = "N|N|N|N";

            grdColumnGenerate.Generate(GridColumn, GridFieldName, AllowFocused, GridColumnWidth, GridFieldType, AllowEditing, grid1, "", false, "", "");
        }

        /// <summary>
        /// Rebuilds the columns of the shared search popup for the lookup chosen by Flagserach. For
        /// values 2 and 3, OptionName also picks the layout.
        /// </summary>
        private void SearchGridColumnGenerator()
        {
            // Clearing the columns and the filter first keeps a layout or filter from an earlier
            // lookup from carrying over.
            search.Columns.Clear();
            search.GridControl.FilterString = string.Empty;
            string GridColumn = string.Empty;
            string GridFieldName = string.Empty;
            string AllowEditing = string.Empty;
            string GridColumnWidth = string.Empty;
            string GridFieldType = string.Empty;
            string AllowFocused = string.Empty;
            search.Title = "Account Search";

            // For a Flagserach value other than 1, 2 or 3, all specs stay empty and Generate is
            // still called with them.
            if (Flagserach == 1)
            {
                GridColumn = "Client Code|Client Name|Branch Code|Terminal Code";
                GridFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                AllowFocused = "Y|Y|Y|Y";
                GridColumnWidth = "150|320|100|100";
                GridFieldType = "C|C|C|C";
                AllowEditing = "N|N|N|N";
            }
            else if (Flagserach == 2)
            {
                if (OptionName == "brexpindfl2884")
                {
                    GridColumn = "POA Code| POA Id";
                    GridFieldName = "OOWNCODE|FIBSACCT";
                    AllowFocused = "Y|Y";
                    GridColumnWidth = "120|300";
                    GridFieldType = "C|C";
                    AllowEditing = "N|N";
                }
                else
                {
                    GridColumn = "Scrip Code| Security Name|Expiry Date|Symbol";
                    GridFieldName = "OOWNCODE|FIBSACCT|EXPIRYDATE|CSYMBOL";
                    AllowFocused = "Y|Y|Y|Y";
                    GridColumnWidth = "120|300|100|100";
                    // Expiry Date is the only column here typed "D"; the other three are "C".
                    GridFieldType = "C|C|D|C";
                    AllowEditing = "N|N|N|N";
                }
            }
            else if (Flagserach == 3)
            {
                if (OptionName == "brexpindfl2884")
                {
                    GridColumn = "Depository Code|Depository Name|Depository ID";
                    GridFieldName = "CDPCODE|CPLEDGEENAME|CDPID";
                    AllowFocused = "Y|Y|Y";
                    GridColumnWidth = "150|300|170";
                    GridFieldType = "C|C|C";
                    AllowEditing = "N|N|N";
                }
                else
                {
                    GridColumn = "Depository Code|Depository Name|Depository Type";
                    GridFieldName = "DpCode|DepositoryName|Depository";
                    AllowFocused = "Y|Y|Y";
                    GridColumnWidth = "150|300|170";
                    GridFieldType = "C|C|C";
                    AllowEditing = "N|N|N";
                }
            }
            mSearchBox.Generate(GridColumn, GridFieldName, AllowFocused, GridColumnWidth, GridFieldType, AllowEditing, search.GridControl, "", false, "", "");

            GridColumn = null;
            GridFieldName = null;
            AllowEditing = null;
            GridColumnWidth = null;
            GridFieldType = null;
            AllowFocused = null;
        }
        /// <summary>
        /// Handles the depository master reply. The UserState token given when the call was started
        /// decides whether the list fills the search popup or the details of the grid row at
        /// rowhandle.
        /// </summary>
        private void mClientDt_GetDiectDPmasterCompleted(object sender, FenraTo.MasterProxy.GetDiectDPmasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Removing the handler with a new delegate for the same method works because
                // delegates compare by target and method. This keeps the handler from running
                // twice when the call is subscribed again.
                mClientDt.GetDiectDPmasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClientDt_GetDiectDPmasterCompleted);
                List<Model.ListContainer> lstlist = null;
                search.GridControl.ShowLoadingPanel = false;
                // The result is used only if no error was reported and the payload decoded.
                // Execute writes the decoded containers into lstlist through the out parameter.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstlist, true, "", ""))
                {
                    // The depository rows are packed inside the first container's ListItem.
                    _DpmasterDetails = DeCompressor.Execute<List<Model.DpMasterSC>>(lstlist[0].ListItem, "");

                    if (e.UserState == "DpSerch")
                    {
                        if (_DpmasterDetails.Count > 0 && _DpmasterDetails != null)
                        {
                            // The popup receives a new list built by ToList, not the cached
                            // _DpmasterDetails list itself.
                            search.ItemsSource = _DpmasterDetails.ToList();
                        }
                        else
                        {
                            search.ItemsSource = _DpmasterDetails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }

                    else if (e.UserState == "DpLost")
                    {
                        if (_DpmasterDetails.Count > 0 && _DpmasterDetails != null)
                        {
                            // Writes the depository name and type of the first match into the row
                            // named by the rowhandle field, then moves focus back to that row's
                            // name column.
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["FIBSACCT"], _DpmasterDetails.FirstOrDefault().DepositoryName);
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["CDEPOSITORY"], _DpmasterDetails.FirstOrDefault().Depository);

                            grdImportExchange.CurrentColumn = grdImportExchange.Columns["FIBSACCT"];
                            tblImportExchange.FocusedRowHandle = rowhandle;
                            grdImportExchange.Focus();

                            string DpType = _DpmasterDetails.FirstOrDefault().DpCode;

                            // For the DP codes listed here the stock-holding column becomes
                            // read-only and its value is left as it is.
                            if (DpType == "IN300011" || DpType == "IN300888" || DpType == "IN301127" || DpType == "IN301330" || DpType == "16010100" || DpType == "IN301135" || DpType == "IN301135" || DpType == "IN301022" || DpType == "16010105"
                                || DpType == "16010102" || DpType == "IN302025" || DpType == "IN301330")
                            {
                                gcStocHold.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                            else
                            {
                                // For any other DP code the stock-holding cell is reset to 0
                                // before the column is opened for editing.
                                grdImportExchange.SetCellValue(rowhandle, gcStocHold, 0);
                                gcStocHold.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                            // The reason dropdown lists only the _Dpperson entries whose
                            // CDepository equals the depository of the first match.
                            ccboReson.ItemsSource = _Dpperson.Where(x => x.CDepository == _DpmasterDetails.FirstOrDefault().Depository).ToList();
                        }
                        else
                        {
                            // An unknown DP ID blanks the code, name and depository cells with a
                            // single space and returns the cursor to the code column.
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["COOWNCODE"], " ");
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["FIBSACCT"], " ");
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["CDEPOSITORY"], " ");
                            grdImportExchange.CurrentColumn = grdImportExchange.Columns["COOWNCODE"];
                            tblImportExchange.FocusedRowHandle = rowhandle;
                            MessageHelper.Show("DP ID not found", "No Data", grdImportExchange);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // On an exception the loading state is cleared and the error is logged, and the
                // grid is left as it was.
                IsLoading = false;

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads settlement master rows into the main grid. The margin-details reply later casts
        /// that grid's source back to this list type.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            IsLoading = false;
            List<Model.getSettlementMaster> orows = new List<Model.getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.getSettlementMaster>>(e.Result, out orows, true, "", ""))
            {
                // Only rows with group code FU or FB are shown. If none match, the grid keeps its
                // previous source and a message is shown instead.
                List<Model.getSettlementMaster> _Exp = orows.Where(p => p.GROUPCODE == "FU" || p.GROUPCODE == "FB").ToList();
                if (_Exp.Count > 0) grdImportExchange.ItemsSource = _Exp;
                else MessageHelper.Show("No Details Exist for criteria Selected by You.");
            }
        }

        /// <summary>
        /// The first returned container fills the main grid, and each later container becomes its
        /// own margin tab.
        /// </summary>
        private void mClient_ImportExposureMarginCompleted(object sender, FenraTo.SystemSupportProxy.ImportExposureMarginCompletedEventArgs e)
        {
            mClient.ImportExposureMarginCompleted -= new EventHandler<FenraTo.SystemSupportProxy.ImportExposureMarginCompletedEventArgs>(mClient_ImportExposureMarginCompleted);
            List<Model.ListContainer> orows = null;
            IsLoading = false;
            try
            {

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out orows, true, "", ""))
                {
                    // Keeps the header of the last created tab so that earlier result tabs with
                    // the same header can be found and removed.
                    string header = dxTab.Header.ToString();
                    for (int i = 0; i < tabDemat.Items.Count; i++)
                    {
                        // SelectedIndex is set first so that SelectedTabItem refers to the tab at
                        // index i when its header is compared.
                        tabDemat.SelectedIndex = i;
                        if (header.ToString().Equals(tabDemat.SelectedTabItem.Header.ToString()))
                        {
                            tabDemat.RemoveTabItem(i);
                        }
                    }
                    // Starts at 1 because orows[0] holds the main grid rows. With three
                    // containers, two margin tabs are built.
                    for (int i = 1; i < orows.Count; i++)
                    {
                        grid1 = new DevExpress.Xpf.Grid.GridControl();
                        // ExposureGridGenerator replaces grid1 and dxTab with new instances, so
                        // each loop pass adds a separate tab.
                        ExposureGridGenerator();
                        List<Model.ExposureMarginSC> items = DeCompressor.Execute<List<Model.ExposureMarginSC>>(orows[i].ListItem, "");
                        grid1.ItemsSource = items;

                        // The tab title comes from the first row's Exchange. An empty list makes
                        // items[0] throw, which lands in the catch, where the timer is stopped and
                        // the error is logged.
                        dxTab.Header = items[0].Exchange + " - Margin";
                        dxTab.Content = grid1;
                        tabDemat.Items.Add(dxTab);
                    }

                    IsLoading = false;
                    myTimer.StopTimer();
                    grdImportExchange.RefreshData();
                    // The main grid is bound only after all margin tabs are added.
                    grdImportExchange.ItemsSource = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(orows[0].ListItem, "");
                }
                else
                {
                    myTimer.StopTimer();
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                myTimer.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Replaces the main grid with the returned span margin rows. An empty or null list leaves
        /// the grid as it was.
        /// </summary>
        private void mClient_TerminalUpdateCompleted(object sender, FenraTo.SystemSupportProxy.TerminalUpdateCompletedEventArgs e)
        {
            try
            {
                mClient.TerminalUpdateCompleted -= new EventHandler<FenraTo.SystemSupportProxy.TerminalUpdateCompletedEventArgs>(mClient_TerminalUpdateCompleted);
                IsLoading = false;
                List<Model.ListContainer> orows = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out orows, true, "", ""))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(orows[0].ListItem, "");
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        grdImportExchange.RefreshData();
                        grdImportExchange.ItemsSource = _ExchSpanMar;
                        // After rebinding, focus goes to the first column so the user can continue
                        // from the top of the list.
                        grdImportExchange.CurrentColumn = grdImportExchange.Columns[0];
                        grdImportExchange.Focus();
                    }
                }
                // The timer is stopped whether or not the reply carried rows.
                myTimer.StopTimer();
            }
            catch (Exception ex)
            {
                myTimer.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The main grid receives the ExchSpanMarginSC rows from orows[0], and each selected row
        /// gets a tab built from its own result container.
        /// </summary>
        private void mClient_CALTATRAContractSCCompleted(object sender, FenraTo.SystemSupportProxy.CALTATRAContractSCCompletedEventArgs e)
        {
            mClient.CALTATRAContractSCCompleted -= new EventHandler<FenraTo.SystemSupportProxy.CALTATRAContractSCCompletedEventArgs>(mClient_CALTATRAContractSCCompleted);
            List<Model.ListContainer> orows = null;
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out orows, true, "", ""))
                {
                    // Old tabs are searched for only when the shared dxTab already has a header.
                    if (dxTab.Header != null)
                    {


                        string header = dxTab.Header.ToString();
                        for (int i = 0; i < tabDemat.Items.Count; i++)
                        {
                            tabDemat.SelectedIndex = i;
                            if (header.ToString().Equals(tabDemat.SelectedTabItem.Header.ToString()))
                            {
                                tabDemat.RemoveTabItem(i);
                            }
                        }
                    }
                    // With no containers, the grid is left unchanged and only the loading state
                    // and timer are reset.
                    if (orows.Count > 0)
                    {
                        grdImportExchange.RefreshData();
                        List<Model.ExchSpanMarginSC> items = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(orows[0].ListItem, "");
                        grdImportExchange.ItemsSource = items;
                        if (items.Count > 0)
                        {
                            for (int i = 0; i < items.Count; i++)
                            {
                                if (items[i].Nselect == true)
                                {
                                    grid1 = new DevExpress.Xpf.Grid.GridControl();
                                    CALTATRAGridGenerator();
                                    // The result for item i sits at orows[i + 1], matched by the
                                    // item's position rather than by how many rows are selected.
                                    // With rows 0 and 2 selected out of three, orows[1] and
                                    // orows[3] are read.
                                    List<Model.CALTATRAContract> result = DeCompressor.Execute<List<Model.CALTATRAContract>>(orows[i + 1].ListItem, "");
                                    grid1.ItemsSource = result;
                                    // Each tab is titled with the row's EXCHCODE followed by "
                                    // Exchange Details".
                                    dxTab.Header = items[i].EXCHCODE.ToString() + " Exchange Details";
                                    dxTab.Content = grid1;
                                    tabDemat.Items.Add(dxTab);
                                }
                            }
                        }
                    }
                    IsLoading = false;
                    myTimer.StopTimer();
                }
            }
            catch (Exception ex)
            {
                myTimer.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Merges the returned margin figures into the settlement rows that are already bound to
        /// the main grid, instead of replacing the grid's source.
        /// </summary>
        private void mClient_getMarginDetailsCompleted(object sender, FenraTo.SystemSupportProxy.getMarginDetailsCompletedEventArgs e)
        {
            mClient.getMarginDetailsCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getMarginDetailsCompletedEventArgs>(mClient_getMarginDetailsCompleted);
            List<Model.getSettlementMaster> orows = new List<Model.getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.getSettlementMaster>>(e.Result, out orows, true, "", ""))
            {

                // Assumes the grid still holds the List<getSettlementMaster> bound by the
                // settlement-details reply. A different source type makes this cast throw.
                List<Model.getSettlementMaster> itemsource = (List<Model.getSettlementMaster>)grdImportExchange.ItemsSource;


                foreach (var item in orows)
                {
                    // Every settlement row is matched against four fixed combinations:
                    // FU/20/OPTIDX, SU/10/OPTSTK, FU/20/OPTSTK and OT/20/OPTSTK. Only rows with
                    // the same group, exchange and series as the current result item are updated,
                    // so each matched row takes the DELTAADD, SHORT, LONG and DELTASUB values of
                    // its own returned row. If the result list is empty, no row is touched.
                    itemsource.Where(p => p.GROUPCODE == item.GROUPCODE && p.EXCHCODE == item.EXCHCODE && p.SERIES == item.SERIES && (p.GROUPCODE == "FU" && p.EXCHCODE == "20" && p.SERIES == "OPTIDX" || p.GROUPCODE == "SU" && p.EXCHCODE == "10" && p.SERIES == "OPTSTK" || p.GROUPCODE == "FU" && p.EXCHCODE == "20" && p.SERIES == "OPTSTK" || p.GROUPCODE == "OT" && p.EXCHCODE == "20" && p.SERIES == "OPTSTK")).ToList().ForEach(p =>
                    {
                        p.DELTAADD = item.DELTAADD;
                        p.SHORT = item.SHORT;
                        p.LONG = item.LONG;
                        p.DELTASUB = item.DELTASUB;
                    });

                }
                // Pending cell edits are committed before the merged list is bound again, and the
                // same list instance is rebound so the grid shows the changed values.
                tblImportExchange.CommitEditing();
                grdImportExchange.ItemsSource = itemsource;
                MessageHelper.Show("Completed Successfully");

            }
            // The loading state is cleared even when the reply failed or could not be decoded; in
            // that case no rows are changed and no message is shown.
            IsLoading = false;
        }

    }
}
