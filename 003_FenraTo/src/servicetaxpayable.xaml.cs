/*
 * Runs a service-tax-payable report screen: the user picks firms, a date range and which charge
 * codes count as brokerage, transaction charge or SEBI fees. A web service fills the result grid,
 * which can then be printed or exported. The constructor sends one batched query, and
 * loWebSrv_LD_DataSetCompleted loads the setup value, the firm list and the charge rows from its
 * reply. ProceedClick checks the selection window, builds comma-joined code lists from the charges
 * grid and calls LD_GetServicetaxPayableAsync; its completion parses zipped XML into tblSTPayable
 * rows and sets lRefreshedClicked. Export and print then read shared fields filled along the way:
 * the mc description lists, loCLSZip and lcRptFileName, while replies are parsed only when p_Error
 * starts with "99".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.XtraReports.UI;
using Model;
using FenraTo;
using FenraTo.ServiceReference1;
using System.Data;
using System.Globalization;
using System.Windows.Input;
using System.Windows.Media;
using System.IO;
using DevExpress.XtraPrinting;
using System.ServiceModel;
using System.Xml.Linq;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.PdfViewer;
using AppControls;
using FenraTo.AddonProxy;
using System.Text;
using System.Reflection;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;

namespace FenraTo
{
    public partial class ServiceTaxPayable : BaseControl, IBaseControl
    {
        #region Class Methods

        /// <summary>
        /// Status text passed into each web service call; the completion handlers copy the reply's
        /// status back here.
        /// </summary>
        private string p_Error;
        private double Current_PageWidth;
        /// <summary>
        /// Rows of the last report reply, bound to GrServiceTaxPayable.
        /// </summary>
        private List<tblSTPayable> pics;
        /// <summary>
        /// Recreated on each export, print and clear to record the action; Dispose aborts whichever
        /// instance is current.
        /// </summary>
        private AddonServiceClient loAddonSrv = null;
        /// <summary>
        /// Typed charge rows from the charge lookup. ProceedClick reads its Count, so Proceed
        /// relies on the lookup reply having arrived first.
        /// </summary>
        private List<tblCharges> pics22;
        private List<tblld> picsFirm;
        private string lcFileName = "ExportExcel.xls";
        bool gcClose = false;
        /// <summary>
        /// Zip file name of the last report reply; PrintClick passes it to the report without its
        /// .zip suffix.
        /// </summary>
        string lcRptFileName = "";
        /// <summary>
        /// Zip payload of the last report reply, kept so PrintClick can unpack it later.
        /// </summary>
        private clsZipFile loCLSZip = new clsZipFile();
        /// <summary>
        /// Setup value read from tblSetupparameters.cMaintainscripwisecharges and forwarded
        /// unchanged as a report argument.
        /// </summary>
        private string lcScripCharges = "";
        /// <summary>
        /// Client for the batched lookup query sent by the constructor.
        /// </summary>
        private ServiceReference1.Service1Client loWebSrv = null;
        /// <summary>
        /// Client for the report call; ProceedClick replaces it with a fresh client on every run
        /// and attaches the completion handler to that instance.
        /// </summary>
        private ServiceReference1.Service1Client loWebSrvPayReq = new ServiceReference1.Service1Client();
        private bool lo_PgLoaded = false;
        string layoutFolderName = "GrdLayout";
        string lo_LyoutFlNm = "PymtRqst";
        int i = 0;
        /// <summary>
        /// Set by the report completion handler; Excel export and the alternate print button do
        /// nothing until it is true.
        /// </summary>
        bool lRefreshedClicked = false;
        App app = (App)Application.Current;
        /// <summary>
        /// Comma-joined charge descriptions per category, rebuilt by ProceedClick and written into
        /// the Excel title rows.
        /// </summary>
        string mcBrokerage = string.Empty;
        string mcTrxCharges = string.Empty;
        string mcSebifees = string.Empty;
        private int loCurrentLayout = -1;
        /// <summary>
        /// Modal host for LayoutGrid, the selection criteria; ClearClick swaps in a new window each
        /// time it reopens the criteria.
        /// </summary>
        private BaseDXWindow dxWindow = new BaseDXWindow();
        #endregion

        #region Constructor

        /// <summary>
        /// Wires the toolbar actions and key handlers, then starts the batched lookup
        /// asynchronously. The firm combo and charges grid are filled only later, when
        /// loWebSrv_LD_DataSetCompleted runs. Any exception is logged and leaves the control partly
        /// set up.
        /// </summary>
        public ServiceTaxPayable()
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud;
                ButtonFuncCall();

                this.SizeChanged += new SizeChangedEventHandler(MainPage_SizeChanged);
                LayoutRoot.KeyUp += new KeyEventHandler(LayoutRoot_KeyUp);
                cboFirmSelection.KeyDown += new KeyEventHandler(cboFirmSelection_KeyDown);
                GrServiceTaxPayable.EndSorting += new RoutedEventHandler(GrServiceTaxPayable_EndSorting);
                wndSlctCrtra.KeyUp += new KeyEventHandler(wndSlctCrtra_KeyUp);

                ViewServiceTaxPayable.getDefaultStream();

                string lcSql = null;
                lcSql = "";
                lcSql += " Select tblSetupparameters.cMaintainscripwisecharges as STR1 From tblSetupparameters tblSetupparameters";
                // The completion handler reads the reply tables Ldtbl0, Ldtbl1 and Ldtbl2 in the
                // order of these three »-separated statements, so adding or reordering a statement
                // changes which branch handles it.
                lcSql += " Where tblSetupparameters.cfirmnumber = '" + EscapeSql(CurrentCompany.Firmnumber) + "' »";
                // Firms the current operator may use in the current financial year, skipping rows
                // whose crestrict is 'Y'; STR1 is the firm code and STR2 the firm name.
                lcSql += " Select tblFirmcreation.cUserfirmcode as STR1, tblFirmcreation.cFirmname as STR2 from tblFirmcreation,tblFirmoper tblFirmoper where tblFirmoper.cfirmnumber=tblFirmcreation.cUserFirmcode and tblFirmoper.crestrict!='Y' and tblFirmoper.cOperator='" + EscapeSql(app.gcUserid) + "' and tblFirmoper.cLdfy='" + EscapeSql(app.gcFinancialYear) + "' Order by tblFirmcreation.cFirmname»";
                // Charge lookup: STR1 is the description, STR2 the charge code and STR3 a padded
                // blank, so every charge starts with no category.
                lcSql += " Select trim(tblCountrychglookup.cInternalDescription) as STR1, tblCountrychglookup.cChargecode as STR2, ";
                lcSql += " Nvl(Rpad(' ', 20),20) as STR3 from tblCountrychglookup tblCountrychglookup Where ccountry='INDIA' ";
                lcSql += " Order by tblCountrychglookup.cInternalDescription ";
                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_DataSetCompleted += new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);

                // The query text is sent as UTF-16 bytes; the handler is attached just above, so
                // it is in place before any reply can arrive.
                loWebSrv.LD_DataSetAsync(Encoding.Unicode.GetBytes(lcSql), p_Error, null);
                // Defaults the range from the application's dd/MM/yyyy start and end dates.
                // ParseExact throws if gcEnddate is null or in another format, and the catch logs
                // it.
                if ((app.gcStartdate != null))
                {
                    dtpStartDate.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }
                else
                {
                    // Formatting today and parsing it back yields today's date at midnight in both
                    // pickers.
                    dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    dtpEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }

                // Print and Excel stay disabled until a report reply has been bound.
                navCrud.EnableButton(ButtonType.Print, false);
                navCrud.EnableButton(ButtonType.Excel, false);
                GrCharges.ShowLoadingPanel = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Doubles single quotes so a value can sit inside a quoted SQL literal; for example a'b
        /// becomes a''b. Null in gives null out, which string concatenation then turns into an
        /// empty literal.
        /// </summary>
        private static string EscapeSql(object value)
        {
            return value == null ? null : value.ToString().Replace("'", "''");
        }

        /// <summary>
        /// Opens the selection criteria as a modal dialog when the control loads; ShowDialog blocks
        /// until ProceedClick or Cancel closes the window.
        /// </summary>
        private void BaseControl_Loaded(object sender, RoutedEventArgs e)
        {
            if (dxWindow != null)
            {
                dxWindow.Title = "Selection Criteria";
                dxWindow.Content = LayoutGrid;
                dxWindow.ShowDialog();
            }
        }
        #endregion

        #region Web Service Selection Complete Events

        /// <summary>
        /// Handles the constructor's batched lookup. A ZipName starting with "01~" is shown as a
        /// message. Otherwise the zip is unpacked to XML, and each of the three tables is mapped to
        /// clsTblgridclass rows and routed by its index.
        /// </summary>
        private void loWebSrv_LD_DataSetCompleted(object sender, LD_DataSetCompletedEventArgs e)
        {
            try
            {
                // Substring(0, 2) throws on a status shorter than two characters, which the catch
                // then logs.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {                        
                        p_Error = e.p_Error;
                        string lp_File = e.Result.ZipName;
                        if (lp_File.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lp_File);
                        }
                        else
                        {
                            // DeCompressor.UnZip returns the bytes of the .xml entry, which are
                            // read back through a memory stream.
                            MemoryStream loMemoryStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                            StreamReader loStreamReader = new StreamReader(loMemoryStream);

                            p_Error = e.p_Error;
                            XElement xmlData = XDocument.Load(loStreamReader).Root;
                            for (int i = 0; i <= 2; i++)
                            {
                                string lcXmlTable = "Ldtbl" + i.ToString();
                                if (xmlData.Elements(lcXmlTable) != null)
                                {
                                    List<clsTblgridclass> pics = (from xmldata in xmlData.Elements(lcXmlTable)
                                                                  select new clsTblgridclass
                                                                  {
                                                                      // Missing elements become empty strings here. In the
                                                                      // typed charge mapping below, a missing element
                                                                      // throws instead.
                                                                      Str1 = (string)xmldata.Element("STR1") ?? "",
                                                                      Str2 = (string)xmldata.Element("STR2") ?? "",
                                                                      Str3 = (string)xmldata.Element("STR3") ?? ""
                                                                  }).ToList();
                                    if (i == 0)
                                    {
                                        // Each row overwrites lcScripCharges, so only the last
                                        // row's STR1 is kept; no rows leaves the previous value.
                                        for (int j = 0; j <= pics.Count - 1; j++)
                                        {
                                            lcScripCharges = pics[j].Str1;
                                        }
                                    }
                                    else if (i == 1)
                                    {
                                        //Combo Box for Firm Selection
                                        cboFirmSelection.ItemsSource = pics;
                                        cboFirmSelection.DisplayMember = "Str1";
                                        cboFirmSelection.ValueMember = "Str2";
                                        // Selects the firm whose code equals the application's
                                        // current firm. With duplicates the last match wins, and
                                        // with no match the combo stays unselected.
                                        for (int j = 0; j <= pics.Count - 1; j++)
                                        {
                                            if (pics[j].Str1.ToString() == app.gcFirmnumber)
                                            {
                                                cboFirmSelection.SelectedIndex = j;
                                            }
                                        }
                                    }
                                    else if (i == 2)
                                    {
                                        //Charges Grid
                                        pics22 = (from xmldata in xmlData.Elements(lcXmlTable)
                                                  select new tblCharges
                                                  {
                                                      // Element(...).Value throws when STR1, STR2 or STR3
                                                      // is missing from a row, and the catch logs it.
                                                      Str1 = xmldata.Element("STR1").Value,
                                                      Str2 = xmldata.Element("STR2").Value,
                                                      Str3 = xmldata.Element("STR3").Value
                                                  }).ToList();
                                        // Hides the loading panel switched on at the end of the
                                        // constructor.
                                        GrCharges.ShowLoadingPanel = false;
                                        GrCharges.ItemsSource = pics;
                                        
                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    // Any status not starting with "99" is shown to the user as it came back.
                    MessageHelper.Show( e.p_Error);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        #endregion

        #region Buttons Click
        /// <summary>
        /// Connects the navigation toolbar to this screen's actions. Each delegate returns true
        /// after its action runs, whatever the action did.
        /// </summary>
        private void ButtonFuncCall() {
            navCrud.PrintFunc = () =>
            {
                PrintClick();
                return true;
            };

            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };

            navCrud.ClearDataFunc = () =>
            {
                ClearClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Asks the base control to show the shortcut list filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
        
            base.ShowShortcutKeyInfo=true;
            
        }

        /// <summary>
        /// Attached in the constructor and detached in Dispose; its body does nothing.
        /// </summary>
        private void MainPage_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            try
            {
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


        #region Web Service Return data table

        /// <summary>
        /// Routes a data-table reply by its UserState tag. FirmSelection refills the firm combo,
        /// ChargesSelection refills the charges grid and Servicecharges sets lcScripCharges; any
        /// other tag is only parsed.
        /// </summary>
        private void loWebSrv_LD_DataTableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            try
            {
                // Detaches itself first, so one subscription handles exactly one reply.
                loWebSrv.LD_DatatableCompleted -= loWebSrv_LD_DataTableCompleted;

                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string lp_File = e.Result.ZipName;
                        // A ZipName starting with "01~" carries a message rather than data and is
                        // shown as it is.
                        if (lp_File.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(lp_File);
                            return;
                        }
                        MemoryStream loMemoryStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader loStreamReader = new StreamReader(loMemoryStream);
                        List<tblld> ll_data = null;
                        // Each branch reads the reply stream exactly once; the later tag checks
                        // work only on the lists parsed here.
                        if (e.UserState.ToString() == "FirmSelection")
                        {
                            ll_data = (from xmldata in XDocument.Load(loStreamReader).Root.Descendants("Ldtbl") select new tblld { Str1 = xmldata.Element("STR1").Value, Str2 = xmldata.Element("STR2").Value }).ToList();
                        }
                        else if (e.UserState.ToString() == "Servicecharges")
                        {
                            ll_data = (from xmldata in XDocument.Load(loStreamReader).Root.Descendants("Ldtbl") select new tblld { Str1 = xmldata.Element("STR1").Value }).ToList();
                        }
                        else if (e.UserState.ToString() == "ChargesSelection")
                        {
                            //Charges Grid

                            pics22 = (from xmldata in XDocument.Load(loStreamReader).Root.Descendants("Ldtbl")
                                      select new tblCharges
                                      {
                                          Str1 = xmldata.Element("STR1").Value,
                                          Str2 = xmldata.Element("STR2").Value,
                                          Str3 = xmldata.Element("STR3").Value
                                      }).ToList();
                        }
                        else
                        {
                            ll_data = (from xmldata in XDocument.Load(loStreamReader).Root.Descendants("Ldtbl") select new tblld { Str1 = xmldata.Element("STR1").Value, Str3 = xmldata.Element("STR3").Value }).ToList();
                        }
                        if (e.UserState.ToString() == "FirmSelection")
                        {
                            if (e.p_Error.Substring(0, 2) == "99")
                            {
                                //Combo Box for Firm Selection
                                cboFirmSelection.ItemsSource = ll_data;
                                cboFirmSelection.DisplayMember = "Str1";
                                cboFirmSelection.ValueMember = "Str2";
                                // The last matching firm code wins, as in the batched handler.
                                for (int i = 0; i <= ll_data.Count - 1; i++)
                                {
                                    if (ll_data[i].Str1.ToString() == app.gcFirmnumber)
                                    {
                                        cboFirmSelection.SelectedIndex = i;
                                    }
                                }
                            }
                            else
                            {
                                MessageHelper.Show( e.p_Error);
                            }
                        }
                        else if (e.UserState.ToString() == "ChargesSelection")
                        {
                            if (e.p_Error.Substring(0, 2) == "99")
                            { GrCharges.ItemsSource = pics22; }
                            else
                            {
                                MessageHelper.Show( e.p_Error);
                            }
                        }
                        else if (e.UserState.ToString() == "Servicecharges")
                        {
                            if (e.p_Error.Substring(0, 2) == "99")
                            {
                                // Keeps the STR1 of the last row only.
                                for (int i = 0; i <= ll_data.Count - 1; i++)
                                {
                                    lcScripCharges = ll_data[i].Str1;
                                }
                            }
                            else
                            {
                                MessageHelper.Show( e.p_Error);
                            }
                        }
                    }
                }
                else
                {
                    MessageHelper.Show( e.p_Error);
                }
                // Clears the charges loading panel on every path that reaches here, including the
                // error-message paths.
                GrCharges.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                GrCharges.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        #region Range Selection

        /// <summary>
        /// Closes the criteria window without running the report; Shift+C in the criteria window
        /// also leads here.
        /// </summary>
        private void btnCancel_Click(object sender, RoutedEventArgs e)
        {
            dxWindow.Close();
        }

        #endregion

        /// <summary>
        /// Checks the criteria and starts the report call, returning a message to show or an empty
        /// string. An empty string also comes back after a logged exception, so the caller leaves
        /// Proceed disabled in that case too.
        /// </summary>
        private string ProceedClick()
        {
            try
            {
                // Session values from the application object, forwarded as arguments of the report
                // request.
                string lcfirmnumber = ((App)Application.Current).gcFirmnumber;
                string lcfinyear = ((App)Application.Current).gcFinancialYear;
                string lcusercode = ((App)Application.Current).gcUserid;
                string lcuserpass = ((App)Application.Current).gcUserPass;

                if (cboFirmSelection.SelectedItems.Count == 0)
                { return "Please Select FirmCode to Retrieve Data"; }
                // The checks run in order and the first failure is returned: firm first, then both
                // dates, then the order of the range.
                if (dtpStartDate.Text.ToString().Trim() == string.Empty)
                { return "From Date Cannot be Empty"; }
                if (dtpEndDate.Text.ToString().Trim() == string.Empty)
                { return "To Date Cannot be Empty"; }
                // Compares the pickers' values; an end earlier than the start is rejected.
                if (Convert.ToDateTime(dtpEndDate.EditValue) < Convert.ToDateTime(dtpStartDate.EditValue))
                { return "From Date can not be Greater than To Date"; }
                if (cboFirmSelection.SelectedItems.Count == 0)
                { return "Please Select FirmCode to Retrieve Data"; }
                object[] strValue = new object[pics22.Count];
                string lcBrokerage=string.Empty;string lcTrxCharges = string.Empty;string lcSebifees = string.Empty;
                mcBrokerage = string.Empty; mcTrxCharges = string.Empty; mcSebifees = string.Empty;
                // Walks the charges grid rows and sorts each by its trimmed category. Str2, the
                // charge code, goes into the lc list sent to the service, and Str1, the
                // description, into the mc list used in the Excel title rows. Each entry gets a
                // trailing comma, and rows with a blank or other category are skipped.
                for (int i = 0; i <= GrCharges.VisibleRowCount - 1; i++)
                {
                        if (GrCharges.GetCellValue(i, "Str3").ToString().Trim() == "Brokerage")
                        {
                            lcBrokerage += GrCharges.GetCellValue(i, "Str2").ToString() + ",";
                            mcBrokerage += GrCharges.GetCellValue(i, "Str1").ToString() + ",";
                        }
                        else if (GrCharges.GetCellValue(i, "Str3").ToString().Trim() == "Txn Charge")
                        {
                            lcTrxCharges += GrCharges.GetCellValue(i, "Str2").ToString() + ",";
                            mcTrxCharges += GrCharges.GetCellValue(i, "Str1").ToString() + ",";
                        }
                        else if(GrCharges.GetCellValue(i, "Str3").ToString().Trim() == "SEBI Fees") {
                            lcSebifees += GrCharges.GetCellValue(i, "Str2").ToString() + ",";
                            mcSebifees += GrCharges.GetCellValue(i, "Str1").ToString() + ",";
                        }
                }
                // Drops the trailing comma: "A1,B2," has length 6 and becomes "A1,B2". Only
                // strings longer than two characters are trimmed this way.
                if (mcBrokerage.Length > 2)
                    mcBrokerage = mcBrokerage.Substring(0, mcBrokerage.Length - 1);
                if (mcTrxCharges.Length > 2)
                    mcTrxCharges = mcTrxCharges.Substring(0, mcTrxCharges.Length - 1);
                if (mcSebifees.Length > 2)
                    mcSebifees = mcSebifees.Substring(0, mcSebifees.Length - 1);
                // Transaction-charge and SEBI-fee selections are required; brokerage is not
                // checked. The lc lists are sent with their trailing comma.
                if (lcTrxCharges.Trim() == string.Empty)
                { return "No TXN Charges Selection Made"; }
                if (lcSebifees.Trim() == string.Empty)
                { return "No SEBI Fees Selection Made"; }
                string lcFirmnumber = "";
                // Joins the chosen firm codes, each followed by a comma; two firms F1 and F2 give
                // "F1,F2,".
                for (int i = 0; i <= cboFirmSelection.SelectedItems.Count - 1; i++)
                {
                    lcFirmnumber += (cboFirmSelection.SelectedItems[i] as clsTblgridclass).Str1.ToString().Trim() + ",";
                }

                // The display text goes through Helper.year4Dig and is parsed as en-GB dd/MM/yyyy.
                // Because these are dynamic, member access such as .Date at the caption line is
                // bound at run time.
                dynamic lcStartDate = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dynamic lcENdDate = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Copies the parsed range into the second pair of pickers.
                dtpStartDate2.DateTime = DateTime.ParseExact(Helper.year4Dig(dtpStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtpEndDate2.DateTime = DateTime.ParseExact(Helper.year4Dig(dtpEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                EndpointAddress ServUrl = new EndpointAddress(app.Current_Url);
                loWebSrvPayReq.Endpoint.Address = ServUrl;
                loWebSrvPayReq.Endpoint.Binding.OpenTimeout = TimeSpan.FromMinutes(25);
                loWebSrvPayReq.Endpoint.Binding.ReceiveTimeout = TimeSpan.FromMinutes(25);
                loWebSrvPayReq.Endpoint.Binding.SendTimeout = TimeSpan.FromMinutes(25);
                loWebSrvPayReq.Endpoint.Binding.CloseTimeout = TimeSpan.FromMinutes(25);

                // Closes the criteria and shows the loading state before the call starts, so the
                // grid reflects a pending request.
                dxWindow.Close();
                GrServiceTaxPayable.ShowLoadingPanel = true;
                btnCancel.IsEnabled = false;
                navCrud.EnableButton(ButtonType.Print, false);
                navCrud.EnableButton(ButtonType.Save, false);
                // Caption of the form " From  dd/MM/yyyy To  dd/MM/yyyy", with two spaces after
                // From and after To.
                lcFromtoDate = " From  " + lcStartDate.Date.ToString("dd/MM/yyyy") + " To  " + lcENdDate.Date.ToString("dd/MM/yyyy");
               
                // A new client per run, with the completion handler attached to it before the
                // async call is made.
                loWebSrvPayReq = ServiceFactory.CreateService1Client();
                loWebSrvPayReq.LD_GetServicetaxPayableCompleted += new EventHandler<LD_GetServicetaxPayableCompletedEventArgs>(loWebSrv_LD_GetServicetaxPayableAsyncCompleted);
                // Sends the range, setup value, charge lists, firm list and session values; the
                // reply arrives in loWebSrv_LD_GetServicetaxPayableAsyncCompleted.
                loWebSrvPayReq.LD_GetServicetaxPayableAsync(lcStartDate, lcENdDate, lcScripCharges, lcTrxCharges, lcSebifees, lcFirmnumber, lcusercode, lcuserpass, lcfinyear, app.gcDataString, app.gcFirmnumber, p_Error, "");

                GrCharges.ShowLoadingPanel = true;
                return "";
            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return "";
            }
        }
        /// <summary>
        /// Caption of the last requested range, set by ProceedClick.
        /// </summary>
        public string lcFromtoDate = "";

        #region Web Service Selection Complete Events
        /// <summary>
        /// Disables Proceed while the request runs. A validation message re-enables it, while a
        /// started request leaves it disabled until the completion handler runs.
        /// </summary>
        private void btnProceed_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                btnProceed.IsEnabled = false;
                string lcRetVal = ProceedClick();
                if (lcRetVal != "")
                {
                    MessageHelper.Show( lcRetVal);
                    btnProceed.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the report reply. The status prefix, then the ZipName prefix, then the fourth
        /// status character decide between showing a message, clearing the grid with a no-details
        /// notice, or unzipping and binding the rows.
        /// </summary>
        private void loWebSrv_LD_GetServicetaxPayableAsyncCompleted(object sender, LD_GetServicetaxPayableCompletedEventArgs e)
        {
            try
            {
                // Detaches from the client held in loWebSrvPayReq, since ProceedClick subscribes
                // each new client it creates.
                loWebSrvPayReq.LD_GetServicetaxPayableCompleted -= loWebSrv_LD_GetServicetaxPayableAsyncCompleted;
                btnProceed.IsEnabled = true;
                navCrud.EnableButton(ButtonType.Save, true);
            // Marks that a reply arrived; this happens before the status is checked, so it is set
            // even for error replies.
            lRefreshedClicked = true;
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        // A "0" as the fourth status character leads to the no-details branch; any
                        // other character is treated as data.
                        if (e.p_Error.Substring(3, 1) != "0")
                        {
                            string lp_File = e.Result.ZipName;
                            if (lp_File.Substring(0, 3) == "01~")
                            {
                                MessageHelper.Show( lp_File);
                            }
                            else
                            {
                                MemoryStream loMemoryStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                                StreamReader loStreamReader = new StreamReader(loMemoryStream);

                                p_Error = e.p_Error;
                                // Kept for PrintClick, which needs the same zip and its file name.
                                lcRptFileName = e.Result.ZipName;
                                loCLSZip = e.Result;
                                // Text fields default to a single space when absent. The numeric
                                // casts from XElement throw when an element is missing, and the
                                // catch logs it.
                                pics = (from xmldata in XDocument.Load(loStreamReader).Root.Elements("STAXPAYABLE")
                                        select new tblSTPayable
                                        {
                                            Exchangecode = (string)xmldata.Element("CEXCHANGECODE") ?? " ",
                                            Clientcode = (string)xmldata.Element("CCLIENTCODE") ?? " ",
                                            Clientname = (string)xmldata.Element("CCLIENTNAME") ?? " ",
                                            Brokerage = (double)xmldata.Element("NBROKERAGE"),
                                            Txncharge = (double)xmldata.Element("NTXNCHARGE"),
                                            Sebifees = (double)xmldata.Element("NSEBIFEES"),
                                            Stax = (double)xmldata.Element("NSTAX"),
                                            Edcess = (double)xmldata.Element("NEDCESS"),
                                            She = (double)xmldata.Element("NSHE")
                                        }).ToList();
                                GrServiceTaxPayable.ItemsSource = pics;

                                navCrud.EnableButton(ButtonType.Print, true);
                                navCrud.EnableButton(ButtonType.Excel, true);
                                // Closes the criteria window if it is still open.
                                dxWindow.Close();
                                GrServiceTaxPayable.ShowLoadingPanel = false;
                            }
                        }
                        else
                        {
                            // Empty result: clears the grid and re-enables both buttons so another
                            // range can be tried.
                            GrServiceTaxPayable.ItemsSource = null;
                            GrServiceTaxPayable.ShowLoadingPanel = false;
                            GrCharges.ShowLoadingPanel = false;
                            MessageHelper.Show( "No Details Exist for Criteria Selected by You");
                            btnProceed.IsEnabled = true;
                            btnCancel.IsEnabled = true;
                            return;
                        }
                    }
                }
                else
                {
                    MessageHelper.Show( e.p_Error);
                return;
                }
                // After binding, Proceed is disabled again; ClearClick is what re-enables it for a
                // new run.
                GrCharges.ShowLoadingPanel = false;
                btnProceed.IsEnabled = false;
            }
            catch (Exception ex)
            {
                // On a parse failure Proceed stays disabled while Save is enabled, and the error
                // is logged.
                GrCharges.ShowLoadingPanel = false;
                btnProceed.IsEnabled = false;
                navCrud.EnableButton(ButtonType.Save, true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// For the category column of the charges grid, pops up a list of the three category names
        /// plus a twenty-space entry, and writes the choice back through AnonymousMethod1. The
        /// blank entry trims to empty, so choosing it takes the row out of every list ProceedClick
        /// builds.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {

            try
            {

                EndpointAddress ServUrl = new EndpointAddress(app.Current_Url);
                loWebSrv.Endpoint.Address = ServUrl;
                if (ViewCharges.FocusedColumn.FieldName == "Str3")
                {
                    List<tblCharges> pics = new List<tblCharges>();
                    pics.Add(new tblCharges { Str3 = "                    " });
                    pics.Add(new tblCharges { Str3 = "Brokerage" });
                    pics.Add(new tblCharges { Str3 = "Txn Charge" });
                    pics.Add(new tblCharges { Str3 = "SEBI Fees" });
                    ListBoxEdit lcList = new ListBoxEdit();
                    lcList.ItemsSource = pics;
                    lcList.DisplayMember = "Str3";
                    lcList.ValueMember = "Str3";
                    // Shows the list modally, anchored to the grid's active editor; the closed
                    // delegate receives the dialog result and the list.
                    FloatingContainer.ShowDialogContent(lcList, GrCharges.View.ActiveEditor, new Size(200, 200), new FloatingContainerParameters()
                    {
                        ClosedDelegate = (dialogResult) => {
                            AnonymousMethod1(dialogResult, lcList, "Str3");
                        },
                        Title ="Included In"
                    });
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies the picked category to the focused charges row. It returns false without writing
        /// when nothing is selected. With a confirmed result and p_Opt "Str3", it sets the cell and
        /// commits the edit so ProceedClick reads the new value.
        /// </summary>
        private bool? AnonymousMethod1(bool? dialogResult, ListBoxEdit listBoxEdit, string p_Opt)
        {
            try
            {
                // Reopens the cell editor before the selection is checked.
                GrCharges.View.ShowEditor();
                if (listBoxEdit.EditValue == null)
                {
                    return false;
                }
                if (dialogResult == true)
                {
                    if (p_Opt == "Str3")
                    {
                        GrCharges.SetCellValue(GrCharges.View.FocusedRowHandle,
                            GrCharges.Columns[p_Opt],
                            listBoxEdit.EditValue.ToString());
                        GrCharges.View.CommitEditing();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }
        #endregion
        #region  Export Excel*

        /// <summary>
        /// Writes the grid's visible rows to a user-chosen file, as a SpreadsheetML workbook or CSV
        /// depending on the extension. All rows are formatted into strBuilder first and the file is
        /// opened only afterwards. For XML, the prologue and styles are written before the rows,
        /// and a total row and closing tags after them. Returns an empty string when finished or
        /// when there is nothing to write, and null after a logged exception.
        /// </summary>
        public string ExportDataGrid(GridControl dGrid)
        {
            try
            {



                // Records the export action first, so it is recorded even when there are no rows
                // or the dialog is cancelled.
                loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loAddonSrv.OptionHistoryAsync("Personal Addon I", "Service Tax Payable - Excel Click", 2025, null);

                // z alternates 0 and 1 per data row to pick the white or grey styles for the third
                // and later columns; this local lcFileName hides the field of the same name.
                int z = 0; string lcFileName = "ServiceTaxPayable.xml";
                if (dGrid.VisibleRowCount == 0)
                {
                    MessageHelper.Show( "No Details Exist");

                    return "";
                }

                SaveFileDialog dialog = new SaveFileDialog();
                dialog.DefaultExt = "*.xml";
                dialog.Filter = "Excel Xml (*.xml)|*.xml|All files (*.*)|*.*";
                dialog.DefaultFileName = "ServiceTaxPayable.xml";
                dialog.FilterIndex = 1;
                string result = "";
                if (dialog.ShowDialog() == true)
                {
                    // The extension is upper-cased, so "tax.report.xml" gives "XML". Only "XML"
                    // gets the workbook wrapper, "CSV" gets comma rows, and anything else is
                    // written raw.
                    string fileExt = System.IO.Path.GetExtension(dialog.SafeFileName).TrimStart('.').ToUpper();

                    StringBuilder strBuilder = new StringBuilder();
                    if (dGrid.ItemsSource == null)
                    {
                        return "";
                    }

                    List<string> lstFields = new List<string>();
                    // Adding the Column heading to the generated file
                    foreach (GridColumn column in dGrid.Columns)
                    {
                        // Every column in dGrid.Columns yields one header cell, in column order.
                        lstFields.Add(FormatField(column.HeaderCaption.ToString(), fileExt, "HeaderStyle"));
                    }
                    BuildStringOfRow(strBuilder, lstFields, fileExt, "HeaderStyle");

                    // Row styles depend on the column index. With six columns, row 0 gets s65,
                    // s66, ItemStyle and three NumberItemStyle cells, and row 1 gets s65, s66, s73
                    // and three Number2ItemStyle cells.
                    for (int xRow = 0; xRow <= dGrid.VisibleRowCount - 1; xRow++)
                    {
                        lstFields.Clear();
                        for (int xCol = 0; xCol <= dGrid.Columns.Count - 1; xCol++)
                        {
                            // ToString on a null cell value throws, which ends the export in the
                            // catch.
                            string columnString = dGrid.GetCellValue(xRow, dGrid.Columns[xCol]).ToString();
                            if (xCol == 0)
                                lstFields.Add(FormatField(columnString, fileExt, "s65"));
                            else if (xCol == 1)
                                lstFields.Add(FormatField(columnString, fileExt, "s66"));
                            else
                            {
                                // Columns after the third are parsed as single-precision numbers
                                // and printed with two decimals, so 1234.5 becomes 1234.50; a
                                // non-numeric cell makes Convert.ToSingle throw.
                                if (z == 0)
                                {
                                    if (xCol == 2)
                                        lstFields.Add(FormatField(columnString, fileExt, "ItemStyle"));
                                    else
                                        lstFields.Add(NumberFormatField(string.Format("{0:0.00}", Convert.ToSingle(columnString)), fileExt, "NumberItemStyle"));
                                }
                                else
                                {
                                    if (xCol == 2)
                                        lstFields.Add(FormatField(columnString, fileExt, "s73"));
                                    else
                                        lstFields.Add(NumberFormatField(string.Format("{0:0.00}", Convert.ToSingle(columnString)), fileExt, "Number2ItemStyle"));
                                }
                            }
                        }

                        BuildStringOfRow(strBuilder, lstFields, fileExt, "");

                        // Flips the stripe for the next row.
                        if (z == 0)
                        {
                            z = 1;
                        }
                        else
                        {
                            z = 0;
                        }
                    }

                    // The dialog's stream is opened only here, after every row has been formatted.
                    StreamWriter wt = new StreamWriter(dialog.OpenFile());
                    if (fileExt == "XML")
                    {
                        // SpreadsheetML prologue, workbook properties and style table. Every
                        // StyleID written by FormatField, NumberFormatField and BuildStringOfRow
                        // is defined in this block, so a new style ID must be added here too.
                        wt.WriteLine(@"<?xml version=""1.0"" encoding=""utf-8""?>");
                        wt.WriteLine(@"<?mso-application progid=""Excel.Sheet""?>");
                        wt.WriteLine(@"<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine(@"<DocumentProperties xmlns=""urn:schemas-microsoft-com:office:office"">");
                        wt.WriteLine("<Author>Jordan Blake</Author>");
                        wt.WriteLine("<Created>" + System.DateTime.Now.ToLocalTime().ToLongDateString() + "</Created>");
                        wt.WriteLine("<LastSaved>" + System.DateTime.Now.ToLocalTime().ToLongDateString() + "</LastSaved>");
                        wt.WriteLine("<Company>Example Solutions Company</Company>");
                        wt.WriteLine("<Version>12.00</Version>");
                        wt.WriteLine("</DocumentProperties>");
                        wt.WriteLine("<Styles>");
                        wt.WriteLine(@"<Style ss:ID=""Default"" ss:Name=""Normal"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Left"" ss:Vertical=""Center"" />");
                        wt.WriteLine("<Borders />");
                        wt.WriteLine(@"<Font ss:FontName=""Arial"" ss:Size=""10"" ss:Color=""#000000"" />");
                        wt.WriteLine(@"<Interior ss:Color=""#FFFFFF"" ss:Pattern=""Solid"" />");
                        wt.WriteLine("<NumberFormat />");
                        wt.WriteLine("<Protection />");
                        wt.WriteLine("</Style>");
                        // First-column style: bordered, wrapped text, #66FFFF fill.
                        wt.WriteLine(@"<Style ss:ID=""s65"" >");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Left"" ss:Vertical=""Center"" ss:WrapText=""1""/>");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000""/>");
                        wt.WriteLine(@"<Interior ss:Color=""#66FFFF"" ss:Pattern=""Solid""/>");
                        wt.WriteLine("<NumberFormat/>");
                        wt.WriteLine("<Protection/>");
                        wt.WriteLine("</Style>");
                        // Second-column style: same as s65 but with a #FFFF00 fill.
                        wt.WriteLine(@"<Style ss:ID=""s66"" >");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Left"" ss:Vertical=""Center"" ss:WrapText=""1""/>");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000""/>");
                        wt.WriteLine(@"<Interior ss:Color=""#FFFF00"" ss:Pattern=""Solid""/>");
                        wt.WriteLine("<NumberFormat/>");
                        wt.WriteLine("<Protection/>");
                        wt.WriteLine("</Style>");
                        // Plain font used by the title rows that BuildStringOfRow writes.
                        wt.WriteLine(@"<Style ss:ID=""s70"">");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Color=""#000000""/>");
                        wt.WriteLine("</Style>");
                        wt.WriteLine(@"<Style ss:ID=""s62"">");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000"" ss:Bold=""1""/>");
                        wt.WriteLine("</Style>");
                        // Bold, right-aligned, bordered number style for the SUM cells of the
                        // total row.
                        wt.WriteLine(@"<Style ss:ID=""s79"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Right"" ss:Vertical=""Center""/>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000"" ss:Bold=""1""/>");
                        wt.WriteLine(@"<NumberFormat ss:Format=""##,###,##0.00""/>");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine("</Style>");
                        // Centered, bold, grey-filled style for the column header row and the
                        // Total label.
                        wt.WriteLine(@"<Style ss:ID=""HeaderStyle"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Center"" ss:Vertical=""Center"" ss:WrapText=""1"" />");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000"" ss:Bold=""1"" />");
                        wt.WriteLine(@"<Interior ss:Color=""#BFBFBF"" ss:Pattern=""Solid"" />");
                        wt.WriteLine("<NumberFormat />");
                        wt.WriteLine("<Protection />");
                        wt.WriteLine("</Style>");
                        // Text style for the third column of even data rows, on white.
                        wt.WriteLine(@"<Style ss:ID=""ItemStyle"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Left"" ss:Vertical=""Center"" ss:WrapText=""1"" />");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000"" />");
                        wt.WriteLine(@"<Interior ss:Color=""#FFFFFF"" ss:Pattern=""Solid"" />");
                        wt.WriteLine("<NumberFormat />");
                        wt.WriteLine("<Protection />");
                        wt.WriteLine("</Style>");
                        // Text style for the third column of odd data rows, on #D9D9D9 grey.
                        wt.WriteLine(@"<Style ss:ID=""s73"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Left"" ss:Vertical=""Center"" ss:WrapText=""1""/>");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1""/>");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000""/>");
                        wt.WriteLine(@"<Interior ss:Color=""#D9D9D9"" ss:Pattern=""Solid""/>");
                        wt.WriteLine("<NumberFormat/>");
                        wt.WriteLine("<Protection/>");
                        wt.WriteLine("</Style>");
                        // Number style for even rows, grouped with two decimals, on white.
                        wt.WriteLine(@"<Style ss:ID=""NumberItemStyle"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Right"" ss:Vertical=""Center"" ss:WrapText=""1"" />");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000"" />");
                        wt.WriteLine(@"<Interior ss:Color=""#FFFFFF"" ss:Pattern=""Solid"" />");
                        wt.WriteLine(@"<NumberFormat ss:Format=""##,##,##,###,##0.00""/>");
                        wt.WriteLine("<Protection />");
                        wt.WriteLine("</Style>");
                        // Number style for odd rows, same grouping, on grey, pairing with s73.
                        wt.WriteLine(@"<Style ss:ID=""Number2ItemStyle"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine(@"<Alignment ss:Horizontal=""Right"" ss:Vertical=""Center"" ss:WrapText=""1"" />");
                        wt.WriteLine("<Borders>");
                        wt.WriteLine(@"<Border ss:Position=""Bottom"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Left"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Right"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine(@"<Border ss:Position=""Top"" ss:LineStyle=""Continuous"" ss:Weight=""1"" />");
                        wt.WriteLine("</Borders>");
                        wt.WriteLine(@"<Font ss:FontName=""Book Antiqua"" ss:Size=""8"" ss:Color=""#000000"" />");
                        wt.WriteLine(@"<Interior ss:Color=""#D9D9D9"" ss:Pattern=""Solid""/>");
                        wt.WriteLine(@"<NumberFormat ss:Format=""##,##,##,###,##0.00""/>");
                        wt.WriteLine("<Protection />");
                        wt.WriteLine("</Style>");
                        wt.WriteLine("</Styles>");
                        // A single worksheet; the Table opened here is closed after the total row.
                        wt.WriteLine(@"<Worksheet ss:Name=""Service Tax Payable"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">");
                        wt.WriteLine("<Table>");
                    }




                    // Writes the formatted rows; for XML these include the column widths, title
                    // rows and header row.
                    wt.Write(strBuilder.ToString());
                    if (fileExt == "XML")
                    {
                        // Total row: three text cells and then three R1C1 SUM formulas. With 5
                        // data rows the formula is =SUM(R[-5]C:R[-1]C), covering the five rows
                        // directly above in the same column, so the sums land in columns four to
                        // six.
                        wt.WriteLine("<Row ss:Height=\"18\">");
                        wt.WriteLine("<Cell ss:StyleID='" + "ItemStyle" + "'><Data ss:Type=\"String\">" + "" + "</Data></Cell>");
                        wt.WriteLine("<Cell ss:StyleID='" + "HeaderStyle" + "'><Data ss:Type=\"String\">" + "Total" + "</Data></Cell>");
                        wt.WriteLine("<Cell ss:StyleID='" + "ItemStyle" + "'><Data ss:Type=\"String\">" + "" + "</Data></Cell>");
                        wt.WriteLine("<Cell ss:StyleID='" + "s79" + "' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim()+ "]C:R[-1]C)\"><Data ss:Type=\"Number\">" + "" + "</Data></Cell>");
                        wt.WriteLine("<Cell ss:StyleID='" + "s79" + "' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim() + "]C:R[-1]C)\"><Data ss:Type=\"Number\">" + "" + "</Data></Cell>");
                        wt.WriteLine("<Cell ss:StyleID='" + "s79" + "' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim() + "]C:R[-1]C)\"><Data ss:Type=\"Number\">" + "" + "</Data></Cell>");
                        wt.WriteLine("</Row>");
                    }

                    if (fileExt == "XML")
                    {
                        wt.WriteLine("</Table>");
                        wt.WriteLine("</Worksheet>");
                        wt.WriteLine("</Workbook>");
                    }
                    // Closing the writer flushes it and closes the dialog's stream underneath.
                    wt.Close();
                    MessageHelper.Show( "Excel File Generated Successfully");
                }
                return result;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

                return null;
            }
        }
        #endregion

        #region   BuildStringOfRow Excel
        /// <summary>
        /// Formats one text cell for the target format. XML escapes the text with
        /// SecurityElement.Escape, so A&amp;B becomes A&amp;amp;B, and wraps it in a styled String
        /// cell. CSV wraps the text in quotes, doubles inner quotes and drops line breaks, so He
        /// said "x" becomes "He said ""x""". Other formats return the text as it is, and null comes
        /// back after a logged exception.
        /// </summary>
        private static string FormatField(string data, string format,string lcStyle)
        {
            try
            {
                switch (format)
                {
                    case "XML":
                        return string.Format(@"<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                    case "CSV":
                        return string.Format(@"""{0}""", data.Replace(@"""", @"""""").Replace("\n", "").Replace("\r", ""));
                    default:
                        return data;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Same as FormatField, except the XML cell is typed Number and the text is not escaped, so
        /// callers pass an already formatted number such as 12.50.
        /// </summary>
        private static string NumberFormatField(string data, string format, string lcStyle)
        {
            try
            {
                switch (format)
                {
                    case "XML":
                        return string.Format(@"<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                    case "CSV":
                        return string.Format(@"""{0}""", data.Replace(@"""", @"""""").Replace("\n", "").Replace("\r", ""));
                    default:
                        return data;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Appends one formatted row to strBuilder. For XML, the header call also writes the six
        /// column widths and the title block before the header row. CSV joins the fields with
        /// commas, and other formats append nothing, so the builder stays empty for them.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            try
            {
                switch (strFormat)
                {
                    case "XML":
                        if (lcStyle == "HeaderStyle")
                        {
                            // Six column definitions, applied to the first six columns from left
                            // to right.
                            strBuilder.AppendLine(@"<Column ss:Width=""50""/>");
                            strBuilder.AppendLine(@"<Column ss:Width=""50""/>");
                            strBuilder.AppendLine(@"<Column ss:Width=""200""/>");
                            strBuilder.AppendLine(@"<Column ss:Width=""70""/>");
                            strBuilder.AppendLine(@"<Column ss:Width=""70""/>");
                            strBuilder.AppendLine(@"<Column ss:Width=""70""/>");
                            string lcExcelName = null;
                            string lcDtFrom = null;string lcDtTo = null;
                            // The title data is read from the criteria controls at export time, so
                            // editing them after Proceed changes the heading but not the rows.
                            lcExcelName = "Firm Number : " + cboFirmSelection.Text;
                            lcDtFrom = dtpStartDate.Text;
                            lcDtTo = dtpEndDate.Text;

                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String"">" + ((App)Application.Current).gcTelnofen.ToUpper() + "</Data></Cell></Row>");
                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String"">SERVICE TAX PAYABLE FOR THE FINANCIAL YEAR " + ((App)Application.Current).gcFinancialYear + "</Data></Cell></Row>");
                            // Substring(0, 10) keeps the first ten characters of each picker's
                            // text, the length of a dd/MM/yyyy date, and throws if the text is
                            // shorter.
                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String"">" + lcExcelName + "  Date From : " + lcDtFrom.Substring(0, 10) + "  To : " + lcDtTo.Substring(0, 10) + "</Data></Cell></Row>");
                            // Description lists built by ProceedClick, so they reflect the last
                            // run.
                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String"">Brokerage : " + mcBrokerage + "</Data></Cell></Row>");
                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String"">Transaction Charges : " + mcTrxCharges + "</Data></Cell></Row>");
                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String"">Sebi Fees : " + mcSebifees + "</Data></Cell></Row>");

                            strBuilder.AppendLine(@"<Row ss:Height=""18""><Cell ss:StyleID='s70'><Data ss:Type=""String""> </Data></Cell></Row>");

                            // The header row is 28 points high against 18 for the data rows.
                            strBuilder.AppendLine("<Row ss:Height=\"28\">");
                            strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                            strBuilder.AppendLine("</Row>");
                        }
                        else
                        {

                            strBuilder.AppendLine("<Row ss:Height=\"18\">");
                            strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                            strBuilder.AppendLine("</Row>");
                        }
                        break;
                    case "CSV":
                        strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                        break;
                    default:
                        break;

                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region Dispose and Pdf
        private void dtpStartDate_PreviewLostKeyboardFocus()
        {


        }
        #region  Changes

        private void path_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
        }
        #endregion


        private void model_CreateDocumentError(object sender, FaultEventArgs e)
        {
        }

        #endregion


        /// <summary>
        /// Keyboard routes on the criteria window. Shift+P runs the same steps as btnProceed_Click,
        /// but only when the window is visible and Proceed is enabled; Shift+C cancels.
        /// </summary>
        private void wndSlctCrtra_KeyUp(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.P && Keyboard2.IsShiftPressed)
                {
                    if (wndSlctCrtra.Visibility == Visibility.Visible)
                    {
                        if (btnProceed.IsEnabled)
                        {
                            btnProceed.IsEnabled = false;
                            string lcRetVal = ProceedClick();
                            if (lcRetVal != "")
                            {
                                MessageHelper.Show( lcRetVal);
                                btnProceed.IsEnabled = true;
                            }
                        }
                    }
                }
                else if (e.Key == Key.C && Keyboard2.IsShiftPressed)
                {
                    btnCancel_Click(sender, e);
                }
            }                              
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);                
            }
        }

        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
        }
        /// <summary>
        /// Exports only after a report reply has set lRefreshedClicked; otherwise the click does
        /// nothing. ExportDataGrid logs its own errors, so the arrow cursor is restored either way.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                if (lRefreshedClicked)
                {
                    this.Cursor = Cursors.Wait;
                    
                    string lcRetVal = ExportDataGrid(GrServiceTaxPayable);
                    this.Cursor = Cursors.Arrow;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Builds the compiled report from the last reply. The stored zip is unpacked, then company
        /// details, the data file name and the pickers' dates are set as report parameters before
        /// ReportModel receives the report. An empty grid stops it with a message.
        /// </summary>
        private void PrintClick()
        {
            try
            {
                if (GrServiceTaxPayable.VisibleRowCount == 0)
                {
                    MessageHelper.Show( "No Details Exist");
                    return;
                }
                
                loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loAddonSrv.OptionHistoryAsync("Personal Addon I", "Service Tax Payable - Print Click", 2025, null);

                DeCompressor.UnZipFile(loCLSZip, ".xml", false);
                FenraTo.Web.Reports.RptServicetaxPayble loCompiledReport = new FenraTo.Web.Reports.RptServicetaxPayble();
                loCompiledReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                loCompiledReport.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                loCompiledReport.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                loCompiledReport.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                // The stored name without its suffix; for example data.zip becomes data.
                loCompiledReport.Parameters["tcDataFileName"].Value = lcRptFileName.Replace(".zip","");
                loCompiledReport.Parameters["pcFromDate"].Value = dtpStartDate.DateTime.ToString("dd/MM/yyyy");
                loCompiledReport.Parameters["pcToDate"].Value = dtpEndDate.DateTime.ToString("dd/MM/yyyy");
                ReportModel loReportModel = new ReportModel(loCompiledReport, this, null, true);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // After a failure the Excel button is enabled again so the data can still be
                // exported.
                navCrud.EnableButton(ButtonType.Excel, true);
            }
        }
        /// <summary>
        /// Resets the screen for a new run, but only when the criteria window is not showing. It
        /// records the action, removes print-preview tabs, blanks every charge category and clears
        /// the result grid. It then re-enables both buttons, restores the default dates and reopens
        /// the criteria in a new modal window.
        /// </summary>
        private void ClearClick()
        {
            try
            {
                if (wndSlctCrtra.IsVisible == false)
                {
                    loAddonSrv = ServiceFactory.CreateAddonServiceClient();
                    loAddonSrv.OptionHistoryAsync("Personal Addon I", "Service Tax Payable - ClearData Click", 2025, null);

                    // Tabs are matched by their header text.
                    for (int i = 0; i < tabControl.Items.Count; i++)
                    {
                        if (((DXTabItem)(tabControl.Items[i])).Header == "Print Preview")
                        { tabControl.Items.Remove(tabControl.Items[i]); }
                    }
                    // Blank categories mean no charge is selected until the user assigns
                    // categories again through ButtonInfo_Click.
                    for (int i = 0; i <= GrCharges.VisibleRowCount - 1; i++)
                    {
                        GrCharges.SetCellValue(i, "Str3", string.Empty);

                    }
                    GrServiceTaxPayable.ItemsSource = null;
                    btnProceed.IsEnabled = true;
                    btnCancel.IsEnabled = true;
                    // Same date defaults as the constructor: the application's range if set,
                    // otherwise today.
                    if (app.gcStartdate != null)
                    {
                        dtpStartDate.EditValue = DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtpEndDate.EditValue = DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                    else
                    {
                        dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtpEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                    // A new window is created here instead of reusing the one closed by
                    // ProceedClick or Cancel.
                    dxWindow = new BaseDXWindow();
                    dxWindow.Title = "Selection Criteria";
                    dxWindow.Content = LayoutGrid;
                    dxWindow.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Space opens the firm list, so it can be used without a mouse.
        /// </summary>
        private void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }
        }

        /// <summary>
        /// After a sort, focus moves back to the first row.
        /// </summary>
        private void GrServiceTaxPayable_EndSorting(object sender, RoutedEventArgs e)
        {
            ViewServiceTaxPayable.MoveFirstRow();
        }

        private void basicButtons1_ClearClick(object sender, BasicButtonArgs e)
        {
            ClearClick();
        }

        /// <summary>
        /// Same behaviour as ExcelClick, gated by lRefreshedClicked.
        /// </summary>
        private void basicButtons1_ExcelClick(object sender, BasicButtonArgs e)
        {
            if (lRefreshedClicked)
            {
                this.Cursor = Cursors.Wait;

                string lcRetVal = ExportDataGrid(GrServiceTaxPayable);
                this.Cursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Unlike the toolbar print, this one also waits for a report reply before calling
        /// PrintClick.
        /// </summary>
        private void basicButtons1_PrintClick(object sender, BasicButtonArgs e)
        {
            if (lRefreshedClicked)
            {
                PrintClick();
            }
        }

        private void lo_GrdCls_MyHandler(string Color)
        {
        }

        public string GetTitle()
        {
            string popTitle = "";
            popTitle = "Service Tax Payable".Trim();
            return popTitle;
        }

        /// <summary>
        /// No control is offered for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #region " Dispose() "

        /// <summary>
        /// Releases this screen. It aborts the three service clients after detaching their handlers
        /// and detaches the key and click handlers. It then nulls fields, grids and named controls
        /// so this object holds no references to them. Handlers are removed before the controls are
        /// nulled, and any later use of those controls throws.
        /// </summary>
        public void Dispose()
        {
            if (loAddonSrv != null) {
                // Abort closes the WCF channel immediately without waiting for pending calls.
                loAddonSrv.Abort();
                loAddonSrv= null;
            }
            if (loWebSrv != null)
            {
                // A new delegate with the same target and method detaches the existing
                // subscription, since delegates compare by target and method.
                loWebSrv.LD_DataSetCompleted -= new EventHandler<LD_DataSetCompletedEventArgs>(loWebSrv_LD_DataSetCompleted);
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }

            if (loWebSrvPayReq != null)
            {
                loWebSrvPayReq.LD_GetServicetaxPayableCompleted -= new EventHandler<LD_GetServicetaxPayableCompletedEventArgs>(loWebSrv_LD_GetServicetaxPayableAsyncCompleted);
                loWebSrvPayReq.Abort();
                loWebSrvPayReq = null;
            }
            


            this.SizeChanged -= new SizeChangedEventHandler(MainPage_SizeChanged);


            btnProceed.Click -= btnProceed_Click;
            btnCancel.Click -= btnCancel_Click;
            btnProceed = null;
            btnCancel = null;

            cboFirmSelection.ItemsSource = null;
            cboFirmSelection.KeyDown -= cboFirmSelection_KeyDown;
            cboFirmSelection = null;

            wndSlctCrtra.KeyUp -= new KeyEventHandler(wndSlctCrtra_KeyUp);
            wndSlctCrtra = null;
            dtpStartDate = dtpEndDate = dtpStartDate2 = dtpEndDate2 = null;
            lRefreshedClicked = lo_PgLoaded = gcClose = false;
            loCurrentLayout = i = 0;
            Current_PageWidth = 0;
            app = null;
            lcFromtoDate = mcSebifees = mcTrxCharges = mcBrokerage =  lo_LyoutFlNm = layoutFolderName = p_Error = lcScripCharges = lcRptFileName = lcFileName = null;
            pics = null;
            pics22 = null;
            picsFirm = null;
            loCol1 = loCol2 = loCol3 = loCol4 = loCol5 = null;
            LayoutGrid = lyoutGrid = lyoutThmSlctn = null;
            // Columns and the item source are cleared before the grid reference is dropped.
            GrCharges.Columns.Clear();
            GrCharges.ItemsSource = null;
            GrCharges = null;
            GrServiceTaxPayable.Columns.Clear();
            GrServiceTaxPayable.ItemsSource = null;
            GrServiceTaxPayable = null;
            ViewServiceTaxPayable = null;
            ViewCharges = null;
            layoutItems = null;
            tabControl = null;
            navCrud = null;
            dxWindow = null;
            txtStartDate = txtFirmnumber = txtEndDate=null;
            cnvsWndSlctCrtra = null;
            LayoutRoot.KeyUp -= LayoutRoot_KeyUp;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            ((System.Windows.FrameworkElement)this).DataContext = null;
            ((System.Windows.Controls.ContentControl)this).Content = null;
        }
        #endregion

        /// <summary>
        /// Fills the shortcut help grid with three rows of action, key combination and description;
        /// InfoClick shows it.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> oLst = new List<tbllds> { 
                new tbllds{STr1="Print",STr2="Alt + P",STr3="Print Data"} ,
                new tbllds{STr1="Excel",STr2="Alt + X",STr3="Export to Excel"} ,
                new tbllds{STr1="Clear Data",STr2="Alt + D",STr3="Clear Data"}                 
            };
            ShortcutKeyInfo.FillGrid(oLst, true);
        }
        #region Class
        /// <summary>
        /// One report row bound to GrServiceTaxPayable: exchange, client code and client name as
        /// text, plus six amounts parsed from the reply's STAXPAYABLE elements.
        /// </summary>
        public class tblSTPayable
        {
            private string mcExchangeCode; private string mcClientCode; private string mcClientname;
            private double mnBrokerage;private double mnTxncharge; private double mnSebifees;
            private double mnStax;private double mnEdcess;private double mnShe; 
            public string Exchangecode { get { return this.mcExchangeCode; } set { this.mcExchangeCode = value; } }
            public string Clientcode { get { return this.mcClientCode; } set { this.mcClientCode = value; } }
            public string Clientname { get { return this.mcClientname; } set { this.mcClientname = value; } }
            public double Brokerage { get { return this.mnBrokerage; } set { this.mnBrokerage = value; } }
            public double Txncharge { get { return this.mnTxncharge; } set { this.mnTxncharge = value; } }
            public double Sebifees { get { return this.mnSebifees; } set { this.mnSebifees = value; } }
            public double Stax { get { return this.mnStax; } set { this.mnStax = value; } }
            public double Edcess { get { return this.mnEdcess; } set { this.mnEdcess = value; } }
            public double She { get { return this.mnShe; } set { this.mnShe = value; } }

            public tblSTPayable()
            {
            }
        }
        /// <summary>
        /// Three-string row used by the data-table handler for firm and setup replies.
        /// </summary>
        public class tblld
        {
            private string mcStr1; private string mcStr2; private string mcStr3;
            public string Str1 { get { return this.mcStr1; } set { this.mcStr1 = value; } }
            public string Str2 { get { return this.mcStr2; } set { this.mcStr2 = value; } }
            public string Str3 { get { return this.mcStr3; } set { this.mcStr3 = value; } }
            public tblld()
            {
            }
        }
        /// <summary>
        /// Row of the charges grid: Str1 is the description, Str2 the charge code and Str3 the
        /// category chosen through ButtonInfo_Click.
        /// </summary>
        public class tblCharges
        {
            private string mcStr1; private string mcStr2; private string mcStr3;
            public string Str1 { get { return this.mcStr1; } set { this.mcStr1 = value; } }
            public string Str2 { get { return this.mcStr2; } set { this.mcStr2 = value; } }
            public string Str3 { get { return this.mcStr3; } set { this.mcStr3 = value; } }
            public tblCharges()
            {
            }
        }
        #endregion Class
    }
}
