/*
 * Serves one screen for three report options, chosen by the string passed to the constructor:
 * "brclistats1543" (Dormant Accounts Traded Today), "brclistats2815" (Dormant/Inactive Accounts
 * Marking) and "brclistats2953" (Client Income Details). The constructor builds the grid columns
 * and toolbar for the option, and Refresh fetches rows asynchronously; the completion handler
 * binds the resulting LienFundSC list to the grid. In the marking option, a successful refresh
 * stores a server reference in tcDormantAccfile and sets tldormant, and Save sends both with the
 * remark, so Refresh must come before Save. Print goes through a separate report-data call that
 * opens a print-options window, whose OK click hands off to getNotes. Import selects grid rows
 * matching lines of a text file, and Export writes the selected rows to a zipped CSV.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Xml.Linq;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using FenraTo.UtilityServiceProxy;
using FenraTo.AddonProxy;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.ServiceModel;
using System.IO;
using Microsoft.Win32;
using Model;
using FenraTo.LDErrorWriter;
using DevExpress.Printing;
using FenraTo.Web.Reports;

namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class DormantAcc : BaseControl, IBaseControl
    {
        /// <summary>
        /// Running application instance; CheckRole reads its Current_Url to point the addon client
        /// at the current endpoint.
        /// </summary>
        private App app = (App)Application.Current;
        /// <summary>
        /// Replaced on every non-print refresh; its completion handler compares the sender with
        /// this field, so only the latest request updates the grid.
        /// </summary>
        MISReportsServiceClient mClient = null;
        /// <summary>
        /// Report-data client used only by the print path and by getNotes; a new one is created for
        /// each call.
        /// </summary>
        MyServiceClient objService = null;
        UtilityServiceClient loUtility = null;
        /// <summary>
        /// Addon client reused by CheckRole once created, but replaced whenever an option-history
        /// entry is logged.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Holds the two criteria offered in the marking combo; their Criteria text is both the
        /// display and the value.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = new List<GetMarRiskMonitor>();
        LDSendSMS gcSMS = null;
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BillPrintOption usrBillPrintOption = null;
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// True when the last marking refresh was for "Mark Clients Dormant". Save_Click compares
        /// it with the current combo text and passes it to UpdateDormantAcc as the flag.
        /// </summary>
        bool tldormant = false;

        /// <summary>
        /// Maps the option code to the window title; any code other than the two tested, including
        /// "brclistats2815", gets the marking title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionType == "brclistats1543")
            {
                return "Dormant Accounts Traded Today";
            }
            else if (OptionType == "brclistats2953")
            {
                return "Client Income Details";
            }
            else
            {
                return "Dormant/Inactive Accounts Marking";
            }
        }

        /// <summary>
        /// The transaction date editor is the control that receives focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return deTranDate; }
        }

        /// <summary>
        /// OptionType must be set before ShortCutBind and GridColumnGenerator, since both branch on
        /// it, and ActionFunction binds the shared callbacks before the option branches below
        /// switch buttons on or off.
        /// </summary>
        public DormantAcc(string tcOption)
        {
            InitializeComponent();

            OptionType = tcOption;
            lstDetails = new List<LienFundSC>();
            _CurrActionControl = ActionControl;
            // Toolbar refresh goes through the "Refresh" action, which clears IsPrint and the grid
            // before fetching, unlike the "Print" action.
            this.ActionControl.RefreshFunc = () => { Refresh_Click("Refresh"); return true; };
            ActionFunction();
            ShortCutBind();
            this.GridColumnGenerator();
            // Formatting today as dd/MM/yyyy and parsing it back with the en-GB culture yields
            // today's date with no time part.
            deTranDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // Marking option: Import and Export are shown but disabled until a refresh returns
            // rows. The flipper, remark box and criteria combo are shown, and the combo text later
            // decides tldormant.
            if (OptionType == "brclistats2815")
            {
                this.ActionControl.ShowImport = true;
                this.ActionControl.ShowExport = true;
                this.ActionControl.EnableButton(ButtonType.Export, false);
                this.ActionControl.EnableButton(ButtonType.Import, false);
                this.lyFlipper.Visibility = Visibility.Visible;
                this.lyremark.Visibility = Visibility.Visible;
                this.lyFlipper.VerticalAlignment = VerticalAlignment.Bottom;

                // Default look-back of 365 days; Refresh_Click rejects a blank or non-positive
                // value.
                this.txtNoOfDays.Text = "365";
                SelCri = new List<GetMarRiskMonitor>();
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Mark Clients Dormant" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Mark Clients Inactive" });
                this.lyselection.Visibility = Visibility.Visible;
                cboselection.DisplayMember = "Criteria";
                cboselection.ValueMember = "Criteria";
                cboselection.ItemsSource = SelCri;

                this.ActionControl.ShowSMS = false;
                this.ActionControl.ShowSave = true;
                this.ActionControl.ShowPrint = false;
                // Only this option shows Save, and only here is SaveFunc bound.
                this.ActionControl.SaveFunc = () => { Save_Click(); return true; };
            }
            else if (OptionType == "brclistats2953")
            {
                // Income option: toolbar SMS, Save and Print are hidden, and the first tab takes
                // the report title.
                this.txtNoOfDays.Text = "365";
                this.ActionControl.ShowSMS = false;
                this.ActionControl.ShowSave = false;
                this.ActionControl.ShowPrint = false;
                (TabControl.Items[0] as DXTabItem).Header = "Client Income Details";
              
            }
            else
            {
                // This branch also covers any code other than the two above; only "brclistats1543"
                // gets Import/Export, which stay disabled until data arrives.
                if (OptionType == "brclistats1543")
                {
                    this.ActionControl.ShowImport = true;
                    this.ActionControl.ShowExport = true;
                    this.ActionControl.EnableButton(ButtonType.Export, false);
                    this.ActionControl.EnableButton(ButtonType.Import, false);
                }
                this.ActionControl.ShowSave = false;
                // SMS availability is decided later, asynchronously, by the role lookup.
                CheckRole();
            }
        }

        /// <summary>
        /// Creates the addon client once and asks for the "SENDSMS" role. The first element of the
        /// reply, converted to bool, enables or disables the SMS button.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.Endpoint.Address = new EndpointAddress(app.Current_Url);
            }
            // The handler is attached before the async call so the completion is not missed; the
            // handler detaches itself when it runs.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("SENDSMS", "", "");
        }

        /// <summary>
        /// Binds the shared toolbar callbacks; the constructor later hides or shows buttons per
        /// option, but the callbacks stay bound.
        /// </summary>
        private void ActionFunction()
        {
            this.ActionControl.ExportToExcelFunc = Excel_Click;
            this.ActionControl.InfoFunc = Info_Click;
            this.ActionControl.PrintFunc = PrintClick;
            this.ActionControl.SMSFunc = SendSMS_Click;
            this.ActionControl.ExportFunc = Export_Click;
            this.ActionControl.ImportFunc = () => { Import_Click(); return true; };
        }

        /// <summary>
        /// Sets IsPrint before the refresh so the "Print" action keeps the grid and routes the
        /// fetch through the report-data service.
        /// </summary>
        private bool PrintClick()
        {
            IsPrint = true;
            Refresh_Click("Print");
            return true;
        }
        void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detaching first means a later CheckRole call attaches a single fresh handler rather
            // than adding to this one.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);

            // An error is shown to the user; a null or empty result leaves the SMS button as it
            // was.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null)
                if (e.Result.Count > 0)
                    ActionControl.EnableButton(ButtonType.SMS, Convert.ToBoolean(e.Result[0]));
        }

        /// <summary>
        /// Cleared on close so no stale window reference remains after the print dialog is
        /// dismissed.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// The sender is the filled PrintOptionsSC. The window is closed before printing starts.
        /// </summary>
        void usrBillPrintOption_OkClickEvent(object sender, System.EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            dxWindow.Content = null;
            dxWindow.Close();
            IsLoading = true;
            // OutputIndex 0 to 3 map to "Printer", "File", "Window Preview" and "Dos Preview". Any
            // other index gives an empty string, which matches no output branch in getNotes. For
            // example, index 2 builds the local preview report.
            _PrintOptionsSC.PrintOption = (_PrintOptionsSC.OutputIndex == 0) ? "Printer" : (_PrintOptionsSC.OutputIndex == 1) ? "File" :
                (_PrintOptionsSC.OutputIndex == 2) ? "Window Preview" : (_PrintOptionsSC.OutputIndex == 3) ? "Dos Preview" : "";
            if (_PrintOptionsSC.PrintOption != null)
            {
                // FileName here is the zip name without ".zip", set by the print fetch; the
                // company Telnofen value goes in as the company name argument.
                getNotes(FileName, _PrintOptionsSC.cFileName, Convert.ToInt32(_PrintOptionsSC.NoofCopies), CurrentCompany.Telnofen.ToString(), _PrintOptionsSC.PrintOption);
            }
            else
            {
                MessageHelper.Show("Output Type not Selected");
                IsLoading = false;
            }
        }


        /// <summary>
        /// Requires a criterion, a stored reference from a successful marking refresh, and that
        /// refresh's criterion still being selected.
        /// </summary>
        private void Save_Click()
        {
            this.IsLoading = true;

            // IsLoading is set to true before this check, and the else branch clears it again
            // after the message.
            if (!string.IsNullOrWhiteSpace(cboselection.Text))
            {
                // Example: a refresh with "Mark Clients Dormant" sets tldormant true. If the combo
                // is then switched to "Mark Clients Inactive", Contains gives false, which differs
                // from true, so the user is told to refresh again.
                if (string.IsNullOrEmpty(tcDormantAccfile) || cboselection.Text.Contains("Mark Clients Dormant") != tldormant)
                {
                    MessageHelper.Show("Click Refresh for the selected Mark Client before saving", cboselection.Text);
                    this.IsLoading = false;
                    return;
                }

                // A new utility client is created for each save, and its completion handler
                // detaches itself.
                loUtility = ServiceFactory.CreateUtilityServiceClient();
                loUtility.UpdateDormantAccCompleted += new EventHandler<UpdateDormantAccCompletedEventArgs>(loUtility_UpdateDormantAccCompleted);

                // Sends the stored reference, the dormant (true) or inactive (false) flag and the
                // remark text.
                loUtility.UpdateDormantAccAsync(tcDormantAccfile, tldormant, txtremark.Text);
            }
            else
            {
                MessageHelper.Show("Select any one Mark Client ", cboselection.Text);
                this.IsLoading = false;
            }
        }

        /// <summary>
        /// IsLoading is cleared before anything else, so the busy state ends even if the result
        /// handling throws.
        /// </summary>
        private void loUtility_UpdateDormantAccCompleted(object sender, UpdateDormantAccCompletedEventArgs e)
        {
            this.IsLoading = false;

            loUtility.UpdateDormantAccCompleted -= new EventHandler<UpdateDormantAccCompletedEventArgs>(loUtility_UpdateDormantAccCompleted);

            try
            {
                // A true return from DeCompressor.ErrorHandle is treated as success; otherwise the
                // error is shown.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Dormant Account Saved Successfully");
                }
                else
                {
                    MessageHelper.Show(e.Error);
                }
            }
            catch (Exception Ex)
            {
                // Exceptions here are only written to the error log, not shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Works only for the two options that have a client-code column and only once the grid has
        /// data. Each line of the chosen file is trimmed and compared with the first column of
        /// every visible row, and each match is selected and counted.
        /// </summary>
        private void Import_Click()
        {
            StreamReader sr = null;
            Stream stream = null;
            // Counts matches, not file lines. A code that appears twice in the file is counted
            // twice; a line with no matching row adds nothing.
            int Counter = 0;
            try
            {
                if ((OptionType.Equals("brclistats1543") || OptionType.Equals("brclistats2815")) && grConDormantAcc.ItemsSource != null)
                {
                    Microsoft.Win32.OpenFileDialog ofd = new Microsoft.Win32.OpenFileDialog();
                    ofd.Multiselect = false;
                    // The extension is checked again below, case-insensitively through ToUpper,
                    // because the dialog filter alone does not block other names.
                    ofd.Filter = "CSV|*.csv|TXT|*.txt";
                    if (ofd.ShowDialog() == true)
                    {
                        if (System.IO.Path.GetExtension(ofd.FileName).ToUpper() == ".CSV" || System.IO.Path.GetExtension(ofd.FileName).ToUpper() == ".TXT")
                        {
                            stream = ofd.OpenFile();
                            sr = new StreamReader(stream, false);
                            string TempLine;
                            TempLine = sr.ReadLine();
                            // Reads until ReadLine returns null at end of file; blank lines only
                            // match rows whose first cell is also blank after trimming.
                            while (TempLine != null)
                            {
                                // Columns[0] is the first generated column, which is Client Code
                                // for both options allowed here. The cost is rows times lines.
                                for (int i = 0; i <= grConDormantAcc.VisibleRowCount - 1; i++)
                                {
                                    if (Convert.ToString(grConDormantAcc.GetCellValue(i, grConDormantAcc.Columns[0])).Trim() == TempLine.Trim())
                                    {
                                        // Rows selected here are what Export_Click later writes,
                                        // since it reads the grid's SelectedItems.
                                        grVwDormantAcc.SelectRow(i);
                                        Counter++;
                                    }
                                }

                                TempLine = sr.ReadLine();
                            }
                            TempLine = null;
                        }
                        else
                            MessageHelper.Show("File is in an incorrect format", "InCorrect File Format");
                    }
                    else
                        MessageHelper.Show("File Not Selected", "No File Selected");

                    // The reader is closed on the normal path; an exception skips straight to the
                    // catch.
                    if (sr != null)
                        sr.Close();

                    sr = null;
                    stream = null;
                    ofd = null;
                    grConDormantAcc.RefreshData();

                    // Shown even when no file was chosen, in which case the count is 0. Example:
                    // file lines "A01" and "B02" against rows A01 and C03 select one row and show
                    // "1 - Records Updated.".
                    MessageHelper.Show(Counter.ToString().Trim() + " - Records Updated.", "Payment Request");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// For the two selectable options, requires at least one selected row. Writes a CSV to the
        /// download path, zips it, asks where to save the zip, copies it there and offers to open
        /// it.
        /// </summary>
        private bool Export_Click()
        {
            if (OptionType.Equals("brclistats1543") || OptionType.Equals("brclistats2815"))
            {
                // SelectedItems is cast to LienFundSC, the row type bound by the refresh handlers.
                List<LienFundSC> lstLedteSC = grConDormantAcc.SelectedItems.Cast<LienFundSC>().ToList();
                if (lstLedteSC == null)
                {
                    MessageHelper.Show("No Client Data Selected");
                    return false;
                }
                else
                {
                    if (lstLedteSC != null)
                    {
                        if (lstLedteSC.Count == 0)
                        {
                            MessageHelper.Show("No Client Data Selected");
                            return false;
                        }
                    }
                }

                StringBuilder sb = new StringBuilder();

                // Visible header captions are appended separated by commas. Data rows have a fixed
                // set of fields per option and do not follow column visibility.
                for (int i = 0; i < grConDormantAcc.Columns.Count; i++)
                {
                    if (grConDormantAcc.Columns[i].Visible)
                    {
                        if (sb.Length > 0)
                            sb.Append(",");
                        sb.Append(grConDormantAcc.Columns[i].HeaderCaption);
                    }
                }

                sb.Append("\n");
                foreach (LienFundSC data in lstLedteSC)
                {
                    // The marking option writes seven fields, matching its seven initially visible
                    // columns, Client Code through Max. Date.
                    if (OptionType.Equals("brclistats2815"))
                    {
                        // Fields are joined with commas and quoted by CsvField when they contain
                        // a comma, quote or line break. Null values are written as empty fields,
                        // and the branch code is replaced by an empty string when blank.
                        sb.Append(CsvField(data.CLIENTCODE) + "," + CsvField(data.CLIENTNAME) +
                            "," + CsvField((string.IsNullOrWhiteSpace(data.CBRANCHCODE)) ? "" : data.CBRANCHCODE) + "," + CsvField(data.DOPENINGDATE) + "," + CsvField(data.DLASTCASHTRADEDATE) + "," + CsvField(data.DLASTDRVTRADEDATE) + "," + CsvField(data.DGREATESTDATE) + "\n");
                    }
                    else
                    {
                        // The other option writes eight fields, matching its eight initially
                        // visible columns, Client Code through Future Volume.
                        sb.Append(CsvField(data.CLIENTCODE) + "," + CsvField(data.CLIENTNAME) + "," + CsvField(data.CTERMCODE) +
                            "," + CsvField((string.IsNullOrWhiteSpace(data.BRCODE)) ? "" : data.BRCODE) + "," + CsvField(data.DCASHLASTDATE) + "," + CsvField(data.NCASHTOTALVALUE) + "," +
                            CsvField(data.DFUTURESLASTDATE) + "," + CsvField(data.NFUTURESTOTALVALUE) + "\n");
                    }
                }

                // The CSV and the zip share the name from bllBase.getFileName, prefixed with
                // "DormantClnt_".
                string lcContent = bllBase.getDownloadPath() + "DormantClnt_" + bllBase.getFileName() + ".csv";
                File.WriteAllText(lcContent, sb.ToString());

                List<string> lstFileDetails = new List<string>();
                lstFileDetails.Add(lcContent);

                string lcZipFileName = "DormantClnt_" + bllBase.getFileName();

                // createZip returns the zip path, and that returned path is what is read back
                // below.
                lcZipFileName = DeCompressor.createZip(lcZipFileName, lstFileDetails.ToArray());

                // A fresh save dialog is created for each export, replacing the field's initial
                // one.
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.zip";
                objSFD.Filter = "All files (*.zip)|*.zip";
                objSFD.FileName = System.IO.Path.GetFileName(lcZipFileName);
                if (objSFD.ShowDialog() == true)
                {
                    StartLoadingPanel("Saving File");
                    // Copies the zip bytes into the stream of the file the user picked. IsLoading
                    // is cleared only on this path.
                    BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                    writer.Write(File.ReadAllBytes(lcZipFileName));
                    writer.Close();
                    ErrorWindow.Result Msg = MessageHelper.Show("Files Download successfully", "Download Completed", MsgBoxBtnType.OpenFile);

                    // The dialog offers an OpenFile button; an Ok result opens the saved zip.
                    if (Msg == ErrorWindow.Result.Ok)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);

                    IsLoading = false;
                }

                lstFileDetails = null;
            }
            return true;
        }

        /// <summary>
        /// Quotes a field only when it holds a comma, quote or line break, doubling inner quotes.
        /// For example, Smith, "Jr" becomes "Smith, ""Jr""". Convert.ToString turns null into an
        /// empty field.
        /// </summary>
        private static string CsvField(object value)
        {
            string lcValue = Convert.ToString(value);
            if (lcValue.IndexOfAny(new char[] { ',', '"', '\r', '\n' }) >= 0)
                lcValue = "\"" + lcValue.Replace("\"", "\"\"") + "\"";
            return lcValue;
        }

        /// <summary>
        /// Logs the click, then requires downloaded data. Builds an SMS list from rows that have a
        /// mobile number, a send flag of "Y" and a message, sorts it by client name, marks every
        /// entry selected and opens the SMS window modally.
        /// </summary>
        private bool SendSMS_Click()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistory("MIS Report", "Client Statistical Information-Dormant Account -SMS Click", 1543);
            if (grConDormantAcc.ItemsSource != null)
            {
                gcSMS = new LDSendSMS();
                gcSMS.Width = 1060;
                gcSMS.Height = 600;
                gcSMS.nReportCode = 1;
                gcSMS.IsSizable = true;

                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                gcSMS.GridControl.ShowLoadingPanel = true;
                _lcSortedList = null;
                // The grid source is cast back to List<LienFundSC>, which is the type the refresh
                // handlers bind.
                _lcSortedList = (from p in (grConDormantAcc.ItemsSource as List<LienFundSC>)
                                 where p.CMOBILE != "" && p.CSENDSMS == "Y" && p.CMESSAGE != ""
                                 select new SMSSEND
                                 {
                                     CCLIENTCODE = p.CLIENTCODE,
                                     CCLIENTNAME = p.CLIENTNAME,
                                     CMESSAGE = p.CMESSAGE,
                                     CMOBILE = p.CMOBILE,
                                     CSTATUS = p.CSTATUS,
                                     NSelect = true
                                 }).OrderBy(x => x.CCLIENTNAME).ToList();

                gcSMS.GridControl.ItemsSource = _lcSortedList;
                gcSMS.GridControl.ShowLoadingPanel = false;
                gcSMS.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }

            return true;
        }

        /// <summary>
        /// The SMS shortcut is listed only for "brclistats1543", tagged with the same "SENDSMS" key
        /// that CheckRole queries. The list is released once the info grid is filled.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            if (OptionType == "brclistats1543")
                lstShortcutInfo.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS", STr4 = "SENDSMS" });
            
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        /// <summary>
        /// Each option defines six pipe-separated strings aligned by position: caption, bound
        /// field, width, type code, visible flag and summary flag. Entry i of each string describes
        /// column i, so adding a column means adding one entry to all six. For example, the first
        /// entry of "brclistats1543" is "Client Code", CLIENTCODE, 80, C, Y, N.
        /// </summary>
        public void GridColumnGenerator()
        {
            grColumnGen = new AppControls.SearchBox();

            if (OptionType == "brclistats1543")
            {
                // Only the first eight columns start visible; they are the fields Export_Click
                // writes for this option. The Branch Code caption is bound to BANKBRANCH.
                lcFileHeader = "Client Code|Client Name|Terminal Code|Branch Code|Cash Last Trade Date|Cash Volume|Future Last Trade|Future Volume|Family Code|Sub Family|Dealer Code|"
                    + "Team Leader|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Mobile|Send SMS|Message|Status|Email|Value|Family Name|"
                    + "Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|"
                    + "Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";

                lcFieldNames = "CLIENTCODE|CLIENTNAME|CTERMCODE|BANKBRANCH|DCASHLASTDATE|NCASHTOTALVALUE|DFUTURESLASTDATE|NFUTURESTOTALVALUE|CFAMILYCODE|CSUBFAMILY|CDEALERCODE|"
                    + "CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|BRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CMOBILE|CSENDSMS|CMESSAGE|CSTATUS|CEMAIL|NVALUE|CFAMILY|CSUBFAMILYNAME|"
                    + "CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|"
                    + "Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";

                lnWidth = "80|200|80|80|100|120|100|100|80|80|80|80|80|80|150|80|150|80|150|100|80|150|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                lcDataType = "C|C|C|C|D|N2|D|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            }
            else if (OptionType == "brclistats2815")
            {
                // Seven leading visible columns, matching the marking export; Non Trade Days is
                // the only column with an N type code here.
                lcFileHeader = "Client Code|Client Name|Branch Code|Opening Date|Last Cash Trade Date|Last Der. Trade Date|Max. Date|Family Code|"
                   + "Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family|Terminal Code|Branch Name|Region Code|Region Name|"
                   + "Zonal Code|Zonal Name|Family Name|Sub Family Name|Dealer Name|Team Leader Name|Introducer Name|Relationship Name|"
                   + "National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|"
                   + "Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|"
                   + "Active Client|Email|Mobile No|Non Trade Days";

                lcFieldNames = "CLIENTCODE|CLIENTNAME|BANKBRANCH|DOPENINGDATE|DLASTCASHTRADEDATE|DLASTDRVTRADEDATE|DGREATESTDATE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMCODE|BRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILY|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CACTIVECLIENT|CEMAIL|CMOBILE|NNONTRADEDAYS";

                lnWidth = "80|200|100|100|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                lcDataType = "C|C|C|D|D|D|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";

                lcVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";


            }
            else if (OptionType == "brclistats2953")
            {
                // This option binds C-prefixed field names such as CCLIENTCODE rather than
                // CLIENTCODE, which Import_Click and Export_Click never use because they do not
                // run for this option.
                lcFileHeader = "Client Code|Client Name|Family Code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family|Terminal Code|"
                    + "Branch Code|Branch Name|Ro Code|RO Name|Zonal Code|Zonal Name|Family Name|Sub Family Name|Dealer Name|Team Leader Name|Introducer Name|Relationship Name|" 
                    + "National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Mngr. Code|Regional Mngr. Name|" 
                    + "Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|" 
                    + "Active Client|Cash Last Date|Cash Total Value|Future Last Date|Future Total Value|UCC Client Category|Corr. Address1|Corr. Address2|Corr. Address3|"
                    + "Corr.City|Corr. PIN Code|Corr. State|Corr. Country|Address1|Address2|Address3|City|PIN Code|State|Country|Telephone1|Telephone2|Telephone3|"
                    + "Mobile|PAN GIR|Income|Networth|Networth Date|Status";

                lcFieldNames = "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|CBRANCHCODE|"
                    + "CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|"
                    + "CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|"
                    + "CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|"
                    + "CACTIVECLIENT|DCASHLASTDATEINCOME|NCASHTOTALVALUE|DFUTURESLASTDATED|NFUTURESTOTALVALUE|CUCCCLIENTCATEGORY|CCORRADDRESS1|CCORRADDRESS2|"
                    + "CCORRADDRESS3|CCORRCITY|NCORRPINCODE|CCORRSTATE|CCORRCOUNTRY|CADDRESSLINE1|CADDRESSLINE2|CADDRESSLINE3|CCITY|NPINCODE|CSTATE|CCOUNTRY|"
                    + "CTELEPHONE1|CTELEPHONE2|CTELEPHONE3|CMOBILE|CPANGIR|NINCOME|NNETWORTH|DNETWORTHDATE|CSTATUS";

                lnWidth = "150|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|" +
                    "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|N2|D|N2|C|C|C|C|C|N|C|C|C|C|C|C|N|C|C|C|C|C|C|C|N2|" +
                    "N2|D|C";

                lcVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                lcColSumm = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|" +
                    "N|N|N|N|N";
            }

            // For an option code outside the three handled, all six strings are still empty when
            // passed here.
            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConDormantAcc, "", false, "", "");
        }

        /// <summary>
        /// Shows the shortcut list that ShortCutBind filled.
        /// </summary>
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Action is "Refresh" or "Print". Only "Refresh" clears IsPrint and the grid; print keeps
        /// whatever is shown.
        /// </summary>
        private void Refresh_Click(string Action)
        {
            if (Action.Equals("Refresh"))
            {
                IsPrint = false;
                grConDormantAcc.ItemsSource = null;
            }

            // The first ten characters of the date's default string form are parsed as dd/MM/yyyy.
            // This relies on the current culture printing two-digit day and month first.
            DateTime ldTrnDate = DateTime.ParseExact(Convert.ToString(deTranDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // The day count must be non-blank and greater than zero before any service call is
            // made.
            if (string.IsNullOrWhiteSpace(txtNoOfDays.Text))
                MessageHelper.Show("Please Enter No. Of Days", "Days Problem", txtNoOfDays);
            else if (!(Convert.ToInt64(txtNoOfDays.Text) > 0))
                MessageHelper.Show("Number of Days cannot be Less than or Equal to Zero", "Days Problem", txtNoOfDays);
            else
            {
                IsLoading = true;
                if (Action.Equals("Print"))
                {
                    // The print request carries the option code and "Window Preview" joined by a
                    // pipe.
                    string lcPrintOption = OptionType + "|Window Preview";

                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistory("MIS Report", "Client Statistical Information-Dormant Account -Print Click", 1543);

                    objService = ServiceFactory.CreateMyReportsClient();
                    objService.getDormantaccountdetailsCompleted += new EventHandler<FenraTo.ReportDataProxy.getDormantaccountdetailsCompletedEventArgs>(objService_getDormantaccountdetailsCompleted);
                    // IsChecked is a nullable bool, and Convert.ToInt32 sends 1 when ticked and 0
                    // otherwise.
                    objService.getDormantaccountdetailsAsync(ldTrnDate, Convert.ToInt32(txtNoOfDays.Text), Convert.ToInt32(chkIncludePrevYear.IsChecked), lcPrintOption);
                }
                else
                {
                    mClient = ServiceFactory.CreateMISReportsClient();

                    // The marking refresh starts the flipper timer, which the handler stops when
                    // rows arrive. It clears the grid and the stored reference, so Save is blocked
                    // until this fetch succeeds.
                    if (OptionType == "brclistats2815")
                    {
                        myFlipper.StartTimer();
                        grConDormantAcc.ItemsSource = null;
                        tcDormantAccfile = string.Empty;
                        // Exactly one criterion must be chosen; its text sets tldormant, which is
                        // both sent with the request and checked again at save time.
                        if (!string.IsNullOrWhiteSpace(cboselection.Text) && cboselection.SelectedItems.Count <= 1)
                        {
                            if (cboselection.Text.Contains("Mark Clients Dormant"))
                            {
                                tldormant = true;
                            }
                            else
                                tldormant = false;

                            mClient.getDormantaccountdetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getDormantaccountdetailsCompletedEventArgs>(mClient_getDormantaccountdetailsCompleted);
                            mClient.getDormantaccountdetailsAsync(ldTrnDate, Convert.ToInt32(txtNoOfDays.Text), Convert.ToInt32(chkIncludePrevYear.IsChecked), OptionType, tldormant);
                        }
                        else
                        {
                            MessageHelper.Show("Select any one Mark Client ", cboselection.Text);
                            IsLoading = false;
                        }
                    }
                    else
                    {
                        mClient.getDormantaccountdetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getDormantaccountdetailsCompletedEventArgs>(mClient_getDormantaccountdetailsCompleted);
                        // Non-marking options always send false as the dormant flag.
                        mClient.getDormantaccountdetailsAsync(ldTrnDate, Convert.ToInt32(txtNoOfDays.Text), Convert.ToInt32(chkIncludePrevYear.IsChecked), OptionType, false);
                    }
                }
            }
        }

        /// <summary>
        /// The two selectable options need data first; the income option exports whatever the grid
        /// holds without that check.
        /// </summary>
        private bool Excel_Click()
        {
            if ((OptionType.Equals("brclistats1543") || OptionType.Equals("brclistats2815")) && grConDormantAcc.ItemsSource == null)
            {
                MessageHelper.Show("No Data Found", "Click Refresh To Get Data");
                return false;
            }

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistory("MIS Report", "Client Statistical Information-Dormant Account -Excel Click", 1543);

            DateTime ldTrnDate = DateTime.ParseExact(Convert.ToString(deTranDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
         
            if (OptionType == "brclistats2953")
            {
                // The name is the option code plus today's date in yyyyddMM order, year then day
                // then month.
                lcFileName = "brclistats2953" + DateTime.Today.ToString("yyyyddMM");
                lcHeader = GetReportHeader();
                rslt = ExportToExcel.ExportDataGrid(grConDormantAcc, lcFileName, "brclistats2953", lcHeader, CurrentCompany.Telnofen, "", "",AppResources.XLVersion);
            }
            else
            
            { 
                // Every option other than the income one, including "brclistats1543", exports
                // under the "brclistats2815" name and layout.
                lcFileName = "brclistats2815" + DateTime.Today.ToString("yyyyddMM");
                lcHeader = GetReportHeader();
                rslt = ExportToExcel.ExportDataGrid(grConDormantAcc, lcFileName, "brclistats2815", lcHeader, CurrentCompany.Telnofen, "", "",AppResources.XLVersion);
            }

            lcFileName = null;
            lcHeader = null;

            // A non-empty result from ExportDataGrid is taken as success; an empty one shows
            // nothing.
            if (!string.IsNullOrEmpty(rslt))
                MessageHelper.Show("Export Done", "Success", deTranDate);
            rslt = null;

            return true;
        }

        /// <summary>
        /// Builds a three-part pipe-separated header: title with financial year, transaction date
        /// as dd/MM/yyyy, and day count. The result is also stored in lcHeader.
        /// </summary>
        private string GetReportHeader()
        {
            if (OptionType == "brclistats2953")
                return lcHeader = "Client Income Details For F.Y. " + CurrentCompany.FinancialYear + "|Transaction Date : " + deTranDate.DateTime.ToString("dd/MM/yyyy") +
                "|No. of Days : " + txtNoOfDays.Text;
            else
                return lcHeader = "Dormant Account Opening Details For F.Y. " + CurrentCompany.FinancialYear + "|Transaction Date : " + deTranDate.DateTime.ToString("dd/MM/yyyy") +
                "|No. of Days : " + txtNoOfDays.Text;
        }

        /// <summary>
        /// Print-path completion. It unzips the XML result and keeps the zip name without ".zip" in
        /// FileName, which getNotes later passes on.
        /// </summary>
        private void objService_getDormantaccountdetailsCompleted(object sender, FenraTo.ReportDataProxy.getDormantaccountdetailsCompletedEventArgs e)
        {
            IsLoading = false;

            objService.getDormantaccountdetailsCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDormantaccountdetailsCompletedEventArgs>(objService_getDormantaccountdetailsCompleted);

            // Any service error is reported only as "No Data Found".
            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                FileName = e.Result.ZipName.Replace(".zip", "");

                // In print mode it opens the print-options window; otherwise it rebinds
                // lstDetails, the list kept from the last MIS refresh.
                if (IsPrint)
                {
                    usrBillPrintOption = new BillPrintOption(" ");
                    usrBillPrintOption.Loaded += (Src, ex) =>
                    {
                        // The output choices are filtered when the control loads, dropping the PDF
                        // export and email entries.
                        usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                 .Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
                    };

                    // Client, company, brokerage and output-group sections are collapsed, leaving
                    // the output combo and file name. The file name defaults to "DORMANT".
                    usrBillPrintOption.lytGrpClient.Visibility = usrBillPrintOption.lytItemEntAcc.Visibility = usrBillPrintOption.lytitmBrokageA.Visibility =
                        usrBillPrintOption.lytitmBrokageB.Visibility = usrBillPrintOption.lytGrpCompany.Visibility = usrBillPrintOption.lytGrpSubClient.
                        Visibility = usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
                    usrBillPrintOption.ctxtFilename.Text = "DORMANT";
                    usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
                    dxWindow = new BaseDXWindow
                    {
                        AnimationType = WindowAnimationType.Slide,
                        Title = "Dormant Account Printing",
                        Content = usrBillPrintOption
                    };
                    dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
                    dxWindow.Show();
                    // The window's action control is set to the print options' OK navigator after
                    // the window is shown.
                    dxWindow._CurrActionControl = usrBillPrintOption.navPrintOk;
                    // Focus is deferred through the dispatcher so it runs after the window has
                    // been shown.
                    Dispatcher.BeginInvoke(() => { usrBillPrintOption.ccboOutput.Focus(); });
                }
                else
                {
                    grConDormantAcc.ItemsSource = lstDetails;
                }
            }
        }

        /// <summary>
        /// MIS-path completion for all three options; it deserializes the rows into lstDetails.
        /// </summary>
        private void mClient_getDormantaccountdetailsCompleted(object sender, FenraTo.MISReportProxy.getDormantaccountdetailsCompletedEventArgs e)
        {
            ((MISReportsServiceClient)sender).getDormantaccountdetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getDormantaccountdetailsCompletedEventArgs>(mClient_getDormantaccountdetailsCompleted);
            // A reply from a superseded client is dropped here, so a slow earlier refresh cannot
            // overwrite newer results.
            if (!ReferenceEquals(sender, mClient)) return;
            IsLoading = false;

            // Binding only happens when ErrorHandle reports no error and Execute deserializes the
            // result.
            if (DeCompressor.ErrorHandle(e.Error, "Error", deTranDate, "") && DeCompressor.Execute<List<LienFundSC>>(e.Result, out lstDetails))
            {
                // tcDormantAccfile is cleared when a marking refresh starts, set here from a
                // successful fetch, and is the only client reference Save_Click sends to
                // UpdateDormantAcc. Save_Click refuses to save while it is empty.
                tcDormantAccfile = e.tcDormantAccfile;
                if (lstDetails != null)
                {
                    if (lstDetails.Count > 0)
                    {
                        // Here FileName keeps the ".zip" extension, unlike the print path, which
                        // strips it.
                        FileName = e.Result.ZipName;

                        if (IsPrint)
                        {
                        }
                        else if (OptionType == "brclistats1543")
                        {
                            this.ActionControl.EnableButton(ButtonType.Export, true);
                            this.ActionControl.EnableButton(ButtonType.Import, true);
                            grConDormantAcc.ItemsSource = lstDetails;
                            grVwDormantAcc.CustomReportHeader = GetReportHeader();
                        }
                        else if (OptionType == "brclistats2815")
                        {
                            // For the marking option, the flipper started in Refresh_Click is
                            // stopped only when rows arrive.
                            myFlipper.StopTimer();
                            this.ActionControl.EnableButton(ButtonType.Export, true);
                            this.ActionControl.EnableButton(ButtonType.Import, true);
                            grConDormantAcc.ItemsSource = lstDetails;
                            grVwDormantAcc.CustomReportHeader = GetReportHeader();
                        }
                        else if (OptionType == "brclistats2953")
                        {
                            grConDormantAcc.ItemsSource = lstDetails;
                            grVwDormantAcc.CustomReportHeader = GetReportHeader();
                        }

                    }
                    else
                        MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", deTranDate);
                }
                else
                    MessageHelper.Show("No Details Exist For This Criteria", "No Data Found", deTranDate);
            }
        }

        /// <summary>
        /// Aborts each report and addon client and detaches its handler, so late replies do not
        /// reach this control. It then drops references to data, column definitions, dialogs and
        /// named XAML elements.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getDormantaccountdetailsCompleted -= mClient_getDormantaccountdetailsCompleted;
                mClient = null;
            }

            if (objService != null)
            {
                objService.Abort();
                objService.getDormantaccountdetailsCompleted -= objService_getDormantaccountdetailsCompleted;
                objService = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;
                mOptionHistory = null;
            }
            grConDormantAcc.ItemsSource = null;
            lstDetails = null;
            _lcSortedList = null;
            lstShortcutInfo = null;

            FileName = null;
            OptionType = null;
            lcFileHeader = null;
            lcFieldNames = null;
            lnWidth = null;
            lcDataType = null;
            lcVisible = null;
            lcColSumm = null;
            lcFileName = null;
            lcHeader = null;
            rslt = null;

            gcSMS = null;
            _PrintOptionsSC = null;
            usrBillPrintOption = null;
            dxWindow = null;

            grColumnGen = null;

            MainLayout = null;
            deTranDate = null;
            txtNoOfDays = null;
            chkIncludePrevYear = null;
            ActionControl = null;
            grConDormantAcc = null;
            grVwDormantAcc = null;
            _CurrActionControl = null;

            this.Content = null;
            this.DataContext = null;
        }


        #region Variable

        /// <summary>
        /// Set by PrintClick and cleared only by a "Refresh" action; the completion handlers read
        /// it to choose between printing and binding.
        /// </summary>
        private bool IsPrint = false;
        private string FileName = string.Empty;

        /// <summary>
        /// Option code from the constructor; every option-specific branch compares against it.
        /// </summary>
        string OptionType = string.Empty;
        /// <summary>
        /// Filled by DeCompressor.Execute in the MIS completion handler and bound to the grid.
        /// </summary>
        private List<LienFundSC> lstDetails = null;

        private List<SMSSEND> _lcSortedList = null;
        List<tbllds> lstShortcutInfo = null;
        SaveFileDialog objSFD = new SaveFileDialog();

        /// <summary>
        /// The six column-definition strings filled per option by GridColumnGenerator.
        /// </summary>
        string lcFileHeader = string.Empty;
        string lcFieldNames = string.Empty;
        string lnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcVisible = string.Empty;
        string lcColSumm = string.Empty;
        /// <summary>
        /// Scratch values for Excel_Click; the export file name is cleared after each export.
        /// </summary>
        string lcFileName = string.Empty;
        string lcHeader = string.Empty;
        string rslt = string.Empty;

        SearchBox grColumnGen = null;

        string lcDormantAccxmlfile = string.Empty;
        string tcDormantAccfile = string.Empty;



        /// <summary>
        /// A file name is required. "Window Preview" builds the local report with company, date and
        /// day-count parameters, while "Dos Preview", "File" and "Printer" request the output file
        /// from the report-data service.
        /// </summary>
        public void getNotes(string FileName, string cOutputFileName, Int32 tnNoOfCopies, string tcCompnayName, string tcAction)
        {
            try
            {
                if (cOutputFileName == null || string.IsNullOrEmpty(cOutputFileName))
                {
                    MessageHelper.Show("File Name cannot be left empty.");
                    IsLoading = false;
                    return;
                }

                // IsLoading is cleared before the async DOS request starts, so no busy state is
                // shown while it runs.
                IsLoading = false;

                if (tcAction.Equals("Window Preview"))
                {

                    #region Print like DevR

                    RPTDormantAccount Report = new RPTDormantAccount();
                    Report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    Report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    Report.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    Report.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    Report.Parameters["TransactionDate"].Value = deTranDate.DateTime.ToString("dd/MM/yyyy");
                    Report.Parameters["NoOfDays"].Value = txtNoOfDays.Text;
                    Report.Parameters["FileName"].Value = FileName;


                    // The report and this control are handed to ReportModel; the instance is not
                    // used after it is constructed.
                    ReportModel rep = new ReportModel(Report, this, null);

                    #endregion
                }
                else if (tcAction.Equals("Dos Preview") || tcAction.Equals("File") || tcAction.Equals("Printer"))
                {
                    objService = ServiceFactory.CreateMyReportsClient();
                    // The handler is attached to a freshly created client, so each call has its
                    // own subscription.
                    objService.getDormantDosFileCompleted += (src, e) =>
                    {
                        if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                        {
                            // The output mode is sent to PrintFactory as an index: "File" gives 2,
                            // "Printer" gives 1, and "Dos Preview" falls through to 4.
                            int Index = (tcAction.Equals("File")) ? 2 : (tcAction.Equals("Printer")) ? 1 : 4;
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, Index);
                        }
                    };

                    objService.getDormantDosFileAsync(deTranDate.DateTime.ToString("dd/MM/yyyy"), txtNoOfDays.Text, FileName, cOutputFileName, CurrentCompany.CRUNDATE,
                        CurrentCompany.CRUNTIME, tnNoOfCopies, tcCompnayName, tcAction);
                }
            }
            catch (Exception Ex)
            {
                // Failures are logged only; IsLoading has already been cleared on every path that
                // reaches here after the name check.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void objService_getNotesDosFileCompleted(object sender, getNotesDosFileCompletedEventArgs e1)
        {
            IsLoading = false;
        }
        #endregion
    }
}
