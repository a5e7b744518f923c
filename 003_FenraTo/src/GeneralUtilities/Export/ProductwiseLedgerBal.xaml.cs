/*
 * Shows one of two reports in a grid, picked by the constructor argument. With "AgeAbove" it lists
 * age violations above an entered age; otherwise it lists product-wise ledger balances for one
 * client over a date range. The constructor wires the action-bar callbacks, builds the grid
 * columns, fills the shortcut list, then either checks the save role or loads the client list.
 * Each refresh sends an asynchronous service call whose completion handler unsubscribes itself,
 * fills the grid and enables export. Ledger replies are matched against a per-request token so
 * that only the latest request fills the grid.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.UtilityServiceProxy;
using Model;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;

namespace FenraTo.GeneralUtilities.Export
{
    public partial class ProductwiseLedgerBal : BaseControl, IBaseControl
    {
        #region Declartion
        /// <summary>
        /// Utility service client shared by the client-list, ledger, age-violation and save calls.
        /// Refresh and save replace it with a new client, so handlers must be attached to the
        /// current instance.
        /// </summary>
        UtilityServiceClient _lodata = null;
        /// <summary>
        /// Created once, on the first role check, and pointed at the application's current URL;
        /// used only for the role lookup.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Created anew on each age-violation export, only to log the export click.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        private List<ProductwiseledgbalSc> _mLedgerBal = new List<ProductwiseledgbalSc>();
        private List<Model.modAgeViolation> _mAgeViolation = new List<Model.modAgeViolation>();
        private List<Model.getClientlisttable> _mClientlist = new List<Model.getClientlisttable>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
       
        string lcOptionType = "";
        /// <summary>
        /// Page index last reported by the pager; it is matched against each client's RECORDNUMBER.
        /// </summary>
        int CurrentRecordNumber = 1;
        int loadData = 1;
        /// <summary>
        /// Token passed as user state with each ledger request and compared by reference in the
        /// completion handler. A reply whose state is not the current token is ignored.
        /// </summary>
        object mLedgerBalRequest = null;

        /// <summary>
        /// Client code sent with ledger requests. It is set by the client list, the pager or the
        /// account selector, and checked before a ledger refresh is allowed.
        /// </summary>
        string lcClientcode = string.Empty;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string strReoprtHeader = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// File name returned with the age-violation data and sent back by Save. While it is blank,
        /// Save only asks the user to refresh first.
        /// </summary>
        string lcFileSave = string.Empty;

        SearchBox grdColumnGenerate = null;

        App app = (App)Application.Current;
        /// <summary>
        /// Result of the role check, kept so it can be reapplied to the Save button after
        /// age-violation data loads.
        /// </summary>
        bool IsSaveEnable = false;
        #endregion

        #region Basic Function
        /// <summary>
        /// A null or any other value than "AgeAbove" gives the ledger-balance mode. The option type
        /// must be stored before the column, shortcut and mode branches below read it.
        /// </summary>
        public ProductwiseLedgerBal(string tcOptionType = null)
        {
            InitializeComponent();

            _CurrActionControl = btnBasic;
            lcOptionType = tcOptionType;

            //calling the action control function in constructor
            ActionFunction();
         
            //call the function for grid column generation
            GridColumnGenerator();

            //call short cut keys
            ShortCutBind();

            #region Aging check
            // Age-violation mode needs no account or date filter, only the age spinner. Save and
            // export start disabled until data and the role result arrive.
            if (lcOptionType == "AgeAbove")
            {
                //this will hide the selection control filters and the code will be called in constructor and assign the text in  Action control
                layAccCd.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem2.Visibility = System.Windows.Visibility.Collapsed;
                layDateFrom.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem4.Visibility = System.Windows.Visibility.Collapsed;

                layAgeAbove.Visibility = System.Windows.Visibility.Visible;
                layAccDetails.Header = "Selection Criteria";
                btnBasic.ShowSave = true;
                btnBasic.EnableButton(ButtonType.ExportToExcel, false);
                btnBasic.EnableButton(ButtonType.Save, false);
                // Asynchronous; the reply may enable Save before any data has been refreshed.
                CheckRole();//calling check role for checking the client code is admin or not
            }
            #endregion
            else
            {
                // Ledger mode defaults both dates to today and loads the client list for the
                // account selector.
                Filldetails();
            }          

        }

        /// <summary>
        /// Each pager move selects the client whose RECORDNUMBER equals the new page and reloads
        /// that client's balances for the current dates. For example, page 3 loads the client with
        /// RECORDNUMBER 3; if no client matches, nothing changes.
        /// </summary>
        private void btnBasic_PagerIndexChanged(object sender, int e)
        {
            CurrentRecordNumber = e;
            if (_mClientlist.Count > 0)
            {
                var lotable = _mClientlist.Where(i => i.RECORDNUMBER == CurrentRecordNumber).ToList();
                if (lotable.Count > 0)
                {

                    // ParseExact throws unless the display text, after Helper.year4Dig, is exactly
                    // in dd/MM/yyyy form.
                    DateTime lddate1 = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime lddate2 = DateTime.ParseExact(Helper.year4Dig(dtEndTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                    // The paged client becomes the selected code, so a later refresh uses it too.
                    lcClientcode = lotable[0].OOWNCODE;
                    txtAccCode.Text = lotable[0].OOWNCODE;
                    txtAccName.Text = lotable[0].FIBSACCT;

                    // The handler is added on every page change and removed in the completed
                    // handler, so each request has exactly one subscription. Another page change
                    // before the reply arrives replaces the request that the reply must match.
                    _lodata.ProductwiseledbalCompleted -= new EventHandler<ProductwiseledbalCompletedEventArgs>(_lodata_ProductwiseledbalCompleted);
                    _lodata.ProductwiseledbalCompleted += new EventHandler<ProductwiseledbalCompletedEventArgs>(_lodata_ProductwiseledbalCompleted);
                    mLedgerBalRequest = new object();
                    _lodata.ProductwiseledbalAsync(lddate1, lddate2, lcClientcode, mLedgerBalRequest);

                }
            }
        }

        /// <summary>
        /// Copies the chosen client's code and name. It only acts when the list holds more than one
        /// client; with a single client, the selection set by the client-list reply stays in
        /// effect.
        /// </summary>
        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (_mClientlist != null)
                if (_mClientlist.Count > 1)
                {
                    Model.getClientlisttable lotablecode = (Model.getClientlisttable)txtAccCode.SelectedItem;
                    lcClientcode = lotablecode.OOWNCODE;
                    txtAccName.Text = lotablecode.FIBSACCT;
                }
        }


        /// <summary>
        /// Asks the addon service for the "AGEVIOLATION" role, the same name listed beside the Save
        /// shortcut in this mode.
        /// </summary>
        void CheckRole()
        {
                if (_AddonProxy == null)
                {
                    // The proxy is built once and reused. The handler below is still added on each
                    // call and removed again in the reply.
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    System.ServiceModel.EndpointAddress objEndPoint = new System.ServiceModel.EndpointAddress(app.Current_Url);
                    _AddonProxy.Endpoint.Address = objEndPoint;
                }
                //CheckRole

                _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.GetRolesDetailsAsync("AGEVIOLATION", "", "");
        }

        /// <summary>
        /// The first element of the result, converted to a boolean, decides whether Save is
        /// allowed. An error shows a message; an empty or null result leaves Save disabled.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null)
                if (e.Result.Count > 0)
                {
                    // The value is applied now and also stored, because a later age-violation
                    // refresh re-enables Save from the stored value.
                    btnBasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                    IsSaveEnable = Convert.ToBoolean(e.Result[0]);
                }
        }

        /// <summary>
        /// Registers the refresh, export, save and info callbacks, each returning true. Export is
        /// disabled until a refresh returns rows.
        /// </summary>
        private void ActionFunction()
        {
            //refresh
            btnBasic.RefreshFunc = () => { btnBasic_Refreshclick(); return true; };

            //csv file generation
            btnBasic.ExportToExcelFunc = () => { btnBasic_Excelclick(); return true; };

            //Enables and Disable the Csv File button
            btnBasic.EnableButton(ButtonType.ExportToExcel, false);
            

            //Save function
            btnBasic.SaveFunc = () => { btnBasic_Saveclick(); return true; };
            // The info button only sets ShowShortcutKeyInfo, which shows the list built in
            // ShortCutBind.
            btnBasic.InfoFunc = () => { Info_Click(); return true; };
        }

        private void Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut list shown by the info button: refresh, export and save. Only in
        /// age-violation mode does the save entry carry the role name.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            //refersh shortcut key
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "" });
            //Excel export shortcut key
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel", });
            //Save shortcut key
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = lcOptionType == "AgeAbove" ? "AGEVIOLATION" : "" });
            // The list is handed to the shortcut grid once, at construction.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        /// <summary>
        /// Defines the grid columns from parallel pipe-delimited strings, one position per column:
        /// header, field name, visibility, width, type code and summary flag. Every string must
        /// have the same count, 19 in age mode and 10 in ledger mode, so a column added to one must
        /// be added to all.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                if (lcOptionType == "AgeAbove")
                {
                    grdColumnGenerate = new SearchBox();
                    //this will prepare the column grid 
                    lcFieldHeader = "Client Code|Date of Birth|Client Name|Account Type|Group Code|Family|TermCode|Branch|SubCode|Sub Family|Dealer Code|TeamLeader|Introducer|RelationShip|DpCode|DpId|Product Code|Margin Benefit|Age in Years";
                    // Widths line up by position with the headers; for example, the third entry,
                    // 180, belongs to Client Name.
                    lnColumnWidth = "90|90|180|130|90|90|90|90|90|90|90|90|90|90|100|100|90|120|90";
                    // Date of Birth is the only "D" column; Product Code and Age in Years are "N".
                    lcDataType = "C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|N";
                    lcFieldName = "CCLIENTCODE|DDATEOFBIRTH|CCLIENTNAME|CFIBSTYPE|CGROUPCODE|CFAMILY|CTERMCODE|CBRCODE|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CDPCODE|CDPID|NPRODUCTCODE|CMARGINBENEFIT|NAGEINYEARS"; //ColumnField
                    // Hidden columns still exist in the grid; "N" here only hides them from view.
                    lcColumnVisible = "Y|Y|Y|Y|N|N|N|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y";//ColumnVisible
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //SummaryFields
                    // Columns are generated into grconBalanceDet, the same grid that the
                    // completion handlers fill and that export reads.
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grconBalanceDet); //Grid Control   
                }
                else
                {
                    // Ledger-mode columns; the field names must match the properties of the rows
                    // the ledger reply returns.
                    grdColumnGenerate = new SearchBox();
                    //this will prepare the column grid 
                    lcFieldHeader = "Client Code|Product Code|Op. Stock Value|Op. Ledger Balance|Op. Total Value|Realised Gain|UnRealised Gain|Cl. Stock Value|Cl. Ledger Balance|Cl. Total Value";
                    lnColumnWidth = "80|80|100|100|100|100|100|100|100|100";
                    // Product Code uses "NI" and every amount column uses "N4"; none of the
                    // columns is summed.
                    lcDataType = "C|NI|N4|N4|N4|N4|N4|N4|N4|N4";
                    lcFieldName = "cClientcode|nProductcode|nOpStockvalue|nOpLedgBalance|nOpTotalvalue|nOpRealisedPL|nOpUnRealPl|nClStockvalue|nClLedgBalance|nClTotalValue";
                    //ColumnField
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";//ColumnVisible
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                    //SummaryFields
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grconBalanceDet);
                    //Grid Control

                }
            }
            catch (Exception ex)
            {
                // A failure while generating is only logged, so the control still opens, possibly
                // with an incomplete grid.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Eventaction

        /// <summary>
        /// Exports the visible grid rows to a spreadsheet, with a header built from the financial
        /// year and the current filters. With no visible rows it only reports that no data exists.
        /// </summary>
        void btnBasic_Excelclick()
        {
            if (grconBalanceDet.VisibleRowCount > 0)
            {
                if (lcOptionType == "AgeAbove")
                {
                    // In age mode the export click is logged through the addon service; the reply
                    // is not awaited.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Master", "Client Master - Age Violation - Excel Click", 2844);

                    IsLoading = true;
                    btnBasic.EnableButton(ButtonType.Export, false);
                    //this will show the export to excel
                    strReoprtHeader = string.Format("Age Violation for the Financialyear : {0} |", CurrentCompany.FinancialYear);
                    // Appended after the "|" that ends the first part, so the age header has two
                    // segments.
                    strReoprtHeader += string.Format("Above Age : {0}", spnAboveAge.Text);
                    //Send null for the filename and path in the irectory for auto generate filename and path
                    lcStr = ExportToExcel.ExportDataGrid(grconBalanceDet, "AgeViolation", "AgeViolation", strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                    // The string returned by the export is shown only when it is not blank.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Export Done", "");
                    }

                    IsLoading = false;
                    btnBasic.EnableButton(ButtonType.Export, true);
                    // Both date editors are left enabled after the export.
                    EnabledisableControl(true);
                }
                else
                {
                    IsLoading = true;
                    btnBasic.EnableButton(ButtonType.Export, false);
                    ////this will show the export to excel
                    strReoprtHeader = string.Format("Product Wise Ledger Balance for the Financialyear : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("Transaction Start Date : {0}    End Date : {1}     Client Code : {2}  Client Name : {3} ", dtTransaction.DateTime.ToString("dd/MM/yyyy"), dtEndTransaction.DateTime.ToString("dd/MM/yyyy"), txtAccCode.Text, txtAccName.Text);
                    ////Send null for the filename and path in the irectory for auto generate filename and path
                    lcStr = ExportToExcel.ExportDataGrid(grconBalanceDet, "Productwisebal", "Productwisebal", strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Export Done", "");
                    }

                    IsLoading = false;
                    btnBasic.EnableButton(ButtonType.Export, true);
                    EnabledisableControl(true);
                }
            }
            else
            {
                // Clears any loading indicator left on, even though nothing was exported.
                IsLoading = false;
                MessageHelper.Show("Data does not Exist");
            }

        }

        /// <summary>
        /// Saves the age-violation result using the file name from the last successful refresh. In
        /// ledger mode, or before a refresh, it only prompts for a refresh.
        /// </summary>
        void btnBasic_Saveclick()
        {
            if (lcOptionType == "AgeAbove" && !string.IsNullOrWhiteSpace(lcFileSave))
            {
                IsLoading = true;
                // A fresh client replaces the shared one, so the save reply handler is attached to
                // this instance.
                _lodata = ServiceFactory.CreateUtilityServiceClient();
                _lodata.getSaveAgeViolationCompleted += new EventHandler<getSaveAgeViolationCompletedEventArgs>(_lodata_getSaveAgeViolationCompleted);
                _lodata.getSaveAgeViolationAsync(lcFileSave);
            }
            else
                MessageHelper.Show("Click Refresh First");
        }

        /// <summary>
        /// Clears loading and detaches itself. It confirms only when the result text starts with
        /// "99"; any other result shows no message.
        /// </summary>
        void _lodata_getSaveAgeViolationCompleted(object sender, getSaveAgeViolationCompletedEventArgs e)
        {
            IsLoading = false;
            _lodata.getSaveAgeViolationCompleted -= new EventHandler<getSaveAgeViolationCompletedEventArgs>(_lodata_getSaveAgeViolationCompleted);

            // Service errors are shown through the shared message helper.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result.ToString().Substring(0, 2) == "99")
                MessageHelper.Show("Save Done", "Save Completed");

        }

        /// <summary>
        /// Age mode requests violations for the spinner's age. Ledger mode first validates the
        /// dates and the client, then requests balances with a new request token.
        /// </summary>
        void btnBasic_Refreshclick()
        {
            if (lcOptionType == "AgeAbove")
            {
                IsLoading = true;
                EnabledisableControl(true);
                _lodata = ServiceFactory.CreateUtilityServiceClient();

                // The spinner text becomes the only argument of the age request; for example, "60"
                // sends 60.
                int inAbvHolAge = Convert.ToInt32(spnAboveAge.Text);

                _lodata.getAgeViolationCompleted += new EventHandler<getAgeViolationCompletedEventArgs>(_lodata_getAgeViolationCompleted);
                _lodata.getAgeViolationAsync(inAbvHolAge);

            }
            else
            {
                // Checks run in order, and only the first failure is reported: blank start date,
                // blank end date, start date in the future, start after end, no client chosen.
                if (string.IsNullOrWhiteSpace(dtTransaction.Text))
                {
                    MessageHelper.Show("Transaction Start Date cannot be blank", "Transaction Start Date problem", dtTransaction);
                }
                else if (string.IsNullOrWhiteSpace(dtEndTransaction.Text))
                {
                    MessageHelper.Show("Transaction Less Date cannot be blank", "Transaction End Date problem", dtEndTransaction);
                }
                else
                    if ((dtTransaction.DateTime - DateTime.Now).Days > 0)
                    {
                        // Reached only when the start date is a full day or more after now,
                        // because TimeSpan.Days truncates. A start 30 hours ahead gives 1 and is
                        // rejected; 23 hours ahead gives 0 and passes.
                        MessageHelper.Show("Current Transaction date cannot be greater than Today's date", "Transaction Date problem", dtTransaction);
                    }
                    else
                    {
                        // A positive compare means the start date is later than the end date;
                        // equal dates pass.
                        int CompareVal = DateTime.Compare(dtTransaction.DateTime, dtEndTransaction.DateTime);
                        if (CompareVal > 0)
                        {
                            MessageHelper.Show("Start Transaction date has to be Less than End Date", "Transaction Date problem", dtEndTransaction);
                            // The end date is cleared so the user must enter it again.
                            dtEndTransaction.Clear();
                        }
                        else if (string.IsNullOrWhiteSpace(lcClientcode))
                        {
                            MessageHelper.Show("Select the Client code", "Transaction Date problem");
                        }
                        else
                        {
                            // Both date editors are kept enabled while the request runs.
                            IsLoading = true;
                            EnabledisableControl(true);
                            _lodata = ServiceFactory.CreateUtilityServiceClient();

                            // Parsed from the display text in the same way as in the pager
                            // handler, so both paths send the same kind of dates.
                            DateTime lddate1 = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            DateTime lddate2 = DateTime.ParseExact(Helper.year4Dig(dtEndTransaction.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                            _lodata.ProductwiseledbalCompleted += new EventHandler<ProductwiseledbalCompletedEventArgs>(_lodata_ProductwiseledbalCompleted);
                            // A new token makes any reply still pending for an earlier request
                            // fail the check in the completion handler.
                            mLedgerBalRequest = new object();
                            _lodata.ProductwiseledbalAsync(lddate1, lddate2, lcClientcode, mLedgerBalRequest);
                        }
                    }
            }
        }

        /// <summary>
        /// Fills the grid with the violations. It keeps the returned file name for Save and enables
        /// export, and enables Save only if the role allowed it.
        /// </summary>
        void _lodata_getAgeViolationCompleted(object sender, getAgeViolationCompletedEventArgs e)
        {
            IsLoading = false;
            _lodata.getAgeViolationCompleted -= new EventHandler<getAgeViolationCompletedEventArgs>(_lodata_getAgeViolationCompleted);

            // ErrorHandle must pass before Execute decompresses the result into the list; either
            // failing clears the grid.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _mAgeViolation))
            {
                if (_mAgeViolation.Count > 0)
                {
                    // Stored only when rows came back, so an empty result leaves Save prompting
                    // for a refresh.
                    lcFileSave = e.tcFileName;
                    grconBalanceDet.ItemsSource = _mAgeViolation;
                    btnBasic.EnableButton(ButtonType.ExportToExcel, true);
                    btnBasic.EnableButton(ButtonType.Save, IsSaveEnable);
                }
            }
            else
                grconBalanceDet.ItemsSource = null;
        }

        /// <summary>
        /// Despite the parameter, every call in this control passes true.
        /// </summary>
        void EnabledisableControl(bool lbEnable)
        {
            dtTransaction.IsEnabled = lbEnable;
            dtEndTransaction.IsEnabled = lbEnable;
        }

        /// <summary>
        /// Called only in ledger mode; it sets both dates to today before the client list arrives.
        /// </summary>
        void Filldetails()
        {
            dtTransaction.DateTime = System.DateTime.Now;
            dtEndTransaction.DateTime = System.DateTime.Now;


            IsLoading = true;

            // This client stays the shared one until a refresh or save replaces it, so pager
            // requests go through it.
            _lodata = ServiceFactory.CreateUtilityServiceClient();
            _lodata.GetcllistCompleted += new EventHandler<GetcllistCompletedEventArgs>(_lodata_GetcllistCompleted);
            _lodata.GetcllistAsync();
          
        }

        /// <summary>
        /// Loads the client list into the account selector and preselects the first client, so a
        /// refresh can run at once without a manual choice.
        /// </summary>
        void _lodata_GetcllistCompleted(object sender, GetcllistCompletedEventArgs e)
        {
            IsLoading = false;
            _lodata.GetcllistCompleted -= new EventHandler<GetcllistCompletedEventArgs>(_lodata_GetcllistCompleted);

            // The third argument of Execute is false here, unlike the other calls in this control.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _mClientlist, false))
            {
                    txtAccCode.ItemsSource = _mClientlist;
                    // Setting the selection may raise the selection handler, which applies the
                    // same first client when the list has more than one entry.
                    txtAccCode.SelectedIndex = 0;
                    txtAccName.Text = _mClientlist[0].FIBSACCT;
                    lcClientcode = _mClientlist[0].OOWNCODE;

            }

        }

        /// <summary>
        /// Applies a ledger reply only if it belongs to the latest request. The stale-reply check
        /// comes before clearing loading and unsubscribing, so an ignored reply changes nothing.
        /// </summary>
        void _lodata_ProductwiseledbalCompleted(object sender, ProductwiseledbalCompletedEventArgs e)
        {
            // The reference comparison works because each request gets its own new object as the
            // token.
            if (e.UserState != mLedgerBalRequest)
                return;
            IsLoading = false;
            _lodata.ProductwiseledbalCompleted -= new EventHandler<ProductwiseledbalCompletedEventArgs>(_lodata_ProductwiseledbalCompleted);

            // An empty but valid result leaves the grid and the export button as they were.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _mLedgerBal))
            {
                if (_mLedgerBal.Count > 0)
                {
                    grconBalanceDet.ItemsSource = _mLedgerBal;
                    btnBasic.EnableButton(ButtonType.ExportToExcel, true);
                }
            }
            else
                grconBalanceDet.ItemsSource = null;
        }

        //this will return the tile based on the tcOptionType
        public string GetTitle()
        {
            // The title follows the mode chosen at construction.
            if (lcOptionType == "AgeAbove")
                return "Age Violation";
            else
                return "Product wise Ledger Balance";
        }
        //after creation the control will set the active control for the cursor to point on that
        public Control DefaultFocusableControl
        {
            // Focus goes to the start-date editor in both modes.
            get
            {
                return this.dtTransaction;
            }
        }

        /// <summary>
        /// Aborts the shared utility client and detaches every handler this control attaches. It
        /// then drops the data lists, the settings strings and the control references, so the
        /// instance cannot be used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_lodata != null)
            {
                // Abort is called before the handlers are removed.
                _lodata.Abort();
                _lodata.GetcllistCompleted -= new EventHandler<GetcllistCompletedEventArgs>(_lodata_GetcllistCompleted);
                _lodata.ProductwiseledbalCompleted -= new EventHandler<ProductwiseledbalCompletedEventArgs>(_lodata_ProductwiseledbalCompleted);
                _lodata.getAgeViolationCompleted -= new EventHandler<getAgeViolationCompletedEventArgs>(_lodata_getAgeViolationCompleted);
                _lodata.getSaveAgeViolationCompleted -= new EventHandler<getSaveAgeViolationCompletedEventArgs>(_lodata_getSaveAgeViolationCompleted);
                _lodata = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            // The client list is released here, so the pager and selector handlers are detached
            // further down.
            _mLedgerBal = null;
            _mClientlist = null;

            grconBalanceDet.ItemsSource = null;

            lstShortcutInfo = null;

            lcClientcode = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            strReoprtHeader = null;
            lcStr = null;
            // The pager and account-selector handlers are detached here.
            btnBasic.PagerIndexChanged -= new ActionControl.PageIndexhandler(btnBasic_PagerIndexChanged);
            txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
            grdColumnGenerate = null;

            // The layout and grid controls are set to null last, after every handler that reads
            // them has been detached.
            layoutItems = null;
            layAccDetails = null;
            txtAccCode = null;
            txtAccName = null;
            dtTransaction = null;
            dtEndTransaction = null;
            btnBasic = null;
            grconBalanceDet = null;
            grVwBalanceDet = null;

            _CurrActionControl = null;
        }

        #endregion
    }
}
