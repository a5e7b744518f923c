/*
 * Handles the asynchronous replies from the query, report and day-to-day service proxies for the
 * beneficiary holding screen, turning each reply into lookup sources, grid rows, tab pages or a
 * built report. Each handler first detaches itself from its proxy event, clears the loading flag
 * and, for long requests, stops the flipper timer and re-enables the input controls. Service
 * payloads are unpacked through DeCompressor into typed lists, often from a list of ListContainer
 * entries read by fixed position. Report replies either go straight to PrintFactory or, for window
 * preview, fill report parameters from CurrentCompany and the screen's filters before opening a
 * ReportModel. OptionName selects which lookups are filled, which report header is used and which
 * title the screen shows.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Reflection;
using DevExpress.Xpf.Core;
using FenraTo;
using System.Collections.ObjectModel;
using FenraTo.DayToDayProxy;
using FenraTo.Web.Reports;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    /// <summary>
    /// Interaction logic for BeneficiaryAccounts.xaml
    /// </summary>
    /// 
    public partial class BeneficiaryAccounts : BaseControl, IBaseControl
    {
        #region Events

        /// <summary>
        /// Completion of the pledge-details file request: restores the screen and, when the reply
        /// has no error, sends the returned zip to PrintFactory using the chosen print option.
        /// </summary>
        private void loData_getPledgeDetailsDosFileCompleted(object sender, getPledgeDetailsDosFileCompletedEventArgs e)
        {
            // The timer is stopped outside the try block, so it halts even if the restoring steps
            // below throw.
            myFlipper.StopTimer();
            try
            {
                Enabledisablecontrol(true);
                IsLoading = false;
                // Removal with a new delegate still works because delegates compare equal by
                // target and method; detaching here stops a later request that subscribes again
                // from running this handler twice.
                loData.getPledgeDetailsDosFileCompleted -= new EventHandler<getPledgeDetailsDosFileCompletedEventArgs>(loData_getPledgeDetailsDosFileCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Print mode comes from the print option text: "File" gives 2, "Printer" gives
                    // 1, and any other option, such as a preview, gives 4.
                    int printfilemode = _PrintOptionsSC.PrintOption.Equals("File") ? 2 : (_PrintOptionsSC.PrintOption.Equals("Printer")) ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, printfilemode);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the beneficiary id request: fills the DP details lookup with every entry
        /// preselected and gives the main layout a default data context.
        /// </summary>
        private void loData_GetBenidCompleted(object sender, GetBenidCompletedEventArgs e)
        {

            IsLoading = false;
            loData.GetBenidCompleted -= loData_GetBenidCompleted;
            try
            {
                // A fresh list is made on every reply and nothing below fills it, so the Count
                // check further down always adds the single placeholder row.
                _Mainlist = new List<BeneficiaryholdingSC>();

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // _Benid is assigned only through this out parameter; when unpacking fails the
                    // lookup keeps its previous source.
                    if (DeCompressor.Execute(e.Result, out _Benid))
                    {
                        if (_Benid.Count > 0)
                        {
                            // Every returned entry is marked selected so the lookup opens with
                            // everything chosen, which matches the "(All Selected)" text set just
                            // after.
                            foreach (var _var in _Benid)
                            {
                                _var.NSelect = true;
                            }
                        }
                        leDpdetails.ItemsSource = _Benid;
                        // The report handlers compare the lookup text against this exact string to
                        // decide whether to print every account or a shortened list.
                        leDpdetails.Text = "(All Selected)";
                    }
                }

                if (_Mainlist.Count == 0)
                {
                    // The placeholder row carries the current date and time in DTRANUPTODATE, so
                    // the layout bound to it starts with today's value.
                    _Mainlist.Add(new BeneficiaryholdingSC { DTRANUPTODATE = DateTime.Now });
                }
                // Index 0 is always present here because the block above guarantees at least one
                // row.
                mainlayout.DataContext = _Mainlist[0];
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the master-data request tagged "Branch": fills the branch, zone and region
        /// lookups for the option names listed.
        /// </summary>
        private void loData_getMasterDetCompleted(object sender, getMasterDetCompletedEventArgs e)
        {
            try
            {
                loData.getMasterDetCompleted -= loData_getMasterDetCompleted;
                mListContainer = new List<ListContainer>();
                // Both conditions must hold; a failed unpack leaves the lookups untouched but
                // still clears the loading flag below.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                {
                    // UserState is the tag passed with the request; only the "Branch" tag is
                    // handled here, and calling ToString on it needs the tag to be non-null.
                    if (e.UserState.ToString() == "Branch")
                    {
                        if (OptionName == "brMISReports1367" || OptionName == "brHoldingDet334" || OptionName == "brHoldingDet2909")
                        {
                            // The container is read by position, so the reply must hold at least
                            // three entries in the order branch, zone, region; each list is kept
                            // in its field and shown in its lookup.
                            leBranch.ItemsSource = _Branch = DeCompressor.Execute<List<GetBranchMaster>>(mListContainer[0].ListItem);
                            leZone.ItemsSource = _Zone = DeCompressor.Execute<List<modZonalMaster>>(mListContainer[1].ListItem);
                            leRegion.ItemsSource = _Region = DeCompressor.Execute<List<GetRegionMaster>>(mListContainer[2].ListItem);
                        }
                    }
                }
                IsLoading = false;
                // The container is cleared once its lists are copied out, since only the typed
                // lists are needed after this point.
                mListContainer = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the pledge details query: shows the returned pledge rows in the grid, or a
        /// message when the reply is empty.
        /// </summary>
        private void loData_GetPledgeDetailsCompleted(object sender, FenraTo.QueryDataProxy.GetPledgeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            loData.GetPledgeDetailsCompleted -= loData_GetPledgeDetailsCompleted;
            Enabledisablecontrol(true);
            // A new empty list replaces the previous one before the reply is read, so an error
            // reply has an empty list to bind.
            mPledgeList = new List<PledgeDetailsSC>();
            try
            {
                // On an error the grid is bound to the empty list so rows from an earlier query no
                // longer show.
                if (e.Error != null)
                    grConIDDetails.ItemsSource = mPledgeList;

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // This Execute overload also takes the error and, on success, replaces
                    // mPledgeList with the unpacked rows.
                    if (DeCompressor.Execute(e.Result, e.Error, out mPledgeList))
                    {
                        if (mPledgeList != null && mPledgeList.Count > 0)
                        {
                            grConIDDetails.ItemsSource = mPledgeList;
                        }
                        else
                        {
                            // Shown both when unpacking yields null and when it yields zero rows;
                            // the grid then keeps whatever it showed before.
                            MessageHelper.Show("Details does not exist");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the stock ageing query: binds the ageing rows to the grid and shows each
        /// scrip's quantity only on the first of its consecutive rows.
        /// </summary>
        private void loData_getStockAgeingCompleted(object sender, FenraTo.QueryDataProxy.getStockAgeingCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            Enabledisablecontrol(true);
            loData.getStockAgeingCompleted -= loData_getStockAgeingCompleted;
            try
            {
                mList = new List<BeneficiaryholdingSC>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList))
                {
                    // The empty start value means the first row is never treated as a repeat.
                    string symbol = string.Empty;
                    _MainCllist = new ObservableCollection<BeneficiaryholdingSC>(mList);
                    // Only adjacent rows are compared, so the rows must arrive grouped by
                    // CSCRIPCODE. For codes A, A, B the second A gets NSCRIPQTY 0 while the first
                    // A and B keep theirs; for A, B, A nothing is zeroed.
                    foreach (var item in _MainCllist)
                    {
                        if (symbol.Equals(item.CSCRIPCODE))
                        {
                            item.NSCRIPQTY = 0;
                        }
                        symbol = item.CSCRIPCODE;
                    }

                    grConIDDetails.ItemsSource = _MainCllist;
                }
                // The plain list is dropped once its rows are copied into the observable
                // collection that the grid now uses.
                mList = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the beneficiary account request: unpacks seven lists and shows each
        /// non-empty one on its own tab.
        /// </summary>
        private void loData_getbenaccountCompleted(object sender, getbenaccountCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;

                loData.getbenaccountCompleted -= loData_getbenaccountCompleted;

                mListContainer = new List<ListContainer>();

                // Passing e.Error lets this Execute overload take the error into account along
                // with the result when reporting success.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
                {
                    // The reply must contain at least seven containers; each one becomes a list
                    // for one tab in the same order, from tabDefault and logridbenacc through
                    // tabDefault7 and logridbenacc6.
                    benlist = DeCompressor.Execute<List<benaccount>>(mListContainer[0].ListItem);
                    benlist2 = DeCompressor.Execute<List<benaccount>>(mListContainer[1].ListItem);
                    benlist3 = DeCompressor.Execute<List<benaccount>>(mListContainer[2].ListItem);
                    benlist4 = DeCompressor.Execute<List<benaccount>>(mListContainer[3].ListItem);
                    benlist5 = DeCompressor.Execute<List<benaccount>>(mListContainer[4].ListItem);
                    benlist6 = DeCompressor.Execute<List<benaccount>>(mListContainer[5].ListItem);
                    benlist7 = DeCompressor.Execute<List<benaccount>>(mListContainer[6].ListItem);

                    // A tab is shown only when its list has rows, and its header is the DateCol of
                    // its first row; a tab whose list is empty is not hidden here and keeps its
                    // earlier state.
                    if (benlist.Count > 0)
                    {
                        tabDefault.Visibility = Visibility.Visible;
                        tabDefault.Header = benlist[0].DateCol;
                        logridbenacc.ItemsSource = benlist;
                        // Print is enabled only when the first list has rows; the other tabs never
                        // change it.
                        btnBasic.SetEnable(ButtonType.Print, true);
                    }

                    if (benlist2.Count > 0)
                    {
                        tabDefault2.Visibility = Visibility.Visible;
                        tabDefault2.Header = benlist2[0].DateCol;
                        logridbenacc1.ItemsSource = benlist2;
                    }

                    if (benlist3.Count > 0)
                    {
                        tabDefault3.Visibility = Visibility.Visible;
                        tabDefault3.Header = benlist3[0].DateCol;
                        logridbenacc2.ItemsSource = benlist3;
                    }

                    if (benlist4.Count > 0)
                    {
                        tabDefault4.Visibility = Visibility.Visible;
                        tabDefault4.Header = benlist4[0].DateCol;
                        logridbenacc3.ItemsSource = benlist4;
                    }

                    if (benlist5.Count > 0)
                    {
                        tabDefault5.Visibility = Visibility.Visible;
                        tabDefault5.Header = benlist5[0].DateCol;
                        logridbenacc4.ItemsSource = benlist5;

                    }
                    if (benlist6.Count > 0)
                    {
                        tabDefault6.Visibility = Visibility.Visible;
                        tabDefault6.Header = benlist6[0].DateCol;
                        logridbenacc5.ItemsSource = benlist6;
                    }

                    if (benlist7.Count > 0)
                    {
                        tabDefault7.Visibility = Visibility.Visible;
                        tabDefault7.Header = benlist7[0].DateCol;
                        logridbenacc6.ItemsSource = benlist7;
                    }

                    // Selecting index 0 brings the first tab forward once the tabs are filled.
                    myTabControl.SelectedIndex = 0;
                    btnBasic.SetEnable(ButtonType.View, true);
                }
                else
                {
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        /// <summary>
        /// Completion of the common master-data request: same branch, zone and region filling as
        /// the master-data handler, but brHoldingDet1625 is also accepted.
        /// </summary>
        private void loData_getCommonMasterDetailsCompleted(object sender, getCommonMasterDetailsCompletedEventArgs e)
        {
            try
            {
                loData.getCommonMasterDetailsCompleted -= loData_getCommonMasterDetailsCompleted;
                mListContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                {
                    if (e.UserState.ToString() == "Branch")
                    {
                        if (OptionName == "brMISReports1367" || OptionName == "brHoldingDet334" || OptionName == "brHoldingDet1625" || OptionName == "brHoldingDet2909")
                        {
                            // Entries 0, 1 and 2 must be the branch, zone and region lists, in
                            // that order.
                            leBranch.ItemsSource = _Branch = DeCompressor.Execute<List<GetBranchMaster>>(mListContainer[0].ListItem);
                            leZone.ItemsSource = _Zone = DeCompressor.Execute<List<modZonalMaster>>(mListContainer[1].ListItem);
                            leRegion.ItemsSource = _Region = DeCompressor.Execute<List<GetRegionMaster>>(mListContainer[2].ListItem);
                        }
                    }
                }
                IsLoading = false;
                mListContainer = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the stock ageing report request: unpacks the XML payload and opens the
        /// DematStockAgeing report filled with company details.
        /// </summary>
        private void loWebSrv_getStockAgeingCompleted(object sender, FenraTo.ReportDataProxy.getStockAgeingCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                loWebSrv.getStockAgeingCompleted -= loWebSrv_getStockAgeingCompleted;
                // The query list is dropped before the report is built, since the report reads its
                // data from the unpacked file.
                mList = null;
                Enabledisablecontrol(true);
                IsLoading = false;
                string lcPrintType = string.Empty;
                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    // The payload is extracted as an XML file, and the FileName parameter below
                    // must name the same file.
                    DeCompressor.UnZipFile(e.Result, ".xml");

                    DematStockAgeing dsa = new DematStockAgeing();
                    dsa.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    dsa.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    dsa.Parameters["pAddress1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    dsa.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    dsa.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    // The file name is the zip name without its extension, for example
                    // "ageing.zip" becomes "ageing".
                    dsa.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    new ReportModel(dsa, this, null);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Completion of the pledge holding report request: for window preview it downloads and
        /// unpacks the pledge file, then opens the BeneficiaryHolding report with the current
        /// filters.
        /// </summary>
        private void loWebSrv_getPledgeHoldingCompleted(object sender, getPledgeHoldingCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                loWebSrv.getPledgeHoldingCompleted -= loWebSrv_getPledgeHoldingCompleted;
                Enabledisablecontrol(true);
                IsLoading = false;
                mPledgeList = null;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // Only the "Window Preview" option builds a report here; every other print
                    // option ends the handler with no further action.
                    if (_PrintOptionsSC.PrintOption.Equals("Window Preview"))
                    {
                        string lcZipFileName = e.Result.ZipName;
                        if (!string.IsNullOrWhiteSpace(lcZipFileName))
                        {
                            clsZipFile loZip;
                            // DownloadFile is called synchronously inside the completion handler,
                            // so the report is built only after the file is fetched.
                            loZip = loWebSrv.DownloadFile(lcZipFileName);
                            if (loZip != null)
                            {
                                DeCompressor.UnZipFile(loZip, ".txt");
                                // After extraction, the file named from the downloaded zip name
                                // with ".txt" changed to ".zip" is renamed in the download folder
                                // to the zip name returned by the service, which is also passed to
                                // the report as pcZipFileName.
                                File.Move(bllBase.getDownloadPath() + loZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcZipFileName);
                            }
                        }

                        BeneficiaryHolding Beneholding = new BeneficiaryHolding();

                        string address = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        Beneholding.Parameters["pcTelnofen"].Value = CurrentCompany.Telnofen;
                        Beneholding.Parameters["pcAddress1"].Value = address;
                        Beneholding.Parameters["pcReportHeader"].Value = "PLEDGE DETAILS FOR F.Y. : " + CurrentCompany.FinancialYear;
                        Beneholding.Parameters["pcFinancialyear"].Value = CurrentCompany.FinancialYear;
                        Beneholding.Parameters["pcZipFileName"].Value = e.Result.ZipName;

                        String[] lcBenparr;
                        // When every DP account is selected, the report shows "(All Selected)"
                        // instead of listing them.
                        if (leDpdetails.Text.ToString().Equals("(All Selected)"))
                        {
                            lcBendpdet = "(All Selected)";
                        }
                        else
                        {
                            lcBenparr = leDpdetails.Text.ToString().Split(';');
                            // Lookup text holds selected values separated by ';'. More than three
                            // values keeps the first three joined with commas plus ",...", so
                            // "A;B;C;D" becomes "A,B,C,...". Three or fewer keep the trimmed text
                            // with its semicolons.
                            if (lcBenparr.Count() > 3)
                            {
                                lcBendpdet = lcBenparr[0] + "," + lcBenparr[1] + "," + lcBenparr[2] + ",...";
                            }
                            else
                            {
                                lcBendpdet = leDpdetails.Text.ToString().Trim();
                            }
                        }
                        Beneholding.Parameters["pcBendpcode"].Value = lcBendpdet;
                        Beneholding.Parameters["pcBendpid"].Value = string.Empty;
                        Beneholding.Parameters["pcExchange"].Value = (chkExch.IsChecked == true) ? "All Exchanges" : leExch.Text;
                        // Takes the first ten characters of the culture-formatted date-time
                        // string, so the text needs at least ten characters and its layout depends
                        // on the current culture.
                        Beneholding.Parameters["tdTransactiondate"].Value = dtDateUpto.DateTime.ToString().Substring(0, 10);
                        // "dd/MM/yyyy" always yields exactly ten characters, so the Substring
                        // returns the whole formatted date.
                        Beneholding.Parameters["tdMarketDate"].Value = tdMarketdate.ToString("dd/MM/yyyy").Substring(0, 10);
                        // The option name is passed through to the report, so the same report type
                        // can be used for each option.
                        Beneholding.Parameters["pcOptionType"].Value = OptionName;
                        new ReportModel(Beneholding, this, null);
                    }
                }
                mList = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// Completion of the beneficiary holding report request: for window preview it downloads
        /// the holding file, unpacks it and opens the BeneficiaryHolding report with the screen's
        /// filters.
        /// </summary>
        private void loWebSrv_getBeneficiaryholdingCompleted(object sender, getBeneficiaryholdingCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            try
            {
                loWebSrv.getBeneficiaryholdingCompleted -= loWebSrv_getBeneficiaryholdingCompleted;

                Enabledisablecontrol(true);
                IsLoading = false;
                // The DP description is reset so text from a previous run is not carried over when
                // this reply fails.
                lcBendpdet = String.Empty;
                mContainer = null;
                mList = new List<BeneficiaryholdingSC>();
                // e.Result is checked for null before unpacking; mContainer is filled only when
                // every condition in the chain holds.
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // UserState carries the print option chosen when the request was made; only
                    // window preview is handled.
                    if (e.UserState.Equals("Window Preview"))
                    {
                        string lcZipFileName = e.Result.ZipName;
                        if (!string.IsNullOrWhiteSpace(lcZipFileName))
                        {
                            clsZipFile loZip;
                            loZip = loWebSrv.DownloadFile(lcZipFileName);
                            if (loZip != null)
                            {
                                DeCompressor.UnZipFile(loZip, ".txt");
                                File.Move(bllBase.getDownloadPath() + loZip.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcZipFileName);
                            }
                        }
                        mList = DeCompressor.DeSerializeLarge<BeneficiaryholdingSC>(mContainer);
                        BeneficiaryHolding Beneholding = new BeneficiaryHolding();

                        string address = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        Beneholding.Parameters["pcTelnofen"].Value = CurrentCompany.Telnofen;
                        Beneholding.Parameters["pcAddress1"].Value = address;
                        // The header depends on the option name; for any other option
                        // pcReportHeader is not set here.
                        if (this.OptionName.Equals("brHoldingDet334")) Beneholding.Parameters["pcReportHeader"].Value = "BENEFICIARY ACCOUNT HOLDING STATEMENT FOR F.Y. : " + CurrentCompany.FinancialYear;
                        else if (this.OptionName.Equals("brHoldingDet1625")) Beneholding.Parameters["pcReportHeader"].Value = "PLEDGE DETAILS FOR F.Y. : " + CurrentCompany.FinancialYear;
                        Beneholding.Parameters["pcFinancialyear"].Value = CurrentCompany.FinancialYear;
                        // Unlike the pledge holding handler, this uses the zip name read above,
                        // which is the same value as e.Result.ZipName.
                        Beneholding.Parameters["pcZipFileName"].Value = lcZipFileName;

                        String[] lcBenparr;
                        if (leDpdetails.Text.ToString().Equals("(All Selected)"))
                        {
                            lcBendpdet = "(All Selected)";
                        }
                        else
                        {
                            // Same shortening as the pledge holding report: more than three ';'
                            // values keeps the first three and adds ",...".
                            lcBenparr = leDpdetails.Text.ToString().Split(';');
                            if (lcBenparr.Count() > 3)
                            {
                                lcBendpdet = lcBenparr[0] + "," + lcBenparr[1] + "," + lcBenparr[2] + ",...";
                            }
                            else
                            {
                                lcBendpdet = leDpdetails.Text.ToString().Trim();
                            }
                        }
                        Beneholding.Parameters["pcBendpcode"].Value = lcBendpdet;
                        Beneholding.Parameters["pcBendpid"].Value = string.Empty;
                        Beneholding.Parameters["pcExchange"].Value = (chkExch.IsChecked == true) ? "All Exchanges" : leExch.Text;
                        Beneholding.Parameters["tdTransactiondate"].Value = dtDateUpto.DateTime.ToString().Substring(0, 10);
                        Beneholding.Parameters["tdMarketDate"].Value = tdMarketdate.ToString("dd/MM/yyyy").Substring(0, 10);
                        new ReportModel(Beneholding, this, null);

                    }
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Events

        #region Proxy Event
        /// <summary>
        /// Completion of the day-to-day pledge details request: fills the pledgee DP lookup with
        /// every entry preselected, or reports that no pledgee accounts were found.
        /// </summary>
        private void proxyday_GetPledgeDetailsCompleted(object sender, FenraTo.DayToDayProxy.GetPledgeDetailsCompletedEventArgs e)
        {
            mListContainer = new List<ListContainer>();
            IsLoading = false;
            // The reply must contain at least one container; entry 0 holds the pledge details
            // list.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                listPledgeDetails = DeCompressor.Execute<List<PledgeDetails>>(mListContainer[0].ListItem);
                if (listPledgeDetails.Count > 0)
                {
                    lePledDpdetails.ItemsSource = listPledgeDetails;

                    // Every entry is marked selected to match the "(All Selected)" text, and the
                    // source is assigned again after the flags are set.
                    foreach (var _var in listPledgeDetails)
                    {
                        _var.NSelect = true;
                    }
                    lePledDpdetails.ItemsSource = listPledgeDetails;
                    lePledDpdetails.Text = "(All Selected)";
                }
                else
                    MessageHelper.Show("No Pledgee Account Data Found", "No Record Found");
            }
        }
        #endregion
        #region IBaseControl Members


        /// <summary>
        /// Returns the screen title for OptionName; brHoldingDet334, brHoldingDet1625,
        /// brInspection2757 and brHoldingDet2909 have their own titles, and every other name,
        /// brMISReports1367 included, gets "Stock Ageing Analysis".
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brHoldingDet334"))
            {
                return "Beneficiary Account Holding Statement";
            }
            else if (OptionName.Equals("brHoldingDet1625"))
            {
                return "Pledge Details";
            }
            else if (OptionName == "brInspection2757")
            {
                return "Beneficiary Accounts";
            }
            else if (OptionName == "brHoldingDet2909")
            {
                return "Pledge Holding";
            }
            else
            {
                return "Stock Ageing Analysis";
            }
        }
        #endregion

        #region IControl Members


        /// <summary>
        /// The DP details lookup is the control handed out as the screen's default focus target.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return leDpdetails; }
        }


        #endregion

    }

}
