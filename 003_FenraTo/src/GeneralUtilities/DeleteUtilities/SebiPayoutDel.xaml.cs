/*
 * Drives one WPF screen that serves several utilities. The option name passed to the constructor
 * picks the utility, and the constructor shows or hides layout groups, builds grid columns and
 * starts asynchronous loads for it. The OK button calls DeleteData, which branches on the same
 * name to delete a payout, update records, import or upload a file, or fetch export data. Each
 * branch starts a service call or upload, and a Completed handler fills combos or the grid, shows
 * a message or offers to save returned bytes. Fields such as ExchSpan, lcMainfilename and
 * lcfomultiplieFile carry state between these steps, and Dispose aborts the clients.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Xml.Linq;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.UtilityServiceProxy;
using Microsoft.Win32;
using Model;
using getSeriesmaster = Model.getSeriesmaster;

namespace FenraTo.GeneralUtilities.DeleteUtilities
{
    public partial class SebiPayoutDel : BaseControl, IBaseControl
    {
        #region "Sebi Payout Delete"
        /// <summary>
        /// Builds the screen for the utility named by OptName. The order matters.
        /// InitializeComponent must create the controls before anything touches them. OptionName
        /// must be set before IntializeCRUD and ShortCutBind, because both branch on it.
        /// FillControls seeds the date editors before any branch runs. An option name not listed
        /// below keeps the default layout, which is the settlement-based payout delete. Among those
        /// defaults only brDeleteUtil2369 gets a role check.
        /// </summary>
        public SebiPayoutDel(string OptName)
        {
            try
            {
                InitializeComponent();
                _CurrActionControl = navCrud;
                OptionName = OptName;
                IntializeCRUD();
                FillControls();
                ShortCutBind();
                // The brCheckUtili683 option swaps the main group for the checkbox panel whose two
                // check boxes DeleteData sends to UpdateCheckSQL.
                if (OptionName.Equals("brCheckUtili683"))
                {
                    lgmain.Visibility = Visibility.Collapsed;
                    CheckUtility.Visibility = Visibility.Visible;
                    CheckRole();
                }
                else if (OptionName == "brImpindfile2421" || OptionName == "brAddonUtili1584" ||
                         OptionName == "brAddonUtili1373" || OptionName == "brImpindfile2556")
                {
                    // These four options share the exchange-selection layout with a horizontal
                    // criteria group. fillExchange then loads ccboExchange, using the utility
                    // service for brAddonUtili1584 and the master service for the other three.
                    CheckUtility.Visibility = Visibility.Collapsed;
                    lgmain.Visibility = Visibility.Collapsed;
                    lgExchange.Visibility = Visibility.Visible;
                    grdCompIssue.Visibility = Visibility.Visible;
                    lgspdelete.Header = "Exchange Details Criteria";
                    lgspdelete.Orientation = Orientation.Horizontal;
                    lgcrud.VerticalAlignment = VerticalAlignment.Top;
                    fillExchange();
                    // brAddonUtili1584 only uploads a file and reports a message when it finishes,
                    // so it hides the result grid and skips column generation.
                    if (OptionName == "brAddonUtili1584")
                    {
                        grdCompIssue.Visibility = Visibility.Collapsed;
                    }
                    else
                    {
                        if (OptionName == "brAddonUtili1373")
                        {
                            // The Export button is shown but stays disabled until
                            // loutility_GetClientAnnexureCompleted puts at least one row in the
                            // grid.
                            navCrud.ShowExportToExcel = true;
                            navCrud.EnableButton(ButtonType.Export, false);
                            grVwCompIssue.ReportCode = "593";
                        }

                        GridColumnGenerator();
                    }

                    if (OptionName == "brImpindfile2421")
                    {
                        navCrud.ShowSampleFile = true;
                    }

                    // Three of the four options run the role check here. brAddonUtili1373 skips
                    // it, so its Save button is left as the navigation control starts.
                    if (OptionName == "brAddonUtili1584" || OptionName == "brImpindfile2421" ||
                        OptionName == "brImpindfile2556")
                        CheckRole();
                }
                else if (OptionName == "brgenclass719")
                {
                    // Reuses ccboExchange as the old-firm picker. It is relabelled, widened and
                    // filled by GetFirmName with firm records instead of exchanges, and the new
                    // name is typed into txtnewfirm.
                    CheckUtility.Visibility = Visibility.Collapsed;
                    lgmain.Visibility = Visibility.Collapsed;
                    lgExchange.Visibility = Visibility.Visible;
                    grdCompIssue.Visibility = Visibility.Collapsed;
                    lgspdelete.Header = "Change Firm Name";
                    lgspdelete.Orientation = Orientation.Horizontal;
                    lgcrud.VerticalAlignment = VerticalAlignment.Top;
                    ltExchange.Label = "Old Firm";
                    lyfirmchg.Visibility = Visibility.Visible;
                    ccboExchange.Width = 400;
                    txtnewfirm.Width = 400;
                    lgExchange.Orientation = Orientation.Vertical;
                    GetFirmName();
                    CheckRole();
                }
                else if (OptionName == "brAsianCERCF1328")
                {
                    // Hides the payout-delete date and book-type rows and shows the series and
                    // purpose pickers. It then starts the exchange load and the series-master load
                    // together, and both replies fill their own combos independently. No role
                    // check runs for this option.
                    lgAsianRepy.Visibility = Visibility.Visible;
                    lytTransactionDate.Visibility = Visibility.Collapsed;
                    lytPayinDate.Visibility = Visibility.Collapsed;
                    lytExchBookType.Visibility = Visibility.Collapsed;
                    lytVoucherDate.Visibility = Visibility.Collapsed;
                    grdCompIssue.Visibility = Visibility.Visible;
                    lyitmpurpose.Visibility = Visibility.Visible;
                    GridColumnGenerator();
                    // Hides the first grid column. In GridColumnGenerator's list for this option
                    // that is Scrip Code, which leaves Error Message Status.
                    grdCompIssue.Columns[0].Visible = false;
                    fillExchange();
                    getseriesDetails();
                }
                else if (OptionName == "brPersonalAd2660")
                {
                    // Builds the export layout. The columns are generated here for cboOptionType's
                    // starting index, and cboOptionType_SelectedIndexChanged rebuilds them
                    // whenever the user picks another export type.
                    lgmain.Visibility = Visibility.Collapsed;
                    lgSuntekExport.Visibility = Visibility.Visible;
                    lystDate.Visibility = Visibility.Visible;
                    lyEndDate.Visibility = Visibility.Visible;
                    lyExch.Visibility = Visibility.Visible;
                    grdCompIssue.Visibility = Visibility.Visible;
                    GridColumnGeneratorSuntek(0);
                    fillExchange();
                    CheckRole();
                }
                else if (OptionName == "brDeleteUtil2369")
                {
                    CheckRole();
                }
            }
            catch (Exception ex)
            {
                // A failure while laying out the screen is only logged, so the control stays open
                // in whatever state it had reached.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds grdCompIssue's columns for the export type chosen in
        /// cboOptionType.SelectedIndex. Each lc string is a pipe-separated list read position by
        /// position, so all six lists for one type must have the same count: 15 entries for index
        /// 0, 5 for index 1 and 21 for index 2. If the index matches none of these, the strings
        /// left by the previous generator call are reused.
        /// </summary>
        private void GridColumnGeneratorSuntek(int colindex)
        {
            grdCompIssue.Columns.Clear();
            if (cboOptionType.SelectedIndex == 0)
            {
                lcFieldHeader = "Flag|Term Code|First Name|Middle Name|Last Name|Date Of Birth|Date To Agree|Date To CLose|Address1|Address2|Address3|Pincode|City|State|Email";
                lcColumnWidth = "40|80|80|100|100|100|100|100|150|150|150|100|100|100|150";
                lcFieldName = "cflag|CTERMCODE|CFIRSTNAME|CSECONDNAME|CLASTNAME|CDTOFBIRTH|CDTOAGREE|CDTOCLOSE|ADDRESS1|ADDRESS2|ADDRESS3|PINCODE|CITY|CSTATE|EMAIL";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (cboOptionType.SelectedIndex == 1)
            {
                lcFieldHeader = "Client Code|Gst State Code|Gst No.|Flag|Trans Date";
                lcColumnWidth = "100|100|100|40|100";
                lcFieldName = "OOWNCODE|NGSTSTATECODE|CGSTNO|cflag|DTRANSDATE";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lcDataType = "C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N";
            }

            else if (cboOptionType.SelectedIndex == 2)
            {
                lcFieldHeader = "Request Type|Client Code|Client Name|Bank Code|Gst No.|Service Code|Security Code|Taxable Amt.|Taxable Amt.1|Trans Date|Invoice No.|FirmState|Currency|Flag|Cgst Amt.|Sgst Amt.|Igst Amt.|Ugst Amt.|Bank Acc.No|Invoice No.1|Account No.";
                lcColumnWidth = "45|80|150|80|80|80|80|80|80|80|80|80|80|40|80|80|80|80|100|100|100";
                lcFieldName = "CREQTYPE|OOWNCODE|CCLIENTNAME|BANKCODE|CGSTNO|CSERVICECODE|CSECCODE|NTAXABLEAMOUNT|NTAXABLEAMOUNT1|DTRANSDATE|NINVOICENUMBER|NFIRMSTATE|CCURRENCY|cflag|NCGSTAMOUNT|NSGSTAMOUNT|NIGSTAMOUNT|NUGSTAMOUNT|CBANKACCOUNTNUMBER|NINVOICENUMBER1|CACCOUNTNUMBER";
                // The tenth flag is N, so the Trans Date column (DTRANSDATE) is created but hidden
                // for this export type.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // The N2 entries line up with NTAXABLEAMOUNT, NTAXABLEAMOUNT1 and the four tax
                // amount fields, and every other column is typed C.
                lcDataType = "C|C|C|C|C|C|C|N2|N2|C|C|C|C|C|N2|N2|N2|N2|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType,
                lcColumnSummary, grdCompIssue, "", false, "", "");
        }

        #region "Variable"
        /// <summary>
        /// Service clients are kept in fields so Dispose can abort them and detach their handlers.
        /// Each call site creates a fresh client from ServiceFactory and overwrites the field, so
        /// the field always points at the client of the most recent request.
        /// </summary>
        private FenraTo.MainReportProxy.MainReportsServiceClient loWebSrv = null;
        private UtilityServiceClient loutility = null;
        private SystemSupportServiceClient losysupp = null;
        private AddonServiceClient mOptionHistory = null;
        private MasterServiceClient mClient = null;
        private Uploader oUploader;
        /// <summary>
        /// Holds the uploader built by the brImpindfile2421 Excel import so its completion and
        /// error handlers can detach from it. The local variables named objUploader inside
        /// DeleteData are file dialogs and hide this field within their scope.
        /// </summary>
        private Uploader objUploader = null;
        private string CurrCRUDState = string.Empty;
        private string OptionName = string.Empty;
        /// <summary>
        /// Pipe-separated column definitions shared by GridColumnGenerator and
        /// GridColumnGeneratorSuntek. Each generator overwrites all six before calling Generate.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnWidth = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        #endregion
        #region "INITIALIZATION"
        /// <summary>
        /// Wires the navigation control to this screen. OK runs DeleteData for every option, Info
        /// shows the shortcut grid, and the sample-file button calls CommandSampleFile. The
        /// export-to-Excel callback is attached only for brAddonUtili1373, the one option whose
        /// constructor shows that button.
        /// </summary>
        public void IntializeCRUD()
        {
            navCrud.OkFunc = DeleteData;
            navCrud.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };
            navCrud.SampleFileFunc = CommandSampleFile;
            if (OptionName == "brAddonUtili1373")
                navCrud.ExportToExcelFunc = delegate
                {
                    Excelclick();
                    return true;
                };
        }

        #endregion
        #region "Sample File Download"

        /// <summary>
        /// Requests the sample file of the CompanyIssueSize kind for the exchange text currently in
        /// ccboExchange, and passes this control as the asynchronous user state.
        /// </summary>
        private bool CommandSampleFile()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync("CompanyIssueSize", ccboExchange.Text, this);
            return true;
        }
        #endregion
        #region "CHECK ROLE"
        /// <summary>
        /// Asks the utility service whether the current user may use OptionName.
        /// loutility_RoleCheckforChangeFirmCompleted then enables or disables Save from the reply.
        /// </summary>
        private void CheckRole()
        {
            loutility = ServiceFactory.CreateUtilityServiceClient();
            loutility.RoleCheckforChangeFirmCompleted += loutility_RoleCheckforChangeFirmCompleted;
            loutility.RoleCheckforChangeFirmAsync(OptionName);

        }
        #endregion
        #region "FILL SERIES DETAILS "

        /// <summary>
        /// Settlement rows for the chosen pay-in/out date. Each getSettlementmaster reply replaces
        /// the list after rows with GROUPCODE "OK" are filtered out.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        /// <summary>
        /// Only the brAsianCERCF1328 layout calls this. One compressed reply brings both the series
        /// masters for the RE, PY and JV combos and the purpose codes for lePurpose.
        /// </summary>
        private void getseriesDetails()
        {
            IsLoading = true;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            loutility.getSeriesMasterCompleted += loutility_getSeriesMasterCompleted;
            loutility.getSeriesMasterAsync();
        }
        /// <summary>
        /// Unpacks a ListContainer list in which item 0 holds all series rows and item 1 holds
        /// purpose codes. Rows are split by SERIESTAG into the three combos, each bound on
        /// SERIESCODE and set to its first row. A tag with no rows gives its combo an empty list.
        /// Focus moves to the transaction date whether or not the reply succeeded.
        /// </summary>
        private void loutility_getSeriesMasterCompleted(object sender, getSeriesMasterCompletedEventArgs e)
        {
            try
            {
                var REEntry = new List<Model.getSeriesmaster>();
                var PYEntry = new List<Model.getSeriesmaster>();
                var JVEntry = new List<Model.getSeriesmaster>();
                var finalRes = new List<Model.getSeriesmaster>();

                IsLoading = false;
                var mList = new List<Model.ListContainer>();
                // When ErrorHandle returns false, the && stops before Execute reads e.Result.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList, true) == true)
                {
                    finalRes = DeCompressor.Execute<List<Model.getSeriesmaster>>(mList[0].ListItem);
                    if (finalRes.Count > 0)
                    {
                        REEntry = finalRes.Where(p => p.SERIESTAG == "RE").ToList();
                        cboReSeries.ItemsSource = REEntry;
                        cboReSeries.DisplayMember = "SERIESCODE";
                        cboReSeries.ValueMember = "SERIESCODE";
                        cboReSeries.SelectedIndex = 0;
                        PYEntry = finalRes.Where(p => p.SERIESTAG == "PY").ToList();
                        cboPySeries.ItemsSource = PYEntry;
                        cboPySeries.DisplayMember = "SERIESCODE";
                        cboPySeries.ValueMember = "SERIESCODE";
                        cboPySeries.SelectedIndex = 0;
                        JVEntry = finalRes.Where(p => p.SERIESTAG == "JV").ToList();
                        cboJvSeries.ItemsSource = JVEntry;
                        cboJvSeries.DisplayMember = "SERIESCODE";
                        cboJvSeries.ValueMember = "SERIESCODE";
                        cboJvSeries.SelectedIndex = 0;
                    }
                    // Purpose codes are bound even when no series rows came back, because this
                    // line sits outside the count check.
                    lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(mList[1].ListItem);
                    lePurpose.SelectedIndex = 0;
                }
                this.Dispatcher.BeginInvoke(() => dtTransdate.Focus());
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }




        }
        #endregion
        #region "ROLE CHECK"
        /// <summary>
        /// Compares the second element of the reply list with the text "true". A match enables
        /// Save; any other value disables Save and tells the user. A faulted call, a null result or
        /// an empty list leaves Save as it was.
        /// </summary>
        void loutility_RoleCheckforChangeFirmCompleted(object sender, FenraTo.UtilityServiceProxy.RoleCheckforChangeFirmCompletedEventArgs e)
        {
            try
            {
                // Detaches first so that one request produces one reaction, even though loutility
                // may be reused for later calls.
                loutility.RoleCheckforChangeFirmCompleted -= loutility_RoleCheckforChangeFirmCompleted;
                if (e.Error == null)
                {
                    if (e.Result != null)
                    {
                        if (e.Result.Count > 0)
                        {
                            if (e.Result[1].Equals("true"))
                            {
                                navCrud.EnableButton(ButtonType.Save, true);

                            }
                            else
                            {
                                navCrud.EnableButton(ButtonType.Save, false);
                                MessageHelper.Show("User has not rights to access this option", "Message");
                            }

                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region "SelectExchanging firm code"
        List<getExchangemaster> lstExchange = new List<getExchangemaster>();
        /// <summary>
        /// Loads the exchanges for the criteria combo. brAddonUtili1584 uses the utility service's
        /// F&amp;O list, and every other option asks the master service. For the master service,
        /// brImpindfile2421 and brImpindfile2556 each pass their own fixed filter text, and all
        /// other options pass an empty string.
        /// </summary>
        private void fillExchange()
        {
            IsLoading = true;
            if (OptionName == "brAddonUtili1584")
            {
                loutility = ServiceFactory.CreateUtilityServiceClient();
                loutility.FOGetExchListCompleted += loutility_FOGetExchListCompleted;
                loutility.FOGetExchListAsync();
            }
            else
            {
                string opt = "";
                if (OptionName == "brImpindfile2421")
                    opt = "Issue Size";
                if (OptionName == "brImpindfile2556")
                    opt = "SEBI MTF Scrips";
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetExchangeListCompleted += mClient_GetExchangeListCompleted;
                mClient.GetExchangeListAsync(opt);
            }
        }
        /// <summary>
        /// Used only by the brgenclass719 layout to fill ccboExchange with firm records.
        /// </summary>
        private void GetFirmName()
        {
            IsLoading = true;
            losysupp = ServiceFactory.CreateSystemSupportClient();
            losysupp.GetfirmDetCompleted += losysupp_GetfirmDetCompleted;
            losysupp.GetfirmDetAsync();
        }

        /// <summary>
        /// Binds firms with CFIRMNAME for display and CUSERFIRMCODE as the value. DeleteData later
        /// casts the selected item back to GetFirmMaster to read that code. IsLoading is cleared
        /// before parsing, so a parse failure is only logged.
        /// </summary>
        void losysupp_GetfirmDetCompleted(object sender, FenraTo.SystemSupportProxy.GetfirmDetCompletedEventArgs e)
        {
            var mList = new List<Model.GetFirmMaster>();
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
                {
                    ccboExchange.ItemsSource = mList;
                    ccboExchange.DisplayMember = "CFIRMNAME";
                    ccboExchange.ValueMember = "CUSERFIRMCODE";
                    ccboExchange.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// For brAddonUtili1584 it keeps rows with segment D and operation N. For any other option
        /// it keeps segment C, operation N and one fixed exchange code. Only the code and operation
        /// are copied, so FileDirectry stays unset on these items and ExchSpan is not filled here.
        /// </summary>
        void loutility_FOGetExchListCompleted(object sender, FOGetExchListCompletedEventArgs e)
        {
            IsLoading = false;
            var lstExchange = new List<getExchangemaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstExchange))
            {
                List<ExchSpanMarginSC> lstExchSpan = new List<ExchSpanMarginSC>();

                if (OptionName == "brAddonUtili1584")
                {
                    var lstExch = from r in lstExchange.AsEnumerable()
                                  where r.CSEGMENTPERMITTED == "D" && r.OPERATION == "N"
                                  select r;

                    foreach (var result in lstExch)
                    {
                        var exch = result;
                        lstExchSpan.Add(new ExchSpanMarginSC()
                        {
                            EXCHCODE = exch.CODE,
                            OPERATION = exch.OPERATION
                        });
                    }
                }
                else
                {
                    var lstExch = from r in lstExchange.AsEnumerable()
                                  where r.CSEGMENTPERMITTED == "C" && r.OPERATION == "N" && r.CODE == "NSE"
                                  select r;

                    foreach (var result in lstExch)
                    {
                        var exch = result;
                        lstExchSpan.Add(new ExchSpanMarginSC()
                        {
                            EXCHCODE = exch.CODE,
                            OPERATION = exch.OPERATION
                        });
                    }
                }
                ccboExchange.ItemsSource = lstExchSpan;
                ccboExchange.DisplayMember = "EXCHCODE";
                ccboExchange.ValueMember = "EXCHCODE";
                ccboExchange.SelectedIndex = 0;
                // Focus is queued through the dispatcher so it runs after the new items are bound.
                this.Dispatcher.BeginInvoke(() => ccboExchange.Focus());
            }
        }


        private List<ListContainer> mList = null;
        /// <summary>
        /// Item 0 of the reply holds the exchange rows. brAddonUtili1373, brAsianCERCF1328 and
        /// brPersonalAd2660 copy every row. The other options keep only segment C rows with
        /// operation B or N and also copy FileDirectry. ExchSpan is reset to an empty list on every
        /// reply and set only in the filtering branch, so for the first three options it stays
        /// empty.
        /// </summary>
        private void mClient_GetExchangeListCompleted(object sender, GetExchangeListCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
            {
                var lstExchange = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                var lstExchSpan = new List<ExchSpanMarginSC>();
                ExchSpan = new List<ExchSpanMarginSC>();
                if (OptionName == "brAddonUtili1373" || OptionName == "brAsianCERCF1328" || OptionName == "brPersonalAd2660")
                {
                    var lstExch = from r in lstExchange.AsEnumerable()
                                  select r;

                    foreach (var result in lstExch)
                    {
                        var exch = result;
                        lstExchSpan.Add(new ExchSpanMarginSC()
                        {
                            EXCHCODE = exch.CODE,
                            OPERATION = exch.OPERATION
                        });
                    }
                }
                else
                {
                    var lstExch = from r in lstExchange.AsEnumerable()
                                  where r.CSEGMENTPERMITTED == "C" && (r.OPERATION == "B" || r.OPERATION == "N")
                                  select r;

                    foreach (var result in lstExch)
                    {
                        var exch = result;
                        lstExchSpan.Add(new ExchSpanMarginSC()
                        {
                            EXCHCODE = exch.CODE,
                            OPERATION = exch.OPERATION,
                            FileDirectry = exch.FileDirectry
                        });

                        // This assigns the same list object on each pass, so after the loop
                        // ExchSpan holds every matched row. With no matches it stays the empty
                        // list created above.
                        ExchSpan = lstExchSpan;
                    }
                }
                // Three different combos can receive the list: cboExch for brPersonalAd2660,
                // cboExchange for brAsianCERCF1328, and ccboExchange for every other option, which
                // also takes focus.
                if (OptionName == "brAsianCERCF1328" || OptionName == "brPersonalAd2660")
                {
                    if (OptionName == "brPersonalAd2660")
                    {
                        cboExch.ItemsSource = lstExchSpan;
                        cboExch.DisplayMember = "EXCHCODE";
                        cboExch.ValueMember = "EXCHCODE";
                        cboExch.SelectedIndex = 0;
                    }
                    else
                    {
                        cboExchange.ItemsSource = lstExchSpan;
                        cboExchange.DisplayMember = "EXCHCODE";
                        cboExchange.ValueMember = "EXCHCODE";
                        cboExchange.SelectedIndex = 0;
                    }
                }
                else
                {
                    ccboExchange.ItemsSource = lstExchSpan;
                    ccboExchange.DisplayMember = "EXCHCODE";
                    ccboExchange.ValueMember = "EXCHCODE";
                    ccboExchange.SelectedIndex = 0;
                    this.Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                }
            }
        }
        #endregion
        #region "FillControls"
        /// <summary>
        /// Seeds every date editor with today at midnight. Formatting Now as dd/MM/yyyy and parsing
        /// it back with the en-GB culture drops the time, so a call made at 15:40 stores 00:00 of
        /// the same day. tdStartDate starts at DateTime.Today, which is the same midnight value,
        /// and that makes the first comparison in dtxtPayinoutDate_LostFocus equal.
        /// </summary>
        private void FillControls()
        {
            dtxtTransactionDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtxtVoucherDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtxtPayinoutDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtTransdate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtTrandate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtSdate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtEnddate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        }
        #endregion
        #region "leExchBookTypeLoad"
        /// <summary>
        /// Requests settlement rows with flag 7, empty codes, zero and the pay-in/out date.
        /// loWebSrv_getSettlementmasterCompleted fills leExchBookType from the reply. It is called
        /// from dtxtPayinoutDate_LostFocus.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            var nFlag = 7;
            // Helper.DateCheck receives the transaction date editor and the financial-year bounds.
            // When it returns false, no request is sent and the book-type list keeps its earlier
            // items.
            if (Helper.DateCheck(dtxtTransactionDate, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate))
            {
                IsLoading = true;
                loWebSrv = ServiceFactory.CreateMainReportsClient();
                loWebSrv.getSettlementmasterCompleted += loWebSrv_getSettlementmasterCompleted;
                loWebSrv.getSettlementmasterAsync(nFlag, "", "", 0, dtxtPayinoutDate.DateTime);
            }
        }
        #endregion
        #region "DeleteData"
        /// <summary>
        /// Holds at most one payout row built from the selected settlement. DeleteData clears it
        /// before each delete and sends element 0.
        /// </summary>
        private List<DelSebiPayout> _listtemp = new List<DelSebiPayout>();
        /// <summary>
        /// Runs the action behind the OK button for the active option. Every branch returns true,
        /// so the return value does not signal success. Most branches only start an asynchronous
        /// call or upload and leave the outcome to a Completed handler. Options with no branch of
        /// their own fall to the final else, which deletes the payout for the selected settlement
        /// after a Yes/No confirmation.
        /// </summary>
        private bool DeleteData()
        {
            if (OptionName.Equals("brCheckUtili683"))
            {
                ErrorWindow.Result result = MessageHelper.Show("Do You Want to Update Data ? ", "Update Data",
                    MsgBoxBtnType.YesNo);
                if (ErrorWindow.Result.Yes == result)
                {
                    loutility = ServiceFactory.CreateUtilityServiceClient();
                    loutility.UpdateCheckSQLCompleted += loutility_UpdateCheckSQLCompleted;
                    // Sends each check box as 1 or 0. Convert.ToInt32 turns an unset nullable
                    // bool, passed as null, into 0.
                    loutility.UpdateCheckSQLAsync(Convert.ToInt32(chkAccountGroup.IsChecked),
                        Convert.ToInt32(chkAccount.IsChecked));
                }
            }
            else if (OptionName == "brImpindfile2556" || OptionName == "brAsianCERCF1328")
            {
                string operation = string.Empty;
                foreach (ExchSpanMarginSC entry in ExchSpan)
                {
                    var msSpan = entry;
                    if (msSpan.EXCHCODE == ccboExchange.Text)
                        operation = msSpan.OPERATION.ToString();
                }
                var objUploader = new Microsoft.Win32.OpenFileDialog();
                var UploadProgressBar = new UploadControl();
                objUploader.Filter = "(*.*)|*.*";
                objUploader.Multiselect = false;
                var FileName = string.Empty;
                // When the selected exchange item's FileDirectry names an existing file, that file
                // is uploaded without a dialog; otherwise the user picks one. brAsianCERCF1328
                // binds its exchanges to cboExchange, so ccboExchange has no selection there,
                // FileName stays empty and the dialog is shown.
                if (ccboExchange.SelectedItem != null)
                {
                    FileName = (ccboExchange.SelectedItem as ExchSpanMarginSC).FileDirectry;
                }
                if (string.IsNullOrWhiteSpace(FileName) || !(System.IO.File.Exists(FileName)))
                {
                    if (objUploader.ShowDialog() == true)
                    {
                        if (!string.IsNullOrWhiteSpace(FileName) && System.IO.File.Exists(FileName))
                            objUploader.FileName = FileName;
                        // UploadFile returns the file's short name, or null on failure.
                        // lcfomultiplieFile carries that name to
                        // UploadProgressBar_FileUploadCompleted, which sends it to the service.
                        lcfomultiplieFile = UploadFile(new FileInfo(objUploader.FileName), objUploader.FileName,
                            UploadProgressBar, "btnPath1");
                    }
                }
                else
                {
                    if (!string.IsNullOrWhiteSpace(FileName) && System.IO.File.Exists(FileName))
                        objUploader.FileName = FileName;
                    lcfomultiplieFile = UploadFile(new FileInfo(objUploader.FileName), objUploader.FileName,
                        UploadProgressBar, "btnPath1");
                }

            }
            else if (OptionName.Equals("brImpindfile2421"))
            {
                try
                {
                    // Takes the operation and any stored, existing file path of the exchange
                    // chosen in ccboExchange from ExchSpan. When exchange codes repeat, the last
                    // match wins. Operation N reads the file as an Excel sheet and uploads it
                    // compressed. Any other operation parses it as tab-separated text and sends
                    // the rows in a service call.
                    string operation = string.Empty;
                    var FileName = string.Empty;
                    foreach (ExchSpanMarginSC entry in ExchSpan)
                    {
                        var msSpan = entry;
                        if (msSpan.EXCHCODE == ccboExchange.Text)
                        {
                            operation = msSpan.OPERATION.ToString();
                            if (!string.IsNullOrWhiteSpace(msSpan.FileDirectry) &&
                                System.IO.File.Exists(msSpan.FileDirectry))
                                FileName = msSpan.FileDirectry;
                        }
                    }
                    if (operation == "N")
                    {
                        var fileDialog = new Microsoft.Win32.OpenFileDialog();
                        var UploadProgressBar = new UploadControl();
                        fileDialog.Filter = "(*.*)|*.*";
                        fileDialog.Multiselect = false;
                        // A stored path skips the dialog. Without one, cancelling the dialog ends
                        // the import silently.
                        if (string.IsNullOrWhiteSpace(FileName))
                        {
                            if (fileDialog.ShowDialog() == true)
                            {
                                if (!string.IsNullOrWhiteSpace(FileName))
                                    fileDialog.FileName = FileName;
                                lcMainfilename = fileDialog.FileName;
                                // The rows are read by the header names Symbol, Series and Listed
                                // Issue Size. A sheet that lacks one of these columns throws on
                                // the indexer, and the catch below logs the error.
                                System.Data.DataTable dtSectorIndex = new AppControls.ExcelRead().ConvertExcelToDataTable(fileDialog.FileName, true);
                                List<ScripIssueSizeSC> lstSectorIndex = new List<ScripIssueSizeSC>();
                                foreach (System.Data.DataRow dr in dtSectorIndex.Rows)
                                {
                                    // Symbol fills both CScripCode and CSymbol, Series goes to
                                    // CScripName, and the issue size goes through bllBase.Double
                                    // into NCapital.
                                    lstSectorIndex.Add(new ScripIssueSizeSC()
                                    {
                                        CScripCode = Convert.ToString(dr["Symbol"]),
                                        CScripName = Convert.ToString(dr["Series"]),
                                        NCapital = bllBase.Double(dr["Listed Issue Size"]),
                                        CSymbol = Convert.ToString(dr["Symbol"])
                                    });
                                }
                                // The parsed list is compressed to bytes and uploaded as
                                // ScripIssue_ followed by a new GUID and .txt, so each upload gets
                                // a distinct name. objUploader_FileUploadCompleted then sends the
                                // uploaded item's name to companyIssueSizeforNSE.
                                byte[] buffer = DeCompressor.ExecuteCompressInByte(lstSectorIndex);
                                var portname = "ScripIssue_" + Guid.NewGuid();
                                portname = portname + ".txt";
                                objUploader = new Uploader(portname, buffer);
                                objUploader.UploadError += objUploader_UploadError;
                                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                                LoadingText = "Data Uploading Started";
                                objUploader.StartUpload();
                            }
                        }
                        else
                        {
                            // With a stored path, the dialog object only carries that path, so the
                            // same parsing code reads the file without the dialog ever being
                            // shown.
                            if (!string.IsNullOrWhiteSpace(FileName))
                                fileDialog.FileName = FileName;
                            lcMainfilename = fileDialog.FileName;
                            System.Data.DataTable dtSectorIndex = new AppControls.ExcelRead().ConvertExcelToDataTable(fileDialog.FileName, true);
                            List<ScripIssueSizeSC> lstSectorIndex = new List<ScripIssueSizeSC>();
                            foreach (System.Data.DataRow dr in dtSectorIndex.Rows)
                            {
                                lstSectorIndex.Add(new ScripIssueSizeSC()
                                {
                                    CScripCode = Convert.ToString(dr["Symbol"]),
                                    CScripName = Convert.ToString(dr["Series"]),
                                    NCapital = bllBase.Double(dr["Listed Issue Size"]),
                                    CSymbol = Convert.ToString(dr["Symbol"])
                                });
                            }
                            byte[] buffer = DeCompressor.ExecuteCompressInByte(lstSectorIndex);
                            var portname = "ScripIssue_" + Guid.NewGuid();
                            portname = portname + ".txt";
                            objUploader = new Uploader(portname, buffer);
                            objUploader.UploadError += objUploader_UploadError;
                            objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                            LoadingText = "Data Uploading Started";
                            objUploader.StartUpload();
                        }
                    }
                    else
                    {
                        var fileDialog = new Microsoft.Win32.OpenFileDialog
                        {
                            Filter = "(*.*)|*.*",
                            Multiselect = false
                        };
                        if (string.IsNullOrWhiteSpace(FileName))
                        {
                            if (fileDialog.ShowDialog() == true)
                            {
                                if (!string.IsNullOrWhiteSpace(FileName))
                                    fileDialog.FileName = FileName;
                                lcMainfilename = fileDialog.FileName;
                                lstScripIssue = new List<ScripIssueSizeSC>();
                                // Reads the whole file and splits it on each character of
                                // Environment.NewLine with empty entries removed. Where NewLine is
                                // CR LF, both Windows and Unix line endings give one entry per
                                // line, and blank lines disappear before the index count.
                                streamReader = new StreamReader(fileDialog.OpenFile());
                                mRowData = streamReader.ReadToEnd()
                                    .Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries)
                                    .ToArray();
                                streamReader.Close();
                                var Symbol = string.Empty;
                                flag = true;
                                // Starts at index 2, which skips the first two non-empty lines.
                                // Each later line must split on tab (character 9) into exactly
                                // three fields: code, name and capital. The first line that does
                                // not stops parsing and is quoted in the error. For example,
                                // "ABC<tab>Abc Ltd<tab>1000" becomes code ABC, name Abc Ltd and
                                // capital 1000.
                                for (lncount = 2; lncount < mRowData.Count(); lncount++)
                                {
                                    if (mRowData[lncount].Split(Convert.ToChar(9)).Count() == 3)
                                    {
                                        var mCols = mRowData[lncount].Split(Convert.ToChar(9)).ToArray();
                                        lstScripIssue.Add(new ScripIssueSizeSC()
                                        {
                                            CScripCode = mCols[0] == "" ? "" : Convert.ToString(mCols[0].Trim()),
                                            CScripName = mCols[1] == "" ? "" : Convert.ToString(mCols[1].Trim()),
                                            NCapital = Convert.ToDouble(mCols[2])
                                        });
                                    }
                                    else
                                    {
                                        Symbol = mRowData[lncount];
                                        flag = false;
                                        break;
                                    }
                                }
                                if (!flag)
                                {
                                    MessageHelper.Show("Invalid file format " + Symbol, "Error Message", ccboExchange);
                                }
                                else
                                {
                                    // Sends the parsed rows with the exchange text, the full path
                                    // and the file's length in bytes.
                                    // loutility_CompanyIssueDetailsCompleted shows the rows that
                                    // come back.
                                    var size = new FileInfo(lcMainfilename).Length;
                                    IsLoading = true;
                                    loutility = ServiceFactory.CreateUtilityServiceClient();
                                    loutility.CompanyIssueDetailsCompleted += loutility_CompanyIssueDetailsCompleted;
                                    loutility.CompanyIssueDetailsAsync(lstScripIssue, ccboExchange.DisplayText,
                                        lcMainfilename, size);
                                }
                            }
                        }
                        else
                        {
                            if (!string.IsNullOrWhiteSpace(FileName))
                                fileDialog.FileName = FileName;
                            lcMainfilename = fileDialog.FileName;
                            lstScripIssue = new List<ScripIssueSizeSC>();
                            streamReader = new StreamReader(fileDialog.OpenFile());
                            mRowData = streamReader.ReadToEnd()
                                .Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries).ToArray();
                            streamReader.Close();
                            var Symbol = string.Empty;
                            flag = true;
                            for (lncount = 2; lncount < mRowData.Count(); lncount++)
                            {
                                if (mRowData[lncount].Split(Convert.ToChar(9)).Count() == 3)
                                {
                                    var mCols = mRowData[lncount].Split(Convert.ToChar(9)).ToArray();
                                    lstScripIssue.Add(new ScripIssueSizeSC()
                                    {
                                        CScripCode = mCols[0] == "" ? "" : Convert.ToString(mCols[0].Trim()),
                                        CScripName = mCols[1] == "" ? "" : Convert.ToString(mCols[1].Trim()),
                                        NCapital = Convert.ToDouble(mCols[2])
                                    });
                                }
                                else
                                {
                                    Symbol = mRowData[lncount];
                                    flag = false;
                                    break;
                                }
                            }
                            if (!flag)
                            {
                                MessageHelper.Show("Invalid file format " + Symbol, "Error Message", ccboExchange);
                            }
                            else
                            {
                                var size = new FileInfo(lcMainfilename).Length;
                                IsLoading = true;
                                loutility = ServiceFactory.CreateUtilityServiceClient();
                                loutility.CompanyIssueDetailsCompleted += loutility_CompanyIssueDetailsCompleted;
                                loutility.CompanyIssueDetailsAsync(lstScripIssue, ccboExchange.DisplayText, lcMainfilename,
                                    size);
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }

            }
            else if (OptionName == "brAddonUtili1584")
            {
                // Always asks for a file. After the upload, UploadProgressBar_FileUploadCompleted
                // falls to its GetFOContractMultiplier call for this option.
                var objUploader = new Microsoft.Win32.OpenFileDialog();
                var UploadProgressBar = new UploadControl();
                objUploader.Filter = "(*.*)|*.*";
                objUploader.Multiselect = false;
                if (objUploader.ShowDialog() == true)
                {
                    lcfomultiplieFile = UploadFile(new FileInfo(objUploader.FileName), objUploader.FileName,
                        UploadProgressBar, "btnPath1");
                }
            }
            else if (OptionName == "brgenclass719")
            {
                string OleFirmName = string.Empty;
                string NewFirmName = string.Empty;
                // The old firm is sent as the selected item's CUSERFIRMCODE, not its display name.
                // The cast relies on ccboExchange holding GetFirmMaster items, which only the
                // brgenclass719 layout loads.
                OleFirmName = ((GetFirmMaster)ccboExchange.SelectedItem).CUSERFIRMCODE.ToString();
                NewFirmName = txtnewfirm.Text;
                // An empty new name shows a message and stops before any service call. Text made
                // only of spaces passes this check.
                if (string.IsNullOrEmpty(txtnewfirm.Text))
                {
                    MessageHelper.Show("New Firm Name Cannot be left Empty");
                    return true;
                }

                IsLoading = true;
                loutility = ServiceFactory.CreateUtilityServiceClient();
                loutility.UpdateFirmNameCompleted += loutility_UpdateFirmNameCompleted;
                loutility.UpdateFirmNameAsync(OleFirmName, NewFirmName);
            }
            else if (OptionName == "brAddonUtili1373")
            {
                // Fetches annexure rows for the selected exchange. The handler fills the grid and
                // enables Export.
                IsLoading = true;
                loutility = ServiceFactory.CreateUtilityServiceClient();
                loutility.GetClientAnnexureCompleted += loutility_GetClientAnnexureCompleted;
                loutility.GetClientAnnexureAsync(ccboExchange.DisplayText);
            }
            else if (OptionName == "brPersonalAd2660")
            {
                IsLoading = true;
                loutility = ServiceFactory.CreateUtilityServiceClient();
                loutility.GetGstDetailsCompleted += loutility_GetGstDetailsCompleted;
                // Sends the exchange, the transaction date, the start and end dates and the export
                // type's display text together for every type, including editors that are hidden
                // for the chosen type.
                loutility.GetGstDetailsAsync(cboExch.DisplayText,dtTrandate.DateTime, dtSdate.DateTime, dtEnddate.DateTime,cboOptionType.DisplayText);
            }
            else
            {
                var result = MessageHelper.Show("Do You Want to Delete Data ? ", "Delete Data", MsgBoxBtnType.YesNo);
                if (ErrorWindow.Result.Yes == result)
                {
                    // Builds one payout row from the selected settlement. The firm number comes
                    // from CurrentCompany; the exchange, the book-type GROUPCODE and VALLAN come
                    // from the settlement; the voucher and transaction dates are parsed from the
                    // editors' display text. With no settlement selected the list stays empty and
                    // no request is sent, although the handler is still attached to the new
                    // client.
                    var selSettlementEntity = leExchBookType.SelectedItem as getSettlementMaster;
                    _listtemp.Clear();
                    if (selSettlementEntity != null)
                        _listtemp.Add(new DelSebiPayout
                        {
                            icfirmnumber = CurrentCompany.Firmnumber,
                            icexchcode = selSettlementEntity.EXCHCODE,
                            icbooktypecode = selSettlementEntity.GROUPCODE,
                            insettlement = selSettlementEntity.VALLAN,
                            icvoucherdate = Convert.ToDateTime(dtxtVoucherDate.DisplayText.ToString()),
                            ictransactiondate = Convert.ToDateTime(dtxtTransactionDate.DisplayText.ToString())
                        });
                    loutility = ServiceFactory.CreateUtilityServiceClient();
                    loutility.InsertSebipayoutCompleted += loutility_InsertSebipayoutCompleted;
                    if (_listtemp != null && _listtemp.Count > 0)
                    {
                        IsLoading = true;
                        loutility.InsertSebipayoutAsync(_listtemp[0]);
                    }
                }
                else
                    IsLoading = false;
            }
            return true;
        }
        /// <summary>
        /// Used only by the brImpindfile2421 Excel upload. It detaches itself from the objUploader
        /// field and shows the upload message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            objUploader.UploadError -= objUploader_UploadError;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Detaches first so that one upload triggers one service call. The state is compared
        /// through its string form with "Uploaded". On success it sends the uploaded name, the
        /// exchange text, the local path in lcMainfilename and that file's length. lcMainfilename
        /// must still hold the file chosen in DeleteData, because its length is read again here.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                if ((e.ItemInfo.State).ToString() == "Uploaded")
                {
                    var size = new FileInfo(lcMainfilename).Length;
                    IsLoading = true;
                    loutility = ServiceFactory.CreateUtilityServiceClient();
                    loutility.companyIssueSizeforNSECompleted += loutility_companyIssueSizeforNSECompleted;
                    loutility.companyIssueSizeforNSEAsync(e.ItemInfo.Name, ccboExchange.DisplayText, lcMainfilename,
                        size);
                }
                else
                {
                    IsLoading = false;
                    MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Unpacks a four-part reply. Item 0 holds the bytes offered for saving, item 1 the
        /// transaction rows, item 2 the ClientGstDet rows and item 3 the client master rows. The
        /// grid shows the list that matches the export type, and FileName takes the matching
        /// prefix: CDCUST for 0, CDCGST for 1 and CDTRAN for 2. It stops with a message only when
        /// all three lists are empty.
        /// </summary>
        void loutility_GetGstDetailsCompleted(object sender, GetGstDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            loutility.GetGstDetailsCompleted -= loutility_GetGstDetailsCompleted;
            var mList = new List<ListContainer>();
            var lstTrans = new List<ClientTransaction>();
            var lstgst = new List<ClientGstDet>();
            var lstDet = new List<ClientMastDet>();
            var FileName = string.Empty;

            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mList,
                        true) == true)
                {
                    lstTrans = DeCompressor.Execute<List<ClientTransaction>>(mList[1].ListItem);
                    lstgst = DeCompressor.Execute<List<ClientGstDet>>(mList[2].ListItem);
                    lstDet = DeCompressor.Execute<List<ClientMastDet>>(mList[3].ListItem);
                    if (lstTrans.Count == 0 && lstgst.Count == 0 && lstDet.Count == 0)
                    {
                        MessageHelper.Show("Details does not exist for Selection Criteria.", "Message", cboOptionType);
                    }
                    else
                    {
                        if (cboOptionType.SelectedIndex == 0)
                        {
                            if (lstDet != null)
                            {
                                grdCompIssue.ItemsSource = lstDet;
                                FileName = "CDCUST";
                            }
                        }
                        else if (cboOptionType.SelectedIndex == 1)
                        {
                            if (lstgst != null)
                            {
                                grdCompIssue.ItemsSource = lstgst;
                                FileName = "CDCGST";
                            }
                        }
                        else if (cboOptionType.SelectedIndex == 2)
                        {
                            if (lstTrans != null)
                            {
                                grdCompIssue.ItemsSource = lstTrans;
                                FileName = "CDTRAN";
                            }
                        }
                        var lcCCFile = mList[0].ListItem;
                        ErrorWindow.Result saveResultCC = MessageHelper.Show(
                            "File Exported Successfully.Do you want to Save ?", "Save", MsgBoxBtnType.YesNoCancel, "");
                        // Only Yes opens the save dialog. No and Cancel leave the grid filled and
                        // save nothing.
                        if (saveResultCC == ErrorWindow.Result.Yes)
                        {
                            try
                            {
                                SaveFileDialog objLoad = new SaveFileDialog();
                                objLoad.DefaultExt = "*.zip";
                                objLoad.Filter = "All files (*.zip)|*.zip";
                                // The suggested name is the prefix followed by the current time as
                                // ddMMyyyyhhmmss. hh is the 12-hour hour, so a time of 15:07:09
                                // adds 030709.
                                var FileNam = FileName + DateTime.Now.ToString("ddMMyyyyhhmmss");
                                objLoad.FileName = FileNam;
                                objLoad.FilterIndex = 1;
                                if (objLoad.ShowDialog() == true)
                                {
                                    BinaryWriter b = new BinaryWriter(objLoad.OpenFile());
                                    // Writes item 0 of the reply to the file chosen in the dialog
                                    // and closes the writer before the file is offered for
                                    // opening.
                                    b.Write(lcCCFile);
                                    b.Close();
                                    b = null;
                                    ErrorWindow.Result saveResultCCZip =
                                        MessageHelper.Show("Files saved successfully", "Saved Completed",
                                            MsgBoxBtnType.Ok);
                                    // Pressing OK on the confirmation passes the saved path to
                                    // DeCompressor.UnZipFileOpen.
                                    if (saveResultCCZip == ErrorWindow.Result.Ok)
                                        DeCompressor.UnZipFileOpen(objLoad.FileName);
                                }

                                objLoad = null;

                            }
                            catch (Exception ex)
                            {
                                MessageHelper.Show(ex.Message, "Error");
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the grid's current rows as a ClientAnnexureSC list. The as cast yields null if
        /// the grid holds rows of another type.
        /// </summary>
        private bool Excelclick()
        {
            var lst = new List<ClientAnnexureSC>();
            lst = grdCompIssue.ItemsSource as List<ClientAnnexureSC>;
            ExportDetails(lst);
            return true;
        }

        /// <summary>
        /// Only a non-empty reply replaces the grid rows and enables Export. An empty or failed
        /// reply leaves the earlier rows and the Export state unchanged.
        /// </summary>
        void loutility_GetClientAnnexureCompleted(object sender, GetClientAnnexureCompletedEventArgs e)
        {
            IsLoading = false;
            var lstClient = new List<ClientAnnexureSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstClient))
            {
                if (lstClient.Count > 0)
                {
                    grdCompIssue.ItemsSource = lstClient;
                    navCrud.EnableButton(ButtonType.Export, true);
                }
            }
        }
        #region "Grid Column Generator"
        /// <summary>
        /// SearchBox instance used here only for its Generate method, which turns the six pipe
        /// lists into grid columns.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        GridControl dgGrid = new GridControl();
        /// <summary>
        /// Chooses the column layout by option. brImpindfile2421 gets four columns with Symbol and
        /// Series hidden until loutility_companyIssueSizeforNSECompleted shows them.
        /// brImpindfile2556 and brAsianCERCF1328 get two columns. Every other option gets sixteen
        /// client columns; in the constructor that is brAddonUtili1373, and ExportDetails also uses
        /// this layout.
        /// </summary>
        public void GridColumnGenerator()
        {
            grdCompIssue.Columns.Clear();
            if (OptionName == "brImpindfile2421")
            {
                lcFieldHeader = "Scrip Code|Symbol|Series|Error Message Status";
                lcColumnWidth = "100|80|80|700";
                lcFieldName = "CScripCode|CSymbol|CScripName|CRemark";
                lcColumnVisible = "Y|N|N|Y";
                lcDataType = "C|C|C|C";
                lcColumnSummary = "N|N|N|N";
            }
            else if (OptionName == "brImpindfile2556" || OptionName == "brAsianCERCF1328")
            {
                lcFieldHeader = "Scrip Code|Error Message Status";
                lcColumnWidth = "100|700";
                lcFieldName = "CScripCode|CRemark";
                lcColumnVisible = "Y|Y";
                lcDataType = "C|C";
                lcColumnSummary = "N|N";
            }
            else
            {
                lcFieldHeader = "Sr.No.|Client Code|Client Name|Agreement Date|Referred|Address|Telephone1|Mobile|Fax|Email|Date Of Birth|Bank Account Number|Bank Name|Bank Branch|Proof|Identity No.";
                lcColumnWidth = "50|60|150|80|80|150|60|80|80|150|60|80|150|80|80|110";
                lcFieldName = "NSERIALNO|CLIENTCODE|CLIENTNAME|AGREEMENTDATE|REFERRED|ADDRESS|TELEPHONE1|MOBILE|FAX|EMAIL|DATEOFBIRTH|BANKACCOUNTNUMBER|BANKNAME|BANKBRANCH|PROOF|IDENTITYNO";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcDataType = "N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdCompIssue);
        }
        #endregion
        #region "Excel Export"
        /// <summary>
        /// Regenerates the columns and rebinds the list before exporting, so the file always uses
        /// the current option's column layout. The file name is the exchange text plus
        /// _Annexure.xml. A null list passes straight through: ItemsSource becomes null and the
        /// no-records message appears. IsLoading is cleared on both the normal path and the
        /// logged-failure path.
        /// </summary>
        private void ExportDetails(List<ClientAnnexureSC> lstClient)
        {
            try
            {
                IsLoading = true;
                GridColumnGenerator();
                string ExlTitle = string.Empty;
                string ExlNote = string.Empty;
                string ExlFilename = string.Empty;
                string ExlSheetname = string.Empty;
                string ExlTabcolor = string.Empty;
                grdCompIssue.ItemsSource = lstClient;
                ExlTitle = "KYC Annexure Detail for Financial Year : " + CurrentCompany.FinancialYear;
                ExlFilename = ccboExchange.DisplayText + "_Annexure.xml";
                ExlSheetname = "Client Annexure Details";
                ExlNote = "ACCTNAME";
                ExlTabcolor = "Cyan";
                if (grdCompIssue.ItemsSource != null)
                {
                    var xlsFile = ExportToExcel.ExportDataGrid(grdCompIssue, ExlFilename, ExlSheetname, ExlTitle,
                        CurrentCompany.Telnofen, ExlNote, ExlTabcolor, AppResources.XLVersion, 0, ccboExchange);
                    // A non-empty string returned by ExportDataGrid is shown to the user. A
                    // message containing the file-lock text is replaced by a shorter one before it
                    // is shown.
                    if (!string.IsNullOrWhiteSpace(xlsFile))
                    {
                        if (xlsFile.Contains("The process cannot access the file"))
                            xlsFile = "File Already Open Cannot Save the File";
                        MessageHelper.Show(xlsFile, "Excel", ccboExchange);
                        this.Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                    }

                    this.DelayedExecute(() => ccboExchange.Focus());
                }
                else
                    MessageHelper.Show("No records found for Export to Excel");
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
        /// <summary>
        /// Only a result of "99" produces the success message. Any other non-null result, or an
        /// error, shows nothing here.
        /// </summary>
        void loutility_UpdateFirmNameCompleted(object sender, UpdateFirmNameCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                if (e.Result == "99")
                {
                    MessageHelper.Show("Firm Name Updated Successfully");
                }
            }
        }
        void oUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            oUploader.UploadError -= oUploader_UploadError;
            MessageHelper.Show(e.Message, "Error");
        }
        /// <summary>
        /// Completion of the F&amp;O contract multiplier import. Any reply without an error counts
        /// as success, and the result itself is not read.
        /// </summary>
        void loutility_GetFOContractMultiplierCompleted(object sender, GetFOContractMultiplierCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                MessageHelper.Show("F&O Contract Multiplier details Updated");
        }
        /// <summary>
        /// Shows the rows returned for the text import. An empty or failed reply leaves the grid
        /// unchanged.
        /// </summary>
        void loutility_CompanyIssueDetailsCompleted(object sender, CompanyIssueDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ScripIssueSizeSC> lstCompIssue = null;
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out lstCompIssue, true) == true)
            {
                if (lstCompIssue.Count > 0)
                {
                    grdCompIssue.ItemsSource = lstCompIssue;
                }
            }
        }
        /// <summary>
        /// As with the firm-name update, only the result "99" produces a message.
        /// </summary>
        void loutility_UpdateCheckSQLCompleted(object sender, UpdateCheckSQLCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == "99")
                {
                    MessageHelper.Show("Record Updated Successfully.");
                }
            }
        }
        #endregion
        #region "INFO CLICK"
        /// <summary>
        /// Turns on the shortcut help panel that ShortCutBind filled for the option.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion
        #region "ShortCutBind"
        /// <summary>
        /// Fills the shortcut help grid for the option. Most options get one row giving the action,
        /// its Alt key and a code in STr4. brAddonUtili1373 gets two rows, refresh and Excel, with
        /// no code and uses the FillGrid overload with true. Options without a branch of their own
        /// get the Delete row, whose code is set only for brDeleteUtil2369.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> lstShortcutForm = new List<tbllds>();
            if (OptionName.Equals("brCheckUtili683") || OptionName.Equals("brAddonUtili1584") ||
                OptionName.Equals("brgenclass719"))
            {
                if (OptionName.Equals("brgenclass719"))
                {
                    lstShortcutForm.Add(new AppControls.tbllds
                    {
                        STr1 = "Update",
                        STr2 = "Alt + E",
                        STr3 = "Update Data",
                        STr4 = "ChangefirmName"
                    });
                }
                else if (OptionName.Equals("brCheckUtili683"))
                {
                    lstShortcutForm.Add(new AppControls.tbllds
                    {
                        STr1 = "Update",
                        STr2 = "Alt + E",
                        STr3 = "Update Data",
                        STr4 = "CHECKSQLLOCALDATA"
                    });
                }
                else
                {
                    lstShortcutForm.Add(new AppControls.tbllds
                    {
                        STr1 = "Update",
                        STr2 = "Alt + E",
                        STr3 = "Update Data",
                        STr4 = "CONTRACTMULTIPLIER"
                    });
                }
                ShortcutKeyInfo.FillGrid(lstShortcutForm);
            }
            else if (OptionName.Equals("brImpindfile2421") || OptionName.Equals("brAsianCERCF1328"))
            {
                // brImpindfile2421 and brAsianCERCF1328 share the Import row, but only
                // brImpindfile2421 gets a code in STr4.
                lstShortcutForm.Add(new AppControls.tbllds
                {
                    STr1 = "Import",
                    STr2 = "Alt + I",
                    STr3 = "Import Data",
                    STr4 = OptionName == "brImpindfile2421" ? "COMPANYISSUESIZEIMPORT" : ""
                });
                ShortcutKeyInfo.FillGrid(lstShortcutForm);
            }
            else if (OptionName == "brAddonUtili1373")
            {
                lstShortcutForm.Add(new AppControls.tbllds
                {
                    STr1 = "Refresh",
                    STr2 = "Alt + R",
                    STr3 = "Refresh Data"
                });
                lstShortcutForm.Add(new AppControls.tbllds
                {
                    STr1 = "Excel",
                    STr2 = "Alt + Q",
                    STr3 = "Export to Excel"
                });
                ShortcutKeyInfo.FillGrid(lstShortcutForm, true);
            }
            else if (OptionName == "brPersonalAd2660")
            {
                lstShortcutForm.Add(new AppControls.tbllds
                {
                    STr1 = "Export",
                    STr2 = "Alt + T",
                    STr3 = "Export Data",
                    STr4 = "SUNTEKFILEEXPORT"
                });
                ShortcutKeyInfo.FillGrid(lstShortcutForm);
            }
            else if (OptionName.Equals("brImpindfile2556"))
            {
                lstShortcutForm.Add(new AppControls.tbllds
                {
                    STr1 = "Ok",
                    STr2 = "Alt + O",
                    STr3 = "Import Data",
                    STr4 = "SEBIMTFCOMPANY"
                });
                ShortcutKeyInfo.FillGrid(lstShortcutForm);
            }
            else
            {
                lstShortcutForm.Add(new AppControls.tbllds
                {
                    STr1 = "Delete",
                    STr2 = "Alt + X",
                    STr3 = "Delete Data",
                    STr4 = OptionName == "brDeleteUtil2369" ? "SEBIPAYOUTDELETE" : ""
                });
                ShortcutKeyInfo.FillGrid(lstShortcutForm);
            }
        }
        #endregion
        #region "Uplaod File"

        /// <summary>
        /// Starts an upload of the file to the ImportHairCut.ashx handler and returns
        /// vFileInfo.Name at once, before the upload finishes. It opens a read stream as the
        /// progress control's single item and attaches this class's completion and error handlers.
        /// Each caller passes a new UploadControl, so the handlers are attached once per control.
        /// If opening the file or building the address throws, the error is logged and null is
        /// returned.
        /// </summary>
        string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                UploadProgressBar.Items.Clear();

                Stream stream = null;
                stream = vFileInfo.OpenRead();

                UploadProgressBar.Items.Add(new ItemInfo(FileName, stream));

                // The handler address comes from the app's service URL by replacing /service1.svc.
                // For example, a base ending in /service1.svc becomes the same base ending in
                // /Handler/ImportHairCut.ashx. A URL without that text is used as it is.
                UploadProgressBar.WebHandlerUri = new Uri(((App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += UploadProgressBar_UploadError;
                UploadProgressBar.FileUploadCompleted += UploadProgressBar_FileUploadCompleted;
                UploadProgressBar.Visibility = Visibility.Visible;
                this.IsLoading = true;
                UploadProgressBar.StartUpload();

                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Runs after an UploadFile upload finishes and passes the uploaded name in
        /// lcfomultiplieFile to the call for the active option. brImpindfile2556 uses the
        /// system-support client's GetSebiMtfdata with the selected exchange's operation.
        /// brAsianCERCF1328 runs the funds-transfer conversion. Any other option runs the F&amp;O
        /// contract multiplier import. A fresh utility client is created first in every case.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            this.IsLoading = true;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            if (OptionName == "brImpindfile2556")
            {
                IsLoading = true;
                losysupp = ServiceFactory.CreateSystemSupportClient();
                losysupp.GetSebiMtfdataCompleted += losysupp_GetSebiMtfdataCompleted;
                losysupp.GetSebiMtfdataAsync(ccboExchange.DisplayText, lcfomultiplieFile, (ccboExchange.SelectedItem as ExchSpanMarginSC).OPERATION);
            }
            else if (OptionName == "brAsianCERCF1328")
            {
                // The purpose's NCODE is converted to int. The series codes come from the three
                // combos' text, each paired with its tag PY, RE or JV. The client check box is
                // sent as 0 or 1, and the date comes from dtTransdate.
                int purpose = Convert.ToInt32((lePurpose.SelectedItem as Model.Purposecode).NCODE);
                loutility.GetFundsTransferDetCompleted += loutility_GetFundsTransferDetCompleted;
                loutility.GetFundsTransferDetAsync(lcfomultiplieFile, Convert.ToInt32(chkClientBo.IsChecked), "",
                    cboPySeries.Text, "PY", cboReSeries.Text, "RE", cboJvSeries.Text, "JV",
                    Convert.ToDateTime(dtTransdate.EditValue), cboExchange.Text, purpose);
            }
            else
            {
                loutility.GetFOContractMultiplierCompleted += loutility_GetFOContractMultiplierCompleted;
                loutility.GetFOContractMultiplierAsync(lcfomultiplieFile, ccboExchange.DisplayText);
            }
        }
        /// <summary>
        /// Unpacks a three-part reply. Item 0 holds the payment rows, shown in the grid when
        /// non-empty. Item 1 holds the repayment rows. Item 2 holds the bytes offered for saving.
        /// The save prompt depends only on item 1 being non-null, not on its count. On a successful
        /// save, OK on the confirmation passes the file to DeCompressor.UnZipFileOpen.
        /// </summary>
        void loutility_GetFundsTransferDetCompleted(object sender, GetFundsTransferDetCompletedEventArgs e)
        {
            IsLoading = false;
            loutility.GetFundsTransferDetCompleted -= loutility_GetFundsTransferDetCompleted;
            List<ScripIssueSizeSC> lstpaymentdetails = null;
            List<ScripIssueSizeSC> lstrepaymentdetails = null;
            var mList = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out mList, true) == true)
            {
                lstpaymentdetails = DeCompressor.Execute<List<ScripIssueSizeSC>>(mList[0].ListItem);
                lstrepaymentdetails = DeCompressor.Execute<List<ScripIssueSizeSC>>(mList[1].ListItem);
                if (lstpaymentdetails.Count > 0)
                {
                    grdCompIssue.ItemsSource = lstpaymentdetails;
                }
                if (lstrepaymentdetails != null)
                {
                    var lcCCFile = mList[2].ListItem;
                    SaveFileDialog objLoad = new SaveFileDialog();
                    ErrorWindow.Result saveResultCC = MessageHelper.Show(
                        "Do you want to Save ?", "Save", MsgBoxBtnType.YesNoCancel, "");
                    if (saveResultCC == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            try
                            {
                                objLoad.DefaultExt = "*.zip";
                                objLoad.Filter = "All files (*.zip)|*.zip";
                                // The suggested name is the fixed AsianRepy_ prefix plus the time
                                // as ddMMyyyyhhmmss, with hh as the 12-hour hour.
                                var FileName = "AsianRepy_" + DateTime.Now.ToString("ddMMyyyyhhmmss");

                                objLoad.FileName = FileName;
                                objLoad.FilterIndex = 1;
                                if (objLoad.ShowDialog() == true)
                                {
                                    BinaryWriter b = new BinaryWriter(objLoad.OpenFile());
                                    b.Write(lcCCFile);
                                    b.Close();
                                    b = null;
                                    ErrorWindow.Result saveResultCCZip = MessageHelper.Show(
                                        "Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                    if (saveResultCCZip == ErrorWindow.Result.Ok)
                                        DeCompressor.UnZipFileOpen(objLoad.FileName);
                                }

                                objLoad = null;
                            }
                            catch (Exception)
                            {

                                // If the first attempt throws, this catch writes the same bytes to
                                // the dialog's file a second time and reports success without the
                                // unzip step. A failure here goes to the outer catch, which shows
                                // the error text.
                                BinaryWriter b = new BinaryWriter(objLoad.OpenFile());
                                b.Write(lcCCFile);
                                b.Close();
                                b = null;
                                MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);

                            }
                            objLoad = null;
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Shows the rows returned for the uploaded file. An empty or failed reply leaves the grid
        /// unchanged.
        /// </summary>
        void losysupp_GetSebiMtfdataCompleted(object sender, FenraTo.SystemSupportProxy.GetSebiMtfdataCompletedEventArgs e)
        {
            IsLoading = false;
            List<ScripIssueSizeSC> lstCompIssue = null;
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out lstCompIssue, true) == true)
            {
                if (lstCompIssue.Count > 0)
                {
                    grdCompIssue.ItemsSource = lstCompIssue;
                }
            }
        }
        /// <summary>
        /// Unhides the Symbol and Series columns that GridColumnGenerator hides for
        /// brImpindfile2421, because this reply fills them. The columns are looked up by field
        /// name, so the field list there must keep CSymbol and CScripName.
        /// </summary>
        void loutility_companyIssueSizeforNSECompleted(object sender, companyIssueSizeforNSECompletedEventArgs e)
        {
            IsLoading = false;
            List<ScripIssueSizeSC> lstCompIssue = null;
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out lstCompIssue, true) == true)
            {
                if (lstCompIssue != null && lstCompIssue.Count > 0)
                {
                    grdCompIssue.Columns["CSymbol"].Visible = true;
                    grdCompIssue.Columns["CScripName"].Visible = true;
                    grdCompIssue.ItemsSource = lstCompIssue;
                }
            }
        }
        /// <summary>
        /// Shared error handler for UploadFile uploads. It reports the message and clears the busy
        /// state, but stays attached to the progress control.
        /// </summary>
        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }
        /// <summary>
        /// Drops settlements whose GROUPCODE is "OK", then binds the rest to leExchBookType and
        /// selects the first. If nothing remains after filtering, the previous items stay bound. A
        /// failed call clears the list instead.
        /// </summary>
        private void loWebSrv_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs Se)
        {
            IsLoading = false;
            try
            {
                loWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
                // The out argument writes the parsed list straight into the field, which the
                // filter below then replaces.
                if (DeCompressor.ErrorHandle(Se.Error) && DeCompressor.Execute(Se.Result, out _listSettlementEntity, true))
                {
                    _listSettlementEntity = (from x in _listSettlementEntity
                                             where x.GROUPCODE != "OK"
                                             select x).ToList<getSettlementMaster>();

                    if (_listSettlementEntity.Count > 0)
                    {
                        leExchBookType.ItemsSource = _listSettlementEntity;
                        leExchBookType.SelectedIndex = 0;
                    }
                }
                else
                    leExchBookType.ItemsSource = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows the service's result text when the call succeeded and returned something. An error
        /// or a null result gives the fixed cannot-delete message. ErrorHandle here also receives a
        /// caption and dtxtTransactionDate.
        /// </summary>
        private void loutility_InsertSebipayoutCompleted(object sender, InsertSebipayoutCompletedEventArgs e)
        {
            IsLoading = false;
            loutility.InsertSebipayoutCompleted -= loutility_InsertSebipayoutCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtxtTransactionDate) &&
                    e.Result != null)
                {
                    MessageHelper.Show(e.Result.ToString());
                    return;
                }
                MessageHelper.Show("Record cannot be Deleted");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace,
                    MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region "Control Event"
        /// <summary>
        /// The last pay-in/out date for which settlements were requested. It starts at today's
        /// midnight, so leaving the editor unchanged after FillControls sends no request.
        /// </summary>
        DateTime tdStartDate = DateTime.Today;
        /// <summary>
        /// Acts only when the editor's update comes from losing focus, and only when the date
        /// differs from tdStartDate. It reloads the book types and opens the dropdown at once,
        /// before the asynchronous reply arrives, so the popup may first show the earlier items.
        /// </summary>
        private void dtxtPayinoutDate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (tdStartDate != dtxtPayinoutDate.DateTime)
                {
                    tdStartDate = dtxtPayinoutDate.DateTime;
                    leExchBookTypeLoad();
                    leExchBookType.ShowPopup();
                }
            }
        }

        private void leExchBookType_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the book-type dropdown from the keyboard.
            if (e.Key == Key.Space)
                leExchBookType.ShowPopup();
        }
        #endregion
        #region "ComboBoxEdit Events"
        /// <summary>
        /// Clears the grid and switches the date rows for the chosen export type. Types 0 and 1 use
        /// the start and end dates, and type 2 uses the transaction date. The exchange row is shown
        /// for types 0 and 2 and hidden for 1. The columns are then rebuilt for the new type.
        /// </summary>
        private void cboOptionType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            grdCompIssue.ItemsSource = null;
            if (cboOptionType.SelectedIndex == 0 || cboOptionType.SelectedIndex == 1)
            {
                lystDate.Visibility = lyEndDate.Visibility = Visibility.Visible;
                lyTranDate.Visibility = lyExch.Visibility = Visibility.Collapsed;

                if (cboOptionType.SelectedIndex == 0)
                {
                    lyExch.Visibility = Visibility.Visible;
                    GridColumnGeneratorSuntek(0);
                }
                else
                    GridColumnGeneratorSuntek(1);
            }
            else if (cboOptionType.SelectedIndex == 2)
            {
                lyTranDate.Visibility = lyExch.Visibility = Visibility.Visible;
                lystDate.Visibility = lyEndDate.Visibility = Visibility.Collapsed;
                GridColumnGeneratorSuntek(2);
            }
        }
        #endregion
        #region "GetTitle"
        /// <summary>
        /// Returns the window title for the option. Unlisted options, including brDeleteUtil2369,
        /// fall back to the payout-delete title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brCheckUtili683"))
                return "Local Master Comparison with SQL Master";
            else if (OptionName.Equals("brImpindfile2421"))
                return "Scrip Issue Details";
            else if (OptionName == "brAddonUtili1584")
                return "F&O Contract Multiplier";
            else if (OptionName == "brgenclass719")
                return "Change Firm Name";
            else if (OptionName == "brAddonUtili1373")
                return "KYC Annexure";
            else if (OptionName.Equals("brImpindfile2556"))
                return "SEBI MTF Company";
            else if (OptionName.Equals("brAsianCERCF1328"))
                return "Conversion of Receipt-Payment-JV Entries";
            else if (OptionName.Equals("brPersonalAd2660"))
                return "Suntek File Export";
            else
                return "Sebi Payout Delete Details";
        }

        #endregion
        #region Branch Code Down
        /// <summary>
        /// Parsing state for the brImpindfile2421 imports. lncount and mRowData are the loop index
        /// and the split lines of the text file. flag turns false once a bad line stops the loop.
        /// lcMainfilename is the chosen path, reused by objUploader_FileUploadCompleted to read the
        /// file length. lstScripIssue holds the parsed rows.
        /// </summary>
        int lncount = 0;
        string[] mRowData = null;
        StreamReader streamReader = null;
        string lcMainfilename = string.Empty;
        List<ScripIssueSizeSC> lstScripIssue = new List<ScripIssueSizeSC>();
        bool flag = true;
        /// <summary>
        /// The exchange list saved by mClient_GetExchangeListCompleted and read by DeleteData to
        /// find the chosen exchange's operation and stored file path. It stays null until that
        /// reply has arrived.
        /// </summary>
        private List<ExchSpanMarginSC> ExchSpan = null;
        #endregion
        /// <summary>
        /// The short name of the last file sent through UploadFile, read by
        /// UploadProgressBar_FileUploadCompleted. It is null when UploadFile failed.
        /// </summary>
        string lcfomultiplieFile = string.Empty;
        /// <summary>
        /// Gives default focus to the transaction date editor for every option, including those
        /// that hide it.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.dtxtTransactionDate; }
        }
        /// <summary>
        /// Aborts each service client that was created and removes the handlers this class
        /// attached. It then clears item sources and sets the controls and fields to null. Item
        /// sources are cleared before each field is nulled, because afterwards that control can no
        /// longer be reached through the field.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
                loWebSrv = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetExchangeListCompleted -= mClient_GetExchangeListCompleted;
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (loutility != null)
            {
                loutility.Abort();
                loutility.InsertSebipayoutCompleted -= loutility_InsertSebipayoutCompleted;
                loutility.FOGetExchListCompleted -= loutility_FOGetExchListCompleted;
                loutility.GetFOContractMultiplierCompleted -= loutility_GetFOContractMultiplierCompleted;
                loutility.UpdateFirmNameCompleted -= loutility_UpdateFirmNameCompleted;
                loutility.GetClientAnnexureCompleted -= loutility_GetClientAnnexureCompleted;
                loutility.CompanyIssueDetailsCompleted -= loutility_CompanyIssueDetailsCompleted;
                loutility.GetGstDetailsCompleted -= loutility_GetGstDetailsCompleted;
                loutility.companyIssueSizeforNSECompleted -= loutility_companyIssueSizeforNSECompleted;
                loutility.GetFundsTransferDetCompleted -= loutility_GetFundsTransferDetCompleted;
                loutility.RoleCheckforChangeFirmCompleted -= loutility_RoleCheckforChangeFirmCompleted;
                loutility.getSeriesMasterCompleted -= loutility_getSeriesMasterCompleted;
                loutility.UpdateCheckSQLCompleted -= loutility_UpdateCheckSQLCompleted;
                loutility = null;
            }
            if (losysupp != null)
            {
                losysupp.Abort();
                losysupp.GetfirmDetCompleted -= losysupp_GetfirmDetCompleted;
                losysupp.GetSebiMtfdataCompleted -= losysupp_GetSebiMtfdataCompleted;
                losysupp = null;
            }
            // Controls with handlers or item sources are null-checked before cleanup; the
            // remaining controls are simply set to null.
            if (leExchBookType != null)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.KeyDown -= leExchBookType_KeyDown;
                leExchBookType = null;
            }
            if (cboOptionType != null)
            {
                cboOptionType.SelectedIndexChanged -= cboOptionType_SelectedIndexChanged;
                cboOptionType.ItemsSource = null;
                cboOptionType = null;
            }
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }
            CurrCRUDState = null;

            dtxtTransactionDate = dtxtVoucherDate = null;
            _listtemp.Clear();
            _listSettlementEntity.Clear();
            _listtemp = null;
            _listSettlementEntity = null;
            ltExchange = lyChkClientBo = lyEndDate = lyExch = lyfirmchg = lyExchange = lyJvSeries = lyPySeries = lyReSeries = null;
            lytTransactionDate = lytPayinDate = lytExchBookType = lytVoucherDate = lytransdate = lyTranDate = lystDate = crudcontrol = null;
            lgspdelete = lgmain = lgExchange = lgcrud = lgAsianRepy = lgSuntekExport = null;
            lcFieldHeader = lcColumnWidth = lcFieldName = lcColumnVisible = lcDataType = lcColumnSummary = null;
            cboExch.ItemsSource = null;
            cboExchange.ItemsSource = null;
            cboJvSeries.ItemsSource = null;
            cboPySeries.ItemsSource = null;
            cboReSeries.ItemsSource = null;
            ccboExchange.ItemsSource = null;
            ccboExchange = cboJvSeries = cboPySeries = cboReSeries = cboExchange = cboExch = null;
            chkAccountGroup = chkAccount = chkClientBo = null;
            lcfomultiplieFile = null;
            dtTransdate = dtxtPayinoutDate = dtTrandate = dtSdate = dtEnddate = null;
            grVwCompIssue = null;

            // Both grids drop their rows before the fields are cleared, and grdColumnGenerate goes
            // with them.
            dgGrid.ItemsSource = null;
            grdCompIssue.ItemsSource = null;
            grdCompIssue = dgGrid = null;
            grdColumnGenerate = null;
            CheckUtility = null;
            LayoutRoot = null;
            ExchSpan = null;
            lstExchange = null;
            lstScripIssue = null;
            mList = null;
            mRowData = null;
            navCrud = null;
            OptionName = null;
            streamReader = null;
            txtnewfirm = null;
        }
        #endregion        
    }
}
