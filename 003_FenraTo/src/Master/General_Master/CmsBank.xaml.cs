/*
 * Runs one data-entry screen for five record kinds chosen by the constructor's option string:
 * circular details, research ideas, trading calls, a prepaid brokerage scheme and, by default, the
 * CMS bank master. Toolbar delegates set CurrCRUDState and call the handlers. Save runs
 * Validation, builds a modCMSBank in AssignData and sends it with the state and option name to the
 * server, whose reply reloads through FillData. Fetched lists land in _modCMSBank, which feeds the
 * shown first row, edit identifiers and insert duplicate checks. Server calls are asynchronous and
 * replies update the controls, so reply order is not fixed. The prepaid option adds a letter print
 * flow with progress and zip download.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using ButtonType = AppControls.ButtonType;

#endregion
namespace FenraTo.Master.General_Master
{
    public partial class CmsBank : BaseControl, IBaseControl
    {
        #region Variable Declaration

        /// <summary>
        /// Status rows for the current letter run, one per client returned by the super-saver
        /// report. The progress handler later finds rows here by trimmed client code and writes
        /// status, error text, file name, location and date into them before pushing the whole list
        /// to the status tab.
        /// </summary>
        private List<EmailLogGrid> mlist { get; set; }
        /// <summary>
        /// Letter kind chosen in the print dialog: 1 for the first checkbox, 2 for the second, 3
        /// for the third and 0 when none is ticked. It is sent to the report query and also
        /// appended after a pipe to the letter-generation parameter, for example "PDF|2".
        /// </summary>
        private int lnSLN = 0;
        /// <summary>
        /// Full scrip list loaded once by FillMaster. The idea-type handlers filter this copy by
        /// CATEGORY and assign the result to the scrip lookup instead of calling the server again,
        /// so the lookup may show a subset while this list keeps every entry.
        /// </summary>
        List<GetClientScripCompany> _listScrip = new List<GetClientScripCompany>();
        List<getClientlisttable> listClient = null;
        /// <summary>
        /// FileName, lcFileName and lcFileExtension are written together by UploadFile from the
        /// chosen path. AssignData sends the extension as CFILEEXTENTION. BranchCode comes from the
        /// account search or the client-details reply and goes out with the JV posting fields.
        /// </summary>
        string FileName = string.Empty, lcFileName = string.Empty, lcFileExtension = string.Empty, BranchCode = string.Empty;
        string tcClientCode = string.Empty;
        Uploader UploadVar = null;
        /// <summary>
        /// Whole contents of the last chosen file, read in UploadFile and sent as BDOCUMENT by
        /// AssignData. It stays null until a file is picked and keeps the previous file's bytes if
        /// a later dialog is cancelled.
        /// </summary>
        byte[] fileBytes = null;
        /// <summary>
        /// Most request methods create a new master client and store it here before subscribing.
        /// Completion handlers detach through this field, so they act on whichever client was
        /// stored most recently.
        /// </summary>
        MasterServiceClient _ProxyMaster = null;
        AddonServiceClient _ProxyAddon = null;
        /// <summary>
        /// objMaster carries the client-details lookup started by SetClientName; mClient carries
        /// branch-detail and account-search requests.
        /// </summary>
        MasterServiceClient objMaster = null, mClient = null;
        FenraTo.SystemSupportProxy.SystemSupportServiceClient mClientSysSup = null;
        /// <summary>
        /// Grid host for both Browse and Excel. A Browse reply replaces it with a new instance that
        /// gets its own tab, while the Excel path reuses the current instance and clears its
        /// ItemsSource first.
        /// </summary>
        SearchBox searchbox = new SearchBox();
        /// <summary>
        /// Account and income code search window. Its Title is set before it opens and later
        /// decides which text box receives the chosen row, because UdsSearch_SearchDone checks
        /// whether the title contains "Account".
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Record number taken from the nRownumber cell of a double-clicked browse row and passed
        /// on to the pager and FillData.
        /// </summary>
        int? ln_RecNo { get; set; } = 1;
        int CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last GetCmsBank reply (e.vCount), used to size the pager.
        /// </summary>
        int MaxRecordNumber = 0;
        /// <summary>
        /// Current toolbar operation. The values used here are "", "Inserted", "Updated",
        /// "Deleted", "Excel", "Browse", "Normal" and "Search". Save sends it unchanged as the
        /// operation name, success messages embed it and the GetCmsBank reply branches on it, so
        /// Save must follow Add, Edit or Delete in the same state.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Server id of the research or trading-call record on screen. It is set from the first
        /// fetched row or a double-clicked browse row, and AssignData sends it as CCIRCULARID for
        /// edits and deletes of those two options.
        /// </summary>
        string lcResearchId = string.Empty;
        /// <summary>
        /// Working strings for the CMS bank branch of Validation and AssignData. errorMsg is reset
        /// at the start of each validation and compared with empty to give the result.
        /// </summary>
        string errorMsg = String.Empty, lcSelBank = string.Empty, lcCBankCode = string.Empty, lcBankName = string.Empty,
            lcBankType = string.Empty, lcCMSType = string.Empty, lccmsbankcode = string.Empty, lcType = string.Empty,
            lcCMSBankType = string.Empty;

        /// <summary>
        /// _listBankNames backs the cash bank code combo. _modCMSBank holds the last list returned
        /// by GetCmsBank or GetExcelCmsBank and is read for the displayed row, the circular id and
        /// the insert duplicate checks.
        /// </summary>
        List<getClientlisttable> _listBankNames = null;
        List<modCMSBank> _modCMSBank = null;
        List<GetAccountType> loAccType = null;
        List<GetCMSBanks> loCMSBank = null;

        /// <summary>
        /// Row type for the CMS bank type combo; FillCombo fills it with four fixed account types
        /// and binds this one property as both value and display member.
        /// </summary>
        public class GetAccountType
        {
            public string BANKACCOUNTTYPE { get; set; }
        }
        /// <summary>
        /// Row type for the CMS type combo: FillCombo adds "Y" with id 1 and "N" with id 0, using
        /// the id as value member and the letter as display member.
        /// </summary>
        public class GetCMSBanks
        {
            public string CMSBANKs { get; set; }
            public int CMSBankID { get; set; }
        }
        /// <summary>
        /// Shortcut rows handed to ShortcutKeyInfo.FillGrid; ShortCutBind rebuilds the list on each
        /// call rather than appending.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> mContainer = null;
        string lcOptionName = string.Empty;
        /// <summary>
        /// One file dialog reused by every UploadFile call, so its FileName keeps the last chosen
        /// path between calls.
        /// </summary>
        Microsoft.Win32.OpenFileDialog objDialog = new Microsoft.Win32.OpenFileDialog();
        #endregion
        /// <summary>
        /// State lookup rows from the branch-details reply. The client-details reply turns state
        /// strings into combo indexes with FindIndex on this list, so its order must match the
        /// order bound to the two state combos.
        /// </summary>
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        /// <summary>
        /// Builds the screen for the given option: sets the tab header, shows and hides layout
        /// groups, starts option-specific lookups, then wires the toolbar, fills the shortcut grid
        /// and requests role flags. Any string other than the four option codes gives the CMS bank
        /// master screen.
        /// </summary>
        public CmsBank(string tcOptionName)
        {
            // The header is set before InitializeComponent; some branches below set the same text
            // again after the controls exist.
            if (tcOptionName == "brGeneralMas2921")
                base.TabHeader = "Circular Details";
            else if (tcOptionName == "brGeneralMas2931")
                base.TabHeader = "Research Report";
            else if (tcOptionName == "brGeneralMas2932")
                base.TabHeader = "Trading Call Report";
            else if (tcOptionName == "brperadd22947")
                base.TabHeader = "Prepaid Brokerage Scheme";
            else
                base.TabHeader = "CMS Bank Master - Main Window";

            base.AllowMultipleInstance = false;

            this.InitializeComponent();

            // Every later branch in this class compares against this stored option string, so it
            // must be set before CrudCall, ShortCutBind and RolesFlipInitalized run.
            lcOptionName = tcOptionName;

            // Circular details show neither the pager nor the second layout group; only the
            // circular group and its "circular for" label become visible.
            if (lcOptionName == "brGeneralMas2921")
            {
                myPager.Visibility = Visibility.Collapsed;
                base.TabHeader = "Circular Details";
                layoutGroup1.Header = "Selection Criteria";
                layoutGroup2.Visibility = System.Windows.Visibility.Collapsed;
                lytCircularDtls.Visibility = System.Windows.Visibility.Visible;
                lblCircularFor.Visibility = System.Windows.Visibility.Visible;
            }
            else if (lcOptionName == "brGeneralMas2931")
            {
                myPager.Visibility = Visibility.Collapsed;
                base.TabHeader = "Research Report";
                layoutGroup1.Header = "Selection Criteria";
                layoutGroup2.Visibility = System.Windows.Visibility.Collapsed;
                lytCircularDtls.Visibility = System.Windows.Visibility.Collapsed;
                lblCircularFor.Visibility = System.Windows.Visibility.Collapsed;
                lytRserchDtls.Visibility = System.Windows.Visibility.Visible;
                // Starts the asynchronous scrip load; the scrip lookup stays empty until
                // _ProxyMaster_getClientScripCompanyCompleted runs.
                FillMaster();
            }
            else if (lcOptionName == "brGeneralMas2932")
            {
                myPager.Visibility = Visibility.Collapsed;
                base.TabHeader = "Trading Call Report";
                layoutGroup1.Header = "Selection Criteria";
                layoutGroup2.Visibility = System.Windows.Visibility.Collapsed;
                lytCircularDtls.Visibility = System.Windows.Visibility.Collapsed;
                lblCircularFor.Visibility = System.Windows.Visibility.Collapsed;
                lytRserchDtls.Visibility = System.Windows.Visibility.Visible;
                FillMaster();
                lytRserchDtls.Header = "Trading Call Details";
                // Three RemoveAt(0) calls drop the first three entries of the idea-type combo,
                // each call shifting the remainder up, and four market segments are then added.
                // The later "EQUITY" comparisons rely on these added texts.
                txtIdeaType.Items.RemoveAt(0);
                txtIdeaType.Items.RemoveAt(0);
                txtIdeaType.Items.RemoveAt(0);
                txtIdeaType.Items.Add("EQUITY");
                txtIdeaType.Items.Add("DERIVATIVES");
                txtIdeaType.Items.Add("COMMODITY");
                txtIdeaType.Items.Add("CURRENCY");
                lblOptionType.Visibility = lblstrikeprice.Visibility = System.Windows.Visibility.Visible;
            }
            else if (lcOptionName == "brperadd22947")
            {
                // The Print button is turned on only for two specific licence values; PrintFunc is
                // still wired for this option whatever the licence.
                if (app.lcLicVal == "UTI-000001" || app.lcLicVal == "MAG-000001")
                    crud.ShowPrint = true;

                myPager.Visibility = Visibility.Collapsed;               
                layoutGroup1.Header = "Selection Criteria";
                layoutGroup2.Visibility = System.Windows.Visibility.Collapsed;
                layoutGroup3.Visibility = System.Windows.Visibility.Visible;
                // Ticking Post JV enables the income code, its search button, series and
                // narration; AssignData sends the JV fields only while this box is checked.
                chkPostJV.EditValueChanged += chkPostJV_EditValueChanged;
                // Tax offset account codes are prefilled here and copied into the four offset
                // fields of the saved record when Post JV is checked.
                ctxtGCST.Text = "SYSEXCGST";
                ctxtSGST.Text = "SYSEXSGST";
                ctxtIGST.Text = "SYSEXIGST";
                ctxtUGST.Text = "SYSEXUGST";
            }
            else
                FillCombo();

            // CrudCall starts the first record fetch and RolesFlipInitalized starts the role
            // request; both replies are asynchronous and may arrive in either order, and both set
            // toolbar button state.
            CrudCall();
            ShortCutBind();
            RolesFlipInitalized();
        }

        /// <summary>
        /// Enables or disables the four JV inputs together with the checkbox state; IsChecked.Value
        /// requires the checkbox to hold true or false, not null.
        /// </summary>
        private void chkPostJV_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            txtIncomecode.IsEnabled = navCrudOKInc.IsEnabled = leSeries.IsEnabled = cboNarration.IsEnabled = chkPostJV.IsChecked.Value;
        }

        /// <summary>
        /// Loads state lists, JV series and narrations for the prepaid option only; other options
        /// make no request. It is called again from Add and Edit, so each entry refreshes these
        /// lookups.
        /// </summary>
        public void FillDetails()
        {
            if (lcOptionName == "brperadd22947")
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetBranchMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.GetBranchMasterDetailsCompletedEventArgs>(mClient_GetBranchMasterDetailsCompleted);
                mClient.GetBranchMasterDetailsAsync("JVDetails", null);
            }
        }
        #region Properties

        /// <summary>
        /// Record bound to the layout root. The setter clears DataContext before assigning so
        /// bindings re-read even when the same instance is set again; the getter returns null when
        /// DataContext holds a list.
        /// </summary>
        public modCMSBank Param
        {
            get { return LayoutRoot.DataContext as modCMSBank; }
            set
            {
                LayoutRoot.DataContext = null;
                LayoutRoot.DataContext = value;
            }
        }
        #endregion

        #region CRUD

        /// <summary>
        /// Connects each toolbar action to a handler. Each delegate returns true, and the ones that
        /// change mode write CurrCRUDState before calling the handler, because the handlers,
        /// Validation, AssignData and the reply branches read it.
        /// </summary>
        private void CrudCall()
        {
            this._CurrCRUDControl = crud;
            Param = new modCMSBank();
            // Add sets "Inserted" first; Validation's duplicate checks and AssignData's empty id
            // depend on that value.
            crud.AddFunc = delegate()
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = delegate()
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };

            // Delete sends the current record straight away in btnDelete_Click; it does not pass
            // through Validation.
            crud.DeleteFunc = delegate()
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };

            // Save leaves CurrCRUDState untouched so the operation name sent to the server is the
            // one chosen by the preceding Add, Edit or Delete.
            crud.SaveFunc = delegate()
            {
                btnSave_Click(null, null);
                return true;
            };

            crud.ExcelFunc = delegate()
            {
                CurrCRUDState = "Excel";
                btnExcel_Click(null, null);
                return true;
            };

            crud.BrowseFunc = delegate()
            {
                CurrCRUDState = "Browse";
                btnBrws_Click(null, null);
                return true;
            };

            // Print has an effect only on the prepaid screen; other options ignore the button.
            crud.PrintFunc = delegate()
            {
                if (lcOptionName == "brperadd22947")
                    PrintClick();                
                return true;
            };

            crud.InfoFunc = delegate()
            {
                InfoClick();                
                return true;
            };

            // Cancel returns to "Normal", re-enables the pager and reloads the first record; in
            // the reply "Normal" also re-enables Delete, Excel and Save.
            crud.CancelFunc = delegate()
            {
                CurrCRUDState = "Normal";
                myPager.IsEnabled = true;
                FillData(null, false);
                return true;
            };


            // First load runs with CurrCRUDState still empty, which the GetCmsBank reply treats
            // like Search and Browse.
            FillData(null, false);

            ShortCutBind();
        }
        #endregion
        #region
        /// <summary>
        /// Print dialog window; set to null when it closes so a later PrintClick builds a new one.
        /// </summary>
        BaseDXWindow dxBillPrint = null;

        BillPrintOption usrPrintOption = null;
        List<ReoprtOutputType> _listReoprtOutputType = null;
        MainReportsServiceClient objMainReport = null;
        List<ListContainer> _listContainer = null;
        List<EmailLogGrid> lstEmailLogGrid = null;
        SaveFileDialog fileDialog = null;
        string lcPrintOptSelected = null;
        /// <summary>
        /// Application object, read in the constructor for the licence value.
        /// </summary>
        App app = (App)Application.Current;

        /// <summary>
        /// Export status tab, one instance per screen and reused by every PDF run; its PDFCompleted
        /// event detaches the progress subscription.
        /// </summary>
        public DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();

        /// <summary>
        /// Builds the super-saver print options dialog, sets which option panels show, wires the
        /// checkbox and OK handlers and opens it modally; the report itself starts from
        /// usrPrintOption_OkClickEvent.
        /// </summary>
        private void PrintClick()
        {
            lcPrintOptSelected = string.Empty;
            string lcAbrHint = "Super Saver";
            string lcFileNa = "SUPSAVER";

            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = lcAbrHint + " Report";
            usrPrintOption = new BillPrintOption(" ");
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
            _listReoprtOutputType = new List<ReoprtOutputType>();
            // Output choices in index order 0 PDF, 1 Digital File, 2 Entire PDF, 3 Send Email; the
            // OK handler works from the displayed text of this list.
            _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "PDF" });
            _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Digital File" });
            _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Entire PDF" });
            _listReoprtOutputType.Add(new ReoprtOutputType { OutputTypeName = "Send Email" });

            // The output list is assigned once the options control has loaded, and index 0 (PDF)
            // is selected as the default further down.
            this.usrPrintOption.Loaded += (Src, e) =>
            {
                usrPrintOption.cboSendOutputto.ItemsSource = _listReoprtOutputType;
            };

            usrPrintOption.lytWeeklyLedger.Visibility = Visibility.Visible;
            usrPrintOption.layoutItem1.Visibility = Visibility.Collapsed;
            usrPrintOption.layoutItem11.Visibility = Visibility.Visible;
            usrPrintOption.chkAlphaSel.IsReadOnly = false;
            usrPrintOption.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrPrintOption.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrPrintOption.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrPrintOption.lytAccountTo.Visibility = Visibility.Collapsed;
            usrPrintOption.rdRange.IsChecked = false;
            usrPrintOption.rdUds.IsChecked = true;
            usrPrintOption.ctxtUdsSel.IsEnabled = true;
            usrPrintOption.ctxtUdsSel.MaxLength = 1000;
            usrPrintOption.ctxtUdsSel.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;.,-\\/?&quot;&lt;&gt;&amp;([)]{1,1000}";
            usrPrintOption.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpClient.Visibility = Visibility.Visible;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Visible;
            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Visible;
            usrPrintOption.lblOutPutOption.Visibility = Visibility.Collapsed;
            usrPrintOption.lblOutPutOption1.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmSeleClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytPageSkip.Visibility = Visibility.Collapsed;
            usrPrintOption.lytEconf.Visibility = Visibility.Collapsed;
            usrPrintOption.lytPrtBound.Visibility = Visibility.Collapsed;
            usrPrintOption.lytPrtFail.Visibility = Visibility.Collapsed;
            usrPrintOption.lblOutOptn.Visibility = Visibility.Collapsed;
            // The three letter checkboxes are relabelled Intimation and Reminder plus the third
            // existing one; the OK handler maps them in that order to letter kinds 1, 2 and 3.
            usrPrintOption.lblPrtFail.Visibility = usrPrintOption.lblBounce.Visibility = usrPrintOption.lytTrnDt.Visibility = usrPrintOption.lblBoDt2.Visibility = Visibility.Visible;
            usrPrintOption.lblBoDt2.Label = "Transaction Date";
            usrPrintOption.lblBounce.Label = "Intimation";
            usrPrintOption.lblPrtFail.Label = "Reminder";
            // Transaction date defaults to now; the OK handler sends this one date as both ends of
            // the report range.
            usrPrintOption.dtBouDt2.DateTime = System.DateTime.Now;
            usrPrintOption.lblAscend.Margin = new Thickness(0, 0, 0, 0);
            usrPrintOption.ctxtFilename.Text = lcFileNa;
            usrPrintOption.chkAscending.IsChecked = false;
            // The two Checked handlers make the three letter checkboxes act as a single choice:
            // checking one of these clears the other two.
            usrPrintOption.chkPrtBonce.Checked += new RoutedEventHandler(chkPrtBonce_Checked);
            usrPrintOption.chkPrtFailWeekled.Checked += new RoutedEventHandler(chkPrtFailWeekled_Checked);
            usrPrintOption.cboSendOutputto.SelectedIndex = 0;
            usrPrintOption.OkClickEvent += usrPrintOption_OkClickEvent;
            dxBillPrint.Closed += dxBillPrint_Closed;
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
            dxBillPrint.Content = usrPrintOption;
            usrPrintOption.ccboOutput.Focus();
            dxBillPrint.ShowDialog();
        }
        /// <summary>
        /// Checking the first letter box clears the other two; unchecking it changes nothing, so
        /// all three may end up clear, which the OK handler rejects.
        /// </summary>
        private void chkPrtBonce_Checked(object sender, RoutedEventArgs e)
        {
            usrPrintOption.chkPrtFailWeekled.IsChecked = false;
            usrPrintOption.chkIgEconf.IsChecked = false;
        }
        private void chkPrtFailWeekled_Checked(object sender, RoutedEventArgs e)
        {
            usrPrintOption.chkPrtBonce.IsChecked = false;
            usrPrintOption.chkIgEconf.IsChecked = false;
        }
        /// <summary>
        /// Drops the window reference once it closes so no later code reuses a closed window.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxBillPrint = null;

        }
        /// <summary>
        /// Validates the print choices, records letter kind and output type, closes the dialog and,
        /// for PDF, Entire PDF or Send Mail, requests the client list for the chosen date.
        /// </summary>
        private void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // With no letter box ticked the dialog is disposed and closed rather than left open,
            // so the user must press Print again to retry.
            if (usrPrintOption.chkPrtBonce.IsChecked == false && usrPrintOption.chkPrtFailWeekled.IsChecked == false && usrPrintOption.chkIgEconf.IsChecked == false)
            {
                MessageHelper.Show("Select Any One - ( Intimation / Expired / Exhausted )", "Selection Not Done");

                if (usrPrintOption != null)
                {
                    usrPrintOption.Dispose();
                    usrPrintOption = null;
                }
                dxBillPrint.Content = null;
                dxBillPrint.Close();
                return;
            }
            // An empty date shows a message tied to the date box and leaves the dialog open for
            // correction.
            if (String.IsNullOrWhiteSpace(usrPrintOption.dtBouDt2.Text.Trim()))
            {
                MessageHelper.Show("Date cannot be Left Empty", "Date Error", usrPrintOption.dtBouDt2);
            }
            else
            {
                DateTime ldtTranDate = usrPrintOption.dtBouDt2.DateTime;
                // "Send Email" is renamed "Send Mail"; the output check below and the
                // letter-generation parameter use this shorter text, the others pass through
                // unchanged.
                lcPrintOptSelected = usrPrintOption.cboSendOutputto.DisplayText == "Send Email" ? "Send Mail" : usrPrintOption.cboSendOutputto.DisplayText;
                int loselindex = usrPrintOption.cboSendOutputto.SelectedIndex;

                int lnSelectedServer = loselindex == 0 || loselindex == 1 ? Convert.ToInt32(loselindex) : 1;
                // Nested conditionals give the first ticked box priority: first box 1, else second
                // 2, else third 3, else 0.
                lnSLN = usrPrintOption.chkPrtBonce.IsChecked == true ? 1 : usrPrintOption.chkPrtFailWeekled.IsChecked == true ? 2 : usrPrintOption.chkIgEconf.IsChecked == true ? 3 : 0;
                
                // All values are read from the options control before it is disposed here, since
                // the control is unusable afterwards.
                if (usrPrintOption != null)
                {
                    usrPrintOption.Dispose();
                    usrPrintOption = null;
                }
                dxBillPrint.Content = null;
                dxBillPrint.Close();

                // Only three outputs reach the server; Digital File shows a pending message and
                // nothing is requested.
                if (lcPrintOptSelected == "PDF" || lcPrintOptSelected == "Entire PDF" || lcPrintOptSelected == "Send Mail")
                {
                    IsLoading = true;
                    objMainReport = ServiceFactory.CreateMainReportsClient();
                    objMainReport.getSYDALIASuperSaverCompleted += objMainReport_getSYDALIASuperSaverCompleted;
                    objMainReport.getSYDALIASuperSaverAsync(lnSLN, ldtTranDate, ldtTranDate);
                }
                else
                    MessageHelper.Show("Option Pending", "Option");
            }
        }

        /// <summary>
        /// Receives the matching clients, seeds a Pending status row per client, opens the status
        /// tab for PDF output and starts server-side letter generation with the returned XML file
        /// name.
        /// </summary>
        private void objMainReport_getSYDALIASuperSaverCompleted(object sender, FenraTo.MainReportProxy.getSYDALIASuperSaverCompletedEventArgs e)
        {
            IsLoading = false;
            objMainReport.getSYDALIASuperSaverCompleted -= objMainReport_getSYDALIASuperSaverCompleted;
            // ErrorHandle shows any service error; Execute unpacks the compressed reply into
            // containers, and the first container's ListItem holds the report rows.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out _listContainer, true))
            {
                string pParamText = e.XMLFileName;
                var _listMainReport = DeCompressor.Execute<List<getSYDALIASuperSaver>>(_listContainer[0].ListItem);

                if (_listMainReport != null && _listMainReport.Count > 0)
                {
                    lstEmailLogGrid = new List<EmailLogGrid>();
                    // Every report row becomes a status row with client code, name and branch,
                    // starting as "Pending" until progress events update it.
                    _listMainReport.ForEach(X =>
                    {
                        lstEmailLogGrid.Add(new EmailLogGrid() { CCLIENTCODE = X.CCLIENTCODE, CCLIENTNAME = X.CLIENTNAME, CSENDSTATUS = "Pending", CBRANCHCODE = X.BRCODE });
                    });

                    mlist = lstEmailLogGrid;

                    // The status tab and its timer are used only for PDF; the other two outputs
                    // still start generation without showing progress.
                    if (lcPrintOptSelected == "PDF")
                    {
                        AddTabItem(DuplexExpStatus, "Export Status");
                        DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
                        DuplexExpStatus.IntializeValue();
                        DuplexExpStatus.myFlipper.StartTimer();
                    }
                    IsLoading = true;
                    mDuplex = ServiceFactory.CreateReportProgressServiceClient();
                    mDuplex.getSuperSaverLetterCompleted += mDuplex_getSuperSaverLetterCompleted;
                    // Second argument joins output and letter kind, for example "Entire PDF|3";
                    // the third argument is always empty here.
                    mDuplex.getSuperSaverLetterAsync(pParamText, lcPrintOptSelected + "|" + Convert.ToString(lnSLN), string.Empty);
                    // Progress arrives through a static ServiceFactory event; the handler is
                    // removed when the status tab raises PDFCompleted.
                    ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(mDuplex_PdfGeneratedCountReceived);
                    DuplexExpStatus.PDFCompleted += (s1, e1) =>
                    {
                        ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(mDuplex_PdfGeneratedCountReceived);
                    };
                }
                else
                    MessageHelper.Show("No Details Exist for the Criteria Selected", "No Details Found");
            }
        }

        FenraTo.ReportProgressDuplexProxy.ReportProgressServiceClient mDuplex = null;
        /// <summary>
        /// After generation finishes, asks whether to save and, on Yes, lets the user choose a path
        /// and downloads the zip there. Declining clears the loading state only.
        /// </summary>
        private void mDuplex_getSuperSaverLetterCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getSuperSaverLetterCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                IsLoading = false;
                var lnResultt = MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed");
                if (lnResultt == ErrorWindow.Result.Yes)
                {
                    try
                    {
                        var lcZipFileName = e.Result;
                        DownloadEngine = new DownloadEngine();
                        DownloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                        // The server result is a base name, so a result "ABC" is offered and
                        // downloaded as "ABC.zip".
                        var lcFileName = e.Result + ".zip";
                        fileDialog = new SaveFileDialog();
                        fileDialog.DefaultFileName = lcFileName;
                        var pathresult = fileDialog.ShowDialog();
                        if (pathresult == true)
                        {
                            // The download engine writes into the stream opened from the save
                            // dialog; the loading panel stays up until
                            // DownloadEngine_DownloadFileCompleted.
                            DownloadEngine.fileStream = fileDialog.OpenFile();
                            DownloadEngine.fileDialog = fileDialog;

                            DownloadEngine.DownloadReportFile(lcFileName, fileDialog.FileName);
                            StartLoadingPanel("Downloading Files..");
                        }
                    }
                    catch (Exception e1)
                    {
                        IsLoading = false;
                        MessageHelper.Show(e1.Message, "Error");
                    }

                }
                else
                    IsLoading = false;
            }
        }

        List<ReportStatus> _ReportStatus = null;       
       
        /// <summary>
        /// Handles one progress batch: deserializes the client statuses, copies each onto every
        /// status row with the same trimmed client code and refreshes the status tab. Exceptions
        /// are logged and the batch is dropped.
        /// </summary>
        private void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                var ReportStatusList = e.ReportStatusn;
                _ReportStatus = (List<ReportStatus>)Serialization.Server.Deserialize(ReportStatusList.ClientDetails);
                var _displayText = "PDF File Generation Completed";

                foreach (ReportStatus item in _ReportStatus)
                {
                    if (mlist != null)
                    {
                        // Matching trims both sides, so a row code "C001 " is updated by a status
                        // for "C001". A status whose client is not in mlist changes no row but
                        // still triggers a refresh.
                        mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                        {
                            Z.CSENDSTATUS = item.Status;
                            Z.ErrorDescription = item.ErrorDescription;
                            Z.FILENAME = item.FileName;
                            Z.FILELOCATION = item.FileLocation;
                            Z.TRDATE = item.TRDATE;
                        });
                        // The tab refresh runs once per status item, each time with the whole list
                        // and that item's status.
                        DuplexExpStatus.StatusUpdate(mlist, item.Status, _displayText);
                    }
                }
                _ReportStatus = null;
                ReportStatusList = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        DownloadEngine DownloadEngine = new DownloadEngine();
        /// <summary>
        /// Clears the loading state and offers to open the file; choosing Open unzips and opens the
        /// downloaded archive.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            var lnResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkOpen);
            if (lnResult == ErrorWindow.Result.Open)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// Paging sets CurrCRUDState to "Search", which keeps the pager enabled and makes the reply
        /// only display the fetched record.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            CurrCRUDState = "Search";
            FetchingRecord(CurrentRecordNumber);
        }

        #endregion


        /// <summary>
        /// Sends the current record for deletion without validation. The pager is disabled until
        /// the modify reply re-enables it, and nothing is sent when LayoutRoot has no DataContext.
        /// </summary>
        public void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                _ProxyMaster = ServiceFactory.CreateMasterClient();

                _ProxyMaster.ModifyDataOperationCompleted += new EventHandler<FenraTo.MasterProxy.ModifyDataOperationCompletedEventArgs>(_ProxyMaster_ModifyDataOperationCompleted);
                _ProxyMaster.ModifyDataOperationAsync(AssignData(), Convert.ToString(CurrCRUDState), lcOptionName);

                IsReadOnlyControls(false);
            }
        }

        /// <summary>
        /// Clearing ItemsSource satisfies GenerateExcelFile's null check, so each Excel press
        /// fetches the data again.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            searchbox.GridControl.ItemsSource = null;
            GenerateExcelFile();
        }

        /// <summary>
        /// Fetch for the browse tab; the reply opens a new grid tab because CurrCRUDState is
        /// "Browse".
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            FillDataExcel("Browse");
        }

        #region Save,Edit,Add

        /// <summary>
        /// Saves through ModifyDataOperationAsync only when Validation passes. Validation itself
        /// shows the message and cancels the toolbar transaction on failure; exceptions are written
        /// to the error log.
        /// </summary>
        public void btnSave_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                if (Validation())
                {
                    _ProxyMaster = ServiceFactory.CreateMasterClient();
                    _ProxyMaster.ModifyDataOperationCompleted += new EventHandler<FenraTo.MasterProxy.ModifyDataOperationCompletedEventArgs>(_ProxyMaster_ModifyDataOperationCompleted);
                    _ProxyMaster.ModifyDataOperationAsync(AssignData(), Convert.ToString(CurrCRUDState), lcOptionName);

                    // Controls are unlocked, then relocked for edits; after an insert they stay
                    // editable until the reply reloads and relocks them.
                    IsReadOnlyControls(false);

                    if (CurrCRUDState == "Updated")
                    {
                        IsReadOnlyControls(true);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Unlocks the editable fields, then relocks per option the fields that identify the stored
        /// record so an edit cannot change them, and moves focus to the first field the user may
        /// change.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            IsReadOnlyControls(false);
            if (lcOptionName == "brGeneralMas2921")
            {
                // Circular edits keep the document date and path fixed; the path button is
                // disabled so no new file replaces the stored one.
                ddpDocumentDt.IsReadOnly = ctxtDocumentPath.IsReadOnly = true;
                ctxtDocumentPath.IsEnabled = ddpDocumentDt.IsEnabled = false;
                btnPath.IsEnabled = false;
                this.CboCircularFor.Focus();
            }
            if (lcOptionName == "brGeneralMas2931")
            {
                btnPath.IsEnabled = true;
                // Idea type, recommended date and scrip are locked because the research duplicate
                // check uses them; return percent stays locked since txtTarget_Validate computes
                // it.
                txtIdeaType.IsReadOnly = ddpIdeaDt.IsReadOnly = leScripcode.IsReadOnly = true;
                txtIdeaType.IsEnabled = ddpIdeaDt.IsEnabled = leScripcode.IsEnabled = false;
                NtxtReturnsPer.IsReadOnly = true;
                NtxtReturnsPer.IsEnabled = false;
                ctxtReserachFile.Text = string.Empty;
                ddpIdeaValidDt.Focus();
            }
            if (lcOptionName == "brGeneralMas2932")
            {
                btnPath.IsEnabled = true;
                txtIdeaType.IsReadOnly = ddpIdeaDt.IsReadOnly = leScripcode.IsReadOnly = true;
                txtIdeaType.IsEnabled = ddpIdeaDt.IsEnabled = leScripcode.IsEnabled = false;
                NtxtReturnsPer.IsReadOnly = true;
                NtxtReturnsPer.IsEnabled = false;
                // Trading calls also lock strike price, option type and buy/sell, which belong to
                // their duplicate key.
                ntxtstrikeprice.IsReadOnly = true;
                ntxtstrikeprice.IsEnabled = false;
                CboOptionType.IsEnabled = false;
                CboOptionType.IsReadOnly = true;
                CboBuyorSell.IsReadOnly = true;
                CboBuyorSell.IsEnabled = false;
                ctxtReserachFile.Text = string.Empty;
                ddpIdeaValidDt.Focus();

            }
            else if (lcOptionName == "brperadd22947")
            {                
                // Client code and plan start are the prepaid duplicate key in Validation, so they
                // stay read-only during an edit.
                txtClientcode.IsReadOnly = ddpPlanstart.IsReadOnly = true;
                FillDetails();
                
                // Focus is queued on the dispatcher so it runs after the current layout and
                // binding work has finished.
                AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    txtClientcode.Focus();
                });

                // While editing, focusing the client code re-fetches the client's name, branch and
                // states.
                txtClientcode.GotFocus += new RoutedEventHandler(txtClientcode_GotFocus);
                // Leaving plan end copies it into the expiry date through ddpPlanstart_LostFocus.
                ddpPlanEnd.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ddpPlanstart_LostFocus);                
            }
            else
            {
                // For the CMS bank master the bank code and name are locked; FillCombo rebuilds
                // the type combos while keeping the current Y/N text.
                cbCashBankCode.IsReadOnly = txtCashBankName.IsReadOnly = true;
                cbCashBankCode.IsEnabled = txtCashBankName.IsEnabled = false;
                FillCombo();
                AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    cbCMSBankType.Focus();
                });
            }
        }

        /// <summary>
        /// Prepares a blank record for the current option: resets inputs to defaults, disables the
        /// pager and focuses the first field. The CMS bank branch also starts loading bank codes.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            IsReadOnlyControls(false);
            if (lcOptionName == "brGeneralMas2921")
            {
                Param = new modCMSBank();
                // New circulars default to today's date, empty texts and the first circular-for
                // entry.
                Param.DDOCUMENTDT = DateTime.Today;
                ddpDocumentDt.DateTime = System.DateTime.Today;
                ddpDocumentDt.EditValue = System.DateTime.Today;
                Param.CDOCUMENTPATH = "";
                Param.CDOCUMENTDESCRIPTION = "";
                LayoutRoot.DataContext = Param;
                ctxtDocumentDesc.Text = "";
                ctxtDocumentPath.Text = "";
                CboCircularFor.SelectedIndex = 0;
                myPager.IsEnabled = false;
                AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    ddpDocumentDt.Focus();
                });

            }
            else if (lcOptionName == "brGeneralMas2931")
            {
                Param = new modCMSBank();
                txtIdeaType.Text = "";
                ddpIdeaDt.DateTime = System.DateTime.Today;
                ddpIdeaValidDt.DateTime = System.DateTime.Today;
                ddpIdeaDt.EditValue = System.DateTime.Today;
                ddpIdeaValidDt.EditValue = System.DateTime.Today;
                leScripcode.SelectedIndex = 0;
                CboBuyorSell.SelectedIndex = 0;
                ntxtstartentryprice.Text = "0";
                ntxtendentryprice.Text = "0";
                ntxtTargetprice.Text = "0";
                NtxtReturnsPer.Text = "0";
                LayoutRoot.DataContext = Param;
                ctxtRemark.Text = string.Empty;
                ctxtReserachFile.Text = "";
                txtIdeaType.SelectedIndex = 0;
                NtxtReturnsPer.IsReadOnly = true;
                NtxtReturnsPer.IsEnabled = false;
                myPager.IsEnabled = false;
                AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    txtIdeaType.Focus();
                });

            }
            else if (lcOptionName == "brGeneralMas2932")
            {
                Param = new modCMSBank();
                txtIdeaType.Text = "";
                ddpIdeaDt.DateTime = System.DateTime.Today;
                ddpIdeaValidDt.DateTime = System.DateTime.Today;
                ddpIdeaDt.EditValue = System.DateTime.Today;
                ddpIdeaValidDt.EditValue = System.DateTime.Today;
                leScripcode.SelectedIndex = 0;
                CboBuyorSell.SelectedIndex = 0;
                ntxtstartentryprice.Text = "0";
                ntxtendentryprice.Text = "0";
                ntxtTargetprice.Text = "0";
                NtxtReturnsPer.Text = "0";
                LayoutRoot.DataContext = Param;
                ctxtRemark.Text = string.Empty;
                ctxtReserachFile.Text = "";
                txtIdeaType.SelectedIndex = 0;
                NtxtReturnsPer.IsReadOnly = true;
                NtxtReturnsPer.IsEnabled = false;
                ntxtstrikeprice.Text = "0";
                CboOptionType.Text = " ";
                // Attaches the filter that narrows scrips to equity or non-equity when leaving the
                // idea type.
                txtIdeaType.LostFocus += new RoutedEventHandler(txtIdeaType_LostFocus);
                myPager.IsEnabled = false;
                AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    txtIdeaType.Focus();
                });
            }
            else if (lcOptionName == "brperadd22947")
            {
                this.txtClientcode.Text = this.txtClientName.Text = string.Empty;
                this.ntxtUpfrontBrok.Text = "0";
                // Plan start, end and expiry all default to today; FillDetails reloads the state,
                // series and narration lookups.
                this.ddpPlanstart.DateTime = this.ddpPlanEnd.DateTime = this.ddpExpiry.DateTime = DateTime.Today;
                this.ddpPlanstart.EditValue = this.ddpPlanEnd.EditValue = this.ddpExpiry.EditValue = DateTime.Today;
                FillDetails();
                // Both state combos start on their second entry.
                this.cbcClientState.SelectedIndex = 1;
                this.cbcServiceState.SelectedIndex = 1;

                // Leaving the client code triggers a lookup that fills the client name, branch
                // code and both states.
                txtClientcode.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtClientcode_LostFocus);
                ddpPlanEnd.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ddpPlanstart_LostFocus);
                myPager.IsEnabled = false;

                // Marks client code and plan start as required fields.
                AppControls.MyControlManager.SetIsRequired(this.txtClientcode, true);
                AppControls.MyControlManager.SetIsRequired(this.ddpPlanstart, true);
            }
            else
            {
                // Requests bank codes; the reply selects the first code, fills its name and calls
                // FillCombo.
                FillBankData();
                Param = new modCMSBank();
                LayoutRoot.DataContext = Param;
                myPager.IsEnabled = false;
                AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                {
                    cbCashBankCode.Focus();
                });
            }
        }

        #endregion
        #region ComboBox Events

        #region CashBankCode

        /// <summary>
        /// Copies the account name of the chosen bank code into the name box, but only while adding
        /// or editing, so displaying a record does not overwrite the stored name.
        /// </summary>
        private void cbCashBankCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                if (cbCashBankCode.SelectedItem != null)
                    txtCashBankName.Text = ((getClientlisttable)cbCashBankCode.SelectedItem).FIBSACCT.ToString();
        }

        #endregion

        #region CMSBanktype Popup
        /// <summary>
        /// Opens the code search modally with fresh columns and an empty grid. The radio-button,
        /// done and closed handlers are attached here and removed in UdsSearch_Closed, so each
        /// opening starts with one set.
        /// </summary>
        private void SearchWind()
        {
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Title containing "Account" sends the picked row to client code, name and branch; any
        /// other title routes it to the income code.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            mSearchBox.Title = "Account Code Search";
            SearchWind();
        }

        private void navCrudOKIncome_Click(object sender, MouseButtonEventArgs e)
        {
            mSearchBox.Title = "Income Code Search";
            SearchWind();
        }

        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }

        /// <summary>
        /// Copies the current grid row of the search window into the field chosen by the window
        /// title, then hides the window. An account pick also starts the client-details lookup;
        /// exceptions are logged and the window may stay open.
        /// </summary>
        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var loSelRec = mSearchBox.GridControl.CurrentItem as GetSetupAccountsSearch;

                    if (loSelRec != null)
                    {
                        if (mSearchBox.Title.Contains("Account"))
                        {
                            txtClientcode.Text = loSelRec.OOWNCODE;
                            txtClientName.Text = loSelRec.FIBSACCT;
                            BranchCode = loSelRec.BRANCHCODE;
                            SetClientName(txtClientcode.Text);
                        }
                        else
                        {
                            txtIncomecode.Text = loSelRec.OOWNCODE;
                        }
                    }
                }
                mSearchBox.Hide();
                completedWork = false;
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }
        /// <summary>
        /// Rebuilds the search grid's five columns from pipe-separated strings; the nth segment of
        /// each string describes the nth column, so every string must keep five segments.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                string lcColCap = "Account Code|Account Name|Account Type|Terminal Code|Branch Code", lcColName = "OOWNCODE|FIBSACCT|ACCTTYPE|TERMINALCODE|BRANCHCODE",
                        lcColVisible = "Y|Y|Y|Y|Y", lcColWidth = "100|250|150|120|100", lcAlign = "C|C|C|C|C", lcColSum = "N|N|N|N|N";
                SearchBox searchbox = new SearchBox();
                searchbox.Generate(lcColCap, lcColName, lcColVisible, lcColWidth, lcAlign, lcColSum, mSearchBox.GridControl, "", false, "");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Loads accounts for the pressed filter button. The button text becomes a clause appended
        /// to the server query; "Refresh" and "Confirm" start no request.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string lcFilter = string.Empty;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            SearchColumnGenerator();

            string lcSearchStr = ((ContentControl)sender).Content.ToString();
            if (lcSearchStr != "Refresh" && lcSearchStr != "Confirm")
            {
                // "All" only orders by name; "0-9" keeps names whose first character code lies
                // outside 65 to 90, that is not an uppercase A to Z; any other text, such as "B",
                // becomes like 'B%' with single quotes doubled.
                if (lcSearchStr == "All")
                    lcFilter = "  Order by Ldfibs.Fibsacct ";
                else if (lcSearchStr == "0-9")
                    lcFilter = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) Order by Ldfibs.Fibsacct ";
                else
                    lcFilter = "and Fibsacct like '" + lcSearchStr.Replace("'", "''") + "%'  Order by Ldfibs.Fibsacct ";
                // Account searches append "|brperadd22947|" to the filter; income searches send
                // the clause alone.
                if (mSearchBox.Title.Contains("Account"))
                    lcFilter += "|brperadd22947|";

                // The reply handler is attached to the client created at the top of this method,
                // so it runs for this request's reply only.
                mClient.SearchSetupAccountMasterCompleted += delegate(object src, FenraTo.MasterProxy.SearchSetupAccountMasterCompletedEventArgs eE)
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    List<ListContainer> mContainer = null;
                    if (DeCompressor.ErrorHandle(eE.Error, string.Empty) && DeCompressor.Execute(eE.Result, out mContainer, true))
                    {
                        var mSearchtext = DeCompressor.Execute<List<GetSetupAccountsSearch>>(mContainer[0].ListItem);
                        mSearchBox.Columns.Clear();
                        SearchColumnGenerator();
                        // An empty reply shows a message and still assigns the empty list,
                        // clearing the grid.
                        if (mSearchtext.Count == 0)
                            MessageHelper.Show("No Data Found","Data");
                        mSearchBox.ItemsSource = mSearchtext;
                    }
                };
                mClient.SearchSetupAccountMasterAsync(string.Empty, lcFilter, "Button");  
            }
        }

        /// <summary>
        /// The popup opens only while the combo is editable, so a locked combo cannot be changed
        /// through its list.
        /// </summary>
        private void cbCMSBankType_PopupOpened(object sender, RoutedEventArgs e)
        {
            cbCMSBankType.IsPopupOpen = !cbCMSBankType.IsReadOnly;
        }
        #endregion

        #region CMSType Popup

        private void ccboCMSType_PopupOpened(object sender, RoutedEventArgs e)
        {
            ccboCMSType.IsPopupOpen = !ccboCMSType.IsReadOnly;
        }

        #endregion

        #endregion

        #region Client Events

        /// <summary>
        /// Reacts only to validation raised by leaving the field, not to other value updates.
        /// </summary>
        private void txtClientcode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                SetClientName(txtClientcode.Text);
            }
        }

        /// <summary>
        /// Outside insert mode, focusing the client field reloads its details; SetClientName shows
        /// a message if the code is empty.
        /// </summary>
        private void txtClientcode_GotFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != "Inserted")
                SetClientName(txtClientcode.Text);
        }

        /// <summary>
        /// Attached to plan-end validation: leaving plan end copies its date into the read-only
        /// expiry date.
        /// </summary>
        private void ddpPlanstart_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                ddpExpiry.IsReadOnly = true;
                ddpExpiry.DateTime = ddpPlanEnd.DateTime;
                ddpExpiry.EditValue = ddpPlanEnd.DateTime;
            }
        }

        #endregion

        #region ShortcutKeys
        /// <summary>
        /// Sets ShowShortcutKeyInfo, which the Info button uses to show the shortcut list.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        #endregion

        #region RolesFlip

        /// <summary>
        /// Requests add, edit and delete permissions under the role names for the current option.
        /// The prepaid option has no branch of its own and sends the CMS bank role names.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;

            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();

            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);

            if (lcOptionName == "brGeneralMas2921")
                _ProxyAddon.CommonRolesDetailsAsync("CIRCULARDTLSADD", "CIRCULARDTLSEDIT", "CIRCULARDTLSDEL");
            else if (lcOptionName == "brGeneralMas2931")
                _ProxyAddon.CommonRolesDetailsAsync("RESEARCHRPTADD", "RESEARCHRPTEDIT", "RESEARCHRPTDEL");
            else if (lcOptionName == "brGeneralMas2932")
                _ProxyAddon.CommonRolesDetailsAsync("TRADINGCALLSADD", "TRADINGCALLSEDIT", "TRADINGCALLSDEL");
            else
                _ProxyAddon.CommonRolesDetailsAsync("CMSBANKADD", "CMSBANKEDIT", "CMSBANKDELETE");
        }
        #endregion

        #region Functions
        /// <summary>
        /// Loads one record by number through FillData, without requesting all records.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            FillData(nRecordNo, false);
        }

        /// <summary>
        /// Handles a double-click in a browse tab. Research, trading-call and prepaid rows are
        /// copied straight into the controls; CMS bank rows give a row number that is pushed to the
        /// pager and refetched. A negative focused handle, meaning no row, ignores the click.
        /// </summary>
        private void searchbox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (searchbox.GridControl.View.FocusedRowHandle < 0)
                return;

            modCMSBank loSelRec = null;
            if (lcOptionName == "brGeneralMas2931" || lcOptionName == "brGeneralMas2932")
            {
                loSelRec = searchbox.GridControl.SelectedItem as modCMSBank;
                // The research id is kept so a following edit or delete targets this record.
                lcResearchId = loSelRec.CRESEARCHID;
                if (lcOptionName == "brGeneralMas2931")
                    txtIdeaType.Text = loSelRec.CIDEATYPE;
                else
                    txtIdeaType.Text = loSelRec.CCALLTYPE;
                ddpIdeaDt.DateTime = loSelRec.DIDEARECOMMENDDATE;
                ddpIdeaValidDt.DateTime = loSelRec.DIDEAVALIDUPTODATE;
                ddpIdeaDt.EditValue = loSelRec.DIDEARECOMMENDDATE;
                ddpIdeaValidDt.EditValue = loSelRec.DIDEAVALIDUPTODATE;
                leScripcode.Text = loSelRec.CSCRIPCODE;
                CboBuyorSell.Text = loSelRec.CBUYSELL;
                ntxtstartentryprice.Text = loSelRec.NSTARTENTRYPRICE.ToString();
                ntxtendentryprice.Text = loSelRec.NENDENTRYPRICE.ToString();
                ntxtTargetprice.Text = loSelRec.NTARGETPRICE.ToString();
                NtxtReturnsPer.Text = loSelRec.NRETURNPER.ToString();
                ctxtRemark.Text = loSelRec.CREMARK;
                if (lcOptionName == "brGeneralMas2932")
                {
                    ntxtstrikeprice.Text = loSelRec.NSTRIKEPRICE.ToString();
                    CboOptionType.Text = loSelRec.COPTIONTYPE;
                }
            }
            else if (lcOptionName == "brperadd22947")
            {
                loSelRec = searchbox.GridControl.SelectedItem as modCMSBank;
                txtClientcode.Text = loSelRec.cClientcode;
                ntxtUpfrontBrok.Text = loSelRec.nUpfrontBrok.ToString();
                ddpPlanstart.EditValue = loSelRec.dPlanStart;
                ddpPlanEnd.EditValue = loSelRec.dPlanEnd;
                ddpExpiry.EditValue = loSelRec.dExpiry;
                cbcClientState.Text = loSelRec.cClientState;
                cbcServiceState.Text = loSelRec.cServiceState;
                txtClientcode.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtClientcode_LostFocus);
            }
            else
            {
                ln_RecNo = Convert.ToInt32(searchbox.GridControl.GetCellValue(SelectedRecordNo, "nRownumber"));
                myPager._CurrRec = ln_RecNo.Value;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                FillData(ln_RecNo, false);
            }
            // Switches back to the first tab so the chosen record is visible.
            this.TabControl.SelectedIndex = 0;
        }

        /// <summary>
        /// Excel export: builds the grid columns, opens the grid host and fetches the data; the
        /// export runs in _ProxyMaster_GetExcelCmsBankCompleted.
        /// </summary>
        private void GenerateExcelFile()
        {
            IsLoading = true;
            if (LayoutRoot.DataContext != null && searchbox.GridControl.ItemsSource == null)
            {
                CreateBrowseGrid();
                searchbox.Open(true);
                FillDataExcel("Excel");
            }
        }

        /// <summary>
        /// Starts the shared Excel/Browse fetch with record 0. The reply decides between Browse and
        /// Excel from CurrCRUDState, not from tcOptionType.
        /// </summary>
        private void FillDataExcel(string tcOptionType)
        {
            _ProxyMaster = ServiceFactory.CreateMasterClient();
            _ProxyMaster.GetExcelCmsBankCompleted += new EventHandler<FenraTo.MasterProxy.GetExcelCmsBankCompletedEventArgs>(_ProxyMaster_GetExcelCmsBankCompleted);
            _ProxyMaster.GetExcelCmsBankAsync(0, lcOptionName, tcOptionType);
        }

        /// <summary>
        /// Configures grid columns for the current option through parallel arrays. Index n of every
        /// array describes the same column, so each array must have the same length: 5, 13, 15, 7
        /// and 5 entries per branch. Exceptions are logged.
        /// </summary>
        private void CreateBrowseGrid()
        {
            try
            {
                if (lcOptionName == "brGeneralMas2921")
                {
                    searchbox.SearchTitle = "Browse Circular Details";
                    searchbox.SetReportCode("514");
                    searchbox.SetFieldHeader(new string[] { "Document Date", "Document Desc.", "Document Path", "CIRCULAR FOR", "NROWNUMBER" });
                    searchbox.SetDataType(new string[] { "D", "C", "C", "C", "N" });
                    searchbox.SetFieldName(new string[] { "DDOCUMENTDT", "CDOCUMENTDESCRIPTION", "CDOCUMENTPATH", "CDOCFOR", "NROWNUMBER" });
                    // NROWNUMBER is loaded but hidden; the CMS bank double-click handler reads it
                    // to find the record number.
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "N" });
                    searchbox.SetColumnWidth(new string[] { "90", "180", "150", "150", "80" });
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
                else if (lcOptionName == "brGeneralMas2931")
                {
                    searchbox.SearchTitle = "Browse Research Details";
                    searchbox.SetReportCode("514");
                    searchbox.SetFieldHeader(new string[] { "IDEA Type", "IDEA Recommended Date", "IDEA ValidUpto Date", "Scrip Code", "Buy/Sell", "Start Entry Price", "End Enry Price", "Target Price", "Return %", "Remark", "Last Updated On", "User", "NROWNUMBER" });
                    searchbox.SetDataType(new string[] { "C", "D", "D", "C", "C", "N2", "N2", "N2", "N2", "C", "D", "C", "N" });
                    searchbox.SetFieldName(new string[] { "CIDEATYPE", "DIDEARECOMMENDDATE", "DIDEAVALIDUPTODATE", "CSCRIPCODE", "CBUYSELL", "NSTARTENTRYPRICE", "NENDENTRYPRICE", "NTARGETPRICE", "NRETURNPER", "CREMARK", "DLASTUP", "CUSER", "NROWNUMBER" });
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N" });
                    searchbox.SetColumnWidth(new string[] { "90", "120", "120", "150", "90", "120", "120", "120", "120", "150", "120", "80", "80" });
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
                else if (lcOptionName == "brGeneralMas2932")
                {
                    searchbox.SearchTitle = "Browse Trading Call Details";
                    searchbox.SetReportCode("514");
                    searchbox.SetFieldHeader(new string[] { "IDEA Type", "IDEA Recommended Date", "IDEA ValidUpto Date", "Scrip Code", "Buy/Sell", "Strike Price", "Option Type", "Start Entry Price", "End Enry Price", "Target Price", "Return %", "Remark", "Last Updated On", "User", "NROWNUMBER" });
                    searchbox.SetDataType(new string[] { "C", "D", "D", "C", "C", "N2", "C", "N2", "N2", "N2", "N2", "C", "D", "C", "N" });
                    searchbox.SetFieldName(new string[] { "CCALLTYPE", "DIDEARECOMMENDDATE", "DIDEAVALIDUPTODATE", "CSCRIPCODE", "CBUYSELL", "NSTRIKEPRICE", "COPTIONTYPE", "NSTARTENTRYPRICE", "NENDENTRYPRICE", "NTARGETPRICE", "NRETURNPER", "CREMARK", "DLASTUP", "CUSER", "NROWNUMBER" });
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N" });
                    searchbox.SetColumnWidth(new string[] { "90", "120", "120", "150", "90", "120", "120", "120", "120", "120", "120", "150", "80", "80", "80" });
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
                else if (lcOptionName == "brperadd22947")
                {
                    searchbox.SearchTitle = "Browse Prepaid Brokerage Scheme";
                    searchbox.SetReportCode("514");
                    searchbox.SetFieldHeader(new string[] { "Client Code", "Upfront Brok.", "Plan start Date", "Plan End Date", "Expiry Date", "Client state", "Service State" });
                    searchbox.SetDataType(new string[] { "C", "N2", "D", "D", "D", "C", "C" });
                    searchbox.SetFieldName(new string[] { "cClientcode", "nUpfrontBrok", "dPlanStart", "dPlanEnd", "dExpiry", "cClientState", "cServiceState" });
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                    searchbox.SetColumnWidth(new string[] { "90", "120", "120", "150", "90", "120", "120" });
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
                else
                {
                    searchbox.SearchTitle = "Browse CMS Master Details";
                    searchbox.SetReportCode("514");
                    searchbox.SetFieldHeader(new string[] { "Bank Code", "Bank Name", "CMS BankType", "CMS Bank Code", "NROWNUMBER" });
                    searchbox.SetDataType(new string[] { "C", "C", "C", "C", "N" });
                    searchbox.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "cbanktype", "ccmsbankcode", "NROWNUMBER" });
                    searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "N" });
                    searchbox.SetColumnWidth(new string[] { "80", "160", "150", "150", "80" });
                    searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
                    searchbox.ShowColumnChooser(false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks the inputs for the current option, stopping at the first failure. A failure
        /// normally shows a message, cancels the toolbar transaction, focuses the field and returns
        /// false.
        /// </summary>
        public bool Validation()
        {
            if (lcOptionName == "brGeneralMas2921")
            {
                if (string.IsNullOrWhiteSpace(ctxtDocumentPath.DisplayText))
                {
                    MessageHelper.Show("Please Select File.", "Message", ctxtDocumentPath);
                    crud.CancelTransaction();
                    ctxtDocumentPath.Focus();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(ctxtDocumentDesc.DisplayText))
                {
                    MessageHelper.Show("Document Description cannot be Left Empty.", "Message", ctxtDocumentDesc);
                    crud.CancelTransaction();
                    ctxtDocumentDesc.Focus();
                    return false;
                }
                return true;
            }
            else if (lcOptionName == "brGeneralMas2931" || lcOptionName == "brGeneralMas2932")
            {
                // For SELL ideas an end entry price below the start price is rejected; start 100
                // and end 90 fails, start 90 and end 100 passes. BUY ideas are not checked here.
                if (CboBuyorSell.Text == "SELL" && Convert.ToDouble(ntxtendentryprice.Text) < Convert.ToDouble(ntxtstartentryprice.Text))
                {
                    MessageHelper.Show("End Entry Price should be greater than Start Entry Price.", "Message");
                    crud.CancelTransaction();
                    ntxtendentryprice.Focus();
                    return false;
                }
                else if (ddpIdeaValidDt.DateTime < ddpIdeaDt.DateTime)
                {
                    MessageHelper.Show("Idea Valid Upto date should be greater than Recommended Date", "Message");
                    crud.CancelTransaction();
                    ddpIdeaValidDt.Focus();
                    return false;
                }
                else if (Convert.ToDouble(ntxtTargetprice.Text) <= 0)
                {
                    MessageHelper.Show("Target Price should be greater than zero.", "Message");
                    crud.CancelTransaction();
                    ntxtTargetprice.Focus();
                    return false;
                }
                else if (Convert.ToDouble(ntxtstartentryprice.Text) <= 0)
                {
                    MessageHelper.Show("Start Entry Price should be greater than zero.", "Message");
                    crud.CancelTransaction();
                    ntxtstartentryprice.Focus();
                    return false;
                }
                else if (Convert.ToDouble(ntxtendentryprice.Text) <= 0)
                {
                    MessageHelper.Show("End Entry Price should be greater than zero.", "Message");
                    crud.CancelTransaction();
                    ntxtendentryprice.Focus();
                    return false;
                }
                else if (CurrCRUDState == "Inserted")
                {
                    if (lcOptionName == "brGeneralMas2931")
                    {
                        // Research duplicates share scrip code, idea type and recommended date
                        // with a fetched row.
                        if (_modCMSBank.Where(x => x.CSCRIPCODE == leScripcode.Text && x.CIDEATYPE == txtIdeaType.Text && x.DIDEARECOMMENDDATE == ddpIdeaDt.DateTime).ToList().Count > 0)
                        {
                            MessageHelper.Show("Duplicate Record");
                            crud.CancelTransaction();
                            ddpIdeaDt.Focus();
                            return false;
                        }
                    }
                    if (lcOptionName == "brGeneralMas2932")
                    {
                        // Trading-call duplicates additionally need the same strike price and
                        // trimmed option type.
                        if (_modCMSBank.Where(x => x.CSCRIPCODE == leScripcode.Text && x.NSTRIKEPRICE == Convert.ToDouble(ntxtstrikeprice.Text) && x.COPTIONTYPE == CboOptionType.Text.Trim() && x.CCALLTYPE == txtIdeaType.Text && x.DIDEARECOMMENDDATE == ddpIdeaDt.DateTime).ToList().Count > 0)
                        {
                            MessageHelper.Show("Duplicate Record");
                            crud.CancelTransaction();
                            ddpIdeaDt.Focus();
                            return false;
                        }
                    }
                    // A research file and remark are required only when adding; edits may keep the
                    // stored file.
                    if (string.IsNullOrWhiteSpace(ctxtReserachFile.DisplayText))
                    {
                        MessageHelper.Show("Please Select Research File.", "Message", ctxtReserachFile);
                        crud.CancelTransaction();
                        return false;
                    }
                    else if (string.IsNullOrWhiteSpace(ctxtRemark.DisplayText))
                    {
                        MessageHelper.Show("Remark cannot be Left Empty.", "Message", ctxtRemark);
                        crud.CancelTransaction();
                        ctxtRemark.Focus();
                        return false;
                    }
                    return true;
                }
                return true;
            }
            else if (lcOptionName == "brperadd22947")
            {
                // Plan end before plan start fails; the same day passes.
                if (ddpPlanEnd.DateTime < ddpPlanstart.DateTime)
                {
                    MessageHelper.Show("Plan End date should be greater than Plan Start Date", "Message");
                    crud.CancelTransaction();
                    ddpPlanEnd.Focus();
                    return false;
                }
                if (CurrCRUDState == "Inserted")
                {
                    // The prepaid duplicate key is client code plus plan start date.
                    if (_modCMSBank.Where(x => x.cClientcode == txtClientcode.Text && x.dPlanStart == ddpPlanstart.DateTime).ToList().Count > 0)
                    {
                        MessageHelper.Show("Duplicate Record");
                        crud.CancelTransaction();
                        ddpIdeaDt.Focus();
                        return false;
                    }
                    // On insert an upfront brokerage of exactly zero is rejected.
                    if (Convert.ToDouble(ntxtUpfrontBrok.Text) == 0)
                    {
                        MessageHelper.Show("Upfront Brokerage should be grater then Zero");
                        ntxtUpfrontBrok.Focus();
                        return false;
                    }
                }
                return true;
            }
            else
            {
                // CMS bank checks run in field order; each failure sets errorMsg, so the final
                // comparison returns true only when every field had a value.
                errorMsg = string.Empty;
                lcSelBank = cbCashBankCode.Text;
                if (string.IsNullOrWhiteSpace(cbCashBankCode.DisplayText))
                {
                    errorMsg = "Cash Bank Code cannot be Left Empty ";
                    MessageHelper.Show("Cash Bank Code cannot be Left Empty.", "Message", cbCashBankCode);
                    crud.CancelTransaction();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(txtCashBankName.Text))
                {
                    errorMsg += "Cash Bank Name cannot be Left Empty";
                    MessageHelper.Show("Cash Bank Name cannot be Left Empty.", "Message", txtCashBankName);
                    crud.CancelTransaction();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(cbCMSBankType.DisplayText))
                {
                    errorMsg += "CMS Bank Type cannot be Left Empty";
                    MessageHelper.Show("CMS Bank Type cannot be Left Empty.", "Message", cbCMSBankType);
                    crud.CancelTransaction();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(ccboCMSType.DisplayText))
                {
                    errorMsg += "CMS Type cannot be Left Empty";
                    MessageHelper.Show("CMS Type cannot be Left Empty.", "Message", ccboCMSType);
                    crud.CancelTransaction();
                    return false;
                }
                else if (string.IsNullOrWhiteSpace(txtCMSBankCode.Text))
                {
                    errorMsg += "CMS Bank Code cannot be Left Empty";
                    MessageHelper.Show("CMS Bank Code cannot be Left Empty.", "Message", txtCMSBankCode);
                    crud.CancelTransaction();
                    return false;
                }
                return errorMsg == string.Empty;
            }
        }

        /// <summary>
        /// Builds the record sent to the server for the current option and also stores it in Param,
        /// which rebinds the layout root.
        /// </summary>
        private modCMSBank AssignData()
        {
            if (lcOptionName == "brGeneralMas2921")
            {
                Param = new modCMSBank();
                // Inserts send an empty id; edits and deletes use the id of the first fetched row,
                // the record on screen.
                Param.CCIRCULARID = CurrCRUDState == "Inserted" ? "" : _modCMSBank[0].CCIRCULARID;
                Param.DDOCUMENTDT = ddpDocumentDt.DateTime;
                Param.CDOCUMENTDESCRIPTION = string.IsNullOrWhiteSpace(ctxtDocumentDesc.Text) ? " " : ctxtDocumentDesc.Text;
                Param.CDOCUMENTPATH = string.IsNullOrWhiteSpace(ctxtDocumentPath.Text) ? " " : ctxtDocumentPath.Text;
                Param.BDOCUMENT = fileBytes;
                // The dot becomes a space, so ".pdf" is sent as " pdf".
                Param.CFILEEXTENTION = lcFileExtension.Replace('.', ' ');
                Param.CDOCFOR = CboCircularFor.Text;
                return Param;
            }
            else if (lcOptionName == "brGeneralMas2931" || lcOptionName == "brGeneralMas2932")
            {
                Param = new modCMSBank();
                Param.CCIRCULARID = CurrCRUDState == "Inserted" ? "" : lcResearchId;
                Param.CIDEATYPE = txtIdeaType.Text;
                Param.DIDEARECOMMENDDATE = ddpIdeaDt.DateTime;
                Param.DIDEAVALIDUPTODATE = ddpIdeaValidDt.DateTime;
                // The scrip code comes from the selected lookup item's OOWNCODE rather than the
                // displayed text.
                Param.CSCRIPCODE = (leScripcode.SelectedItem as GetClientScripCompany).OOWNCODE;
                Param.CBUYSELL = CboBuyorSell.Text;
                if (lcOptionName == "brGeneralMas2932")
                {
                    Param.COPTIONTYPE = string.IsNullOrWhiteSpace(CboOptionType.Text) ? " " : CboOptionType.Text;
                    Param.NSTRIKEPRICE = Convert.ToDouble(ntxtstrikeprice.Text);
                }
                Param.NSTARTENTRYPRICE = Convert.ToDouble(ntxtstartentryprice.Text);
                Param.NENDENTRYPRICE = Convert.ToDouble(ntxtendentryprice.Text);
                Param.NTARGETPRICE = Convert.ToDouble(ntxtTargetprice.Text);
                Param.NRETURNPER = Convert.ToDouble(NtxtReturnsPer.Text);
                Param.CREMARK = ctxtRemark.Text;
                Param.CRESEARCHFILE = ctxtReserachFile.Text;
                Param.CFILEEXTENTION = lcFileExtension.Replace('.', ' ');
                Param.BDOCUMENT = fileBytes;
                return Param;
            }
            else if (lcOptionName == "brperadd22947")
            {
                Param = new modCMSBank();
                Param.cClientcode = txtClientcode.Text;
                Param.cClientname = txtClientName.Text;
                Param.nUpfrontBrok = Convert.ToDouble(ntxtUpfrontBrok.Text);
                Param.dPlanStart = ddpPlanstart.DateTime;
                Param.dPlanEnd = ddpPlanEnd.DateTime;
                Param.dExpiry = ddpExpiry.DateTime;
                Param.cClientState = cbcClientState.Text;
                Param.cServiceState = cbcServiceState.Text;
                // JV series, income account, branch, narrations and tax offset accounts are filled
                // only when Post JV is ticked.
                if (chkPostJV.IsChecked == true)
                {
                    Param.JVSearies = leSeries.Text;
                    Param.IncomeAc = txtIncomecode.Text;
                    Param.BranchCode = BranchCode;
                    Param.JVNarr1 = txtNarration1.Text;
                    Param.JVNarr2 = txtNarration2.Text;
                    Param.JVNarr3 = txtNarration3.Text;
                    Param.JVNarr4 = txtNarration4.Text;
                    Param.tcCgstoffsetaccount = ctxtGCST.Text;
                    Param.tcIgstoffsetaccount = ctxtIGST.Text;
                    Param.tcSgstoffsetaccount = ctxtSGST.Text;
                    Param.tcUgstoffsetaccount = ctxtUGST.Text;
                }
                return Param;
            }
            else
            {
                lcCBankCode = string.Empty;
                // Edits and deletes send the shown bank code text; inserts take OOWNCODE from the
                // selected combo item.
                if (CurrCRUDState == "Updated" || CurrCRUDState == "Deleted")
                    lcCBankCode = cbCashBankCode.DisplayText.ToString();
                else
                    lcCBankCode = ((getClientlisttable)cbCashBankCode.SelectedItem).OOWNCODE.ToString();

                lcBankName = txtCashBankName.Text.Trim().ToString();
                lcBankType = cbCMSBankType.DisplayText.ToString();
                lcCMSType = ccboCMSType.DisplayText.ToString();
                lccmsbankcode = txtCMSBankCode.Text.Trim().ToString();
                Param = new modCMSBank();
                Param.OOWNCODE = lcCBankCode;
                Param.FIBSACCT = lcBankName;
                Param.cbanktype = lcBankType;
                Param.ncmstype = lcCMSType;
                Param.ccmsbankcode = lccmsbankcode;
                return Param;
            }
        }

        /// <summary>
        /// Passing true locks the current option's inputs and passing false unlocks them; IsEnabled
        /// is always set to the opposite of p.
        /// </summary>
        private void IsReadOnlyControls(bool p)
        {
            if (lcOptionName == "brGeneralMas2931" || lcOptionName == "brGeneralMas2932")
            {
                txtIdeaType.IsReadOnly = ddpIdeaDt.IsReadOnly = ddpIdeaValidDt.IsReadOnly = leScripcode.IsReadOnly = CboBuyorSell.IsReadOnly = p;
                ntxtstartentryprice.IsReadOnly = ntxtendentryprice.IsReadOnly = ntxtTargetprice.IsReadOnly = NtxtReturnsPer.IsReadOnly = p;
                ctxtRemark.IsReadOnly = ctxtReserachFile.IsReadOnly = p;
                if (lcOptionName == "brGeneralMas2932")
                    CboOptionType.IsReadOnly = ntxtstrikeprice.IsReadOnly = p;

                txtIdeaType.IsEnabled = ddpIdeaDt.IsEnabled = ddpIdeaValidDt.IsEnabled = leScripcode.IsEnabled = CboBuyorSell.IsEnabled = !p;
                ntxtstartentryprice.IsEnabled = ntxtendentryprice.IsEnabled = ntxtTargetprice.IsEnabled = NtxtReturnsPer.IsEnabled = !p;
                ctxtRemark.IsEnabled = !p;
                btnPath1.IsEnabled = !p;
                if (lcOptionName == "brGeneralMas2932")
                    CboOptionType.IsEnabled = ntxtstrikeprice.IsEnabled = !p;
            }
            else if (lcOptionName == "brGeneralMas2921")
            {
                ddpDocumentDt.IsReadOnly = ctxtDocumentDesc.IsReadOnly = ctxtDocumentPath.IsReadOnly = p;
                ddpDocumentDt.IsEnabled = !p;
                ctxtDocumentDesc.IsEnabled = !p;
                ctxtDocumentPath.IsEnabled = !p;
                CboCircularFor.IsEnabled = !p;
                btnPath.IsEnabled = !p;
            }
            else if (lcOptionName == "brperadd22947")
            {
                txtClientcode.IsReadOnly = ntxtUpfrontBrok.IsReadOnly = ddpPlanstart.IsReadOnly = ddpPlanEnd.IsReadOnly = cbcClientState.IsReadOnly = cbcServiceState.IsReadOnly = p;
                // Client name and expiry stay read-only in both modes: the name comes from the
                // client lookup and expiry is copied from plan end.
                txtClientName.IsReadOnly = ddpExpiry.IsReadOnly = true;
                txtClientcode.IsEnabled = ntxtUpfrontBrok.IsEnabled = ddpPlanstart.IsEnabled = ddpPlanEnd.IsEnabled = cbcClientState.IsEnabled = cbcServiceState.IsEnabled = !p;
            }
            else
            {
                cbCashBankCode.IsReadOnly = txtCashBankName.IsReadOnly = cbCMSBankType.IsReadOnly = ccboCMSType.IsReadOnly = txtCMSBankCode.IsReadOnly = p;
                cbCashBankCode.IsEnabled = !p;
                txtCMSBankCode.IsEnabled = !p;
            }
        }

        /// <summary>
        /// Requests the bank code list; objMaster_getBankCodeDetailsCompleted binds it.
        /// </summary>
        private void FillBankData()
        {
            _ProxyMaster = ServiceFactory.CreateMasterClient();
            _ProxyMaster.getBankCodeDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getBankCodeDetailsCompletedEventArgs>(objMaster_getBankCodeDetailsCompleted);
            _ProxyMaster.getBankCodeDetailsAsync(false);
        }

        /// <summary>
        /// Requests scrips; the trading-call option passes "TradingCallsDetails" as the first
        /// argument and the research option passes empty text.
        /// </summary>
        private void FillMaster()
        {
            IsLoading = true;
            _ProxyMaster = ServiceFactory.CreateMasterClient();
            _ProxyMaster.getClientScripCompanyCompleted += new EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs>(_ProxyMaster_getClientScripCompanyCompleted);
            if (lcOptionName == "brGeneralMas2932")
                _ProxyMaster.getClientScripCompanyAsync("TradingCallsDetails", "", null);
            else
                _ProxyMaster.getClientScripCompanyAsync("", "", null);
        }

        /// <summary>
        /// Binds the scrip list and selects its first entry. For trading calls it also attaches the
        /// idea-type filter; errors are logged.
        /// </summary>
        private void _ProxyMaster_getClientScripCompanyCompleted(object sender, FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs e)
        {
            _ProxyMaster.getClientScripCompanyCompleted -= _ProxyMaster_getClientScripCompanyCompleted;
            IsLoading = false;
            try
            {
                List<ListContainer> loContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out loContainer))
                {
                    if (loContainer != null && loContainer.Count > 0)
                    {
                        _listScrip = DeCompressor.Execute<List<GetClientScripCompany>>(loContainer[0].ListItem);
                        leScripcode.ItemsSource = _listScrip;
                        if (_listScrip != null && _listScrip.Count > 0)
                            leScripcode.SelectedIndex = 0;
                        if (lcOptionName == "brGeneralMas2932")
                            txtIdeaType.LostFocus += new RoutedEventHandler(txtIdeaType_LostFocus);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the bank type and Y/N combos. The current Y/N text is read before the sources
        /// are replaced and written back as Text, so "Y" survives a rebuild and any other value,
        /// including empty, becomes "N".
        /// </summary>
        private void FillCombo()
        {
            int lnCMSIndex = 0;
            lcType = "N";
            lcCMSBankType = cbCMSBankType.DisplayText.Trim();
            if (ccboCMSType.DisplayText.Trim() == "Y")
            {
                lnCMSIndex = 1;
                lcType = "Y";
            }

            loAccType = new List<GetAccountType>();
            loAccType.Add(new GetAccountType { BANKACCOUNTTYPE = "Settlement" });
            loAccType.Add(new GetAccountType { BANKACCOUNTTYPE = "Client" });
            loAccType.Add(new GetAccountType { BANKACCOUNTTYPE = "Business" });
            loAccType.Add(new GetAccountType { BANKACCOUNTTYPE = "Others" });
            cbCMSBankType.ItemsSource = loAccType;
            cbCMSBankType.ValueMember = "BANKACCOUNTTYPE";
            cbCMSBankType.DisplayMember = "BANKACCOUNTTYPE";

            loCMSBank = new List<GetCMSBanks>();
            loCMSBank.Add(new GetCMSBanks { CMSBANKs = "Y", CMSBankID = 1 });
            loCMSBank.Add(new GetCMSBanks { CMSBANKs = "N", CMSBankID = 0 });
            ccboCMSType.ItemsSource = loCMSBank;
            ccboCMSType.ValueMember = "CMSBankID";
            ccboCMSType.DisplayMember = "CMSBANKs";
            ccboCMSType.SelectedIndex = lnCMSIndex;
            ccboCMSType.Text = lcType;
        }

        /// <summary>
        /// Fills the shortcut grid: three option-specific rows whose STr4 holds the same role names
        /// requested in RolesFlipInitalized, then five rows shared by all options.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            if (lcOptionName == "brGeneralMas2921")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CIRCULARDTLSADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CIRCULARDTLSEDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CIRCULARDTLSDEL" });
            }
            else if (lcOptionName == "brGeneralMas2931")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RESEARCHRPTADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RESEARCHRPTEDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RESEARCHRPTDEL" });
            }
            else if (lcOptionName == "brGeneralMas2932")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TRADINGCALLSADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TRADINGCALLSEDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TRADINGCALLSDEL" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CMSBANKADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CMSBANKEDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CMSBANKDELETE" });
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Requests one record by number, or the first when null. It locks controls for insert and
        /// unlocks them otherwise before the reply arrives; the reply then locks them again.
        /// </summary>
        public void FillData(int? cRecordNumber, bool cAllRecords)
        {
            IsLoading = true;

            if (CurrCRUDState == "Inserted")
            { IsReadOnlyControls(true); }
            else
            { IsReadOnlyControls(false); }

            // Cancel and Search states re-enable the pager; other states leave it as it is.
            if (CurrCRUDState == "Cancel" || CurrCRUDState == "Search")
            {
                myPager.IsEnabled = true;
            }
            
            _ProxyMaster = ServiceFactory.CreateMasterClient();

            _ProxyMaster.GetCmsBankCompleted += new EventHandler<FenraTo.MasterProxy.GetCmsBankCompletedEventArgs>(_ProxyMaster_GetCmsBankCompleted);

            _ProxyMaster.GetCmsBankAsync(cRecordNumber, cAllRecords, lcOptionName);
        }

        /// <summary>
        /// Looks up a client code on the server; the reply fills name, branch and states. An empty
        /// code shows a message and returns focus without a request.
        /// </summary>
        private void SetClientName(string objClientCode)
        {
            try
            {
                if (!string.IsNullOrEmpty(objClientCode))
                {
                    objMaster = ServiceFactory.CreateMasterClient();
                    objMaster.getClientDetialsCompleted += new EventHandler<FenraTo.MasterProxy.getClientDetialsCompletedEventArgs>(objMaster_getClientDetialsCompleted);
                    objMaster.getClientDetialsAsync(objClientCode, lcOptionName);

                }
                else
                {
                    MessageHelper.Show("Insert Client Code.");
                    txtClientcode.Focus();
                    return;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The three role flags arrive in order add, edit, delete and enable the matching toolbar
        /// buttons.
        /// </summary>
        private void _ProxyAddon_CommonRolesDetailsCompleted(object sender, FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs e)
        {
            _ProxyAddon.CommonRolesDetailsCompleted -= _ProxyAddon_CommonRolesDetailsCompleted;
            IsLoading = false;
            crud.SetEnable(ButtonType.Add, Convert.ToBoolean(e.RoleButton[0]));
            crud.SetEnable(ButtonType.Edit, Convert.ToBoolean(e.RoleButton[1]));
            crud.SetEnable(ButtonType.Delete, Convert.ToBoolean(e.RoleButton[2]));
        }

        

        /// <summary>
        /// Handles the save or delete reply. An empty result string means success: a message names
        /// the operation, the record list is reloaded and controls relocked. A service error shows
        /// the error and cancels the transaction.
        /// </summary>
        private void _ProxyMaster_ModifyDataOperationCompleted(object sender
            , FenraTo.MasterProxy.ModifyDataOperationCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyMaster.ModifyDataOperationCompleted -= _ProxyMaster_ModifyDataOperationCompleted;
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (e.Result == string.Empty)
                {
                    // The message embeds the state, for example "Record Updated Successfully".
                    ErrorWindow.Result result = MessageHelper.Show("Record " + Convert.ToString(CurrCRUDState) + " Successfully");
                    crud.SetEnable(ButtonType.Search, true);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                        {
                            cbCashBankCode.Focus();
                            txtCashBankName.Text = string.Empty;
                        });
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            myPager.IsEnabled = false;
                            // After an insert the root is bound to an empty object until the
                            // reload's reply binds the refreshed list.
                            LayoutRoot.DataContext = new Model.getExchangeMast();
                            FillData(null, false);
                            IsReadOnlyControls(true);
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                cbCashBankCode.Focus();
                            });
                            FillData(null, false);
                            IsReadOnlyControls(true);
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {
                            FillData(null, false);
                            IsReadOnlyControls(true);
                        }
                    }
                    else
                    {
                        FillData(null, false);
                        IsReadOnlyControls(true);
                    }
                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        cbCashBankCode.Focus();
                    });
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
        }

        /// <summary>
        /// Shared reply for Excel and Browse. Browse opens a new grid tab with the rows; Excel
        /// fills the current grid and exports it with a financial-year header. Nothing happens when
        /// no rows return.
        /// </summary>
        private void _ProxyMaster_GetExcelCmsBankCompleted(object sender, FenraTo.MasterProxy.GetExcelCmsBankCompletedEventArgs e)
        {
            _ProxyMaster.GetExcelCmsBankCompleted -= _ProxyMaster_GetExcelCmsBankCompleted;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out _modCMSBank, true))
            {
                // Role flags sent with the data update the toolbar.
                Helper.RoleButton(crud, e.RoleButton);
                if (_modCMSBank.Count > 0)
                {

                    if (CurrCRUDState == "Browse")
                    {
                        IsLoading = true;
                        // A new grid host per browse keeps each opened tab independent; its
                        // double-click handler loads the chosen row into the form.
                        searchbox = new SearchBox();
                        searchbox.GridDoubleClickHandler += new SearchBox.GridRowSelected(searchbox_GridDoubleClickHandler);
                        CreateBrowseGrid();
                        searchbox.Open(true);
                        searchbox.GridControl.ItemsSource = _modCMSBank;
                        searchbox.GridControl.ShowLoadingPanel = false;
                        base.AddTabItem(searchbox.GridControl, string.Format("{0}-Browse Window", base.TitleHint));
                        IsLoading = false;
                    }
                    else
                    {
                        searchbox.GridControl.ItemsSource = _modCMSBank;
                        if (searchbox.GridControl.ItemsSource != null)
                        {
                            if (lcOptionName == "brGeneralMas2921")
                            {
                                string HeaderText = "Circular Details for Financial Year : " + CurrentCompany.FinancialYear;
                                string lcError = string.Empty;
                                // ExportDataGrid returns error text, empty on success; the text is
                                // shown in a message.
                                lcError = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "Circular Details", "Circular Details", HeaderText, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);

                                if (!string.IsNullOrWhiteSpace(lcError))
                                {
                                    IsLoading = false;
                                    MessageHelper.Show(lcError, "Excel");
                                }
                            }
                            else if (lcOptionName == "brGeneralMas2931")
                            {
                                string HeaderText = "Research Details for Financial Year : " + CurrentCompany.FinancialYear;
                                String lcError = String.Empty;
                                lcError = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "Research Details", "Research Details", HeaderText, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);

                                if (!String.IsNullOrWhiteSpace(lcError))
                                {
                                    IsLoading = false;
                                    MessageHelper.Show(lcError, "Excel");
                                }
                            }
                            else if (lcOptionName == "brGeneralMas2932")
                            {
                                string HeaderText = "Trading Call Details for Financial Year : " + CurrentCompany.FinancialYear;
                                String lcError = String.Empty;
                                lcError = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "Trading Call Details", "Trading Call Details", HeaderText, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);

                                if (!String.IsNullOrWhiteSpace(lcError))
                                {
                                    IsLoading = false;
                                    MessageHelper.Show(lcError, "Excel");
                                }
                            }
                            else if (lcOptionName == "brperadd22947")
                            {
                                string HeaderText = "Prepaid Brokerage Scheme for Financial Year : " + CurrentCompany.FinancialYear;
                                String lcError = String.Empty;
                                lcError = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "Trading Call Details", "Prepaid Brokerage Scheme", HeaderText, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);

                                if (!String.IsNullOrWhiteSpace(lcError))
                                {
                                    IsLoading = false;
                                    MessageHelper.Show(lcError, "Excel");
                                }
                            }
                            else
                            {
                                string HeaderText = "CMS Bank Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                string lcError = string.Empty;
                                lcError = TalteTra.ExportToExcel.ExportDataGrid(searchbox.GridControl, "CMSBank Master", "CMSBank Master", HeaderText, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);

                                if (!String.IsNullOrWhiteSpace(lcError))
                                {
                                    IsLoading = false;
                                    MessageHelper.Show(lcError, "Excel");
                                }
                            }
                            IsLoading = false;
                        }
                        else
                        {
                            IsLoading = false;
                            searchbox.GridControl.ItemsSource = null;
                            MessageHelper.Show("No Data found for Excel sheet generation !!!", "Data", cbCashBankCode);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Binds bank codes, selects the first and copies its account name, then rebuilds the type
        /// combos. Errors are logged.
        /// </summary>
        private void objMaster_getBankCodeDetailsCompleted(object sender, FenraTo.MasterProxy.getBankCodeDetailsCompletedEventArgs e)
        {
            _ProxyMaster.getBankCodeDetailsCompleted -= objMaster_getBankCodeDetailsCompleted;
            try
            {
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    _listBankNames = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);

                    cbCashBankCode.ItemsSource = _listBankNames;
                    cbCashBankCode.SelectedIndex = 0;
                    cbCashBankCode.DisplayMember = "OOWNCODE";
                    cbCashBankCode.ValueMember = "OOWNCODE";
                    txtCashBankName.Text = (_listBankNames[0].FIBSACCT);
                    FillCombo();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows a fetched record. It sizes the pager from the total count, positions it on the
        /// first row's number, binds the list and fills the controls from row 0. When nothing
        /// returns, the pager is reset, Add is enabled and inputs are cleared.
        /// </summary>
        private void _ProxyMaster_GetCmsBankCompleted(object sender, FenraTo.MasterProxy.GetCmsBankCompletedEventArgs e)
        {
            _ProxyMaster.GetCmsBankCompleted -= _ProxyMaster_GetCmsBankCompleted;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out _modCMSBank, true))
            {
                Helper.RoleButton(crud, e.RoleButton);
                if (_modCMSBank.Count > 0)
                {
                    MaxRecordNumber = e.vCount;
                    myPager.InitializePager(MaxRecordNumber);
                    // The row number passes through Convert.ToInt16, which accepts values up to
                    // 32767.
                    myPager._CurrRec = Convert.ToInt16(_modCMSBank.FirstOrDefault().nRownumber);
                    myPager.TxtTop.Text = Convert.ToString(_modCMSBank.FirstOrDefault().nRownumber);
                    lcResearchId = _modCMSBank[0].CRESEARCHID;
                    LayoutRoot.DataContext = _modCMSBank;
                    // Search-like states only display row 0; Normal, Deleted and Inserted also
                    // re-enable Delete, Excel and Save.
                    if (CurrCRUDState == "" || CurrCRUDState == "Search" || CurrCRUDState == "Updated" || CurrCRUDState == "Browse")
                    {
                        if (lcOptionName == "brGeneralMas2921")
                        {
                            this.ddpDocumentDt.DateTime = _modCMSBank[0].DDOCUMENTDT;
                            this.ctxtDocumentDesc.Text = _modCMSBank[0].CDOCUMENTDESCRIPTION;
                            this.ctxtDocumentPath.Text = _modCMSBank[0].CDOCUMENTPATH;
                            this.CboCircularFor.Text = _modCMSBank[0].CDOCFOR;
                        }
                        else if (lcOptionName == "brGeneralMas2931")
                        {
                            txtIdeaType.Text = _modCMSBank[0].CIDEATYPE;
                            ddpIdeaDt.DateTime = _modCMSBank[0].DIDEARECOMMENDDATE;
                            ddpIdeaValidDt.DateTime = _modCMSBank[0].DIDEAVALIDUPTODATE;
                            ddpIdeaDt.EditValue = _modCMSBank[0].DIDEARECOMMENDDATE;
                            ddpIdeaValidDt.EditValue = _modCMSBank[0].DIDEAVALIDUPTODATE;
                            leScripcode.Text = _modCMSBank[0].CSCRIPCODE;
                            CboBuyorSell.Text = _modCMSBank[0].CBUYSELL;
                            ntxtstartentryprice.Text = _modCMSBank[0].NSTARTENTRYPRICE.ToString();
                            ntxtendentryprice.Text = _modCMSBank[0].NENDENTRYPRICE.ToString();
                            ntxtTargetprice.Text = _modCMSBank[0].NTARGETPRICE.ToString();
                            NtxtReturnsPer.Text = _modCMSBank[0].NRETURNPER.ToString();                            
                            ctxtRemark.Text = _modCMSBank[0].CREMARK;  
                            // The research file box is cleared on display, so a new file must be
                            // picked to replace the stored one.
                            ctxtReserachFile.Text = string.Empty;  
                        }
                        else if (lcOptionName == "brGeneralMas2932")
                        {
                            txtIdeaType.Text = _modCMSBank[0].CCALLTYPE;
                            ddpIdeaDt.DateTime = _modCMSBank[0].DIDEARECOMMENDDATE;
                            ddpIdeaValidDt.DateTime = _modCMSBank[0].DIDEAVALIDUPTODATE;
                            ddpIdeaDt.EditValue = _modCMSBank[0].DIDEARECOMMENDDATE;
                            ddpIdeaValidDt.EditValue = _modCMSBank[0].DIDEAVALIDUPTODATE;
                            leScripcode.Text = _modCMSBank[0].CSCRIPCODE;
                            CboOptionType.Text = _modCMSBank[0].COPTIONTYPE;
                            ntxtstrikeprice.Text = _modCMSBank[0].NSTRIKEPRICE.ToString();
                            CboBuyorSell.Text = _modCMSBank[0].CBUYSELL;
                            ntxtstartentryprice.Text = _modCMSBank[0].NSTARTENTRYPRICE.ToString();
                            ntxtendentryprice.Text = _modCMSBank[0].NENDENTRYPRICE.ToString();
                            ntxtTargetprice.Text = _modCMSBank[0].NTARGETPRICE.ToString();
                            NtxtReturnsPer.Text = _modCMSBank[0].NRETURNPER.ToString();
                            ctxtRemark.Text = _modCMSBank[0].CREMARK;
                            ctxtReserachFile.Text = string.Empty;  
                        }
                        else if (lcOptionName == "brperadd22947")
                        {
                            txtClientcode.Text = _modCMSBank[0].cClientcode;
                            ntxtUpfrontBrok.Text = _modCMSBank[0].nUpfrontBrok.ToString();
                            ddpPlanstart.EditValue = _modCMSBank[0].dPlanStart;
                            ddpPlanEnd.EditValue = _modCMSBank[0].dPlanEnd;
                            ddpExpiry.EditValue =  _modCMSBank[0].dExpiry;
                            cbcClientState.Text = _modCMSBank[0].cClientState;
                            cbcServiceState.Text = _modCMSBank[0].cServiceState;
                            AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                txtClientName.Focus();
                            });
                            // Focusing the client name reloads client details in non-insert
                            // states.
                            txtClientName.GotFocus += new RoutedEventHandler(txtClientcode_GotFocus);
                        }
                        else
                        {
                            cbCashBankCode.Text = _modCMSBank[0].OOWNCODE;
                            txtCashBankName.Text = _modCMSBank[0].FIBSACCT;
                            cbCMSBankType.Text = _modCMSBank[0].cbanktype;
                            txtCMSBankCode.Text = _modCMSBank[0].ccmsbankcode;
                            ccboCMSType.Text = _modCMSBank[0].ncmstype;
                        }
                    }
                    else if (CurrCRUDState == "Normal" || CurrCRUDState == "Deleted" || CurrCRUDState == "Inserted")
                    {
                        if (lcOptionName == "brGeneralMas2921")
                        {
                            this.ddpDocumentDt.DateTime = _modCMSBank[0].DDOCUMENTDT;
                            this.ctxtDocumentDesc.Text = _modCMSBank[0].CDOCUMENTDESCRIPTION;
                            this.ctxtDocumentPath.Text = _modCMSBank[0].CDOCUMENTPATH;
                            this.CboCircularFor.Text = _modCMSBank[0].CDOCFOR;
                            crud.SetEnable(ButtonType.Delete, true);
                            crud.SetEnable(ButtonType.Excel, true);
                            crud.SetEnable(ButtonType.Save, true);
                        }
                        else if (lcOptionName == "brGeneralMas2931")
                        {
                            txtIdeaType.Text = _modCMSBank[0].CIDEATYPE;
                            ddpIdeaDt.DateTime = _modCMSBank[0].DIDEARECOMMENDDATE;
                            ddpIdeaValidDt.DateTime = _modCMSBank[0].DIDEAVALIDUPTODATE;
                            leScripcode.Text = _modCMSBank[0].CSCRIPCODE;
                            CboBuyorSell.Text = _modCMSBank[0].CBUYSELL;
                            ntxtstartentryprice.Text = _modCMSBank[0].NSTARTENTRYPRICE.ToString();
                            ntxtendentryprice.Text = _modCMSBank[0].NENDENTRYPRICE.ToString();
                            ntxtTargetprice.Text = _modCMSBank[0].NTARGETPRICE.ToString();
                            NtxtReturnsPer.Text = _modCMSBank[0].NRETURNPER.ToString();
                            ctxtRemark.Text = _modCMSBank[0].CREMARK;
                            crud.SetEnable(ButtonType.Delete, true);
                            crud.SetEnable(ButtonType.Excel, true);
                            crud.SetEnable(ButtonType.Save, true);
                            ctxtReserachFile.Text = string.Empty;
                        }
                        else if (lcOptionName == "brGeneralMas2932")
                        {
                            txtIdeaType.Text = _modCMSBank[0].CCALLTYPE;
                            ddpIdeaDt.DateTime = _modCMSBank[0].DIDEARECOMMENDDATE;
                            ddpIdeaValidDt.DateTime = _modCMSBank[0].DIDEAVALIDUPTODATE;
                            leScripcode.Text = _modCMSBank[0].CSCRIPCODE;
                            CboBuyorSell.Text = _modCMSBank[0].CBUYSELL;
                            ntxtstartentryprice.Text = _modCMSBank[0].NSTARTENTRYPRICE.ToString();
                            ntxtendentryprice.Text = _modCMSBank[0].NENDENTRYPRICE.ToString();
                            ntxtTargetprice.Text = _modCMSBank[0].NTARGETPRICE.ToString();
                            NtxtReturnsPer.Text = _modCMSBank[0].NRETURNPER.ToString();
                            CboOptionType.Text = _modCMSBank[0].COPTIONTYPE;
                            ntxtstrikeprice.Text = _modCMSBank[0].NSTRIKEPRICE.ToString();
                            ctxtRemark.Text = _modCMSBank[0].CREMARK;
                            crud.SetEnable(ButtonType.Delete, true);
                            crud.SetEnable(ButtonType.Excel, true);
                            crud.SetEnable(ButtonType.Save, true);
                            ctxtReserachFile.Text = string.Empty;  
                        }
                        else if (lcOptionName == "brperadd22947")
                        {
                            txtClientcode.Text = _modCMSBank[0].cClientcode;
                            ntxtUpfrontBrok.Text = _modCMSBank[0].nUpfrontBrok.ToString();
                            ddpPlanstart.DateTime = _modCMSBank[0].dPlanStart;
                            ddpPlanEnd.DateTime = _modCMSBank[0].dPlanEnd;
                            ddpExpiry.DateTime = _modCMSBank[0].dExpiry;
                            cbcClientState.Text = _modCMSBank[0].cClientState;
                            cbcServiceState.Text = _modCMSBank[0].cServiceState;
                            crud.SetEnable(ButtonType.Delete, true);
                            crud.SetEnable(ButtonType.Excel, true);
                            crud.SetEnable(ButtonType.Save, true);
                            AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                txtClientName.Focus();
                            });
                            txtClientName.GotFocus += new RoutedEventHandler(txtClientcode_GotFocus);
                        }
                        else
                        {
                            cbCashBankCode.Text = _modCMSBank[0].OOWNCODE;
                            txtCashBankName.Text = _modCMSBank[0].FIBSACCT;
                            cbCMSBankType.Text = _modCMSBank[0].cbanktype;
                            txtCMSBankCode.Text = _modCMSBank[0].ccmsbankcode;
                            ccboCMSType.Text = _modCMSBank[0].ncmstype;
                            crud.SetEnable(ButtonType.Delete, true);
                            crud.SetEnable(ButtonType.Excel, true);
                            crud.SetEnable(ButtonType.Save, true);
                        }
                    }

                    // Controls are always relocked after display, whatever the state.
                    IsReadOnlyControls(true);
                    AppControls.MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                    {
                        cbCashBankCode.Focus();
                    });
                    IsLoading = false;
                }
                else
                {
                    // No rows: pager reset to the returned count, Add enabled, message shown and
                    // inputs cleared.
                    IsLoading = false;
                    MaxRecordNumber = e.vCount;
                    myPager.InitializePager(MaxRecordNumber);
                    IsReadOnlyControls(true);
                    LayoutRoot.DataContext = _modCMSBank;
                    crud.SetEnable(ButtonType.Add, true);
                    MessageHelper.Show("No data found ");
                    Clearcontrols();
                }
            }
        }
        /// <summary>
        /// Resets inputs for the research, trading-call and prepaid screens only; circular and CMS
        /// bank inputs are left unchanged.
        /// </summary>
        public void Clearcontrols()
        {
            if (lcOptionName == "brGeneralMas2931" ||lcOptionName =="brGeneralMas2932")
            {
                txtIdeaType.Text = string.Empty;
                ddpIdeaDt.DateTime = System.DateTime.Today;
                ddpIdeaValidDt.DateTime = System.DateTime.Today;
                ddpIdeaDt.EditValue = System.DateTime.Today;
                ddpIdeaValidDt.EditValue = System.DateTime.Today;
                leScripcode.Text = string.Empty;
                CboBuyorSell.Text = string.Empty;
                ntxtstartentryprice.Text = string.Empty;
                ntxtendentryprice.Text = string.Empty;
                ntxtTargetprice.Text = string.Empty;
                NtxtReturnsPer.Text = string.Empty;
                ctxtRemark.Text = string.Empty;
                ctxtReserachFile.Text = string.Empty;  
                if (lcOptionName == "brGeneralMas2932")
                {  
                    ntxtstrikeprice.Text = string.Empty;
                    CboOptionType.Text = string.Empty;
                }
            }
            else if (lcOptionName == "brperadd22947")
            {
                this.txtClientcode.Text = this.txtClientName.Text = string.Empty;
                this.ntxtUpfrontBrok.Text = "0";
                this.ddpPlanstart.EditValue = this.ddpPlanEnd.EditValue = this.ddpExpiry.EditValue = DateTime.Today;
                this.cbcClientState.Text = this.cbcServiceState.Text = string.Empty;
            }

        }

        #endregion


        /// <summary>
        /// Space opens the document description's popup list.
        /// </summary>
        private void txtMailBody_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ctxtDocumentDesc.ShowPopup();
            }
        }

        /// <summary>
        /// Picks a file and puts its path into the research file box for research and trading
        /// calls, or into the document path for other options. Errors are logged.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                var lalert = this.UploadFile();

                if (lcOptionName == "brGeneralMas2931" || lcOptionName == "brGeneralMas2932")
                    ctxtReserachFile.Text = lalert;
                else
                    ctxtDocumentPath.Text = lalert;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
        }

        private void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            UploadVar.UploadError -= UploadVar_UploadError;
            MyMessageHelper.ShowError(e.Message);
        }
        /// <summary>
        /// With no argument, asks the user for a file; with a path, uses it directly. It reads the
        /// whole file into fileBytes, starts an upload and returns the path. A cancelled dialog
        /// returns the previous path.
        /// </summary>
        public string UploadFile(string paraFileName = "")
        {
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            // The condition reduces to: empty argument uses the dialog's result, a non-empty
            // argument always continues.
            if ((string.IsNullOrWhiteSpace(paraFileName) ? objDialog.ShowDialog() == true : false) || (string.IsNullOrWhiteSpace(paraFileName) ? false : true))
            {
                if (!string.IsNullOrWhiteSpace(paraFileName))
                    objDialog.FileName = paraFileName;

                FileName = objDialog.FileName;
                lcFileName = objDialog.FileName;
                lcFileExtension = Path.GetExtension(lcFileName);
                fileBytes = File.ReadAllBytes(FileName);
                UploadVar = new Uploader(lcFileName, fileBytes);
                UploadVar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.StartUpload();

            }
            return lcFileName;
        }
        
        #region Custom SearchEdit  

        /// <summary>
        /// Fills client name, branch and both states from the first matching client. FindIndex
        /// gives -1 when a state is absent from _citystate, clearing that combo. No match shows a
        /// message and focuses the client code.
        /// </summary>
        private void objMaster_getClientDetialsCompleted(object sender, FenraTo.MasterProxy.getClientDetialsCompletedEventArgs e)
        {
            objMaster.getClientDetialsCompleted -= objMaster_getClientDetialsCompleted;
            List<TerminalEntity> _listMatchingClientName = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                DeCompressor.Execute(e.Result, out _listMatchingClientName, false);
                if (_listMatchingClientName != null && _listMatchingClientName.Count != 0)
                {
                    txtClientName.Text = _listMatchingClientName[0].ClientName;
                    BranchCode = _listMatchingClientName[0].brcode;
                    cbcClientState.SelectedIndex = _citystate.FindIndex(x => x.Cstate == _listMatchingClientName[0].coperator.Trim());
                    cbcServiceState.SelectedIndex = _citystate.FindIndex(x => x.Cstate == _listMatchingClientName[0].CFIRMNUMBER.Trim());
                }
                else
                {
                    MessageHelper.Show("Client code does not exist in client master");
                    txtClientcode.Focus();
                }
            }
        }

            #endregion

        /// <summary>
        /// Opens the account/income search; the window keeps whichever title was set last.
        /// </summary>
        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            tcClientCode = string.Empty;
            SearchWind();
        }
        private void cboNarration_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            fnNarrationClosed();
        }

        private void cboNarration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            fnNarrationClosed();
        }

        /// <summary>
        /// Copies the chosen narration's four lines, trimmed, into the narration boxes; nothing
        /// happens while the combo is empty or unset.
        /// </summary>
        private void fnNarrationClosed()
        {
            if (cboNarration.ItemsSource != null && cboNarration.Text != "")
            {
                var NarrationVal = (getNarrationmaster)cboNarration.SelectedItem;
                txtNarration1.Focus();
                txtNarration1.Text = NarrationVal.NARRATION1.Trim();
                txtNarration2.Text = NarrationVal.NARRATION2.Trim();
                txtNarration3.Text = NarrationVal.NARRATION3.Trim();
                txtNarration4.Text = NarrationVal.NARRATION4.Trim();
            }
        }
        /// <summary>
        /// Binds the prepaid lookups: container 11 to _citystate and both state combos, each combo
        /// receiving its own deserialized list; container 13 to series and 14 to narrations, each
        /// selecting its first entry.
        /// </summary>
        private void mClient_GetBranchMasterDetailsCompleted(object sender, FenraTo.MasterProxy.GetBranchMasterDetailsCompletedEventArgs e)
        {
            if (mClient == null) return;

            mClient.GetBranchMasterDetailsCompleted -= mClient_GetBranchMasterDetailsCompleted;
            mContainer = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out mContainer, true))
            {
                if (mContainer != null && mContainer.Count >= 11)
                {
                    _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[11].ListItem);
                    cbcClientState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[11].ListItem);
                    cbcClientState.ValueMember = "Cstate";
                    cbcClientState.DisplayMember = "Cstate";

                    cbcServiceState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[11].ListItem);
                    cbcServiceState.ValueMember = "Cstate";
                    cbcServiceState.DisplayMember = "Cstate";
                    leSeries.ItemsSource = (DeCompressor.Execute<List<getSeriesmaster>>(mContainer[13].ListItem));
                    leSeries.SelectedIndex = 0;
                    cboNarration.ItemsSource = (DeCompressor.Execute<List<getNarrationmaster>>(mContainer[14].ListItem));
                    cboNarration.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// Title text per option, matching the tab headers except research, which says "Research
        /// Details".
        /// </summary>
        public string GetTitle()
        {
            if (lcOptionName == "brGeneralMas2921")
                return "Circular Details";
            else if (lcOptionName == "brGeneralMas2931")
                return "Research Details";
            else if (lcOptionName == "brGeneralMas2932")
                return "Trading Call Details";
            else if (lcOptionName == "brperadd22947")
                 return "Prepaid Brokerage Scheme";
            else 
                return "CMS Bank Details";
          
        }

        /// <summary>
        /// Returns the cash bank code combo for every option.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cbCashBankCode; }
        }

        #region Custom Dispose
        /// <summary>
        /// Aborts open service clients, detaches handlers, clears lookup data and releases
        /// controls. The control cannot be used after this, since its fields are set to null.
        /// </summary>
        public void Dispose()
        {
            if (_ProxyMaster != null)
            {
                _ProxyMaster.Abort();
                _ProxyMaster.ModifyDataOperationCompleted -= _ProxyMaster_ModifyDataOperationCompleted;
                _ProxyMaster.GetCmsBankCompleted -= _ProxyMaster_GetCmsBankCompleted;
                _ProxyMaster.GetExcelCmsBankCompleted -= _ProxyMaster_GetExcelCmsBankCompleted;
                _ProxyMaster.getBankCodeDetailsCompleted -= objMaster_getBankCodeDetailsCompleted;
                _ProxyMaster = null;
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon.CommonRolesDetailsCompleted -= _ProxyAddon_CommonRolesDetailsCompleted;
                _ProxyAddon = null;
            }
            CurrCRUDState = null;
            errorMsg = null;
            lcSelBank = null;
            lcCBankCode = null;
            lcBankName = null;
            lcBankType = null;
            lcCMSType = null;
            lccmsbankcode = null;
            lcType = null;
            lcCMSBankType = null;
            _listBankNames = null;
            _modCMSBank = null;
            loAccType = null;
            loCMSBank = null;
            lstShortcutInfo = null;
            mContainer = null;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            this.cbCashBankCode.SelectedIndexChanged -= new RoutedEventHandler(cbCashBankCode_SelectedIndexChanged);
            this.cbCMSBankType.PopupOpened -= new RoutedEventHandler(cbCMSBankType_PopupOpened);
            this.ccboCMSType.PopupOpened -= new RoutedEventHandler(ccboCMSType_PopupOpened);
            this.txtClientcode.GotFocus -= new RoutedEventHandler(txtClientcode_GotFocus);
            this.ddpPlanEnd.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ddpPlanstart_LostFocus);

            searchbox = null;
            mSearchBox = null;
            _CurrCRUDControl = null;
            cbCMSBankType = null;
            ccboCMSType = null;
            this.DataContext = null;
            txtCashBankName = null;
            txtCMSBankCode = null;
            myPager = null;
            btnPath = null;
            btnPath1 = null;


            // Each combo's sources are cleared before the reference is dropped, while it is still
            // non-null.
            if (cbCashBankCode != null)
            {
                cbCashBankCode.DataContext = null;
                cbCashBankCode.ItemsSource = null;
                cbCashBankCode.DisplayMember = null;
                cbCashBankCode.ValueMember = null;
            }
            cbCashBankCode = null;
            if (CboBuyorSell != null)
            {
                CboBuyorSell.DataContext = null;
                CboBuyorSell.ItemsSource = null;
                CboBuyorSell.DisplayMember = null;
                CboBuyorSell.ValueMember = null;
            }
            CboBuyorSell = null;
            if (CboCircularFor != null)
            {
                CboCircularFor.DataContext = null;
                CboCircularFor.ItemsSource = null;
                CboCircularFor.DisplayMember = null;
                CboCircularFor.ValueMember = null;
            }
            CboCircularFor = null;
            if (CboOptionType != null)
            {
                CboOptionType.DataContext = null;
                CboOptionType.ItemsSource = null;
                CboOptionType.DisplayMember = null;
                CboOptionType.ValueMember = null;
            }
            CboOptionType = null;
            ctxtDocumentDesc = null;
            ctxtDocumentPath.Text=null;
            ctxtDocumentPath.Mask = null;
            ctxtDocumentPath.EditValue = null;
            ctxtDocumentPath = null;
            ctxtRemark.Text=null;
            ctxtRemark.Mask = null;
            ctxtRemark.EditValue = null;
            ctxtRemark = null;
            ctxtReserachFile.Text = null;
            ctxtReserachFile.Mask = null;
            ctxtReserachFile.EditValue = null;
            ctxtReserachFile = null;
            ddpDocumentDt = null;
            ddpIdeaDt = null;
            ddpIdeaValidDt = null;                       
            lblCircularFor.Label = null;
            lblCircularFor.Content = null;
            lblCircularFor = null;
            lblBuySell.Label = null;
            lblBuySell.Content = null;
            lblBuySell = null;
            lblDocPath.Label = null;
            lblDocPath.Content = null;
            lblDocPath = null;            
            lblOptionType.Label = null;
            lblOptionType.Content = null;
            lblOptionType = null;
            lblResearchFile.Label = null;
            lblResearchFile.Content = null;
            lblResearchFile = null;
            lblstrikeprice.Label = null;
            lblstrikeprice.Content = null;
            lblstrikeprice = null;
            lcOptionName = string.Empty;

            if (leScripcode != null && leScripcode.GetGridControl() != null)
            {
                leScripcode.ItemsSource = null;
                leScripcode.PopupContentTemplate = null;
                leScripcode.GetGridControl().Columns.Clear();
            }
            leScripcode = null;
            ntxtendentryprice.Text=null;
            ntxtendentryprice.Mask = null;
            ntxtendentryprice.EditValue = null;
            ntxtendentryprice = null;
            NtxtReturnsPer.Text=null;
            NtxtReturnsPer.Mask = null;
            NtxtReturnsPer.EditValue = null;
            NtxtReturnsPer = null;
            ntxtstartentryprice.Text=null;
            ntxtstartentryprice.Mask = null;
            ntxtstartentryprice.EditValue = null;
            ntxtstartentryprice = null;
            ntxtstrikeprice.Text=null;
            ntxtstrikeprice.Mask = null;
            ntxtstrikeprice.EditValue = null;
            ntxtstrikeprice = null;
            ntxtTargetprice.Text=null;
            ntxtTargetprice.Mask = null;
            ntxtTargetprice.EditValue = null;
            ntxtTargetprice = null;
            if (txtIdeaType != null)
            {
                txtIdeaType.DataContext = null;
                txtIdeaType.ItemsSource = null;
                txtIdeaType.DisplayMember = null;
                txtIdeaType.ValueMember = null;
            }
            lytCircularDtls.Children.Clear();
            lytCircularDtls.Header = null;
            lytCircularDtls = null;
            lytg22.Children.Clear();
            lytg22.Header = null;
            lytg22 = null;
            lytg23.Children.Clear();
            lytg23.Header = null;
            lytg23 = null;
            lytRserchDtls.Children.Clear();
            lytRserchDtls.Header = null;
            lytRserchDtls = null;
            layoutGroup1.Children.Clear();
            layoutGroup1.Header = null;
            layoutGroup1 = null;
            layoutGroup2.Children.Clear();
            layoutGroup2.Header = null;
            layoutGroup2 = null;
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;

        }
        #endregion


        /// <summary>
        /// On leaving target price, checks it against the start price by side and fills return
        /// percent. Example: start 200, target 230 gives |30 / 200| * 100 = 15. A start of 0 yields
        /// Infinity, or NaN when target is also 0, written as text.
        /// </summary>
        private void txtTarget_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                // BUY needs a target at or above the start price; SELL needs one at or below it.
                if (CboBuyorSell.Text == "BUY" && Convert.ToDouble(ntxtTargetprice.Text) < Convert.ToDouble(ntxtstartentryprice.Text))
                {
                    MessageHelper.Show("Target Price should be greater than Start Entry Price.", "Message", ntxtTargetprice);
                    ntxtTargetprice.Focus();
                }
                else
                {
                    if (CboBuyorSell.Text == "SELL" && Convert.ToDouble(ntxtTargetprice.Text) > Convert.ToDouble(ntxtstartentryprice.Text))
                    {
                        MessageHelper.Show("Target Price should be less than Start Entry Price.", "Message", ntxtTargetprice);
                        ntxtTargetprice.Focus();
                    }
                    else
                    {
                        var lnTargetprice = Convert.ToDouble(ntxtTargetprice.Text);
                        var lnStartEntryprice = Convert.ToDouble(ntxtstartentryprice.Text);
                        var lnReturnper = (Math.Abs((lnTargetprice - lnStartEntryprice) / lnStartEntryprice) * 100).ToString();
                        NtxtReturnsPer.Text = lnReturnper;
                    }
                }
            }
        }

        /// <summary>
        /// A strike price of zero or less disables option type and blanks it; a positive strike
        /// enables it and selects the first entry.
        /// </summary>
        private void txtStrikePrice_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (Convert.ToDouble(ntxtstrikeprice.Text) <= 0)
                {
                    CboOptionType.IsEnabled = false;
                    CboOptionType.IsReadOnly = true;
                    CboOptionType.Text = " ";
                }
                else
                {
                    CboOptionType.IsEnabled = true;
                    CboOptionType.IsReadOnly = false;
                    CboOptionType.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// For trading calls, a non-equity scrip unlocks strike price and option type (except while
        /// browsing) and resets them to 0 and blank; an equity scrip disables both. Errors are
        /// logged.
        /// </summary>
        private void leScripcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (lcOptionName == "brGeneralMas2932")
                {
                    if (leScripcode.SelectedItem != null)
                    {
                        string lcCategory = (leScripcode.SelectedItem as GetClientScripCompany).CATEGORY;
                        if (lcCategory != "EQUITY")
                        {
                            if (CurrCRUDState != "Browse") 
                            {
                                ntxtstrikeprice.IsEnabled = true;
                                CboOptionType.IsEnabled = true;
                                ntxtstrikeprice.IsReadOnly = false;
                                CboOptionType.IsReadOnly = false;
                                CboOptionType.Text = " ";
                                ntxtstrikeprice.Text = "0";
                            }
                        }
                        else
                        {
                            ntxtstrikeprice.IsEnabled = false;
                            CboOptionType.IsEnabled = false;
                            CboOptionType.Text = " ";
                            ntxtstrikeprice.Text = "0";
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same rule as the selection handler, applied on leaving the lookup; no selected scrip
        /// leaves the fields as they are.
        /// </summary>
        private void leScripcode_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (lcOptionName == "brGeneralMas2932")
                {
                    var loScrip = leScripcode.SelectedItem as GetClientScripCompany;
                    if (loScrip == null)
                        return;
                    string lcCategory = loScrip.CATEGORY;
                    if (lcCategory != "EQUITY")
                    {
                        if (CurrCRUDState != "Browse")
                        {
                            ntxtstrikeprice.IsEnabled = true;
                            CboOptionType.IsEnabled = true;
                            CboOptionType.Text = " ";
                            ntxtstrikeprice.Text = "0";
                        }
                    }
                    else
                    {
                        ntxtstrikeprice.IsEnabled = false;
                        CboOptionType.IsEnabled = false;
                        CboOptionType.Text = " ";
                        ntxtstrikeprice.Text = "0";
                    }
                }
            }
        }

        /// <summary>
        /// For trading calls, "EQUITY" limits scrips to the equity category and any other type
        /// shows every non-equity scrip, then selects the first entry.
        /// </summary>
        private void txtIdeaType_LostFocus(object sender, RoutedEventArgs e)
        {
            if (lcOptionName == "brGeneralMas2932")
            {
                if (txtIdeaType.Text == "EQUITY")
                {
                    leScripcode.ItemsSource = _listScrip.Where(x => x.CATEGORY == "EQUITY").ToList();
                    if (_listScrip != null && _listScrip.Count > 0) leScripcode.SelectedIndex = 0;
                    
                }
                else
                {
                    leScripcode.ItemsSource = _listScrip.Where(x => x.CATEGORY != "EQUITY").ToList();
                    if (_listScrip != null && _listScrip.Count > 0) leScripcode.SelectedIndex = 0;
                }

            }
        }

        /// <summary>
        /// Space opens the lookup's popup.
        /// </summary>
        private void leScrip_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                ((MyLookUp)(sender)).ShowPopup();
        }

        /// <summary>
        /// Applies the same equity filter when the idea type selection changes; errors are logged.
        /// </summary>
        private void txtIdeaType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (lcOptionName == "brGeneralMas2932")
                {
                    if (txtIdeaType.Text == "EQUITY")
                    {
                        leScripcode.ItemsSource = _listScrip.Where(x => x.CATEGORY == "EQUITY").ToList();
                        if (_listScrip != null && _listScrip.Count > 0) leScripcode.SelectedIndex = 0;

                    }
                    else
                    {
                        leScripcode.ItemsSource = _listScrip.Where(x => x.CATEGORY != "EQUITY").ToList();
                        if (_listScrip != null && _listScrip.Count > 0) leScripcode.SelectedIndex = 0;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
