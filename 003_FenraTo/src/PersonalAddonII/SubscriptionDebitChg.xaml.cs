/*
 * Shows a screen that computes subscription charge debits through the day-to-day service and
 * displays the returned rows in a grid. Construction builds the grid columns and sends two
 * asynchronous requests on one client: one for the combo master data and one for the charge lookup
 * grid. It also wires the toolbar delegates and sets both dates to today. Refresh reads the
 * combos, text boxes and ticked charges into the tc* fields, then calls GetSubScrpChargeAsync. Its
 * completion stores the output file name and zipped bytes, and opens an import tab when file
 * generation is "No". Export saves those stored bytes, Excel exports the grid, and Dispose
 * detaches handlers and drops references.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDay.NoDelivery;
using Model;

namespace FenraTo.PersonalAddonII
{
    public partial class SubscriptionDebitChg : BaseControl, IBaseControl
    {
        #region "Global Declaration"

        /// <summary>
        /// The only day-to-day client field. FillData, refresh and the exchange lost-focus handler
        /// each replace it with a new client, and each completion handler detaches itself from
        /// whatever client this field holds when it runs.
        /// </summary>
        private DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Add-on client that records option history for the Export and Excel actions; a new one is
        /// created on every click.
        /// </summary>
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Used only by GridColumnGenerator to build the columns of grDpChargesI.
        /// </summary>
        private SearchBox grdColumnGenerate = null; //Mantis_Id_Added_20418_:_21_Mar_2018
        /// <summary>
        /// The narration master row last picked, whose four lines are copied into the narration
        /// text boxes.
        /// </summary>
        private getNarrationmaster LDcboNarration = new getNarrationmaster();
        /// <summary>
        /// Charge rows decoded from container 0 of the GetSubScrpCharge reply and bound to
        /// grDpChargesI.
        /// </summary>
        private List<ModSubScrpDet> lstSubScripChg = new List<ModSubScrpDet>();
        /// <summary>
        /// Containers of the charge reply: index 0 holds the row list and index 1 the zipped output
        /// file.
        /// </summary>
        private List<ListContainer> mobject = new List<ListContainer>();
        /// <summary>
        /// Import screen opened as a new tab when a refresh completes with file generation set to
        /// "No".
        /// </summary>
        Import.PaymentImport paymentImport = null;
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Lazily filtered view of the lookup grid rows whose NSelect box is ticked.
        /// </summary>
        private IEnumerable<ModSubScrpLookup> tcChargesfilter = null;
        private List<ModSubScrpLookup> lo = null;
        private List<BookTypeDet> _BkTyp = null;
        private List<ListContainer> lstContainer = null;
        private List<BeneficarySettlementCharges> lcBenSettleCharges = null;
        private List<tblld> listYesNo = null;
        /// <summary>
        /// Raw bytes of container 1 from the last completed refresh, written out by ExportClick;
        /// null until a refresh has completed.
        /// </summary>
        byte[] mZipFile = null;
        SaveFileDialog objSFD = null;
        /// <summary>
        /// Output file name returned by the charge reply, used to build the default zip name on
        /// export.
        /// </summary>
        private string tcFilename = string.Empty;
        private string specialJv = string.Empty;
        private string specialBkpTyp = string.Empty;
        private string tcSeriescode = string.Empty;
        private string tcSeriestag = string.Empty;
        private string tcExchcode = string.Empty;
        private string tcNarrationline1 = string.Empty;
        private string tcNarrationline2 = string.Empty;
        private string tcNarrationline3 = string.Empty;
        private string tcNarrationline4 = string.Empty;
        private string tcSpecialjv = string.Empty;
        private string tcOffsetaccount = string.Empty;
        private string tcSpecialbooktypecode = string.Empty;
        private string tcCharges = string.Empty;
        /// <summary>
        /// Sent as an empty path with every refresh request.
        /// </summary>
        private string tcFilepath = string.Empty;

        /// <summary>
        /// Excel export settings; btnBasic_ExcelClick clears and refills them on each click.
        /// </summary>
        string sRepHdr = string.Empty;//Mantis_ID_Added_20418_:_Default_Chg_Gen_GrandTotal_Added_16_Mar_2018
        string lcExcelFilename = string.Empty;//Mantis_ID_Added_20418_:_Default_Chg_Gen_GrandTotal_Added_16_Mar_2018
        string lcSheetName = string.Empty;//Mantis_ID_Added_20418_:_Default_Chg_Gen_GrandTotal_Added_16_Mar_2018
        string lcFieldname = string.Empty;//Mantis_ID_Added_20418_:_Default_Chg_Gen_GrandTotal_Added_16_Mar_2018
        string lcColorStyle = string.Empty;//Mantis_ID_Added_20418_:_Default_Chg_Gen_GrandTotal_Added_16_Mar_2018
        string lcStr = string.Empty;//Mantis_ID_Added_20418_:_Default_Chg_Gen_GrandTotal_Added_16_Mar_2018
        /// <summary>
        /// Pipe-separated column specifications filled by GridColumnGenerator, one entry per grid
        /// column.
        /// </summary>
        string lcFieldHeader = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        string lcFieldName = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        string lnColumnWidth = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        string lcDataType = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        string lcColumnVisible = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        string lcColumnSummary = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        /// <summary>
        /// Exchange code sent with the book type request from cboExch_LostFocus.
        /// </summary>
        string Exch = string.Empty;//Mantis_Id_Added_20418_:_21_Mar_2018
        string MenuName = string.Empty;
        #endregion
        public SubscriptionDebitChg()
        {
            // Must run first, because every later step reads or binds controls created from the
            // XAML.
            InitializeComponent();
            // Starts the asynchronous data requests, so the combos stay empty until their
            // completion handlers run.
            LoadData();
            RolesFlipInitalized();
            CRUDLoaded();
            DockLayout.DockItemCollapsed += new DevExpress.Xpf.Docking.Base.DockItemCollapsedEventHandler(DockLayout_DockItemCollapsed);// To Display in DockLayout Manager After Refresh
            #region Filter and Settlement
            // Formatting today as dd/MM/yyyy and parsing it back drops the time part; a current
            // time of 14:30 becomes midnight of the same day.
            dtStartDt.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtEntryDt.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Deferred through the dispatcher so focus is set after construction and layout
            // finish, not while the control is still being built.
            Dispatcher.BeginInvoke(() => { dtEntryDt.Focus(); });
            #endregion
        }

        #region Functions

        /// <summary>
        /// Only binds the shortcut key list.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }

        /// <summary>
        /// Shortcut Keys
        /// </summary>
        private void ShortCutBind()
        {
            // Each row gives a name, key combination and description in STr1 to STr3; only the
            // Refresh row sets STr4.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "journaladd" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        private void CRUDLoaded()
        {
            // Routes the toolbar buttons to this screen's handlers. Refresh and Excel pass null
            // sender and arguments, and each delegate returns true whatever the handler did.
            Crud.RefreshFunc = new Func<bool>(() => { btnBasic_RefreshClick(null, null); return true; });
            Crud.ExportFunc = new Func<bool>(() => { ExportClick(); return true; });
            Crud.ExportToExcelFunc = new Func<bool>(() => { btnBasic_ExcelClick(null, null); return true; });
            Crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        private void LoadData()
        {
            // Columns are generated before the data requests go out, so the grid has its layout
            // before any rows arrive.
            GridColumnGenerator();//Mantis_Id_Added_20418_:_21_Mar_2018
            FillData();
        }

        
        //Mantis_Id_Added_20418_:_21_Mar_2018 -->
        public void GridColumnGenerator()
        {
            // Clears the shared spec fields before refilling them.
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            grdColumnGenerate = new SearchBox();
            // The six pipe-separated strings are positional: entry i of each describes column i.
            // All six hold 22 entries, so a column must be added at the same position in every
            // string. For example, position 18 is header "Brokerage", width 80, type N2, field
            // BROKERAGE, visible Y, summary N.
            lcFieldHeader = "Client Code|Client Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Branch Code|Family Code|Sub Group Code|Terminal Code|Sub Family|Dealer Code|TeamLeader Code|Introducer Code|Relationship Code|Subscription Code|Brokerage|Other Charges|Total Amt.|Credit Amt.|Amount Transfer";
            lnColumnWidth = "80|180|80|180|80|180|180|80|80|80|80|120|80|80|80|80|100|80|80|80|80|80";
            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
            lcFieldName = "CCLIENTCODE|CACCOUNTNAME|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBSCRIPTIONTCODE|BROKERAGE|NOTHERCHARGES|NTOTALAMOUNT|NCREDITAMOUNT|NAMOUNTTRANSFER";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // Builds the columns on grDpChargesI from the six specs; the remaining arguments are
            // passed empty or false.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grDpChargesI, "", false, "", "");
        }
       //<--Mantis_Id_Added_20418 : 21 Mar 2018

        //Mantis_Id_Added_20418_:_21_Mar_2018 -->
        /// <summary>
        /// Narration Closed Event bind
        /// </summary>
        private void fnNarrationClosed()
        {
            // Acts only once the combo has items and non-empty text, then copies the four trimmed
            // lines of the selected narration. It is called from both the popup-closed and
            // selection-changed events, so picking by mouse or keyboard both fill the boxes.
            if (cboNarration.ItemsSource != null && cboNarration.Text != "")
            {
                LDcboNarration = (getNarrationmaster)cboNarration.SelectedItem;
                txtNarration1.Focus();
                txtNarration1.Text = LDcboNarration.NARRATION1.Trim();
                txtNarration2.Text = LDcboNarration.NARRATION2.Trim();
                txtNarration3.Text = LDcboNarration.NARRATION3.Trim();
                txtNarration4.Text = LDcboNarration.NARRATION4.Trim();
            }
        }

        private void btnBasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Str1 of the chosen special JV row; only the value "Y" makes the book type and
                // settlement number count for this request.
                specialJv = ((tblld)cboSpecialJV.SelectedItem).Str1;
                specialBkpTyp = string.Empty;
                int settlementNo = 0;
                // When special JV is not "Y", specialBkpTyp stays empty and the settlement number
                // stays 0. A blank settlement box also gives 0. Non-numeric text makes
                // Convert.ToInt32 throw, and the catch below logs it without sending a request.
                if (specialJv == "Y")
                {
                    specialBkpTyp = ((BookTypeDet)cboBkpTyp.SelectedItem).CGROUPCODE;
                    if (txtSettle.Text != "")
                        settlementNo = Convert.ToInt32(txtSettle.Text);
                }
                DateTime tcFilterdate = Convert.ToDateTime(dtStartDt.EditValue);
                // Pads the series code on the right to five characters, so "AB" is sent as "AB"
                // plus three spaces; longer codes are sent unchanged.
                tcSeriescode = ((getSeriesmaster)cboSeriesCode.SelectedItem).SERIESCODE.PadRight(5);
                // The series tag is always "JV" for this request.
                tcSeriestag = "JV";
                tcExchcode = ((getExchangemaster)cboExch.SelectedItem).CODE;
                tcNarrationline1 = txtNarration1.Text;
                tcNarrationline2 = txtNarration2.Text;
                tcNarrationline3 = txtNarration3.Text;
                tcNarrationline4 = txtNarration4.Text;
                tcSpecialjv = specialJv;
                // The offset account and the special book type code are both sent empty.
                tcOffsetaccount = string.Empty;
                DateTime tcEntrydate = Convert.ToDateTime(dtEntryDt.EditValue);
                tcSpecialbooktypecode = string.Empty;
                int settlementNo1 = settlementNo;
                // The file entry summary argument is always sent as 0.
                int tcFileentrysummary = 0;
                tcChargesfilter = new List<ModSubScrpLookup>();
                // Takes the rows bound to the lookup grid and keeps only those with NSelect
                // ticked; Where is evaluated when the loop below runs.
                tcChargesfilter = grdlookup.ItemsSource as List<ModSubScrpLookup>;
                tcChargesfilter = tcChargesfilter.Where(p => p.NSelect == true);
                tcCharges = string.Empty;
                // Each ticked code is followed by a comma, so codes A1 and B2 give "A1,B2,", and
                // no ticked rows give an empty string.
                foreach (ModSubScrpLookup item in tcChargesfilter)
                {
                    tcCharges = tcCharges + item.cchargecode + ",";
                }

                tcFilepath = string.Empty;

                // The loading indicator is cleared by loWebSrv_GetSubScrpChargeCompleted when the
                // reply arrives.
                base.IsLoading = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                // The handler is attached before the call so the completion cannot be missed; the
                // handler then detaches itself.
                loWebSrv.GetSubScrpChargeCompleted += new EventHandler<DayToDayProxy.GetSubScrpChargeCompletedEventArgs>(loWebSrv_GetSubScrpChargeCompleted);
                loWebSrv.GetSubScrpChargeAsync(tcFilterdate, tcFileentrysummary, tcFilepath, tcSeriescode, tcSeriestag, tcExchcode, tcNarrationline1, tcNarrationline2, tcNarrationline3, tcNarrationline4, tcSpecialjv, tcOffsetaccount, tcEntrydate, tcSpecialbooktypecode, settlementNo1, tcCharges);

            }
            catch (Exception ex)
            {
                // Reached, for example, when a combo has no selection, because casting a null
                // SelectedItem and reading its member throws; no request is sent in that case.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Export Click
        /// </summary>
        private void ExportClick()
        {
            // Records the export in option history; no completion handler is attached for this
            // call.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            MenuName = "Subscription Charges - Subscription Charges Debit - Export Click";
            mOptionHistory.OptionHistoryAsync("PersonalAddonII", MenuName, 2590);

            // The prompt is shown before the save dialog, and its result is not checked.
            ErrorWindow.Result confirmation = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Btn);
            try
            {
                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.zip";
                objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                // Path.GetFileName drops any directory from the returned output name, and ".dat"
                // is swapped for ".zip", so "charges.dat" becomes "charges.zip".
                objSFD.DefaultFileName = Path.GetFileName(tcFilename).Replace(".dat", "") + ".zip";
                objSFD.FilterIndex = 1;
                BinaryWriter loWriteFile;
                ErrorWindow.Result mConresult;
                if (objSFD.ShowDialog() == true)
                {
                    // Writes the stored zip bytes unchanged. If no refresh has completed, mZipFile
                    // is null, Write throws, and the catch below logs the error.
                    loWriteFile = new BinaryWriter(objSFD.OpenFile());
                    loWriteFile.Write(mZipFile);
                    loWriteFile.Close();
                    // Answering Yes passes the saved file's path to DeCompressor.UnZipFileOpen.
                    mConresult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.YesNo);
                    if (mConresult == ErrorWindow.Result.Yes)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Info Click
        /// </summary>
        private void InfoClick()
        {
            // Shows the shortcut list that ShortCutBind filled.
            base.ShowShortcutKeyInfo = true;
        }

        void DockLayout_DockItemCollapsed(object sender, DevExpress.Xpf.Docking.Base.DockItemCollapsedEventArgs e)
        {
            // Collapsing the dock item turns off the four toolbar buttons;
            // DockLayout_DockItemExpanded turns them back on.
            EnableDisableCrud(false);
        }

        #endregion
        #region Excel Export

        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Unlike refresh, this handler clears the loading flag itself, because the grid
                // export runs synchronously.
                base.IsLoading = true;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                MenuName = "Subscription Charges - Subscription Charges Debit - Excel Click";
                // The handler detaches itself when the history call completes.
                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("PersonalAddonII", MenuName, 2590);

                GridControl grdPrint = grDpChargesI;
                sRepHdr = string.Empty;
                lcExcelFilename = string.Empty;
                lcSheetName = string.Empty;
                lcFieldname = string.Empty;
                lcColorStyle = string.Empty;
                // The report header carries the current financial year and ends with a pipe.
                sRepHdr = "Subscription Charges Debit for F.Y.: " + CurrentCompany.FinancialYear + "|";
                lcExcelFilename = "SubscriptionCharges.xml";
                lcSheetName = "Subscription Charges Debit";
                lcFieldname = "ACCTNAME";
                lcColorStyle = "Cyan";
                // ItemsSource is null until a refresh has bound rows, so exporting before that
                // only shows a message.
                if (grdPrint.ItemsSource != null)
                {
                    lcStr = ExportToExcel.ExportDataGrid(grdPrint, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    // Any non-blank text returned by the export is shown to the user. Text
                    // containing the file-access phrase is swapped for a shorter notice that the
                    // file is already open.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        if (lcStr.Contains("The process cannot access the file"))
                            lcStr = "File Already Open Cannot Save the File";
                        MessageHelper.Show(lcStr, "Excel");
                    }
                }
                else
                    MessageHelper.Show("No records found for Export to Excel");
                base.IsLoading = false;
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Control Click Events"

        /// <summary>
        /// File Generate CBO Key Down
        /// </summary>
        private void cboFileGen_KeyDown(object sender, KeyEventArgs e)
        {
            // Any key toggles the popup: closed if open, opened if closed. The three combo
            // handlers below behave the same way.
            if (cboFileGen.IsPopupOpen)
                cboFileGen.ClosePopup();
            else
                cboFileGen.ShowPopup();
        }

        /// <summary>
        /// Special JV CBO Key Down
        /// </summary>
        private void cboSpecialJV_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboSpecialJV.IsPopupOpen)
                cboSpecialJV.ClosePopup();
            else
                cboSpecialJV.ShowPopup();
        }

        /// <summary>
        /// Exchange CBO Key Down
        /// </summary>
        private void cboExch_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboExch.IsPopupOpen)
                cboExch.ClosePopup();
            else
                cboExch.ShowPopup();
        }

        /// <summary>
        /// Exchange CBO Lost Focus
        /// </summary>
        private void cboExch_LostFocus(object sender, RoutedEventArgs e)
        {
            // Reads the chosen exchange code. The book type list is then requested only when
            // special JV is at index 0 and the book type combo is enabled. The & evaluates both
            // sides but gives the same result as &&.
            Exch = ((getExchangemaster)cboExch.SelectedItem).CODE;
            if (cboSpecialJV.SelectedIndex == 0 & cboBkpTyp.IsEnabled)
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.BookTypeCodeCompleted += new EventHandler<DayToDayProxy.BookTypeCodeCompletedEventArgs>(loWebSrv_BookTypeCodeCompleted);
                // The book type request is keyed by the exchange code and the current firm number.
                loWebSrv.BookTypeCodeAsync(Exch, CurrentCompany.Firmnumber);
            }
        }

        /// <summary>
        /// CBO Book Type Key Down
        /// </summary>
        private void cboBkpTyp_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboBkpTyp.IsPopupOpen)
                cboBkpTyp.ClosePopup();
            else
                cboBkpTyp.ShowPopup();
        }

        /// <summary>
        /// Dock Layout Hide
        /// </summary>
        private void DockLayout_DockItemHidden(object sender, DevExpress.Xpf.Docking.Base.ItemEventArgs e)
        {
            EnableDisableCrud(false);
        }

        /// <summary>
        /// Dock Layout Expand
        /// </summary>
        private void DockLayout_DockItemExpanded(object sender, DevExpress.Xpf.Docking.Base.DockItemExpandedEventArgs e)
        {
            EnableDisableCrud(true);
        }

        /// <summary>
        /// CBO Narration Pop Up Closed
        /// </summary>
        private void cboNarration_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            fnNarrationClosed();
        }

        /// <summary>
        /// CBO Narration Selected Index Changed
        /// </summary>
        private void cboNarration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            fnNarrationClosed();
        }

        /// <summary>
        /// CBO Special JV Lost Focus
        /// </summary>
        private void cboSpecialJV_LostFocus(object sender, RoutedEventArgs e)
        {
            // Index 0 enables the book type combo and settlement box. Other selections leave both
            // as they were, so once enabled they stay enabled.
            if (cboSpecialJV.SelectedIndex == 0)
            {
                cboBkpTyp.IsEnabled = true;
                txtSettle.IsEnabled = true;
            }
        }

        /// <summary>
        /// Enable or Disable Crud Buttons
        /// </summary>
        /// <param name="IsEnable"></param>
        private void EnableDisableCrud(bool IsEnable)
        {
            // All four toolbar buttons are switched together by the dock collapse, hide and expand
            // handlers.
            Crud.EnableButton(ButtonType.Refresh, IsEnable);
            Crud.EnableButton(ButtonType.ExportToExcel, IsEnable);
            Crud.EnableButton(ButtonType.Export, IsEnable);
            Crud.EnableButton(ButtonType.Info, IsEnable);
        }
        #endregion
        /// <summary>
        /// Completed Option History Service Event
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches the handler so the client does not keep a reference to this screen after
            // the history call finishes.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        #region "Data Completed Events"

        void loWebSrv_getlookupCompleted(object sender, DayToDayProxy.getlookupCompletedEventArgs e)
        {
          
            // Clears the loading flag set by FillData. Because both FillData requests clear it,
            // the flag goes off as soon as either reply arrives.
            base.IsLoading = false;
            // Reset before decoding, so a failed reply leaves lo null and the grid keeps its
            // previous rows.
            lo = null;
            loWebSrv.getlookupCompleted -= new EventHandler<DayToDayProxy.getlookupCompletedEventArgs>(loWebSrv_getlookupCompleted);
            try
            {
                // The charge lookup reply fills only the charge grid; the combos are filled in
                // loWebSrv_FillSubscriptionChargesCompleted.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ModSubScrpLookup>>(e.Result, out lo))
                {
                    grdlookup.ItemsSource = lo;
                }
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completed Event of Book Type Service
        /// </summary>
        void loWebSrv_BookTypeCodeCompleted(object sender, DayToDayProxy.BookTypeCodeCompletedEventArgs e)
        {
            // Detaches itself first, so a later lost-focus request attaches a fresh handler and is
            // not handled twice.
            loWebSrv.BookTypeCodeCompleted -= new EventHandler<DayToDayProxy.BookTypeCodeCompletedEventArgs>(loWebSrv_BookTypeCodeCompleted);
            base.IsLoading = false;
            _BkTyp = null;
            // Binds the returned book types only when the reply has no error and decodes to a
            // non-null list.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<BookTypeDet>>(e.Result, out _BkTyp))
            {
                if (_BkTyp != null)
                {
                    cboBkpTyp.ItemsSource = _BkTyp;
                    // Shows CBOOKTYPE but keeps CGROUPCODE as the value, which refresh reads from
                    // the selected item; the first row is preselected.
                    cboBkpTyp.DisplayMember = "CBOOKTYPE";
                    cboBkpTyp.ValueMember = "CGROUPCODE";
                    cboBkpTyp.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// Completed Event of Fill Subcription Charge
        /// </summary>
        void loWebSrv_FillSubscriptionChargesCompleted(object sender, DayToDayProxy.FillSubscriptionChargesCompletedEventArgs e)
        {
            base.IsLoading = false;
            loWebSrv.FillSubscriptionChargesCompleted -= new EventHandler<DayToDayProxy.FillSubscriptionChargesCompletedEventArgs>(loWebSrv_FillSubscriptionChargesCompleted);
            try
            {
                // Reset so a failed decode leaves the combos untouched.
                lstContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer))
                {
                    // The combos are filled from this reply alone. Both requests go out together
                    // from FillData and can complete in either order.
                    if (lstContainer != null)
                    {
                        // Reads containers by fixed position: 0 narrations, 1 series, 2 the yes/no
                        // rows, 5 exchanges and 6 beneficiary settlement charges. Positions 3 and
                        // 4 are not read here.
                        cboNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(lstContainer[0].ListItem);
                        cboNarration.DisplayMember = "CODE";
                        cboNarration.ValueMember = "CODE";
                        cboSeriesCode.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(lstContainer[1].ListItem);
                        cboSeriesCode.DisplayMember = "SERIESCODE";
                        cboSeriesCode.ValueMember = "SERIESCODE";
                        cboSeriesCode.SelectedIndex = 0;
                        listYesNo = DeCompressor.Execute<List<tblld>>(lstContainer[2].ListItem);
                        // The same yes/no list feeds two combos: file generation starts at index 0
                        // and special JV at index 1.
                        cboFileGen.ItemsSource = listYesNo;
                        cboFileGen.DisplayMember = "Str2";
                        cboFileGen.ValueMember = "Str1";
                        cboFileGen.SelectedIndex = 0;
                        cboSpecialJV.ItemsSource = listYesNo;
                        cboSpecialJV.DisplayMember = "Str2";
                        cboSpecialJV.ValueMember = "Str1";
                        cboSpecialJV.SelectedIndex = 1;
                        cboExch.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(lstContainer[5].ListItem);
                        cboExch.DisplayMember = "CODE";
                        cboExch.ValueMember = "CODE";
                        // Preselects the first exchange, which refresh reads and cboExch_LostFocus
                        // sends with the book type request.
                        cboExch.SelectedIndex = 0;

                        lcBenSettleCharges = DeCompressor.Execute<List<BeneficarySettlementCharges>>(lstContainer[6].ListItem);

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completed EVNet of Get Subscription Charges
        /// </summary>
        void loWebSrv_GetSubScrpChargeCompleted(object sender, DayToDayProxy.GetSubScrpChargeCompletedEventArgs e)
        {
            base.IsLoading = false;
            loWebSrv.GetSubScrpChargeCompleted -= new EventHandler<DayToDayProxy.GetSubScrpChargeCompletedEventArgs>(loWebSrv_GetSubScrpChargeCompleted);
            try
            {
                // Decodes the reply into mobject only when there is no error; this overload also
                // receives e.Error.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mobject))
                {
                    // Kept for ExportClick, which derives the default zip file name from it.
                    tcFilename = e.tcOutputfile;
                    lstSubScripChg = DeCompressor.Execute<List<ModSubScrpDet>>(mobject[0].ListItem);
                    // Container 1 is kept as raw bytes for ExportClick and is also unzipped below
                    // for the import tab.
                    mZipFile = mobject[1].ListItem;
                    grDpChargesI.ItemsSource = lstSubScripChg;
                    // Compares the displayed text of the file generation combo, which is its Str2
                    // member, with "No".
                    if (cboFileGen.Text == "No")
                    {
                        byte[] tempData = null;
                        tempData = DeCompressor.UnZipData(DeCompressor.Execute<clsZipFile>(mobject[1].ListItem));
                        // The unzipped bytes are handed to a new PaymentImport, shown as an extra
                        // tab titled "Import JV Entries".
                        paymentImport = new Import.PaymentImport(tempData, "ImportUtil742", true, null, "", "");
                        base.AddTabItem(paymentImport, "Import JV Entries");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Data Initialize Events"

        /// <summary>
        /// Fill Data
        /// </summary>
        private void FillData()
        {
            // Cleared by whichever of the two completion handlers runs first.
            base.IsLoading = true;

            // Both date pickers accept dates from the company's financial year start up to today.
            dtStartDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            dtStartDt.MaxValue = DateTime.Today;
            dtEntryDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            dtEntryDt.MaxValue = DateTime.Today;

            // Both requests share this one client, each with its own completion handler, and their
            // replies may arrive in either order.
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.FillSubscriptionChargesCompleted += new EventHandler<DayToDayProxy.FillSubscriptionChargesCompletedEventArgs>(loWebSrv_FillSubscriptionChargesCompleted);
            loWebSrv.FillSubscriptionChargesAsync();

            loWebSrv.getlookupCompleted += new EventHandler<DayToDayProxy.getlookupCompletedEventArgs>(loWebSrv_getlookupCompleted);
            loWebSrv.getlookupAsync();
        }

        #endregion

        /// <summary>
        /// Title text for the screen.
        /// </summary>
        public string GetTitle()
        {
            return "Subscription Charges";
        }

        /// <summary>
        /// Focus target when the screen is activated, matching the control focused by the
        /// constructor.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtEntryDt; }
        }

        public void Dispose()
        {

            // Aborts any pending calls and detaches every completion handler, so a late reply
            // cannot call back into this disposed screen.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.GetSubScrpChargeCompleted -= new EventHandler<DayToDayProxy.GetSubScrpChargeCompletedEventArgs>(loWebSrv_GetSubScrpChargeCompleted);
                loWebSrv.FillSubscriptionChargesCompleted -= new EventHandler<DayToDayProxy.FillSubscriptionChargesCompletedEventArgs>(loWebSrv_FillSubscriptionChargesCompleted);
                loWebSrv.getlookupCompleted -= new EventHandler<DayToDayProxy.getlookupCompletedEventArgs>(loWebSrv_getlookupCompleted);
                loWebSrv.BookTypeCodeCompleted -= new EventHandler<DayToDayProxy.BookTypeCodeCompletedEventArgs>(loWebSrv_BookTypeCodeCompleted);
                
                loWebSrv = null;
            }
            // The add-on client is aborted and its history handler detached in the same way.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Drops the cached lists, zip bytes and import screen.
            LDcboNarration = null;
            tcFilename = null;
            mZipFile = null;
            mobject = null;
            lstSubScripChg = null;
            paymentImport = null;
            lstShortcutInfo = null;
            tcChargesfilter = null;
            lo = null;
            _BkTyp = null;
            lstContainer = null;
            lcBenSettleCharges = null;
            listYesNo = null;

            // Unbinds every combo and grid before the control references are cleared at the end.
            cboNarration.ItemsSource = null;
            grdlookup.ItemsSource = null;
            cboBkpTyp.ItemsSource = null;
            cboNarration.ItemsSource = null;
            cboSeriesCode.ItemsSource = null;
            cboFileGen.ItemsSource = null;
            cboSpecialJV.ItemsSource = null;
            cboExch.ItemsSource = null;
            grDpChargesI.ItemsSource = null;
            MenuName = null;

            // Clears the request parameters and the Excel and column spec strings.
            tcFilename = null;
            specialJv = null;
            specialBkpTyp = null;
            tcSeriescode = null;
            tcSeriestag = null;
            tcExchcode = null;
            tcNarrationline1 = null;
            tcNarrationline2 = null;
            tcNarrationline3 = null;
            tcNarrationline4 = null;
            tcSpecialjv = null;
            tcOffsetaccount = null;
            tcSpecialbooktypecode = null;
            tcCharges = null;
            tcFilepath = null;

            sRepHdr = null;
            lcExcelFilename = null;
            lcSheetName = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            Exch = null;

            // DockLayout is checked for null before its handlers are detached; the field itself is
            // set to null further down.
            if (this.DockLayout != null)
            {
                DockLayout.DockItemCollapsed -= new DevExpress.Xpf.Docking.Base.DockItemCollapsedEventHandler(DockLayout_DockItemCollapsed);
                DockLayout.DockItemExpanded -= new DevExpress.Xpf.Docking.Base.DockItemExpandedEventHandler(DockLayout_DockItemExpanded);
                DockLayout.DockItemHidden -= new DevExpress.Xpf.Docking.Base.DockItemEventHandler(DockLayout_DockItemHidden);
            }

            // Control event handlers are detached while the controls are still referenced, which
            // is why the control fields are nulled only after this.
            cboFileGen.KeyDown -= new KeyEventHandler(cboFileGen_KeyDown);
            cboSpecialJV.KeyDown -= new KeyEventHandler(cboSpecialJV_KeyDown);
            cboSpecialJV.LostFocus -= new RoutedEventHandler(cboSpecialJV_LostFocus);
            cboExch.KeyDown -= new KeyEventHandler(cboExch_KeyDown);
            cboExch.LostFocus -= new RoutedEventHandler(cboExch_LostFocus);
            cboBkpTyp.KeyDown -= new KeyEventHandler(cboBkpTyp_KeyDown);
            cboNarration.PopupClosed -= new ClosePopupEventHandler(cboNarration_PopupClosed);
            cboNarration.SelectedIndexChanged -= new RoutedEventHandler(cboNarration_SelectedIndexChanged);
            // Releases the references to the named XAML elements last, after every step above that
            // still used them.
            layoutRoot = null;
            DockLayout = null;
            pDpChg = null;
            lytEntryMkt = null;
            dtEntryDt = null;
            dtStartDt = null;
            lytFilePerScrip = null;
            lyiFileGen = null;
            cboFileGen = null;
            lyiPerScpBlank = null;
            cboSeriesCode = null;
            lytSeriesCredit = null;
            lyiSpecialJV = null;
            cboSpecialJV = null;
            lytExchBookType = null;
            cboExch = null;
            cboBkpTyp = null;
            lytSettleExclPOA = null;
            lyiSettlement = null;
            txtSettle = null;
            lgGrid = null;
            grdlookup = null;
            colChgCode = null;
            colChgDesc = null;
            chkDefault = null;
            grVwlookup = null;
            lytNarrBtnsFlip = null;
            lyiNarration = null;
            cboNarration = null;
            Crud = null;
            myFlipper = null;
            NarGrp = null;
            txtNarration1 = null;
            txtNarration2 = null;
            txtNarration3 = null;
            txtNarration4 = null;
            pLogDet = null;
            grDpChargesI = null;
            grVwDpChargesI = null;
        }
    }
}
