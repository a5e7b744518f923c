/*
 * Maintains scrip charge exception records in a DevExpress WPF form that runs in one of three
 * modes, chosen by the menu option string passed to the constructor. "brExtraCharg2958" shows
 * scrip-wise turnover charges, "brCompanyMas2712" shows OFS participation fields, and any other
 * value shows the charge-exception fields. The constructor sets the mode, wires the two search
 * windows, then requests role, lookup and first-record data. Every service request here is
 * asynchronous, so controls are filled later by the matching Completed handlers. Records are paged
 * one at a time, listed in browse and search windows, exported to Excel, and saved or deleted
 * through one update call whose kind comes from CurrCRUDState. The last fetched list,
 * loScripChargesException, is shared by the form, browse, search and Excel paths, and mClient is
 * replaced by a new client before its requests.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using System.Xml;
using System.Xml.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using FenraTo.ServiceReference1;
using AppControls;
using TalteTra;
using FenraTo.UtilityServiceProxy;
using FenraTo.DayToDayProxy;

namespace FenraTo.Master.ExtraChargesMaster
{
    public partial class ScripChargesException : AppControls.BaseControl, IBaseControl
    {
        #region Variables
        /// <summary>
        /// Pager state. CurrentRecordNumber holds the record number picked in the search window and
        /// ln_RecNo the position last requested from the pager or browse grid. ln_MaxRecNo is the
        /// total count the server returns in vCount, which sizes the pager.
        /// </summary>
        int? CurrentRecordNumber = 1;int? ln_RecNo = 1;int ln_MaxRecNo = 0;
        /// <summary>
        /// Toolbar rights. Add, Edit and Delete start false and are read from the vCBDetail string
        /// when the lookup reply arrives. Search stays true until Dispose, and all four are passed
        /// to BtnEnableDissable whenever the toolbar is reset.
        /// </summary>
        bool Add = false, Edit = false, Delete = false, Search = true;
        /// <summary>
        /// Group code of the book type whose name matches the combo text; set in
        /// cboBookType_SelectedIndexChanged.
        /// </summary>
        string lcBooktypecode = string.Empty;
        /// <summary>
        /// Charge code captured when editing begins and sent as icOldChargecode, so the update call
        /// receives both the old and the new code; cleared after a successful update.
        /// </summary>
        string lcOldChargeCode = string.Empty;
        /// <summary>
        /// CurrCRUDState is set to Inserted, Updated or Deleted by the crud delegates; it decides
        /// the option number in Assign and the follow-up in the update reply. The other strings are
        /// pipe-separated column specs that the column generators fill and pass to
        /// SearchBox.Generate, where entries line up by position.
        /// </summary>
        string CurrCRUDState = string.Empty,FieldHeader = string.Empty,FieldName = string.Empty,ColumnVisible = string.Empty,ColumnWidth = string.Empty,DataType = string.Empty,ColumnSummary = string.Empty;
        /// <summary>
        /// Exchange list from the lookup reply, bound to the exchange combo.
        /// </summary>
        public List<ExchangeMaster> lstExchange;
        /// <summary>
        /// Scratch strings shared across methods. lcExchange and lcScripCode carry the search keys,
        /// lcSql holds generated SQL, and p_Error is passed to the data-table call and cleared
        /// around it.
        /// </summary>
        string lcExchCode = string.Empty, lcSecurityCode = string.Empty,lcChargeCode = string.Empty, lo_MsgStr = string.Empty,lcSql = string.Empty,p_Error = string.Empty,lcExchange = string.Empty,lcScripCode = string.Empty;
        /// <summary>
        /// lcStartDate and lcEndDate hold the formatted dates for the duplicate check, and sRepHdr,
        /// lcFieldname and lcColorStyle configure the Excel export. tcSubString holds the SQL
        /// filter clause built from a search-window letter button, and lcFilter holds that button's
        /// caption.
        /// </summary>
        string lcStartDate = string.Empty,lcEndDate = string.Empty,sRepHdr = string.Empty,lcFieldname = string.Empty,lcColorStyle = string.Empty,lcStr = string.Empty,tcSubString = string.Empty,lcFilter = string.Empty,lcMenuOption = string.Empty;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        UtilityServiceProxy.UtilityServiceClient mUtilClient = null;
        /// <summary>
        /// Last parameter object built by Assign; rebuilt on every save, delete or duplicate-check
        /// follow-up.
        /// </summary>
        ScripChgsExceptionParam ScripChgsExcParam = null;
        /// <summary>
        /// Result list of the latest record request or search. After a paged fetch the form binds
        /// its first row, while FillRecords and GenerateExcelFile use its Count to choose between
        /// reusing it and asking the server again.
        /// </summary>
        public List<GetScripChargesException> loScripChargesException;
        /// <summary>
        /// Charge code list and the matches found in it while typing a charge code in
        /// leChargesCode_Key.
        /// </summary>
        List<GetExtraCodeMaster> loExtChgs = null;
        List<GetExtraCodeMaster> _lo = null;
        List<ListContainer> mListContainer = null;
        List<GetClientScripName> loClientScripName = null;
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Scrip rows for the security code picker, decoded in
        /// mClient_getClientScripCompanyCompleted.
        /// </summary>
        List<GetClientScripCompany> ListOffset = null;
        /// <summary>
        /// Rows from the duplicate-check query; any row means the record already exists.
        /// </summary>
        List<tblld> pics1 = null;
        /// <summary>
        /// Start date shown when editing begins, sent as idOldstartdate so the server also gets the
        /// start date as it was before the edit; holds the construction time until then.
        /// </summary>
        DateTime tdOldstartdate = DateTime.Now;
        /// <summary>
        /// Financial year bounds, parsed once at construction from the company's dd/MM/yyyy strings
        /// with the en-GB culture. ParseExact throws if either string has another layout, and then
        /// the form cannot be built. ValidateControls checks start and end dates against these
        /// bounds.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate,"dd/MM/yyyy",new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate,"dd/MM/yyyy",new System.Globalization.CultureInfo("en-GB"));
        
        /// <summary>
        /// Service clients. mClient is replaced by a new master client before most requests,
        /// loWebSrv serves the duplicate-check query, and locontract serves the role check.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        ServiceReference1.Service1Client loWebSrv = null;
        DayToDayProxy.DayToDayServiceClient locontract = null;

        /// <summary>
        /// mBrowseBox and mSearchBox only generate columns onto other grids. mExcelBox is the
        /// browse and export grid and is recreated for each browse or Excel run.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        SearchBox mExcelBox = new SearchBox();
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// mPSearchBox lists saved records for the Find button, and mClientSearch lists scrips for
        /// picking a security code while adding.
        /// </summary>
        LDSearchWindow mPSearchBox = new LDSearchWindow();
        LDSearchWindow mClientSearch = new LDSearchWindow();
        #endregion
        /// <summary>
        /// lcMenuOption must be set before ShortCutBind and Pageload read it, and the search-window
        /// handlers are attached once here. The loads that follow are asynchronous, so the form
        /// fills in as their replies arrive rather than when the constructor returns.
        /// </summary>
        public ScripChargesException(string lcOption)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            lcMenuOption = lcOption;

            ShortCutBind();

            mPSearchBox.Closed += new EventHandler(mPSearchBox_Closed);
            mPSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mPSearchBox_SearchDone);

            mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);

            Pageload();
            //----Check User Role
            CheckRole();
            // Starts in view mode: the main editors are locked before any record is bound.
            EnableDisable(true);
            GetBasicDetails();
            // The Normal request binds the first record and sizes the pager from the returned
            // count.
            FillRecords("Normal");
            CrudNavigation();
        }

        #region Methods
        /// <summary>
        /// Configures the layout for the mode. Turnover mode hides the security, date, charge and
        /// OFS groups and shows symbol, futures and options charges and the valid-upto date. OFS
        /// mode hides the exchange and charge groups, shows the OFS fields and starts the book type
        /// load. The default mode leaves visibility unchanged and only sets the titles.
        /// </summary>
        private void Pageload()
        {
            if (lcMenuOption == "brExtraCharg2958") // TO 
            {
                TabHeader = "Scrip Wise TurnOver Charges";
                lymaingrp.Header = "Scrip Wise TurnOver Charges";
                lymaingrp1.Header = "Scrip Wise TurnOver Charges";
                lygrpCharge.Visibility = lyonlypoa.Visibility = lyblockpercentage.Visibility = lyledgercredit.Visibility = lycutofrateTime.Visibility = lycutofrate.Visibility = lybuybuyrate.Visibility = lyrecord.Visibility = booktype.Visibility = lyEndDate.Visibility = lyStartDate.Visibility = lytSecurity.Visibility = lytScripName.Visibility = System.Windows.Visibility.Collapsed;
                lySymbol.Visibility = lyNFUTCHARGES.Visibility = lyNOPTCHARGES.Visibility = lyDVALIDUPTO.Visibility = System.Windows.Visibility.Visible;
            }
            else if (lcMenuOption == "brCompanyMas2712") // COMPANY MASTER
            {
                TabHeader = "OFS Participation Master-Main window";
                lymaingrp.Header = "OFS Participation Master";
                lymaingrp1.Header = "OFS Participation Master";
                lyitmexch.Visibility = ccboExchange.Visibility = lygrpCharge.Visibility = System.Windows.Visibility.Collapsed;
                booktype.Visibility = lyrecord.Visibility = lybuybuyrate.Visibility = lyledgercredit.Visibility = lyblockpercentage.Visibility = lycutofrate.Visibility = lycutofrateTime.Visibility = lyonlypoa.Visibility = System.Windows.Visibility.Visible;
                // Only the OFS mode uses book types, so only it requests them.
                FillExch();
            }
            else
            {
                TabHeader = "Scrip Charges Exception-Main window";
                lymaingrp.Header = "Scrip Charges Exception";
                lymaingrp1.Header = "Scrip Charges Exception";
            }
        }

        /// <summary>
        /// Builds the shortcut help list shown in the info panel. STr4 on Add, Edit and Delete
        /// carries a code: SCRIPTOCHARGES in turnover mode and SCRIPCHARGESEXCEPTION in both other
        /// modes.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = lcMenuOption == "brExtraCharg2958" ? "SCRIPTOCHARGES" : (lcMenuOption == "brCompanyMas2712" ? "SCRIPCHARGESEXCEPTION" : "SCRIPCHARGESEXCEPTION") });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = lcMenuOption == "brExtraCharg2958" ? "SCRIPTOCHARGES" : (lcMenuOption == "brCompanyMas2712" ? "SCRIPCHARGESEXCEPTION" : "SCRIPCHARGESEXCEPTION") });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = lcMenuOption == "brExtraCharg2958" ? "SCRIPTOCHARGES" : (lcMenuOption == "brCompanyMas2712" ? "SCRIPCHARGESEXCEPTION" : "SCRIPCHARGESEXCEPTION") });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Sets five toolbar buttons at once. Callers pass the rights flags plus false for Save to
        /// return the toolbar to its browse state.
        /// </summary>
        private void BtnEnableDissable(bool Add, bool Edit, bool Delete, bool Search, bool Save)
        {
            crud.SetEnable(ButtonType.Insert, Add);
            crud.SetEnable(ButtonType.Edit, Edit);
            crud.SetEnable(ButtonType.Delete, Delete);
            crud.SetEnable(ButtonType.Search, Search);
            crud.SetEnable(ButtonType.Save, Save);
        }

        /// <summary>
        /// Handles Space on a popup editor; other keys pass through untouched.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)  //For Hiding and unhiding the popup
        {
            Control cc = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (cc is ComboBoxEdit)
                {
                    ComboBoxEdit lcEdit = (ComboBoxEdit)cc;
                    if (lcEdit.IsPopupOpen == true)
                        lcEdit.ClosePopup();
                    else
                        lcEdit.ShowPopup();
                }
                if (cc is LookUpEditBase)
                {
                    LookUpEditBase lcEdit = (LookUpEditBase)cc;
                    if (lcEdit.IsPopupOpen == true)
                        lcEdit.ShowPopup();
                    else
                        lcEdit.ClosePopup();
                }
            }
        }

        /// <summary>
        /// Asks the day-to-day service whether the user may open this option, except for one
        /// built-in user id that skips the request. The answer arrives in
        /// locontract_RoleCheckCompleted.
        /// </summary>
        private void CheckRole()
        {
            if (CurrentUser.Userid!="LDBO")
            {                
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.RoleCheckAsync("SCRIPCHARGESEXCEPTION", "SCRIPCHARGESEXCEPTION", "SCRIPCHARGESEXCEPTION");
                locontract.RoleCheckCompleted +=new EventHandler<DayToDayProxy.RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
            }            
        }

        /// <summary>
        /// Compares the first entry of the result with the string "true"; any other value also
        /// shows a no-rights message. An error, a null result or an empty list leaves the form as
        /// it is, and exceptions are logged rather than shown.
        /// </summary>
        private void locontract_RoleCheckCompleted(object sender, DayToDayProxy.RoleCheckCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        if (e.Result[0].Equals("true"))
                        {
                            EnableDisable(true);
                        }
                        else
                        {
                            EnableDisable(true);
                            MessageBox.Show("User has not rights to access this option");
                        }
                    }                    
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets the scrip picker grid and lays out three columns, scrip code, name and demat,
        /// bound to OOWNCODE, FIBSACCT and DEMAT. The nth entry of each pipe-separated spec
        /// describes the nth column.
        /// </summary>
        public void ScripGridColumnGenerator()
        {
            try
            {
                //-- Task : 1 - If user has selected the Grid earlier --//
                mClientSearch.Columns.Clear();
                // Clearing the filter stops text left from an earlier search from hiding the new
                // rows.
                mClientSearch.GridControl.FilterString = string.Empty;

                //-- Task : 2 - Call the Header Generator for MasterGrid --//
                FieldHeader = "Scrip Code|Scrip Name|Demat";
                FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";
                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the parameter object for the update service from the form. Option is 1 for
        /// Inserted, 2 for Updated and 3 for any other state, which is Deleted on the delete path.
        /// Turnover mode reads symbol and valid-upto date and leaves the other dates at DateTime's
        /// default. The other modes read security code, start, end and record dates and the charge
        /// code, and leave the valid-upto date at the default.
        /// </summary>
        private ScripChgsExceptionParam Assign()
        {
            string lcsymbol = " ";
            DateTime ldDVALIDUPTO = new DateTime(), ldStartdate = new DateTime(), ldEnddate = new DateTime(), ldRecorddate = new DateTime();
            int Option = CurrCRUDState == "Inserted" ? 1 : CurrCRUDState == "Updated" ? 2 : 3;
            lcExchCode = ccboExchange.Text.Trim();
           

            if (lcMenuOption.Equals("brExtraCharg2958"))  // T0
            {
                lcsymbol = ctxtSymbol.Text;
                ldDVALIDUPTO = Convert.ToDateTime(dtxtDVALIDUPTO.EditValue).Date;
            }
            else
            {
                lcSecurityCode = ctxtSecurityCode.Text.Trim();
                ldStartdate = Convert.ToDateTime(dtxtStart.EditValue).Date;
                ldEnddate = Convert.ToDateTime(dtxtEnd.EditValue).Date;
                ldRecorddate = Convert.ToDateTime(dtxtRecord.EditValue).Date;
                lcChargeCode = leChargesCode.Text.Trim();
            }

            ScripChgsExcParam = new ScripChgsExceptionParam()
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                icfinancialyear = CurrentCompany.FinancialYear.Substring(0, 4),
                icexchcode = lcExchCode,
                icscripcode = lcSecurityCode,
                idstartdate = ldStartdate,
                idenddate = ldEnddate,
                icchargecode = lcChargeCode,
                icOldChargecode = lcOldChargeCode,
                inoptionselected = Option,
                idOldstartdate = tdOldstartdate,
                icBooktypecode = Convert.ToString(cboBookType.EditValue),
                idRecorddate = ldRecorddate,
                inpurchaserate = Convert.ToDouble(txtbuybuyrate.Text),
                inCutoffrate = Convert.ToDouble(txtcutofrate.Text),
                inonlyledgercredit = Convert.ToDouble(chkledgercredit.IsChecked == true ? 1 : 0),
                inblockpercentage = Convert.ToDouble(txtblockpercentage.Text),
                iccutofftime = txtcutofrateTime.Text,
                inonlypoaclients = Convert.ToDouble(chkonlypoa.IsChecked == true ? 1 : 0),
                CSYMBOL = lcsymbol,
                NFUTCHARGES = txtNFUTCHARGES.Text,
                NOPTCHARGES = txNOPTCHARGES.Text,
                DVALIDUPTO = ldDVALIDUPTO,
            };

            return ScripChgsExcParam;
        }

        /// <summary>
        /// Collects error lines into lo_MsgStr and returns true only when no check adds a line. If
        /// any line exists, it cancels the crud transaction and shows all lines in one message box.
        /// Registered as the crud ValidateFunc.
        /// </summary>
        public bool ValidateControls()
        {
            bool llvalid = false;
            lo_MsgStr = string.Empty;

            // Exchange is required except in the OFS mode, where the exchange combo is hidden.
            if (!lcMenuOption.Equals("brCompanyMas2712"))
            {
                if (ccboExchange.DisplayText.Trim() == string.Empty)
                {
                    lo_MsgStr = "Exchange Code cannot be Left Empty" + Environment.NewLine;
                }
            }

            // Turnover mode requires the valid-upto date.
            if (lcMenuOption.Equals("brExtraCharg2958"))  // T0
            {
                if (dtxtDVALIDUPTO.DisplayText.Trim() == string.Empty)
                {
                    lo_MsgStr = "Valid UpTo Date cannot be Left Empty" + Environment.NewLine;
                }
            }

           

            // The remaining checks apply to the two modes that edit a security and dates.
            if (!lcMenuOption.Equals("brExtraCharg2958"))
            {
                if (ctxtSecurityCode.Text.Trim() == string.Empty)
                {
                    lo_MsgStr = lo_MsgStr + "Security Code cannot be Left Empty" + Environment.NewLine;
                }

                // A code with an empty name means the name lookup in
                // mClient_GetClientScripnNameCompleted found no match, so the code is reported as
                // not existing.
                if (ctxtSecurityCode.Text.Trim() != string.Empty & ctxtSecurityName.Text.Trim() == string.Empty)
                {
                    lo_MsgStr = lo_MsgStr + "Security Code does not exist in the Company Master" + Environment.NewLine;
                }

                // Menu option brExtraCharg1641 skips the financial-year range checks. In every
                // other mode that reaches here, a start or end date before ldStartsysdate or after
                // ldEndsysdate adds an error line.
                if (!lcMenuOption.Equals("brExtraCharg1641"))
                {
                    if ((dtxtStart.DateTime < ldStartsysdate) | (dtxtStart.DateTime > ldEndsysdate))
                    {
                        lo_MsgStr = lo_MsgStr + "Scrip Charges Exception Date Should fall between the Dates Specified in Setup Parameters" + Environment.NewLine;
                    }

                    if ((dtxtEnd.DateTime < ldStartsysdate) | (dtxtEnd.DateTime > ldEndsysdate))
                    {
                        lo_MsgStr = lo_MsgStr + "Scrip Charges Exception Date Should fall between the Dates Specified in Setup Parameters" + Environment.NewLine;
                    }
                }

                // A start date later than the end date is reported once, through this first
                // comparison.
                if (Convert.ToDateTime(dtxtStart.EditValue) > Convert.ToDateTime(dtxtEnd.EditValue))
                {
                    lo_MsgStr = lo_MsgStr + "Start Date should be Less than or Equal to End Date" + Environment.NewLine;
                }
                else
                {
                    if (dtxtEnd.DateTime < dtxtStart.DateTime)
                    {
                        lo_MsgStr = lo_MsgStr + "End Date Should be greater than the Startdate" + Environment.NewLine;
                    }
                }

                // Charge code is required except in OFS mode, which has no charge group.
                if (!lcMenuOption.Equals("brCompanyMas2712"))
                {
                    if (leChargesCode.Text.Trim() == string.Empty)
                    {
                        lo_MsgStr = lo_MsgStr + "Extra Charges Code cannot be Left Empty" + Environment.NewLine;
                    }
                }
            }
            
            if (lo_MsgStr != string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr, "Error");
                llvalid = false;
            }
            else
            {
                llvalid = true;
            }

            return llvalid;
        }

        /// <summary>
        /// Sets read-only state for two groups in opposite directions. True makes the main editors
        /// read-only while making security code, symbol, futures and options charges and valid-upto
        /// date writable; false does the reverse. Add and Edit adjust single editors after calling
        /// it with false.
        /// </summary>
        public void EnableDisable(bool status)
        {
            ccboExchange.IsReadOnly = ctxtSecurityName.IsReadOnly = dtxtStart.IsReadOnly = dtxtEnd.IsReadOnly = leChargesCode.IsReadOnly = ctxtChargeDescription.IsReadOnly = cboBookType.IsReadOnly = dtxtRecord.IsReadOnly = txtbuybuyrate.IsReadOnly = txtcutofrate.IsReadOnly = chkledgercredit.IsReadOnly = txtblockpercentage.IsReadOnly = chkonlypoa.IsReadOnly = txtcutofrateTime.IsReadOnly = status;
            ctxtSecurityCode.IsReadOnly = ctxtSymbol.IsReadOnly = txtNFUTCHARGES.IsReadOnly = txNOPTCHARGES.IsReadOnly = dtxtDVALIDUPTO.IsReadOnly = status == true ? false : true;
        }

        /// <summary>
        /// Requests exchange book types; mClient_getExchBookTypeComboCompleted fills the book type
        /// combo.
        /// </summary>
        private void FillExch()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getExchBookTypeComboCompleted += new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
            mClient.getExchBookTypeComboAsync(null);
        }

        private bool CommandValidate()
        {
            return true;
        }

        /// <summary>
        /// Requests lookup data under the key "SCRIP". The reply carries the extra charge codes,
        /// the exchange list and the rights string, all handled in
        /// mClient_GetPostingAccountDetailCompleted.
        /// </summary>
        private void GetBasicDetails()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetPostingAccountDetailCompleted += new EventHandler<GetPostingAccountDetailCompletedEventArgs>(mClient_GetPostingAccountDetailCompleted);
            mClient.GetPostingAccountDetailAsync("SCRIP", null);
        }

        /// <summary>
        /// Lays out the record search grid for the mode, with specs matching the browse grid except
        /// that the OFS set has no cut-off time column. Errors here are shown to the user rather
        /// than logged.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                //-- Task : 1 - If user has selected the Grid earlier --//
                mPSearchBox.Columns.Clear();
                mPSearchBox.Title = "Account Search";

                //-- Task : 2 - Call the Header Generator for MasterGrid --//
                if (lcMenuOption.Equals("brExtraCharg2958"))  // T0
                {
                    FieldHeader = "Exchange|Symbol|Future Chgs.|Option Chgs.|Valid UpTo";
                    DataType = "C|C|N6|N6|D";
                    FieldName = "EXCHANGE|CSYMBOL|NFUTCHARGES|NOPTCHARGES|DVALIDUPTO";
                    ColumnVisible = "Y|Y|Y|Y|Y";
                    ColumnWidth = "120|120|140|140|100";
                    ColumnSummary = "N|N|N|N|N";
                }
                else if (lcMenuOption.Equals("brCompanyMas2712"))
                {
                    FieldHeader = "Security Code|Security Name|Start Date|End Date|Booktype|Record Date|Buy Back Rate|Cut Off Rate|Only Ledger Credit|Block %|Only POA Clients";
                    FieldName = "SCODE|SNAME|STARTDATE|ENDDATE|BOKKTYPENAME|RECORDDATE|PURCHASERATE|CUTOFFRATE|inonlyledgercredit|inblockpercentage|inonlypoaclients";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "120|150|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|D|D|C|D|N2|N2|N|N2|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    FieldHeader = "Exchange|Security Code|Security Name|Start Date|End Date|Extra Charge Code|Extra Charge Description";
                    FieldName = "EXCHANGE|SCODE|SNAME|STARTDATE|ENDDATE|CHARGECODE|INTERNALDESCRIPTION";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|120|150|100|100|120|250";
                    DataType = "C|C|C|D|D|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N";
                }

                mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mPSearchBox.GridControl);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Doubles each single quote so a value can sit inside a quoted SQL literal, for example
        /// AB'C becomes AB''C; null stays null. Applied to each text value from the user or company
        /// that is concatenated into SQL.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Looks for a record with the same key before inserting. Outside OFS mode the key is firm,
        /// exchange, scrip, start date, end date and charge code; in OFS mode it is firm, scrip and
        /// dates. The SQL goes to the data-table service as UTF-16 bytes tagged ScripChgCodeExist.
        /// loWebSrv_LD_DataTableCompleted then reports a duplicate or goes on to the update call.
        /// </summary>
        private void CheckScripChgsCodeExist()
        {
            lcSql = string.Empty;
            p_Error = string.Empty;

            lcExchange = ccboExchange.Text;
            lcScripCode = ctxtSecurityCode.Text;
            // Dates are embedded as day, abbreviated month name and four-digit year; the month
            // name follows the current culture's formatting.
            lcStartDate = dtxtStart.DateTime.ToString("dd-MMM-yyyy");
            lcEndDate = dtxtEnd.DateTime.ToString("dd-MMM-yyyy");
            lcChargeCode = leChargesCode.Text;
            int ln_year = Convert.ToInt16(CurrentCompany.FinancialYear.Substring(0, 4));

            if (lcMenuOption.Equals("brCompanyMas2712"))
            {
                lcSql = lcSql + " Select tblCustscripmast.cScripcode as Str1 from tblScripchgexcept tblScripchgexcept Where tblScripchgexcept.cFirmnumber='" + SqlText(CurrentCompany.Firmnumber) + "'";
                lcSql = lcSql + " and tblCustscripmast.cScripcode = '" + SqlText(lcScripCode) + "'";
                lcSql = lcSql + " and tblCustscripmast.dStartdate = '" + lcStartDate + "'";
                lcSql = lcSql + " and tblCustscripmast.dEnddate = '" + lcEndDate + "'";
            }
            else
            {
                lcSql = lcSql + " Select tblScripchgexcept.cScripcode as Str1 from tblScripchgexcept tblScripchgexcept Where tblScripchgexcept.cFirmnumber='" + SqlText(CurrentCompany.Firmnumber) + "'";
                lcSql = lcSql + " and tblScripchgexcept.cExchcode = '" + SqlText(lcExchange) + "'";
                lcSql = lcSql + " and tblScripchgexcept.cScripcode = '" + SqlText(lcScripCode) + "'";
                lcSql = lcSql + " and tblScripchgexcept.dStartdate = '" + lcStartDate + "'";
                lcSql = lcSql + " and tblScripchgexcept.dEnddate = '" + lcEndDate + "'";
                lcSql = lcSql + " and tblScripchgexcept.cChargecode = '" + SqlText(lcChargeCode) + "'";
            }

            loWebSrv = ServiceFactory.CreateService1Client();
            loWebSrv.LD_DatatableCompleted += new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
            loWebSrv.LD_DatatableAsync(Encoding.Unicode.GetBytes(lcSql), p_Error, "ScripChgCodeExist");
        }
        #endregion

        #region "Basic Buttons CRUD/Excel/Browse etc Region"
        /// <summary>
        /// Connects the shared crud toolbar to this form. Each delegate records the CRUD state
        /// where relevant, calls the matching handler and returns true. The state must be set
        /// before the handler runs because Assign and the update reply both read it.
        /// </summary>
        private void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            crud.control = ccboExchange;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; BasicButtons_AddClick(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; BasicButtons_EditClick(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; BasicButtons_DeleteClick(null, null); return true; };
            crud.ExcelFunc = () => { BasicButtons_ExcelClick(null, null); return true; };
            crud.BrowseFunc = () => { BasicButtons_BrowseClick(null, null); return true; };
            crud.SearchFunc = () => { BasicButtons_FindClick(null, null); return true; };
            crud.SaveFunc = () => { BasicButtons_SaveClick(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            crud.ValidateFunc = ValidateControls;

            // Returns to view mode, reloads with a Normal request and puts the pager back on
            // record 1. The focus call is queued on the dispatcher, so it runs after the current
            // input handling finishes.
            crud.CancelFunc = () => {
                EnableDisable(true);
                ctxtSecurityCode.IsEnabled = false;
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() =>
                {
                    dtxtEnd.Focus();
                });
                return true;
            };
        }

        /// <summary>
        /// Shows the shortcut list built in ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Requests the record list, passing cCalledFor both as the call mode and as the user state
        /// so mClient_GetScripChgsExceptionCompleted knows how to use the reply. Browse and Excel
        /// first try the cached list: with more than one row they reuse it and return without a
        /// server call. Otherwise they show the loading panel and request with DirectCall true.
        /// Search also sets DirectCall, while Normal leaves it false; both send empty exchange and
        /// scrip keys.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {
                lcSql = string.Empty;
                bool DirectCall = false;
                bool ShowBottomBar = false;
                lcExchange = string.Empty;
                lcScripCode = string.Empty;
                // The start date currently in the editor is passed along as the date key.
                DateTime ldStartdate = dtxtStart.DateTime;
                IsLoading = true;
                EnableDisable(true);

                if ((cCalledFor == "Browse" || cCalledFor == "Excel"))
                {
                    if (loScripChargesException != null)
                    {
                        if (loScripChargesException.Count > 1)
                        {
                            IsLoading = false;
                            // Browse shows the cached rows in a new tab and queues focus onto the
                            // grid.
                            if (cCalledFor == "Browse")
                            {
                                IsLoading = false;
                                mExcelBox.GridControl.ShowLoadingPanel = false;
                                mExcelBox.GridControl.ItemsSource = loScripChargesException.Distinct().ToList();
                                mExcelBox.GridControl.View.FocusedRowHandle = 0;
                                this.Dispatcher.BeginInvoke(() =>
                                {
                                    mExcelBox.GridControl.Focus();
                                });
                                mExcelBox.GridView.ReportCode = "745";
                                AddTabItem(mExcelBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                            }
                            else if (cCalledFor == "Excel")
                            {
                                mExcelBox.Hide();
                                mExcelBox.GridControl.FilterString = string.Empty;
                                mExcelBox.GridControl.ShowLoadingPanel = false;
                                mExcelBox.GridControl.ItemsSource = loScripChargesException;
                            }
                            return;
                        }
                    }

                    if (cCalledFor == "Browse")
                    {
                        mExcelBox.GridControl.ShowLoadingPanel = true;
                    }
                    else if (cCalledFor == "Excel")
                    {
                        mExcelBox.Hide();
                        mExcelBox.GridControl.ShowLoadingPanel = true;
                    }

                    DirectCall = true;

                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    DirectCall = true;
                }



                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetScripChgsExceptionCompleted += new EventHandler<GetScripChgsExceptionCompletedEventArgs>(mClient_GetScripChgsExceptionCompleted);
                mClient.GetScripChgsExceptionAsync(null, DirectCall, ShowBottomBar, lcExchange, lcScripCode, ldStartdate, cCalledFor, lcMenuOption, cCalledFor);
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests one record for the form, with reply state Fetching. The pager passes a record
        /// number with empty keys, and the search window passes record number 0 with exchange,
        /// scrip and start date. Outside turnover mode ShowBottomBar is true only when both keys
        /// are non-empty.
        /// </summary>
        public void FetchRecords(int? RecordNumber, string lcExchange, string lcScripCode, DateTime ldStartDate)
        {
            try
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetScripChgsExceptionCompleted += new EventHandler<GetScripChgsExceptionCompletedEventArgs>(mClient_GetScripChgsExceptionCompleted);
                if (lcMenuOption.Equals("brExtraCharg2958"))  // TO
                {
                    mClient.GetScripChgsExceptionAsync(RecordNumber, false, false, lcExchange, lcScripCode, ldStartDate, "View", lcMenuOption, "Fetching");
                }
                else
                {
                    if (lcExchange.Trim() != string.Empty & lcScripCode.Trim() != string.Empty)
                    {
                        mClient.GetScripChgsExceptionAsync(RecordNumber, false, true, lcExchange, lcScripCode, ldStartDate, "View", lcMenuOption, "Fetching");
                    }
                    else
                    {
                        mClient.GetScripChgsExceptionAsync(RecordNumber, false, false, lcExchange, lcScripCode, ldStartDate, "View", lcMenuOption, "Fetching");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports records to Excel. With exactly one cached row it builds a new hidden browse box
        /// and asks FillRecords for the list, and the export then runs in the reply handler. With
        /// more than one row it exports the existing browse grid straight away. With a null or
        /// empty list it tells the user there is nothing to export.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (loScripChargesException != null && loScripChargesException.Count == 1)
                {
                    mExcelBox = new SearchBox();
                    if (mExcelBox.GridControl.ItemsSource == null)
                    {
                        CreateBrowseGrid();
                        mExcelBox.Open(true);
                        FillRecords("Excel");
                    }
                }
                else if (loScripChargesException != null && loScripChargesException.Count > 1)
                {
                    sRepHdr = "Scrip Charges Exception for Financial Year : " + CurrentCompany.FinancialYear;
                    lcFieldname = "SCODE|SNAME|";
                    lcColorStyle = "Cyan|Yellow|";
                    // ExportDataGrid returns a message text, and a non-blank one is shown as the
                    // completion notice.
                    lcStr = ExportToExcel.ExportDataGrid(mExcelBox.GridControl, "ScripChgException", "ScripChgException", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Defines the columns for mExcelBox by mode: twelve in OFS mode, including cut-off time,
        /// five in turnover mode and seven in the default mode. Each Set call takes one value per
        /// column in the same order, so a new column needs an entry in all six calls.
        /// </summary>
        public void CreateBrowseGrid()
        {
            try
            {
                if (lcMenuOption.Equals("brExtraCharg2958"))  // T0
                {
                    mExcelBox.SearchTitle = "Browse - Scrip Wise TurnOver Charges - Master";
                    mExcelBox.SetFieldHeader("Exchange", "Symbol", "Future Chgs.", "Option Chgs.", "Valid UpTo");
                    mExcelBox.SetDataType("C", "C", "N6", "N6", "D");
                    mExcelBox.SetFieldName("EXCHANGE", "CSYMBOL", "NFUTCHARGES", "NOPTCHARGES", "DVALIDUPTO");
                    mExcelBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y");
                    mExcelBox.SetColumnWidth("120", "120", "140", "140", "100");
                    mExcelBox.SetColumnSummary("N", "N", "N", "N", "N");
                    mExcelBox.ShowColumnChooser(false);
                }
                else if (lcMenuOption.Equals("brCompanyMas2712"))
                {
                    mExcelBox.SearchTitle = "Browse OFS Participation Master";

                    mExcelBox.SetFieldHeader("Security Code", "Security Name", "Start Date", "End Date", "Booktype", "Record Date", "Buy Back Rate", "Cut Off Rate", "Cut Off Time", "Only Ledger Credit", "Block %", "Only POA Clients");
                    mExcelBox.SetDataType("C", "C", "D", "D", "C", "D", "N2", "N2", "C", "N", "N2", "N2");
                    mExcelBox.SetFieldName("SCODE", "SNAME", "STARTDATE", "ENDDATE", "BOKKTYPENAME", "RECORDDATE", "PURCHASERATE", "CUTOFFRATE", "CUTOFFRATETIME", "inonlyledgercredit", "inblockpercentage", "inonlypoaclients");
                    mExcelBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mExcelBox.SetColumnWidth("100", "120", "150", "100", "100", "120", "100", "100", "100", "90", "90", "90");
                    mExcelBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                    mExcelBox.ShowColumnChooser(false);
                }
                else
                {
                    mExcelBox.SearchTitle = "Browse Scrip Charges Exception Master";
                    mExcelBox.SetFieldHeader("Exchange", "Security Code", "Security Name", "Start Date", "End Date", "Extra Charge Code", "Extra Charge Description");
                    mExcelBox.SetDataType("C", "C", "C", "D", "D", "C", "C");
                    mExcelBox.SetFieldName("EXCHANGE", "SCODE", "SNAME", "STARTDATE", "ENDDATE", "CHARGECODE", "INTERNALDESCRIPTION");
                    mExcelBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mExcelBox.SetColumnWidth("100", "120", "150", "100", "100", "120", "250");
                    mExcelBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N");
                    mExcelBox.ShowColumnChooser(false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Serch Window Events"

        /// <summary>
        /// Runs when a letter button in the scrip picker is pressed. It rebuilds the columns, turns
        /// the caption into a filter on Company.fibsacct and requests matching scrips with user
        /// state Button. A null caption counts as All, which sends no filter. 0-9 keeps names whose
        /// first character code is below 65 or above 90, outside uppercase A to Z. Any other
        /// caption is a prefix match, for example M gives And Company.fibsacct like 'M%'.
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            ScripGridColumnGenerator();
            tcSubString = string.Empty;
            lcFilter = string.Empty;
            if (((ContentControl)sender).Content != null)
            {
                lcFilter = ((ContentControl)sender).Content.ToString();
            }
            else
            {
                lcFilter = "All";
            }

            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All") tcSubString = "";
                else if (lcFilter == "0-9") tcSubString = @"And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                else tcSubString = "And Company.fibsacct like '" + SqlText(lcFilter) + "%' ";

                mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(tcSubString, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }

            // Refresh repeats the request; tcSubString was cleared at the start, so the list comes
            // back unfiltered. Confirm sends nothing.
            if (lcFilter == "Refresh")
            {
                if (lcFilter == "All") tcSubString = "";

                mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(tcSubString, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// While adding, looks up the typed security code to fill the name box. An unknown code
        /// clears the name, and ValidateControls then reports it.
        /// </summary>
        private void ctxtScripCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted")
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripnNameCompleted += new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                mClient.GetClientScripnNameAsync("SCRIP", ctxtSecurityCode.Text, null);
            }
        }

        /// <summary>
        /// Fetches the record at the new pager position by number alone: exchange and scrip keys
        /// are empty and the start date editor's value is passed through. The local ldStartsysdate
        /// hides the field of the same name.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;

            DateTime ldStartsysdate = dtxtStart.DateTime;
            FetchRecords(ln_RecNo, "", "", ldStartsysdate);
        }
        #endregion

        #region Events

        /// <summary>
        /// Space opens and Enter closes the exchange popup, only while the combo is editable.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (!ccboExchange.IsReadOnly)
            {
                if (e.Key == Key.Space) ccboExchange.ShowPopup();
                if (e.Key == Key.Return) ccboExchange.ClosePopup();
            }
        }

        private void cboBookType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboBookType.ShowPopup();
            }
        }

        /// <summary>
        /// A popup that opens while the editor is read-only is shut again.
        /// </summary>
        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.IsReadOnly) ccboExchange.IsPopupOpen = false;
            else ccboExchange.IsPopupOpen = true;
        }

        /// <summary>
        /// Same rule as the exchange popup, applied to the start date editor; the end and record
        /// date handlers below repeat it.
        /// </summary>
        private void dtxtStart_PopupOpened(object sender, RoutedEventArgs e)
        {

            if (dtxtStart.IsReadOnly)
            {
                dtxtStart.IsPopupOpen = false;
            }
            else
            {
                dtxtStart.IsPopupOpen = true;
            }

        }

        private void dtxtEnd_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtEnd.IsReadOnly)
            {
                dtxtEnd.IsPopupOpen = false;
            }
            else
            {
                dtxtEnd.IsPopupOpen = true;
            }

        }

        private void dtxtRecord_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (dtxtRecord.IsReadOnly)
            {
                dtxtRecord.IsPopupOpen = false;
            }
            else
            {
                dtxtRecord.IsPopupOpen = true;
            }

        }

        /// <summary>
        /// The picker button works only while adding. It clears code and name, then opens the scrip
        /// picker as a dialog, and the chosen row comes back through mClientSearch_SearchDone.
        /// </summary>
        private void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted")
            {
                ctxtSecurityCode.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtSecurityCode.Text;
                ctxtSecurityName.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtSecurityName.Text;
                mClientSearch.RadioButtonChecked += new System.EventHandler(this.mClientSearch_RadioButtonChecked);
                mClientSearch.Title = "Account Search";
                ScripGridColumnGenerator();
                mClientSearch.ShowDialog();
            }
        }

        /// <summary>
        /// Copies the chosen charge's code and internal description when a row is picked; closing
        /// without a selection changes nothing.
        /// </summary>
        private void leChargesCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (leChargesCode.SelectedItem == null)
                    return;

                lcChargeCode = (leChargesCode.SelectedItem as GetExtraCodeMaster).CHARGECODE;
                ctxtChargeDescription.Text = (leChargesCode.SelectedItem as GetExtraCodeMaster).INTERNALDESCRIPTION;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Dispose detaches this from both KeyDown and KeyUp. It matches the typed text against
        /// trimmed charge codes and fills the description from the first match; no match leaves the
        /// description as it was. Before the charge list arrives ItemsSource is null, and the
        /// resulting exception is logged.
        /// </summary>
        private void leChargesCode_Key(object sender, KeyEventArgs e)
        {
            try
            {
                loExtChgs = (List<GetExtraCodeMaster>)leChargesCode.ItemsSource;
                _lo = loExtChgs.Where(x => x.CHARGECODE.Trim() == leChargesCode.DisplayText.Trim()).ToList();
                if (_lo.Count > 0)
                    ctxtChargeDescription.Text = _lo[0].INTERNALDESCRIPTION;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region CRUD/Excel/Browse Region"
        /// <summary>
        /// Sends the form straight to the update service with the current CRUD state and mode.
        /// IsLoading stays on until mClient_GetScripChgsExceptionUpdateCompleted handles the reply.
        /// </summary>
        private void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetScripChgsExceptionUpdateCompleted += new EventHandler<GetScripChgsExceptionUpdateCompletedEventArgs>(mClient_GetScripChgsExceptionUpdateCompleted);
            mClient.GetScripChgsExceptionUpdateAsync(Assign(), CurrCRUDState, lcMenuOption, null);
        }

        /// <summary>
        /// Removing SearchDone before adding it again keeps one subscription in place instead of
        /// adding another on each close; the letter-button handler is dropped.
        /// </summary>
        private void mClientSearch_Closed(object sender, EventArgs e)
        {
            mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
        }

        /// <summary>
        /// On a completed search, copies the selected scrip's OOWNCODE and FIBSACCT into the
        /// security code and name boxes and hides the dialog; otherwise does nothing.
        /// </summary>
        private void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                GetClientScripCompany lostr = ((GridViewBase)mClientSearch.TableView).DataControl.SelectedItem as GetClientScripCompany;
                if (lostr != null)
                {
                    ctxtSecurityCode.Text = lostr.OOWNCODE;
                    ctxtSecurityName.Text = lostr.FIBSACCT;
                }

                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Hide();
            }
        }

        /// <summary>
        /// Puts the form into entry mode with defaults: first exchange and charge code, empty
        /// security fields and today in all three date editors. Numeric boxes get zeros, book type
        /// gets its first entry and cut-off time gets the current time. The pager is disabled so
        /// navigation cannot replace the record being entered.
        /// </summary>
        private void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {
            EnableDisable(false);
            myPager.IsEnabled = false;
            ccboExchange.SelectedIndex = 0;
            leChargesCode.SelectedIndex = 0;
            ctxtSecurityCode.IsEnabled = true;
            ctxtSecurityCode.IsReadOnly = false;
            ctxtSecurityName.IsEnabled = false;
            ctxtChargeDescription.IsEnabled = false;
            ctxtSecurityCode.Text = string.Empty; ctxtSecurityName.Text = string.Empty; ctxtChargeDescription.Text = string.Empty;
            dtxtStart.DateTime = DateTime.Now; dtxtEnd.DateTime = DateTime.Now; dtxtRecord.DateTime = DateTime.Now;
            txtbuybuyrate.Text = "0"; txtcutofrate.Text = "0"; chkledgercredit.IsChecked = false; chkonlypoa.IsChecked = false; txtblockpercentage.Text = "0"; cboBookType.SelectedIndex = 0;
            txtcutofrateTime.Text = DateTime.Now.ToLongTimeString();
            ctxtSymbol.IsReadOnly = txtNFUTCHARGES.IsReadOnly = txNOPTCHARGES.IsReadOnly = dtxtDVALIDUPTO.IsReadOnly = false;
            ctxtSymbol.Text = string.Empty; txtNFUTCHARGES.Text = "0"; txNOPTCHARGES.Text = "0";
            ccboExchange.Focus();
        }

        /// <summary>
        /// Edits the bound record, keeping the old start date and charge code first so Assign can
        /// send them. Exchange, security code and name and charge description stay read-only in
        /// every mode. Turnover mode opens only the futures and options charges, keeping symbol and
        /// valid-upto date locked. The default mode also locks the start date, while OFS mode
        /// leaves it editable.
        /// </summary>
        private void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                tdOldstartdate = dtxtStart.DateTime;
                lcOldChargeCode = leChargesCode.Text;
                myPager.IsEnabled = false;
                EnableDisable(false);
                ccboExchange.IsReadOnly = ctxtSecurityCode.IsReadOnly = ctxtSecurityName.IsReadOnly = ctxtChargeDescription.IsReadOnly = true;
                if (lcMenuOption.Equals("brExtraCharg2958"))  // T0
                {
                    txtNFUTCHARGES.IsReadOnly = txNOPTCHARGES.IsReadOnly = false;
                    dtxtDVALIDUPTO.IsReadOnly = true;
                    txtNFUTCHARGES.Focus();
                }
                else
                {
                    if (!lcMenuOption.Equals("brCompanyMas2712"))
                    {
                        dtxtStart.IsReadOnly = true;
                        dtxtEnd.Focus();
                    }
                    else
                    {
                        dtxtStart.Focus();
                    }
                }
            }
            else
            {
                MessageHelper.Show("No Record to Edit.");
            }
        }

        /// <summary>
        /// Deletes the bound record by sending Assign's parameters with CurrCRUDState Deleted,
        /// which Assign maps to option 3. The update reply reloads the first record.
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetScripChgsExceptionUpdateCompleted += new EventHandler<GetScripChgsExceptionUpdateCompletedEventArgs>(mClient_GetScripChgsExceptionUpdateCompleted);
                mClient.GetScripChgsExceptionUpdateAsync(Assign(), CurrCRUDState, lcMenuOption, null);
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }

        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// Opens a new browse box with a double-click handler, lays out its columns and asks
        /// FillRecords for the rows. A cached list of more than one row is shown at once; otherwise
        /// the rows arrive in the reply handler.
        /// </summary>
        private void BasicButtons_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                IsLoading = true;
                mExcelBox = new SearchBox();
                mExcelBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mExcelBox_GridDoubleClickHandler);
                CreateBrowseGrid();
                mExcelBox.Open(true);
                mExcelBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
        }

        /// <summary>
        /// Switches back to the main tab and loads the double-clicked row by its NRECORDNO,
        /// updating ln_RecNo to match. The field ldStartsysdate, the financial year start, is
        /// passed as the date.
        /// </summary>
        void mExcelBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            int NRECNO = Convert.ToInt32(mExcelBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = NRECNO;
            FetchRecords(NRECNO, "", "", ldStartsysdate);
        }

        /// <summary>
        /// Finds the selected book type name in _listBooktype, the unfiltered list, and keeps the
        /// first match's group code. ItemsSource is set only together with _listBooktype in the
        /// book type reply, so the guard also keeps the lookup off a null list.
        /// </summary>
        private void cboBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboBookType.ItemsSource != null)
            {
                try
                {
                    if (cboBookType.ItemsSource != null)
                    {
                        string lcStr = cboBookType.Text;
                        List<getExchangeBooktype> _lo = _listBooktype.Where(p => p.BOOKTYPE.Equals(lcStr)).ToList();
                        if (_lo != null && _lo.Count > 0)
                        {
                            lcBooktypecode = _lo[0].GROUPCODE;
                        }
                    }
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
        }

        /// <summary>
        /// With no bound record it shows a message, commits the crud transaction and resets the
        /// buttons with Save off. Otherwise it opens the record search dialog, whose grid fills
        /// only after a letter button is pressed.
        /// </summary>
        private void BasicButtons_FindClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result result = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                BtnEnableDissable(Add, Edit, Delete, Search, false);
                ccboExchange.Focus();
            }
            else
            {
                mPSearchBox.Title = "Account Search";
                mPSearchBox.RadioButtonChecked += new EventHandler(mPSearchBox_RadioButtonChecked);
                mPSearchBox.ShowDialog();
            }
        }

        /// <summary>
        /// Same subscription reset as mClientSearch_Closed, for the record search window.
        /// </summary>
        private void mPSearchBox_Closed(object sender, EventArgs e)
        {
            mPSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mPSearchBox_SearchDone);
            mPSearchBox.RadioButtonChecked -= new EventHandler(mPSearchBox_RadioButtonChecked);
            mPSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mPSearchBox_SearchDone);
        }

        /// <summary>
        /// Loads the chosen record by key, with record number 0 and its exchange, scrip code and
        /// start date. The pager is then moved to the row's NRECORDNO so later paging continues
        /// from there.
        /// </summary>
        private void mPSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                GetScripChargesException lostr = ((DataControlBase)mPSearchBox.GridControl).SelectedItem as GetScripChargesException;
                if (lostr != null)
                {
                    lcExchange = lostr.EXCHANGE;
                    lcScripCode = lostr.SCODE;
                    DateTime ldStartdate = lostr.STARTDATE;
                    FetchRecords(0, lcExchange, lcScripCode, ldStartdate);
                    CurrentRecordNumber = lostr.NRECORDNO;
                    myPager._CurrRec = (int)CurrentRecordNumber;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);

                }

                mPSearchBox.RadioButtonChecked -= new EventHandler(mPSearchBox_RadioButtonChecked);
                mPSearchBox.Hide();
            }
        }

        /// <summary>
        /// Builds a scrip-name filter from the pressed letter button and requests matching saved
        /// records with user state Button. All sends no clause, and 0-9 keeps names starting
        /// outside uppercase A to Z by character code. A letter gives a prefix match with ordering,
        /// for example K yields Where cScripName like 'K%' Order By cScripName. Refresh and Confirm
        /// send nothing.
        /// </summary>
        private void mPSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            tcSubString = string.Empty;
            mPSearchBox.RadioButtonChecked += new EventHandler(mPSearchBox_RadioButtonChecked);
            mPSearchBox.GridControl.ShowLoadingPanel = true;
            mPSearchBox.Title = "Account Search";
            SearchColumnGenerator();
            lcFilter = ((ContentControl)sender).Content.ToString();

            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All") tcSubString = string.Empty;
                else if (lcFilter == "0-9") tcSubString = "Where (ascii(Substr( cScripName, 1,1)) < 65 or ascii(Substr( cScripName, 1,1)) > 90) Order By cScripName ";
                else tcSubString = "Where cScripName like '" + SqlText(lcFilter) + "%'  Order By cScripName ";

                // The reply stores rows in loScripChargesException, the list the form, browse and
                // Excel paths also use, so a search replaces the cached list. An empty result
                // still binds and shows a no-data message.
                mClient.SearchScripChgsExceptionCompleted += (src, eE) =>
                {
                    mPSearchBox.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(eE.Error) && DeCompressor.Execute(eE.Result, out loScripChargesException))
                    {
                        mPSearchBox.Columns.Clear();
                        mPSearchBox.Title = "Account Search";
                        SearchColumnGenerator();

                        if (loScripChargesException.Count == 0)
                            MessageHelper.Show("No Data Found", "Data");
                        mPSearchBox.ItemsSource = loScripChargesException;
                    }
                    else
                    {
                        mPSearchBox.ItemsSource = null;
                    }
                };
                mPSearchBox.RadioButtonChecked -= new EventHandler(mPSearchBox_RadioButtonChecked);
                mClient.SearchScripChgsExceptionAsync(string.Empty, tcSubString, lcMenuOption, "Button");
            }
        }

        /// <summary>
        /// Takes the first SEARCHNAME from the first container entry. An empty list clears the
        /// name, which ValidateControls reads as an unknown code, and a failed reply leaves the
        /// name box unchanged.
        /// </summary>
        private void mClient_GetClientScripnNameCompleted(object sender, GetClientScripnNameCompletedEventArgs e)
        {
            mListContainer = null;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem);
                if (loClientScripName.Count() > 0)
                {
                    ctxtSecurityName.Text = loClientScripName[0].SEARCHNAME;
                }
                else
                {
                    ctxtSecurityName.Text = "";
                }
            }
        }

        /// <summary>
        /// For Button requests, fills the scrip picker with rows de-duplicated and sorted by
        /// FIBSACCT. An empty list also shows a no-data message, and the letter-button handler is
        /// detached once the list is in. Other user states only store the rows in ListOffset.
        /// </summary>
        private void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    ListOffset = DeCompressor.Execute<List<GetClientScripCompany>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        ScripGridColumnGenerator();

                        if (ListOffset.Count > 0)
                        {
                            mClientSearch.ItemsSource = ListOffset.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                        }
                        else
                        {
                            mClientSearch.ItemsSource = ListOffset.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            MessageHelper.Show("No data found", "Data");
                        }
                        mClientSearch.RadioButtonChecked -= new System.EventHandler(mClientSearch_RadioButtonChecked);
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Routes the list reply by the user state given at request time. Browse fills and opens
        /// the browse tab, and Excel binds the hidden grid and exports it. Every other state,
        /// including Normal, Search and Fetching, binds the first row to the form by mode.
        /// ln_MaxRecNo takes vCount only when rows came back, and only Normal resizes the pager, so
        /// a single fetch does not change the pager's length.
        /// </summary>
        private void mClient_GetScripChgsExceptionCompleted(object sender, GetScripChgsExceptionCompletedEventArgs e)
        {
            mClient.GetScripChgsExceptionCompleted -= new EventHandler<GetScripChgsExceptionCompletedEventArgs>(mClient_GetScripChgsExceptionCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loScripChargesException))
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetScripChargesException>>(e.Result, out loScripChargesException))
                {
                    if (loScripChargesException.Count > 0) ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                    if (e.UserState.Equals("Browse"))
                    {
                        if (loScripChargesException.Count > 0)
                        {
                            IsLoading = false;
                            mExcelBox.GridControl.ItemsSource = loScripChargesException;
                            mExcelBox.GridControl.View.FocusedRowHandle = 0;
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                mExcelBox.GridControl.Focus();
                            });
                            mExcelBox.GridView.ReportCode = "376";
                            AddTabItem(mExcelBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                    }
                    else if (e.UserState.Equals("Excel"))
                    {
                        mExcelBox.GridControl.ItemsSource = loScripChargesException;
                        mExcelBox.GridControl.FilterString = string.Empty;
                        sRepHdr = "Scrip Charges Exception for Financial Year : " + CurrentCompany.FinancialYear;
                        lcFieldname = "SCODE|SNAME|";
                        lcColorStyle = "Cyan|Yellow|";
                        lcStr = ExportToExcel.ExportDataGrid(mExcelBox.GridControl, "ScripChgException", "ScripChgException", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                        if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                    }
                    else
                    {
                        if (loScripChargesException.Count() > 0)
                        {
                            // Setting DataContext to the first row is what Edit, Delete, Browse
                            // and Find test to see whether a record is loaded. An empty reply
                            // leaves it as it was and only clears the charge code text.
                            LayoutRoot.DataContext = loScripChargesException[0];
                            ccboExchange.Text = loScripChargesException[0].EXCHANGE;
                            if (lcMenuOption.Equals("brExtraCharg2958"))  // T0
                            {
                                ctxtSymbol.Text = loScripChargesException.FirstOrDefault().CSYMBOL.ToString();
                                // Charges are shown with six decimals and the current culture's
                                // separators, so 12.5 shows as 12.500000.
                                txtNFUTCHARGES.Text = Convert.ToDouble(loScripChargesException.ElementAt(0).NFUTCHARGES).ToString("n6");
                                txNOPTCHARGES.Text = Convert.ToDouble(loScripChargesException.ElementAt(0).NOPTCHARGES).ToString("n6");
                                dtxtDVALIDUPTO.DateTime = loScripChargesException.FirstOrDefault().DVALIDUPTO;

                            }
                            else if (lcMenuOption.Equals("brCompanyMas2712"))
                            {
                                dtxtStart.EditValue = loScripChargesException.FirstOrDefault().STARTDATE;
                                dtxtEnd.EditValue = loScripChargesException.FirstOrDefault().ENDDATE;
                                // The record date is applied only when present; otherwise the
                                // editor keeps its previous value.
                                if (loScripChargesException[0].RECORDDATE != null)
                                {
                                    dtxtRecord.EditValue = loScripChargesException.FirstOrDefault().RECORDDATE;
                                }
                                cboBookType.Text = loScripChargesException.FirstOrDefault().BOKKTYPENAME;
                                // Text sets the visible name, and EditValue sets the group code
                                // that Assign sends as icBooktypecode.
                                cboBookType.EditValue = loScripChargesException.FirstOrDefault().BOKKTYPE;
                                txtbuybuyrate.Text = loScripChargesException.FirstOrDefault().PURCHASERATE.ToString();
                                txtcutofrate.Text = loScripChargesException.FirstOrDefault().CUTOFFRATE.ToString();
                                // Any nonzero flag value checks the box.
                                chkledgercredit.IsChecked = loScripChargesException.FirstOrDefault().inonlyledgercredit == 0 ? false : true;
                                chkonlypoa.IsChecked = loScripChargesException.FirstOrDefault().inonlypoaclients == 0 ? false : true;
                                txtblockpercentage.Text = loScripChargesException.FirstOrDefault().inblockpercentage.ToString();
                            }
                            else
                            {
                                dtxtStart.DateTime = loScripChargesException.FirstOrDefault().STARTDATE;
                                dtxtEnd.DateTime = loScripChargesException.FirstOrDefault().ENDDATE;

                            }
                        }
                        else
                        {
                            leChargesCode.Text = string.Empty;
                        }
                    }
                }

                // Only a reply that decodes clears the loading flag and the browse grid's loading
                // panel.
                IsLoading = false;
                if (e.UserState.Equals("Browse"))
                {
                    mExcelBox.GridControl.ShowLoadingPanel = false;
                }
                else
                {
                    mExcelBox.GridControl.ShowLoadingPanel = false;
                }
            }
        }

        /// <summary>
        /// Full book type list from the OFS-mode reply. The combo shows a filtered copy, while
        /// SelectedIndexChanged searches this full list by name.
        /// </summary>
        List<getExchangeBooktype> _listBooktype;
        /// <summary>
        /// Takes book types from the third container entry and offers only group codes OU, TE, DL
        /// and FS, displaying BOOKTYPE and storing GROUPCODE. The reply is expected to hold at
        /// least one of those groups, because the first match's code becomes the selection.
        /// </summary>
        private void mClient_getExchBookTypeComboCompleted(object sender, getExchBookTypeComboCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getExchBookTypeComboCompleted -= new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
            List<ListContainer> mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                _listBooktype = DeCompressor.Execute<List<getExchangeBooktype>>(mContainer[2].ListItem);
                var _lo = _listBooktype.Where(p => p.GROUPCODE.Equals("OU") || p.GROUPCODE.Equals("TE") || p.GROUPCODE.Equals("DL") || p.GROUPCODE.Equals("FS")).ToList();
                cboBookType.ItemsSource = _lo;
                cboBookType.SelectedItem = _lo.FirstOrDefault().GROUPCODE;
                cboBookType.DisplayMember = "BOOKTYPE";
                cboBookType.ValueMember = "GROUPCODE";
            }
            mContainer = null;
        }

        /// <summary>
        /// Handles the duplicate-check reply. A p_Error starting with 99 lets the reply through,
        /// and any other text is shown as the message. A ZipName starting with 01~ is also shown.
        /// Otherwise the zipped XML is read with DTD processing prohibited and no resolver, and
        /// each Ldtbl element becomes a row. Any row reports an existing record and cancels the
        /// transaction. No rows, or a null result, goes on to the update call.
        /// </summary>
        void loWebSrv_LD_DataTableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            try
            {
                p_Error = string.Empty;
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
                // A p_Error shorter than two characters makes Substring throw, and the catch logs
                // the exception.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string checkZip = e.Result.ZipName;
                        if (checkZip.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(checkZip);
                            return;
                        }
                        XmlReaderSettings loReaderSettings = new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null, IgnoreWhitespace = true };
                        XElement xmlResults = XDocument.Load(XmlReader.Create(DeCompressor.getStreamResource(e.Result.ZipStream, checkZip), loReaderSettings)).Root;
                        p_Error = e.p_Error;
                        if (Convert.ToString(e.UserState) == "ScripChgCodeExist")
                        {
                            pics1 = null;
                            pics1 = (from p in xmlResults.Descendants("Ldtbl")
                                     select new tblld
                                     {
                                         // A missing STR1 element becomes a single space, so the
                                         // row still counts as a match.
                                         Str1 = ((string)p.Element("STR1")) ?? " ",
                                     }).ToList<tblld>();


                            if (pics1.Count() > 0)
                            {
                                IsLoading = false;
                                MessageHelper.Show("Scrip Charges Code Already Exist");
                                myPager.IsEnabled = false;
                                crud.CancelTransaction();
                            }
                            else
                            {
                                mClient = ServiceFactory.CreateMasterClient();
                                mClient.GetScripChgsExceptionUpdateCompleted += new EventHandler<GetScripChgsExceptionUpdateCompletedEventArgs>(mClient_GetScripChgsExceptionUpdateCompleted);
                                mClient.GetScripChgsExceptionUpdateAsync(Assign(), CurrCRUDState, lcMenuOption, null);
                            }
                        }
                    }
                    else
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetScripChgsExceptionUpdateCompleted += new EventHandler<GetScripChgsExceptionUpdateCompletedEventArgs>(mClient_GetScripChgsExceptionUpdateCompleted);
                        mClient.GetScripChgsExceptionUpdateAsync(Assign(), CurrCRUDState, lcMenuOption, null);
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes a save or delete. A service error is shown, the pager re-enabled and the
        /// transaction cancelled. On success the form continues only when the user presses Ok.
        /// Deleted reloads the first record. Inserted clears the entry fields, commits and runs
        /// CancelFunc, which reloads and returns to view mode. Updated clears the stored old charge
        /// code, locks the editors, commits and resets the buttons.
        /// </summary>
        private void mClient_GetScripChgsExceptionUpdateCompleted(object sender, GetScripChgsExceptionUpdateCompletedEventArgs e)
        {
            mClient.GetScripChgsExceptionUpdateCompleted -= new EventHandler<GetScripChgsExceptionUpdateCompletedEventArgs>(mClient_GetScripChgsExceptionUpdateCompleted);
            IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true; crud.CancelTransaction();
            }
            else
            {
                ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (result == ErrorWindow.Result.Ok)
                {
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        FillRecords("Normal");
                        myPager.IsEnabled = true;
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        ctxtSecurityCode.Text = string.Empty;
                        ctxtSecurityName.Text = string.Empty;
                        ctxtChargeDescription.Text = string.Empty;

                        ccboExchange.SelectedIndex = 0;
                        leChargesCode.SelectedIndex = 0;
                        txtbuybuyrate.Text = "0"; txtcutofrate.Text = "0"; chkledgercredit.IsChecked = false; chkonlypoa.IsChecked = false; txtblockpercentage.Text = "0";
                        Dispatcher.BeginInvoke(() =>
                        {
                            ccboExchange.Focus();
                        }
                        );
                        crud.CommitTransaction();
                        crud.CancelFunc();
                    }
                    else
                    {
                        lcOldChargeCode = string.Empty;
                        EnableDisable(true);
                        crud.CommitTransaction();
                        BtnEnableDissable(Add, Edit, Delete, Search, false);
                        myPager.IsEnabled = true;
                    }
                }
            }
        }

        /// <summary>
        /// Binds the lookup reply: container entry 0 holds the charge codes and entry 1 the
        /// exchanges. vCBDetail is split on | and its first part on ~ into Add, Edit and Delete, so
        /// True~False~True allows Add and Delete but not Edit. Without a ~ after the first
        /// character the flags keep their values. The toolbar is then set with Save off.
        /// </summary>
        private void mClient_GetPostingAccountDetailCompleted(object sender, GetPostingAccountDetailCompletedEventArgs e)
        {
            mClient.GetPostingAccountDetailCompleted -= new EventHandler<GetPostingAccountDetailCompletedEventArgs>(mClient_GetPostingAccountDetailCompleted); 
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                leChargesCode.ItemsSource = DeCompressor.Execute<List<GetExtraCodeMaster>>(mListContainer[0].ListItem);
                leChargesCode.AutoPopulateColumns = false;
                leChargesCode.PopupWidth = 360;
                leChargesCode.PopupHeight = 440;

                lstExchange = DeCompressor.Execute<List<ExchangeMaster>>(mListContainer[1].ListItem);
                ccboExchange.ItemsSource = lstExchange;


                string vCBDetail = e.vCBDetail;
                string[] ldvcb = vCBDetail.Split('|');
                if (!string.IsNullOrWhiteSpace(ldvcb[0]) & (ldvcb[0].IndexOf("~") > 0))
                {
                    string[] ldvcb1 = ldvcb[0].Split('~');
                    Add = Convert.ToBoolean(ldvcb1[0]);
                    Edit = Convert.ToBoolean(ldvcb1[1]);
                    Delete = Convert.ToBoolean(ldvcb1[2]);
                }
                BtnEnableDissable(Add, Edit, Delete, Search, false);
            }
        }

        /// <summary>
        /// Hooked to the book type Validate event despite its name. When the editor validates, book
        /// type OU enables the record date and any other type clears and disables it. A null
        /// CurrCRUDState, as set by Dispose, skips the check.
        /// </summary>
        private void cboBookType_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (CurrCRUDState == null) return;
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DoValidate)
            {
                if (cboBookType.EditValue.ToString() == "OU")
                {
                    dtxtRecord.IsReadOnly = false;
                    dtxtRecord.IsEnabled = true;
                }
                else
                {
                    dtxtRecord.EditValue = null;
                    dtxtRecord.IsReadOnly = true;
                    dtxtRecord.IsEnabled = false;
                }
            }
        }
        #endregion

        #region "Implementation of BaseControl"
        /// <summary>
        /// Returns the window title for the mode, matching the headers Pageload sets.
        /// </summary>
        public string GetTitle()
        {
            if (lcMenuOption.Equals("brCompanyMas2712")) return "OFS Participation Master";
            else if (lcMenuOption.Equals("brExtraCharg2958")) return "Scrip Wise TurnOver Charges";
            else return "Scrip Charges Exception";
        }

        /// <summary>
        /// No default focus control; Add, Edit and the cancel path set focus themselves.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts the master and data-table clients and detaches this form's handlers from them,
        /// from the record search window and from the editors. It then resets counters and flags
        /// and sets strings, lists and search windows to null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetClientScripnNameCompleted -= new System.EventHandler<FenraTo.MasterProxy.GetClientScripnNameCompletedEventArgs>(this.mClient_GetClientScripnNameCompleted);
                mClient.GetScripChgsExceptionUpdateCompleted -= new System.EventHandler<FenraTo.MasterProxy.GetScripChgsExceptionUpdateCompletedEventArgs>(this.mClient_GetScripChgsExceptionUpdateCompleted);
                mClient.getClientScripCompanyCompleted -= new System.EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs>(this.mClient_getClientScripCompanyCompleted);
                mClient.GetPostingAccountDetailCompleted -= new System.EventHandler<FenraTo.MasterProxy.GetPostingAccountDetailCompletedEventArgs>(this.mClient_GetPostingAccountDetailCompleted);
                mClient.GetScripChgsExceptionCompleted -= new System.EventHandler<FenraTo.MasterProxy.GetScripChgsExceptionCompletedEventArgs>(this.mClient_GetScripChgsExceptionCompleted);
                mClient.getExchBookTypeComboCompleted -= new System.EventHandler<FenraTo.MasterProxy.getExchBookTypeComboCompletedEventArgs>(this.mClient_getExchBookTypeComboCompleted);
                mClient = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.LD_DatatableCompleted -= new System.EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(this.loWebSrv_LD_DataTableCompleted);
                loWebSrv = null;
            }

            if (mPSearchBox != null)
            {
                mPSearchBox.RadioButtonChecked -= new System.EventHandler(this.mPSearchBox_RadioButtonChecked);
            }

            myPager.PagerIndexChanged-= new CustomControl.MyPager.PageIndexhandler(this.myPager_PagerIndexChanged);
            ccboExchange.PopupOpened-= new System.Windows.RoutedEventHandler(this.ccboExchange_PopupOpened);
            ccboExchange.KeyDown-= new System.Windows.Input.KeyEventHandler(this.ccboExchange_KeyDown);
            cboBookType.KeyDown-= new System.Windows.Input.KeyEventHandler(this.cboBookType_KeyDown);
            cboBookType.Validate-= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.cboBookType_LostFocus);
            cboBookType.SelectedIndexChanged-= new System.Windows.RoutedEventHandler(this.cboBookType_SelectedIndexChanged);
            ctxtSecurityCode.LostFocus-= new System.Windows.RoutedEventHandler(this.ctxtScripCode_LostFocus);
            dtxtStart.PopupOpened-= new System.Windows.RoutedEventHandler(this.dtxtStart_PopupOpened);
            dtxtEnd.PopupOpened-= new System.Windows.RoutedEventHandler(this.dtxtEnd_PopupOpened);
            leChargesCode.PopupClosed-= new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.leChargesCode_PopupClosed);
            leChargesCode.KeyUp-= new System.Windows.Input.KeyEventHandler(this.leChargesCode_Key);
            leChargesCode.KeyDown-= new System.Windows.Input.KeyEventHandler(this.leChargesCode_Key);

            CurrentRecordNumber = ln_RecNo = ln_MaxRecNo = 0;
            Search = Delete = Edit = Add = false;
            lcOldChargeCode = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = lcExchCode = lcSecurityCode = lcChargeCode = lo_MsgStr = lcSql = p_Error = lcExchange = lcScripCode = lcStartDate = lcEndDate = sRepHdr = lcFieldname = lcColorStyle = lcStr = tcSubString = lcFilter = null;

            lstExchange = null;
            loScripChargesException = null;
            lstShortcutInfo = null;
            ScripChgsExcParam = null;
            loExtChgs =null;
            _lo =null;

            mListContainer =null;
            loClientScripName =null;
            mContainer =null;
            ListOffset =null;
            pics1 =null;

            mBrowseBox =null;
            mExcelBox =null;
            mSearchBox =null;
            mPSearchBox =null;
            mClientSearch =null;
            CurrCRUDState = null;


        }
        #endregion
    }
}
