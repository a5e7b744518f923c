/*
 * Exports the holdings grid to an Excel file, narrows the zone, region and branch lookup lists as
 * selections change, and handles the completion events of the asynchronous service calls that fill
 * grids, combos and tabs or deliver zip and print files. Most completion handlers detach
 * themselves, clear the loading state, pass the call's error through DeCompressor.ErrorHandle and
 * only then unpack the result. The handlers share state through form fields: grConIDDetails is
 * filled by the holding summary handler and read by the Excel export, and _Region and _Branch are
 * the full master lists that the filter methods narrow. The benlist fields and the print-option
 * field also carry state between calls.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using AppControls;
using System.Windows.Resources;
using System.Windows.Markup;
using System.IO;
using System.ComponentModel;
using FenraTo;
using Model;
using System.Reflection;
using TalteTra;
using System.Windows.Forms;
using FenraTo.Common;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.Printing;
using System.ServiceModel;
using System.ServiceModel.Channels;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrintingLinks;
using DevExpress.XtraPrinting.Preview.Native;

using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.LDErrorWriter;


namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    public partial class BeneficiaryAccounts : BaseControl, IBaseControl
    {
        /// <summary>
        /// Exports grConIDDetails through ExportToExcel, using a report header and file name chosen
        /// by OptionName. It then logs the menu use through an asynchronous OptionHistory call and
        /// shows the exporter's returned text.
        /// </summary>
        private void btnBasic_Excelclick()
        {
            try
            {
                // Export runs only when the grid has a bound source; otherwise a "Data Not Found"
                // message is shown and nothing else happens.
                if (grConIDDetails.ItemsSource != null)
                {
                    // Controls stay disabled while the export runs; both the normal path and the
                    // catch block re-enable them, so the screen is not left locked after a
                    // failure.
                    StartLoadingPanel("Exporting Excel");
                    Enabledisablecontrol(false);
                    // These report fields are cleared so values from a previous export do not
                    // carry over; the colour field and colour are passed to the exporter as empty
                    // strings.
                    this.sRepHdr = string.Empty;
                    this.lcColorField = string.Empty;
                    this.lcColor = string.Empty;
                    this.lcStr = string.Empty;
                    // OptionName selects the menu identity written to option history, plus the
                    // report header and file name. Any name that matches none of the three holding
                    // options falls through to the stock ageing branch.
                    if (OptionName.Equals("brHoldingDet334"))
                    {
                        this.lcMainMenu = "QuanevoData";
                        this.lcMenuName = "Holding Details - Beneficiary Account - Excel Click";
                        this.lnMenuUniqueID = 334;
                        this.sRepHdr = "Beneficiary Account Holding";
                        this.lcStr = ExportToExcel.ExportDataGrid(this.grConIDDetails, "BenAccHold.xml", "BenAccHold", this.sRepHdr, CurrentCompany.Telnofen, this.lcColorField, this.lcColor, AppResources.XLVersion, 0, null);
                    }
                    else if (OptionName.Equals("brHoldingDet1625"))
                    {
                        lcMainMenu = "QuanevoData";
                        lcMenuName = "Holding Details - Pledge Details - Excel Click";
                        lnMenuUniqueID = 1625;
                        sRepHdr = "Pledge Details";
                        lcStr = ExportToExcel.ExportDataGrid(grConIDDetails, "PledgeDetails.xml", "PledgeDetails", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion, 0, null);
                    }
                    else if (OptionName == "brHoldingDet2909")
                    {
                        lcMainMenu = "QuanevoData";
                        lcMenuName = "Holding Details - Pledge Holding - Excel Click";
                        lnMenuUniqueID = 1625;
                        sRepHdr = "Pledge Holding";
                        lcStr = ExportToExcel.ExportDataGrid(grConIDDetails, "PledgeoldingH.xml", "PledgeHolding", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion, 0, null);
                    }
                    else
                    {
                        lcMainMenu = "MISReports";
                        lcMenuName = "Debtors Creditors Ageing Analysis - Demat Stock Ageing Analysis - Excel Click";
                        lnMenuUniqueID = 1367;
                        sRepHdr = "Stock Ageing Analysis";
                        lcStr = ExportToExcel.ExportDataGrid(grConIDDetails, "StockAgeing.xml", "StockAgeing", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion, 0, null);
                    }

                    // A new client is created for each export, and the completion handler is
                    // attached before the async call starts so the completion event is not missed.
                    // The null argument is the call's user state.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID, null);

                    // A non-empty result from the exporter is shown with the "99~" and "01~"
                    // markers stripped; for example "01~Saved" is displayed as "Saved".
                    if (!(lcStr == ""))
                    {
                        MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }
                    IsLoading = false;
                    Enabledisablecontrol(true);
                }
                else
                {
                    MessageHelper.Show("Data Not Found to Export", "Not Found");
                }
            }
            catch (Exception err)
            {
                // The error is logged under the current method's name, then the loading flag and
                // controls are reset just as on success.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                Enabledisablecontrol(true);
            }
        }

        /// <summary>
        /// Narrows the region and branch lookups to the zones ticked in leZone. When no zone is
        /// ticked, both lookups go back to the full _Region and _Branch lists. If leZone's source
        /// is not a List&lt;modZonalMaster&gt;, the cast yields null, Where throws, and the
        /// exception is only logged.
        /// </summary>
        private void checkForZoneFilter()
        {
            try
            {
                List<modZonalMaster> l = (this.leZone.ItemsSource as List<modZonalMaster>).Where(x => x.NSelect == true).ToList();
                if (l.Count.Equals(0))
                {
                    this.leBranch.ItemsSource = null;
                    this.leBranch.ItemsSource = _Branch;
                    this.leRegion.ItemsSource = null;
                    this.leRegion.ItemsSource = _Region;

                }
                else
                {



                    // Inner join on zone code keeps only regions in a ticked zone, ordered by
                    // region code. For example, with Z1 ticked and regions R1 (Z1) and R2 (Z2),
                    // only R1 remains. The projection builds new objects with NSelect false, so
                    // any earlier region ticks are dropped.
                    List<GetRegionMaster> R = (from region in _Region
                                               join zone in l on region.CZOCODE equals zone.CZOCODE
                                               select new { region, zone } into z
                                               orderby z.region.CROCODE
                                               select z).ToList().Select(x => new GetRegionMaster
                                               {
                                                   CROCODE = x.region.CROCODE,
                                                   CRONAME = x.region.CRONAME,
                                                   CZOCODE = x.region.CZOCODE,
                                                   CZONAME = x.region.CZONAME,
                                                   NSelect = false
                                               }).ToList();

                    // Branches are filtered the same way on zone code and ordered by branch code;
                    // they are also rebuilt as new unticked objects.
                    List<GetBranchMaster> B = (from branch in _Branch
                                               join zone in l on branch.CZOCODE equals zone.CZOCODE
                                               select new { branch, zone } into z
                                               orderby z.branch.BRANCHCODE
                                               select z).ToList().Select(x => new GetBranchMaster
                                               {
                                                   NSelect = false,
                                                   BRANCHCODE = x.branch.BRANCHCODE,
                                                   BRANCHNAME = x.branch.BRANCHNAME,
                                                   CROCODE = x.branch.CROCODE,
                                                   CRONAME = x.branch.CRONAME,
                                                   CZOCODE = x.branch.CZOCODE,
                                                   CZONAME = x.branch.CZONAME
                                               }).ToList();
                    // Setting ItemsSource to null before the new list forces the editor to rebind,
                    // even if the new source is the same kind of list.
                    this.leRegion.ItemsSource = null;
                    this.leRegion.ItemsSource = R;
                    this.leBranch.ItemsSource = null;
                    this.leBranch.ItemsSource = B;

                    // Because the rebuilt lists have nothing ticked, the text shows "(Not
                    // Selected)" unless the matching checkbox is checked, in which case the text
                    // is cleared.
                    leBranch.Text = (chkBranchSelection.IsChecked == true) ? string.Empty : "(Not Selected)";
                    leRegion.Text = (chkEntireRegion.IsChecked == true) ? string.Empty : "(Not Selected)";
                }
                l = null;
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Narrows the branch lookup to the regions ticked in leRegion, joining on region code
        /// instead of zone code. When no region is ticked, the complete _Branch list is restored.
        /// The region list itself is left unchanged.
        /// </summary>
        private void checkForRegionFilter()
        {
            try
            {
                List<GetRegionMaster> l = (this.leRegion.ItemsSource as List<GetRegionMaster>).Where(x => x.NSelect == true).ToList();
                if (l.Count.Equals(0))
                {

                    this.leBranch.ItemsSource = null;
                    this.leBranch.ItemsSource = _Branch;

                }
                else
                {

                    // Only branches whose CROCODE matches a ticked region are kept, ordered by
                    // branch code and rebuilt as new objects with NSelect false.
                    List<GetBranchMaster> B = (from branch in _Branch
                                               join Region in l on branch.CROCODE equals Region.CROCODE
                                               select new { branch, Region } into z
                                               orderby z.branch.BRANCHCODE
                                               select z).ToList().Select(x => new GetBranchMaster
                                               {
                                                   NSelect = false,
                                                   BRANCHCODE = x.branch.BRANCHCODE,
                                                   BRANCHNAME = x.branch.BRANCHNAME,
                                                   CROCODE = x.branch.CROCODE,
                                                   CRONAME = x.branch.CRONAME,
                                                   CZOCODE = x.branch.CZOCODE,
                                                   CZONAME = x.branch.CZONAME
                                               }).ToList();

                    this.leBranch.ItemsSource = null;
                    this.leBranch.ItemsSource = B;

                    // Branch text is reset the same way as in the zone filter, since any previous
                    // branch ticks were discarded by the rebuild.
                    leBranch.Text = (chkBranchSelection.IsChecked == true) ? string.Empty : "(Not Selected)";
                }
                l = null;
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members

        /// <summary>
        /// Resets the progress values of both the failed and success contexts to zero.
        /// </summary>
        public void IntializeValue()
        {
            controlFailedContext.ProgressValue = 0;
            controlSuccessContext.ProgressValue = 0;
        }

        #endregion

        /// <summary>
        /// Fills the exchange combo from the first container in the response and selects its first
        /// entry. The handler removes itself from the event first, so a later request must attach
        /// it again.
        /// </summary>
        void mClient_getExchBookTypeComboCompleted(object sender, FenraTo.MasterProxy.getExchBookTypeComboCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getExchBookTypeComboCompleted -= new EventHandler<FenraTo.MasterProxy.getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
                // The container field is cleared before unpacking so that it holds only this
                // response's data.
                mListContainer = null;
                // Both checks must pass: the error check short-circuits, and decompression into
                // the container list must then succeed before index 0 is read.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mListContainer))
                {
                    this.lstExchange = DeCompressor.Execute<List<getExchangemaster>>(mListContainer[0].ListItem, "");
                    this.cboExchange.ItemsSource = this.lstExchange;
                    this.cboExchange.DisplayMember = "CODE";
                    this.cboExchange.SelectedIndex = 0;
                    this.cboExchange.ValueMember = "CODE";
                }
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles two kinds of response, chosen by UserState. For "BEFSApi", up to seven
        /// containers are unpacked into benlist through benlist7, and each non-empty list is shown
        /// in its own tab and grid. For any other state, the result carries a zip name and a byte
        /// stream, which the user can save and optionally open.
        /// </summary>
        private void loData_getbenfilexportCompleted(object sender, getbenfilexportCompletedEventArgs e)
        {
            IsLoading = false;

            loData.getbenfilexportCompleted -= new EventHandler<getbenfilexportCompletedEventArgs>(loData_getbenfilexportCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.UserState as string == "BEFSApi")
                {
                    // Execute assigns the list through its out parameter, so the list created here
                    // is only a starting value. Null and empty results are checked next.
                    System.Collections.Generic.List<Model.ListContainer> benlist2324 = new System.Collections.Generic.List<Model.ListContainer>();
                    DeCompressor.Execute<System.Collections.Generic.List<Model.ListContainer>>(e.Result, e.Error, out benlist2324);
                    if (benlist2324 != null)
                    {
                        if (benlist2324.Count > 0)
                        {
                            // Container i fills the (i+1)th benlist field, and containers beyond
                            // the seventh are ignored. For example, three containers fill benlist,
                            // benlist2 and benlist3, and the remaining fields are not touched
                            // here.
                            benlist = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[0].ListItem, "");
                            if (benlist2324.Count > 1)
                                benlist2 = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[1].ListItem, "");
                            if (benlist2324.Count > 2)
                                benlist3 = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[2].ListItem, "");
                            if (benlist2324.Count > 3)
                                benlist4 = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[3].ListItem, "");
                            if (benlist2324.Count > 4)
                                benlist5 = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[4].ListItem, "");
                            if (benlist2324.Count > 5)
                                benlist6 = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[5].ListItem, "");
                            if (benlist2324.Count > 6)
                                benlist7 = DeCompressor.Execute<System.Collections.Generic.List<Model.benaccount>>(benlist2324[6].ListItem, "");

                            // Each non-empty list makes its tab visible and uses the DateCol of
                            // its first row as the tab header. It binds the matching grid and
                            // shows the MESSAGE and ERRORCODE columns. The grid names run one
                            // behind the tab names (tabDefault2 pairs with logridbenacc1).
                            if ((benlist != null) && (benlist.Count > 0))
                            {
                                this.tabDefault.Visibility = Visibility.Visible;
                                this.tabDefault.Header = benlist[0].DateCol;
                                this.logridbenacc.ItemsSource = benlist;
                                this.logridbenacc.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc.Columns["ERRORCODE"].Visible = true;
                            }
                            if ((benlist2 != null) && (benlist2.Count > 0))
                            {
                                this.tabDefault2.Visibility = Visibility.Visible;
                                this.tabDefault2.Header = benlist2[0].DateCol;
                                this.logridbenacc1.ItemsSource = benlist2;
                                this.logridbenacc1.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc1.Columns["ERRORCODE"].Visible = true;
                            }
                            if ((benlist3 != null) && (benlist3.Count > 0))
                            {
                                this.tabDefault3.Visibility = Visibility.Visible;
                                this.tabDefault3.Header = benlist3[0].DateCol;
                                this.logridbenacc2.ItemsSource = benlist3;
                                this.logridbenacc2.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc2.Columns["ERRORCODE"].Visible = true;
                            }
                            if ((benlist4 != null) && (benlist4.Count > 0))
                            {
                                this.tabDefault4.Visibility = Visibility.Visible;
                                this.tabDefault4.Header = benlist4[0].DateCol;
                                this.logridbenacc3.ItemsSource = benlist4;
                                this.logridbenacc3.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc3.Columns["ERRORCODE"].Visible = true;
                            }
                            if ((benlist5 != null) && (benlist5.Count > 0))
                            {
                                this.tabDefault5.Visibility = Visibility.Visible;
                                this.tabDefault5.Header = benlist5[0].DateCol;
                                this.logridbenacc4.ItemsSource = benlist5;
                                this.logridbenacc4.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc4.Columns["ERRORCODE"].Visible = true;
                            }
                            if ((benlist6 != null) && (benlist6.Count > 0))
                            {
                                this.tabDefault6.Visibility = Visibility.Visible;
                                this.tabDefault6.Header = benlist6[0].DateCol;
                                this.logridbenacc5.ItemsSource = benlist6;
                                this.logridbenacc5.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc5.Columns["ERRORCODE"].Visible = true;
                            }
                            if ((benlist7 != null) && (benlist7.Count > 0))
                            {
                                this.tabDefault7.Visibility = Visibility.Visible;
                                this.tabDefault7.Header = benlist7[0].DateCol;
                                this.logridbenacc6.ItemsSource = benlist7;
                                this.logridbenacc6.Columns["MESSAGE"].Visible = true;
                                this.logridbenacc6.Columns["ERRORCODE"].Visible = true;
                            }
                            // After filling, the first tab is selected so the display starts on
                            // the first container's data.
                            this.myTabControl.SelectedIndex = 0;
                        }
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // This note is shown before the save dialog, so the user sees it even if they
                    // cancel the save.
                    MessageHelper.Show("In case any manual entry done then same will come in pool holding.");
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.Zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";
                    // The server's file name is reused as the default save name, with ".csv"
                    // replaced by ".zip"; for example "hold.csv" becomes "hold.zip".
                    tcxmlfilename = e.Result.ZipName;
                    tcxmlfilename = tcxmlfilename.Replace(".csv", ".zip");
                    objSFD.DefaultFileName = tcxmlfilename;
                    if (objSFD.ShowDialog() == true)
                    {
                        // The zip bytes are written to the chosen path. If the user answers Yes to
                        // the follow-up prompt, the saved file is opened through
                        // DeCompressor.UnZipFileOpen.
                        File.WriteAllBytes(objSFD.FileName, e.Result.ZipStream);
                        ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.BtnYesNo);
                        if (result == ErrorWindow.Result.btnYes)
                            DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Binds the exchange list to leExch and selects its first entry. FirstOrDefault gives null
        /// for an empty list, so nothing is selected in that case.
        /// </summary>
        void loData_getExchCompleted(object sender, getExchCompletedEventArgs e)
        {
            loData.getExchCompleted -= new EventHandler<getExchCompletedEventArgs>(loData_getExchCompleted);
            try
            {
                // This Execute overload decompresses the result straight into _Exchange through
                // its out parameter. Binding happens only when it reports success.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ExchwithFirm>>(e.Result, out _Exchange, true, "", ""))
                {
                    this.leExch.ItemsSource = _Exchange;
                    this.leExch.SelectedItem = _Exchange.FirstOrDefault();
                }
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends a generated file to PrintFactory. The flipper timer is stopped before the try
        /// block, so it stops even if the rest of the handler throws.
        /// </summary>
        private void loData_getBenholdingdosfileCompleted(object sender, getBenholdingdosfileCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                Enabledisablecontrol(true);
                IsLoading = false;
                loData.getBenholdingdosfileCompleted -= new EventHandler<getBenholdingdosfileCompletedEventArgs>(loData_getBenholdingdosfileCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {

                    // UserState maps "File" to 2 and "Printer" to 1, and any other value to 4. A
                    // null UserState throws here, which is caught and logged, so nothing is
                    // printed.
                    int PrintOption = (e.UserState.Equals("File") ? 2 : (e.UserState.Equals("Printer") ? 1 : 4));

                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintOption, null, true);
                }
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same print flow as the holding file handler, but the print option comes from the shared
        /// _PrintOptionsSC and not from the call's UserState. That field must therefore still hold
        /// the chosen option when the response arrives.
        /// </summary>
        private void loData_getStockAgeingDosfileCompleted(object sender, getStockAgeingDosfileCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                Enabledisablecontrol(true);
                IsLoading = false;
                loData.getStockAgeingDosfileCompleted -= new EventHandler<getStockAgeingDosfileCompletedEventArgs>(loData_getStockAgeingDosfileCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // Uses the same mapping: "File" gives 2, "Printer" gives 1, and anything else
                    // gives 4.
                    int PrintOption = (_PrintOptionsSC.PrintOption.Equals("File") ? 2 : (_PrintOptionsSC.PrintOption.Equals("Printer") ? 1 : 4));

                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintOption, null, true);
                }
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the holding summary into grConIDDetails, the grid that the Excel export reads.
        /// Timer, controls and the loading flag are reset before the try block, so they recover
        /// even if unpacking fails.
        /// </summary>
        void loData_getBenholdingsumCompleted(object sender, getBenholdingsumCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            Enabledisablecontrol(true);

            loData.getBenholdingsumCompleted -= new EventHandler<getBenholdingsumCompletedEventArgs>(loData_getBenholdingsumCompleted);
            try
            {
                // The container is cleared and the list recreated so a failed call does not reuse
                // the previous response; in that case the grid keeps its old source.
                mContainer = null;
                mList = new List<BeneficiaryholdingSC>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<clsZipFile>>(e.Result, out mContainer, true, "", ""))
                {
                    // The zip containers are first decompressed into clsZipFile objects, then
                    // DeSerializeLarge rebuilds them into BeneficiaryholdingSC rows.
                    mList = DeCompressor.DeSerializeLarge<BeneficiaryholdingSC>(mContainer, true, "");

                    // The scrip and client code fields are cleared whenever a new summary is
                    // bound.
                    lcScrip = string.Empty;
                    lcClcode = string.Empty;
                    // The rows are wrapped in a new ObservableCollection, held in _MainCllist, and
                    // bound to the grid.
                    _MainCllist = new ObservableCollection<BeneficiaryholdingSC>(mList);
                    grConIDDetails.ItemsSource = _MainCllist;
                }
                mList = null;
            }
            catch (Exception err)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
