/*
 * Drives a bulk-deal report screen: it loads the settlements open on a chosen transaction date,
 * lets the user tick exchange/book-type/settlement rows, and shows the resulting deals in a grid,
 * exports them to a zip, or prints them. A date change fills lstExchange, and Refresh, Export and
 * Print all turn the ticked rows of that list into one SQL filter string that is sent to a service
 * with the bulk-deal percentage. Each service call makes a fresh client, subscribes a completion
 * handler and detaches it when the reply arrives, so results always come back through those
 * handlers. Export chains three asynchronous steps (export, zip, download), and printing goes
 * through an options window before the report request.
 */
#region USING

using System;
using System.Windows.Controls;
using System.Globalization;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Data;
using System.Windows.Interactivity;
using System.Reflection;

using FenraTo.MISReportProxy;


using DevExpress.Xpf.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;

using Model;

using AppControls;
using FenraTo.ReportDataProxy;
using DevExpress.XtraReports;
using TalteTra;
using DevExpress.XtraReports.UI;

#endregion

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for BulkDeal.xaml
    /// </summary>
    public partial class BulkDeal : BaseControl, IBaseControl
    {
        /// <summary>
        /// mClient is replaced by a new client for every call, so a completion handler that
        /// detaches through this field detaches from whatever client was created last; mreports
        /// plays the same role for the report-data service used by printing.
        /// </summary>
        MISReportsServiceClient mClient = null;
        MyServiceClient mreports = null;
       
        /// <summary>
        /// lstExchange holds the settlement rows for the current transaction date; their NSELECT
        /// flags, set by preselection, the select-all box or the combo popup, decide which rows
        /// enter the filter.
        /// </summary>
        List<LienFundSC> lstExchange = null;
        /// <summary>
        /// lstDetails receives the rows decoded from the refresh reply and becomes the grid's
        /// ItemsSource.
        /// </summary>
        List<LienFundSC> lstDetails = null;
        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// DownloadEngine and the print-option control and window live in fields so Dispose can
        /// detach their handlers and dispose them.
        /// </summary>
        DownloadEngine DownloadEngine = null;
        BillPrintOption usrBillPrintOption = null;
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Created up front so it is never null, because mreports_getBulkdealdetailsCompleted reads
        /// PrintOption from it; the OK handler of the print window replaces it with the options the
        /// user chose.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        SearchBox grColumnGen = null;

        /// <summary>
        /// Scratch strings for the Excel export name and header, and for the filter that
        /// getBulkDetails builds; Dispose sets them all to null.
        /// </summary>
        string lcFileName = string.Empty;
        string lcHeader = string.Empty;
        string rslt = string.Empty;
        string str = string.Empty;
        string CashSettleFilter = string.Empty;
        string strVallan = string.Empty;

        /// <summary>
        /// Parallel pipe-separated column specs that GridColumnGenerator fills and passes to
        /// SearchBox.Generate.
        /// </summary>
        string lcFileHeader = string.Empty;
        string lcFieldNames = string.Empty;
        string lnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColSumm = string.Empty;
        string lcVisible = string.Empty;

        #region GRID CREATION

        /// <summary>
        /// The handler wiring, shortcut list and grid columns are set up before any data exists;
        /// Print and POP stay disabled until a refresh fills the grid, and the bulk percentage
        /// starts at 0.50.
        /// </summary>
        public BulkDeal()
        {
            InitializeComponent();
            // The base control is given the same action bar before ActionFunction attaches this
            // screen's handlers to it.
            this._CurrActionControl = this.ActionControl;
            this.ActionFunction();
            this.ShortCutBind();
            this.GridColumnGenerator();
            // An empty list is assigned so the field is not null before the first refresh reply
            // replaces it.
            this.lstDetails = new List<LienFundSC>();
            
            deTranDate.DateTime = DateTime.Now;
            // Printing needs ItemsSource on the settlement combo and data to show, so these
            // buttons are only turned on in mClient_getBulkdealdetailsCompleted when rows come
            // back.
            this.ActionControl.EnableButton(ButtonType.Print, false);
            this.ActionControl.EnableButton(ButtonType.POP, false);
            txtBulkPerc.Text = "0.50";

        }
        #endregion

        #region ACTION

        /// <summary>
        /// Each action-bar button calls one of these Func&lt;bool&gt; delegates; the returned bool
        /// is what the action bar receives back.
        /// </summary>
        private void ActionFunction()
        {
            this.ActionControl.ExportToExcelFunc = new System.Func<bool>(this.Excel_Click);
            this.ActionControl.RefreshFunc = new System.Func<bool>(this.Refresh_Click);
            this.ActionControl.InfoFunc = new System.Func<bool>(this.Info_Click);
            this.ActionControl.PrintFunc = new System.Func<bool>(this.PrintClick);
            this.ActionControl.ExportFunc = new System.Func<bool>(this.Export_Click);
        }

        /// <summary>
        /// Export runs only when a settlement is selected and the grid already holds data from a
        /// refresh; with an empty grid it returns quietly without calling the service.
        /// </summary>
        private bool Export_Click()
        {
            if (cboExchangeBooktype.Text.Contains("Not Selected"))
                MessageHelper.Show("Settlement has not been Selected.", "Error", cboExchangeBooktype);
            else if (this.grConBulkDeal.ItemsSource == null)
                return true;
            else
                this.getBulkDetails("Export");
            return true;
        }

        private bool Excel_Click()
        {
            // The date picker value is turned into a string and its first ten characters are
            // parsed as dd/MM/yyyy in en-GB, so the current culture must render the date with day,
            // month and four-digit year in that order.
            DateTime transdatevalue = DateTime.ParseExact(Convert.ToString(deTranDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // The file name is "BulkDealDet" followed by today's date in the yyyyddMM pattern as
            // written.
            lcFileName = "BulkDealDet" + DateTime.Today.ToString("yyyyddMM");
            lcHeader = "Bulk Deal Reporting For F.Y. " + CurrentCompany.FinancialYear + "|Transaction Date : " + transdatevalue.ToString("dd/MM/yyyy") + "|";

            // Exports what the grid currently shows, with a header of two pipe-separated parts:
            // the financial year and the transaction date; a non-empty result string is taken as
            // success.
            rslt = ExportToExcel.ExportDataGrid(this.grConBulkDeal, lcFileName, "BulkDealDet", lcHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);

            if (!string.IsNullOrEmpty(rslt))
                MessageHelper.Show("Export Done", "Success", deTranDate);

            return true;
        }

        /// <summary>
        /// The grid is cleared first, so a failed validation leaves it empty rather than showing
        /// rows that belong to an earlier filter.
        /// </summary>
        private bool Refresh_Click()
        {
            this.grConBulkDeal.ItemsSource = null;
            // A null ItemsSource means no date lookup has filled the combo yet, and the combo text
            // holds "Not Selected" when no row is ticked.
            if (cboExchangeBooktype.Text.Contains("Not Selected") || cboExchangeBooktype.ItemsSource == null)
            {
                MessageHelper.Show("Settlement has not been Selected.", "Error", cboExchangeBooktype);
                return false;
            }
            else if (String.IsNullOrWhiteSpace(txtBulkPerc.Text))
            {
                MessageHelper.Show("Bulk Deal % has to be greater then Zero", "Error", txtBulkPerc);
                return false;
            }
            else if (Convert.ToDouble(txtBulkPerc.Text) <= 0)
            {
                // Reached when the text parses to zero or a negative number; only a positive
                // percentage gets through to the service call.
                MessageHelper.Show("Bulk Deal % has to be greater then Zero", "Bulk Deal Problem", txtBulkPerc);
                return false;
            }
            else
                this.getBulkDetails("Refresh");
            return true;
        }

        /// <summary>
        /// Doubles every single quote, so a value placed inside a quoted SQL literal keeps its
        /// quote characters as data; null is passed through unchanged.
        /// </summary>
        private static string EscapeSqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// tcAction "Refresh" asks for grid rows, and any other value asks for a server-side
        /// export; both send the same filter and percentage and both leave the loading flag set
        /// until their completion handler clears it.
        /// </summary>
        public void getBulkDetails(string tcAction)
        {
            base.IsLoading = true;
            this.str = string.Empty;
            this.CashSettleFilter = string.Empty;
            this.strVallan = string.Empty;

            // lstExchange must already be loaded by a date lookup; only ticked rows add a clause.
            foreach (LienFundSC itm in this.lstExchange)
            {
                if (itm.NSELECT)
                {
                    // Each clause matches one exchange code, book type and settlement number; e.g.
                    // rows (A, C, 101) and (B, NW, 7) produce " and ( ( Sauda.Exchcode='A' and
                    // Sauda.Egroup='C' and  Sauda.Vallan=101) or ( Sauda.Exchcode='B' and
                    // Sauda.Egroup='NW' and  Sauda.Vallan=7) ) " after the wrapping below.
                    this.str = (((" Sauda.Exchcode='" + EscapeSqlText(itm.CEXCHCODE) + "' and Sauda.Egroup='" + EscapeSqlText(itm.CBOOKTYPECODE)) + "' and  Sauda.Vallan=") + itm.NVALLAN);

                    // The first clause is added without "or" and each later one is joined with
                    // "or", so the clauses form one alternation.
                    if (!string.IsNullOrEmpty(this.CashSettleFilter))
                        this.CashSettleFilter = this.CashSettleFilter + "or (" + this.str + ") ";
                    else
                        this.CashSettleFilter = this.CashSettleFilter + " (" + this.str + ") ";
                }
            }

            // The whole alternation is wrapped so it can be appended to the service's own WHERE
            // clause; with no ticked row it becomes " and (  ) ".
            this.CashSettleFilter = " and ( " + this.CashSettleFilter + " ) ";
           
            // A new client is created for each request so its handler subscription belongs to this
            // call only.
            mClient = ServiceFactory.CreateMISReportsClient();
            // The two trailing empty strings fill service arguments that this screen leaves
            // unused, and the percentage is parsed again from the text box.
            if (tcAction == "Refresh")
            {
                this.grConBulkDeal.ItemsSource = null;
                mClient.getBulkdealdetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getBulkdealdetailsCompletedEventArgs>(mClient_getBulkdealdetailsCompleted);
                mClient.getBulkdealdetailsAsync(this.CashSettleFilter, Convert.ToDouble(txtBulkPerc.Text), "", "");
            }
            else
            {
                // The export also sends the transaction date, parsed the same way as in
                // Excel_Click.
                DateTime transdatevalue = DateTime.ParseExact(Convert.ToString(deTranDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                mClient.BulkExportCompleted +=new EventHandler<BulkExportCompletedEventArgs>(mClient_BulkExportCompleted);
                mClient.BulkExportAsync(this.CashSettleFilter, Convert.ToDouble(txtBulkPerc.Text), "", "", transdatevalue);
            }
        }

        /// <summary>
        /// Builds the rows shown by the Info action: each row holds an action name, its key
        /// combination and a description, and the grid is filled once before the local list is
        /// released.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + X",
                STr3 = "Export to Excel",
            });

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data",
            });

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Data",
            });

            lstShortcutInfo.Add(new tbllds()
            {
                STr1 = "Export",
                STr2 = "Alt + T",
                STr3 = "Export Data",
            });

            // FillGrid receives the list here; the field is set to null right after, so Dispose
            // has nothing left to clear.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        /// <summary>
        /// Setting ShowShortcutKeyInfo on the base control displays the grid that ShortCutBind
        /// filled.
        /// </summary>
        private bool Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion

        #region GRID GENERATOR

        /// <summary>
        /// Every spec string lists one entry per column in the same order, so the nth entry of each
        /// string describes the nth column; adding or removing a column means editing all six
        /// strings in step.
        /// </summary>
        public void GridColumnGenerator()
        {
            this.grColumnGen = new SearchBox();
            this.lcFileHeader = string.Empty;
            this.lcFieldNames = string.Empty;
            this.lnWidth = string.Empty;
            this.lcDataType = string.Empty;
            this.lcColSumm = string.Empty;
            this.lcVisible = string.Empty;


            // Headers and field names pair by position, and the field names must match the
            // LienFundSC properties the grid binds to.
            lcFileHeader = "Exch|Book Type|Settlement|Client Code|Client Name|Scrip Code|Security Name|Purchase Qty|Purchase WAP|Purchase Trd %|Sales Qty|Sales WAP|Sales Trd %|Issue Size|Term Code|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Purch Qty|Sale Qty|Purch Issue|Sale Issue|Sales Wap|Purch Wap|Wap|B/S|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
            lcFieldNames = "CEXCHCODE|CBOOKTYPE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NPURCHQTY|NPURCHASEWAP|NPURISSUEPER|NSALESQTY|NSALESWAP|NSALISSUEPER|NISSUESIZE|CTERMCODE|CFAMILYCODE|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPURCHQTY|NSALESQTY|NPURISSUEPER|NSALISSUEPER|NSALESWAP|NPURCHASEWAP|WAP|CBUYSELL|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";

            lnWidth = "60|120|90|80|200|80|150|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            lcDataType = "C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
            // Only the first fourteen columns, up to Issue Size, are visible; the rest stay hidden
            // but can still be bound or exported, and no column gets a summary.
            lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // Builds the grid columns of grConBulkDeal from the specs; Dispose later clears the
            // columns through grColumnGen.GridControl.
            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, this.grConBulkDeal, "", false, "", "");
        }

        #endregion

        #region SERVICE OPERATION

        /// <summary>
        /// Completion of the print data request made in getNotes; the action chosen in the print
        /// window, read from _PrintOptionsSC.PrintOption, decides between an on-screen report and a
        /// DOS-style output.
        /// </summary>
        void mreports_getBulkdealdetailsCompleted(object sender, ReportDataProxy.getBulkdealdetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            // The handler detaches itself so a later print request on a new client does not run
            // this code twice.
            mreports.getBulkdealdetailsCompleted -= new EventHandler<ReportDataProxy.getBulkdealdetailsCompletedEventArgs>(mreports_getBulkdealdetailsCompleted);

            // Any service error is reported only as "No Data Found", without the error details.
            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else
            {
                // Window Preview unpacks the returned zip as XML and builds the RPTBulkDeal
                // report, passing the company, run date and time, and the screen's current date,
                // settlement text and percentage as parameters.
                if (_PrintOptionsSC.PrintOption.Equals("Window Preview"))
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    FenraTo.Web.Reports.RPTBulkDeal rept = new FenraTo.Web.Reports.RPTBulkDeal();
                    rept.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    rept.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    rept.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    rept.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    rept.Parameters["TransactionDate"].Value = string.Format("{0:dd/MM/yyyy}", deTranDate.EditValue);
                    // The report finds its data by the zip name with ".zip" removed, so the
                    // parameter must match the file that UnZipFile extracted.
                    rept.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    rept.Parameters["Settlement"].Value = cboExchangeBooktype.Text;
                    rept.Parameters["BulkTrade"].Value = txtBulkPerc.Text;
                    // ReportModel is created only for its side effect of showing the report for
                    // this control.
                    new ReportModel(rept, this, null);
                }
                else if (_PrintOptionsSC.PrintOption.Equals("Dos Preview") || _PrintOptionsSC.PrintOption.Equals("File") || _PrintOptionsSC.PrintOption.Equals("Printer"))
                {
                    // The other three outputs need a second request, which uses the zip the first
                    // reply named to produce a printable file from the print options.
                    mreports = ServiceFactory.CreateMyReportsClient();
                    mreports.getBulkdealdetailsDosFileCompleted += (src1, e1) =>
                    {
                        if (DeCompressor.ErrorHandle(e1.Error))
                        {
                            // Maps the output choice to PrintFactory's code: File gives 2, Printer
                            // gives 1, and the remaining case, Dos Preview, gives 4.
                            int PrintOut = _PrintOptionsSC.PrintOption.Equals("File") ? 2 : _PrintOptionsSC.PrintOption.Equals("Printer") ? 1 : 4;
                            PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, PrintOut,null,true);
                        }
                    };
                        // Passes the zip name, date, file name, copy count, settlement text,
                        // output type, percentage and run date and time to the service, which
                        // builds the file that the lambda above sends to PrintFactory.
                        mreports.getBulkdealdetailsDosFileAsync(e.Result.ZipName, deTranDate.DateTime, _PrintOptionsSC.cFileName, _PrintOptionsSC.NoofCopies, cboExchangeBooktype.Text, _PrintOptionsSC.PrintOption, txtBulkPerc.Text, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME);
                }
            }
        }

        /// <summary>
        /// First step of the export chain: when the server reports success, its result is passed on
        /// as the name for the zip step.
        /// </summary>
        void mClient_BulkExportCompleted(object sender, BulkExportCompletedEventArgs e)
        {
            // Detached through the field, which still refers to the client created in
            // getBulkDetails as long as no other request started in the meantime.
            mClient.BulkExportCompleted -= new EventHandler<BulkExportCompletedEventArgs>(mClient_BulkExportCompleted);
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The loading panel stays up while the zip is built on the server.
                base.StartLoadingPanel("Generating Zip...");
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.CreateBulkZipCompleted += new EventHandler<CreateBulkZipCompletedEventArgs>(mClient_CreateBulkZipCompleted);
                // The export result is turned into a string and becomes the name used for both the
                // zip request and, in the next handler, the downloaded file.
                mClient.CreateBulkZipAsync(e.Result.ToString());
            }           
        }

        /// <summary>
        /// Final server step of the export: once the zip exists, the user is told, asked where to
        /// save it, and the file is streamed down by DownloadEngine.
        /// </summary>
        void mClient_CreateBulkZipCompleted(object sender, CreateBulkZipCompletedEventArgs e)
        {
            mClient.CreateBulkZipCompleted -= new EventHandler<CreateBulkZipCompletedEventArgs>(mClient_CreateBulkZipCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                base.IsLoading = false;
                // This message has only an OK button, so the save dialog below always follows it.
                ErrorWindow.Result OpenDialog = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType._OKOption);
                try
                {
                    this.DownloadEngine = new DownloadEngine();
                    this.DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(this.DownloadEngine_DownloadFileCompleted);
                    // The server result is a bare name, so ".zip" is appended both for the
                    // dialog's suggested name and for the download request.
                    string FileName = e.Result + ".zip";
                    SaveFileDialog dg = new SaveFileDialog();
                    dg.DefaultFileName = FileName;
                    // If the dialog is cancelled nothing is downloaded and no loading panel is
                    // started.
                    if (dg.ShowDialog() == true)
                    {
                        this.DownloadEngine.fileStream = dg.OpenFile();
                        this.DownloadEngine.fileDialog = dg;
                        // The engine writes into the stream opened from the dialog and raises
                        // DownloadFileCompleted with the saved path when done.
                        this.DownloadEngine.DownloadFile(FileName, dg.FileName);
                        base.StartLoadingPanel("Downloading Files..");
                    }
                    FileName = null;
                    dg = null;
                }
                catch (Exception err)
                {
                    MessageHelper.Show(err.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Runs after the download finishes; answering Yes unzips the saved file and opens it
        /// through DeCompressor.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(this.DownloadEngine_DownloadFileCompleted);
            base.IsLoading = false;
            ErrorWindow.Result OpenDialog = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType._YesNoOption);

            if (OpenDialog == ErrorWindow.Result.Yes)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Completion of a refresh; the handler is detached through the sender, so it is the client
        /// that made this call that loses the subscription, whatever mClient refers to now.
        /// </summary>
        void mClient_getBulkdealdetailsCompleted(object sender, FenraTo.MISReportProxy.getBulkdealdetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            ((MISReportsServiceClient)sender).getBulkdealdetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getBulkdealdetailsCompletedEventArgs>(mClient_getBulkdealdetailsCompleted);
            // ErrorHandle shows the error and returns false on failure, so nothing below runs
            // after a service error.
            if (DeCompressor.ErrorHandle(e.Error, "Error", deTranDate))
            {
                // Execute decodes the compressed reply into lstDetails; a null or empty list both
                // end in the same "No Details" message.
                if (DeCompressor.Execute(e.Result, out lstDetails))
                {
                    if (lstDetails != null)
                    {
                        if (lstDetails.Count > 0)
                        {
                            // Print and POP are enabled only here, so they stay off until a
                            // refresh returns at least one row.
                            this.grConBulkDeal.ItemsSource = lstDetails;
                            ActionControl.EnableButton(ButtonType.Print, true);
                            ActionControl.EnableButton(ButtonType.POP, true);
                        }
                        else
                            MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", deTranDate);
                    }
                    else
                        MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", deTranDate);
                }
            }
        }

        /// <summary>
        /// Completion of a date lookup; it replaces lstExchange, preselects some book types,
        /// rebinds the combo and writes a summary of the ticked rows into the combo text.
        /// </summary>
        void mClient_getExchangeOfDateCompleted(object sender, getExchangeOfDateCompletedEventArgs e)
        {
            base.IsLoading = false;
            // A fresh empty list is set before decoding, so if the reply fails lstExchange is left
            // empty rather than holding the previous date's rows.
            this.lstExchange = new List<LienFundSC>();
            mClient.getExchangeOfDateCompleted -= new EventHandler<getExchangeOfDateCompletedEventArgs>(mClient_getExchangeOfDateCompleted);

            if(DeCompressor.ErrorHandle(e.Error,"Error",cboExchangeBooktype))
            {
                if (DeCompressor.Execute(e.Result, out this.lstExchange))
                {
                    if (lstExchange != null)
                    {
                        if (lstExchange.Count > 0)
                        {
                            foreach (LienFundSC itm in lstExchange)
                            {
                                // Rows with one of these nine book-type codes start ticked; every
                                // other row stays as the service returned it.
                                if (itm.CBOOKTYPECODE == "C" || itm.CBOOKTYPECODE == "NW" || itm.CBOOKTYPECODE == "NM" || itm.CBOOKTYPECODE == "RN" || itm.CBOOKTYPECODE == "NN" || itm.CBOOKTYPECODE == "O" || itm.CBOOKTYPECODE == "TW" || itm.CBOOKTYPECODE == "TM" || itm.CBOOKTYPECODE == "TN")
                                    itm.NSELECT = true;
                            }
                            // Setting ItemsSource to null first makes the combo rebind even though
                            // the same list instance is assigned, since a List does not raise
                            // change notifications.
                            cboExchangeBooktype.ItemsSource = null;
                            cboExchangeBooktype.ItemsSource = lstExchange;

                            // Unlike the popup handler, this summary always lists the rows, even
                            // when every row is ticked.
                            List<LienFundSC> selectedlst = this.lstExchange.Where(x => x.NSELECT).ToList();
                            string selecteditems = string.Empty;
                            // Each ticked row is written as exchange-booktype-settlement followed
                            // by " ; ", e.g. "A-C-101 ; B-NW-7 ; "; with none ticked the text is
                            // "Not Selected", which Refresh and Export check for.
                            if (selectedlst.Count > 0)
                            {
                                foreach (LienFundSC itm in selectedlst)
                                    selecteditems += itm.CEXCHCODE + "-" + itm.CBOOKTYPECODE + "-" + itm.NVALLAN + " ; ";
                                this.cboExchangeBooktype.Text = selecteditems;
                            }
                            else
                                this.cboExchangeBooktype.Text = "Not Selected";
                        }
                        else
                        {
                            cboExchangeBooktype.ItemsSource = null;
                            MessageHelper.Show("Settlement Details Does Not Exist For This Criteria", "Transaction Date Problem", deTranDate);
                        }
                    }
                    else
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        MessageHelper.Show("Settlement Details Does Not Exist For This Criteria", "Transaction Date Problem", deTranDate);
                    }
                }
            }
            
        }
        #endregion

        #region UI METHODS

        /// <summary>
        /// After the user edits ticks in the popup, the combo text is rebuilt from the NSELECT
        /// flags; the checks in Refresh, Export and Print depend on this text.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed_1(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.lstExchange == null)
                return;
            List<LienFundSC> bookselected = this.lstExchange.Where(p => p.NSELECT.Equals(true)).ToList();
            if (bookselected.Count > 0)
            {
                // When every row is ticked the text becomes "All Selected" instead of the full
                // list.
                if (bookselected.Count.Equals(this.lstExchange.Count))
                    this.cboExchangeBooktype.Text = "All Selected";
                else
                {
                    string selecteditems = string.Empty;
                    // Same exchange-booktype-settlement format as the date-lookup handler, joined
                    // by " ; ".
                    foreach (LienFundSC itm in bookselected)
                        selecteditems += itm.CEXCHCODE + "-" + itm.CBOOKTYPECODE + "-" + itm.NVALLAN + " ; ";
                   this.cboExchangeBooktype.Text = selecteditems;
                }
            }
            else
                this.cboExchangeBooktype.Text = "Not Selected";

            bookselected = null;
        }

        /// <summary>
        /// Clears every tick and rebinds the combo so its check boxes show the change; the combo
        /// text is only updated when the popup closes.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (this.lstExchange == null)
                return;
            this.lstExchange.ForEach(x => x.NSELECT = false);
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype.ItemsSource = lstExchange;
        }

        /// <summary>
        /// Ticks every row and rebinds the combo in the same way as the unchecked handler.
        /// </summary>
        private void chkSelectAll_checked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (this.lstExchange == null)
                return;
            this.lstExchange.ForEach(x => x.NSELECT = true);
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktype.ItemsSource = lstExchange;
        }

        /// <summary>
        /// Leaving the date box always starts a new settlement lookup, even if the date did not
        /// change, and the reply replaces lstExchange.
        /// </summary>
        private void deTranDate_LostFocus(object sender, RoutedEventArgs e)
        {
            #region TRANSACTION DATE CHANGE

            // Uses the same text-and-parse step as the export paths, so the same culture rule
            // applies.
            DateTime transdatevalue = DateTime.ParseExact(Convert.ToString(deTranDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            base.IsLoading = true;
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getExchangeOfDateCompleted += new EventHandler<getExchangeOfDateCompletedEventArgs>(mClient_getExchangeOfDateCompleted);
            mClient.getExchangeOfDateAsync(transdatevalue);
            #endregion
        }
        
        /// <summary>
        /// Opens the print options window; the actual request starts only when the user presses OK
        /// in it.
        /// </summary>
        private bool PrintClick()
        {
            usrBillPrintOption = new BillPrintOption(" ");

            usrBillPrintOption.Loaded += new RoutedEventHandler((Src, ex) =>
            {
                // The output list is narrowed once the control has loaded its ComboFill resource,
                // removing the PDF and Email choices.
                usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).
                    Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            });

            // Hides the client, account, brokerage, company, sub-client and report-output groups,
            // leaving only the file name, copies and output choice.
            usrBillPrintOption.lytGrpClient.Visibility = usrBillPrintOption.lytItemEntAcc.Visibility = usrBillPrintOption.lytitmBrokageA.Visibility = usrBillPrintOption.lytitmBrokageB.Visibility =
                usrBillPrintOption.lytGrpCompany.Visibility = usrBillPrintOption.lytGrpSubClient.Visibility =
                usrBillPrintOption.lytGrpReportOutput.Visibility = 
                Visibility.Collapsed;
            // Default output file name; getNotes refuses an empty name.
            usrBillPrintOption.ctxtFilename.Text = "BULK";

            // The OK handler receives the options object as sender and starts the print request.
            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                AnimationType = WindowAnimationType.Fade,
                Title = "Bulk Deal Printing",
                Content = usrBillPrintOption,
            };
            // Clearing dxWindow on close lets Dispose skip a window that is already gone.
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.Show();
            return true;
        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        private void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The options object replaces the field, so the completion handler later reads this
            // choice.
            this._PrintOptionsSC = (PrintOptionsSC)sender;
            // Content is removed before Close so the options control is detached from the window
            // that is closing.
            dxWindow.Content = null;
            dxWindow.Close();
            base.IsLoading = true;

            // OutputIndex 0 to 3 maps to Printer, File, Window Preview and Dos Preview; any other
            // index gives an empty string, which matches none of the cases in
            // mreports_getBulkdealdetailsCompleted.
            this._PrintOptionsSC.PrintOption = this._PrintOptionsSC.OutputIndex == 0 ? "Printer" : this._PrintOptionsSC.OutputIndex == 1 ? "File" : this._PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : this._PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

            // The chosen output is passed twice, as the action and as the user-state argument.
            if (this._PrintOptionsSC.PrintOption != null)
                this.getNotes(this._PrintOptionsSC.cFileName, System.Convert.ToInt32(this._PrintOptionsSC.NoofCopies), CurrentCompany.Telnofen.ToString(), this._PrintOptionsSC.PrintOption, this._PrintOptionsSC.PrintOption);
            else
            {
                MessageHelper.Show("Output Type not Selected");
                base.IsLoading = false;
            }
        }
        #endregion

        #region INVOICE PRINTING OPERATION

        /// <summary>
        /// Builds the same settlement filter as getBulkDetails, but from the combo's ItemsSource
        /// and into local variables, then asks the report-data service for the data behind the
        /// printout; output handling happens in mreports_getBulkdealdetailsCompleted.
        /// </summary>
        public void getNotes(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            try
            {
                // An empty file name stops the request and clears the loading flag set by the OK
                // handler.
                if (string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    base.IsLoading = false;
                }
                else
                {
                    string str = string.Empty;
                    string strvallan = string.Empty;
                    string CashSettleFilter = string.Empty;

                    // The cast requires the combo to be bound to a List<LienFundSC>, which the
                    // date lookup handler and select-all handlers assign.
                    List<LienFundSC> lstBookType = (List<LienFundSC>)cboExchangeBooktype.ItemsSource;
                    foreach (LienFundSC itm1 in lstBookType)
                    {
                        if (itm1.NSELECT)
                        {
                            str = (((" Sauda.Exchcode='" + EscapeSqlText(itm1.CEXCHCODE) + "' and Sauda.Egroup='" + EscapeSqlText(itm1.CBOOKTYPECODE)) + "' and  Sauda.Vallan=") + itm1.NVALLAN);

                            if (!string.IsNullOrEmpty(CashSettleFilter))
                                CashSettleFilter = CashSettleFilter + "or (" + str + ") ";
                            else
                                CashSettleFilter = CashSettleFilter + " (" + str + ") ";
                        }
                    }
                    // Wrapped in the same way as in getBulkDetails, so both paths send filters of
                    // identical form.
                    CashSettleFilter = " and ( " + CashSettleFilter + " ) ";

                    mreports = ServiceFactory.CreateMyReportsClient();
                    // tcPath joins run date and time with a pipe and is not sent in the request
                    // below.
                    string tcPath = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
                    // The request always passes "Window Preview" as its output argument; the
                    // user's actual choice is applied when the reply comes back.
                    string tcOutputFile = "Window Preview";

                    mreports.getBulkdealdetailsCompleted += new EventHandler<FenraTo.ReportDataProxy.getBulkdealdetailsCompletedEventArgs>(this.mreports_getBulkdealdetailsCompleted);
                    mreports.getBulkdealdetailsAsync(CashSettleFilter, Convert.ToDouble(txtBulkPerc.Text), tcOutputFile, "");
                }
            }
            catch (Exception e)
            {
                // Exceptions, such as from the cast or from parsing the percentage, are written to
                // the error log and nothing is shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Bulk Deal Reporting";
        }

        /// <summary>
        /// The date box receives focus first, and leaving it starts the settlement lookup.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return deTranDate; }
        }

        /// <summary>
        /// Aborts open service clients, detaches every handler this screen attached, disposes owned
        /// objects, and nulls grids, lists and layout elements so the control holds no references
        /// after it closes.
        /// </summary>
        public void Dispose()
        {
            // Handlers are removed before the client is set to null, so a reply arriving after
            // abort finds no handler on this screen.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.BulkExportCompleted -= new EventHandler<BulkExportCompletedEventArgs>(mClient_BulkExportCompleted);
                mClient.CreateBulkZipCompleted -= new EventHandler<CreateBulkZipCompletedEventArgs>(mClient_CreateBulkZipCompleted);
                mClient.getBulkdealdetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getBulkdealdetailsCompletedEventArgs>(mClient_getBulkdealdetailsCompleted);
                mClient.getExchangeOfDateCompleted -= new EventHandler<getExchangeOfDateCompletedEventArgs>(mClient_getExchangeOfDateCompleted);
                mClient = null;
            }

            if (mreports != null)
            {
                mreports.Abort();
                mreports.getBulkdealdetailsCompleted -= new EventHandler<FenraTo.ReportDataProxy.getBulkdealdetailsCompletedEventArgs>(mreports_getBulkdealdetailsCompleted);
                mreports = null;
            }

            // Detaches the download, OK and close handlers when their objects exist, and the
            // XAML-wired combo and date handlers without condition.
            if (this.DownloadEngine != null) this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(this.DownloadEngine_DownloadFileCompleted);
            if (usrBillPrintOption != null) usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);
            if (this.dxWindow != null) this.dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
            cboExchangeBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.cboExchangeBooktype_PopupClosed_1);
            deTranDate.LostFocus -= new RoutedEventHandler(deTranDate_LostFocus);
            // Each list is cleared only if present, but the field is set to null in either case
            // because the assignment follows the if.
            if (lstExchange != null) lstExchange.Clear(); lstExchange = null;
            if (lstDetails != null) lstDetails.Clear(); lstDetails = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;

            if (this.DownloadEngine != null) this.DownloadEngine.Dispose();
            this.DownloadEngine = null;

            if (usrBillPrintOption != null) usrBillPrintOption.Dispose();
            usrBillPrintOption = null;

            if (dxWindow != null) dxWindow.Dispose();
            dxWindow = null;

            this._PrintOptionsSC = null;
            // The generator's grid columns and data are cleared before the generator itself is
            // released.
            if (this.grColumnGen != null)
            {
                this.grColumnGen.GridControl.Columns.Clear();
                this.grColumnGen.GridControl.ItemsSource = null;
                this.grColumnGen.DataContext = null;
            }
            this.grColumnGen = null;
            // Every spec and scratch string is set to null in one chained assignment.
            lcFileHeader = lcFieldNames = lnWidth = lcDataType = lcVisible = lcColSumm = this.CashSettleFilter = this.lcFileName = this.lcHeader = this.rslt = this.str = this.strVallan = null;

            // Layout groups are emptied and released before the main layout, from the inside out.
            lgFLayout.Children.Clear(); lgFLayout.Header = null; lgFLayout = null;
            lytGrp1.Children.Clear(); lytGrp1.Header = null; lytGrp1 = null;
            lblexchandbooktype.Label = null; lblexchandbooktype.Content = null; lblexchandbooktype = null;

            if (this.grConBulkDeal != null)
            {
                this.grConBulkDeal.DataContext = null;
                this.grConBulkDeal.TotalSummary.Clear();
                this.grConBulkDeal.GroupSummary.Clear();
                this.grConBulkDeal.ItemsSource = null;
                this.grConBulkDeal.Columns.Clear();
            }
            this.grVwBulkDeal = null;
            this.grConBulkDeal = null;

            // The action bar reference is dropped here, and the base control's copy is dropped at
            // the end.
            this.ActionControl = null;

            txtBulkPerc.Text = null;
            txtBulkPerc.Mask = null;
            txtBulkPerc = null;

            // The combo's popup grid is emptied only when it was created, since GetGridControl is
            // tested first.
            if (cboExchangeBooktype != null && cboExchangeBooktype.GetGridControl() != null)
            {
                this.cboExchangeBooktype.ItemsSource = null;
                this.cboExchangeBooktype.PopupContentTemplate = null;
                cboExchangeBooktype.DisplayMember = null;
                cboExchangeBooktype.ValueMember = null;
                this.cboExchangeBooktype.GetGridControl().Columns.Clear();
            }
            this.cboExchangeBooktype = null;

            deTranDate = null;

            this._CurrActionControl = null;
            // Clearing MainLayout and Content last leaves the control with no visual tree.
            MainLayout.Children.Clear();
            MainLayout = null;
            this.Content = null;
        }
    }
}
