/*
 * Shows a comparison grid of delivery and shares data for one client or one scrip, chosen by
 * FormType, and lets the user page through accounts, browse every row, export to Excel, print,
 * e-mail, and open a transaction register for a grid row. A constructor starts loading the firm
 * and product lists through getGeneralUltimateStatusDetails, creates the criteria object that
 * LayoutRoot binds to, and builds the grid columns. OK validates the firm and product choices and
 * fetches the account list. Choosing or paging to an account copies its code, name and branch into
 * the criteria and calls CallNetFinalDelivery, whose getGlobalDelSharesDemat result fills either
 * the main grid or the browse window. Each service call creates a new client in objqwery,
 * objReport or mOptionHistory and attaches a completion handler, and most handlers detach
 * themselves when they run. Zoom mode, set by the "GlobalZoom" option or by getUltimateDelivery,
 * replaces the filters with codes taken from another grid's row.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Net.NetworkInformation;
using System.Windows.Controls;
using System.Windows.Threading;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using TalteTra;
using Model;
using FenraTo.Common;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.AddonProxy;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Xpf.LayoutControl;

using System.Collections.Generic;

using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;


namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports
{
    public partial class GlobalDeliveryShares : BaseControl, IBaseControl
    {

        #region "<Variable declaration>"

        /// <summary>
        /// Decides whether the form works client-wise or scrip-wise, which changes the sorting
        /// choices, labels, grid column layout, filter building, log text and e-mail subject.
        /// </summary>
        public FormTypeName FormType { get; set; }

        /// <summary>
        /// Choices shown in cboSortingq, built by AddDefaultDetails; the Branchwise choice is added
        /// only for the Client and ClientDetailed form types.
        /// </summary>
        private List<FinancialSorting> _listFinancialSorting = null;
        /// <summary>
        /// Firm rows from the first container returned by getGeneralUltimateStatusDetails, used as
        /// the firm combo's items.
        /// </summary>
        private List<AllCompanies> listFirmDetails = null;
        /// <summary>
        /// Product rows from the second container of the same response; the first row becomes the
        /// default product selection.
        /// </summary>
        private List<ProductMaster> listProduct = null;
        /// <summary>
        /// Rows returned by getSettleDate; only the first row's dates and book type code are read
        /// when the register opens.
        /// </summary>
        private List<SettleDateSc> _listSettleDate = null;
        /// <summary>
        /// Account list from getGlobalDelSharesClList. It feeds the leAccCode lookup, the pager
        /// count, paging by RECORDNUMBER and the e-mail address lookup, and it is replaced on every
        /// list response.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Rows last returned by getGlobalDelSharesDemat, shown in the main grid or, after Browse,
        /// in the search window.
        /// </summary>
        protected internal List<NotionalProfitLossDerEntity> listNetFinalDel = null;
        /// <summary>
        /// Criteria object created in AddDefaultDetails and set as LayoutRoot's DataContext.
        /// Requests read from it and several handlers write the chosen account into it, so it must
        /// exist before any of them run.
        /// </summary>
        protected internal UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria = null;


        /// <summary>
        /// Date passed to the second constructor and stored here.
        /// </summary>
        private DateTime ldPOADate;
        /// <summary>
        /// Firm filter sent with each data request: empty when the firm combo shows the current
        /// company's firm, otherwise the combo text. The second constructor seeds it, and the
        /// general-details handler splits it on commas for the widget form type.
        /// </summary>
        private string lcFirmFilter = string.Empty;
        /// <summary>
        /// Account code, name and branch passed to the second constructor; the general-details
        /// handler copies them into the criteria for the widget form type.
        /// </summary>
        private string lcClientCode = string.Empty;
        private string lcClientName = string.Empty;
        private string lcBrCode = string.Empty;
        /// <summary>
        /// Comma-joined product codes, rebuilt from the product combo before each data request.
        /// </summary>
        private string lcProductFilter = string.Empty;
        /// <summary>
        /// Settlement start and end dates from getSettleDate, copied into the register's date
        /// pickers.
        /// </summary>
        private DateTime tdStartDate;
        private DateTime tdEndDate;
        /// <summary>
        /// Set by Form_Keydown when Shift is held.
        /// </summary>
        private bool _Shift = false;


        /// <summary>
        /// Browse window, created fresh by each BrowseClick and filled when the demat result
        /// arrives.
        /// </summary>
        private SearchBox mSearchBox = null;
        /// <summary>
        /// True from BrowseClick until the demat result arrives. While it is true the client or
        /// scrip filter is left empty and the result goes to the browse window instead of the main
        /// grid.
        /// </summary>
        private bool IsBrowseClick = false;
        /// <summary>
        /// Holds the most recently created query client. Each request overwrites it, so the
        /// completion handlers and Dispose act on whichever client was created last.
        /// </summary>
        private QuanevoDataServiceClient objqwery = null;
        /// <summary>
        /// Report client created by EmailClick; its completion handler builds the e-mail.
        /// </summary>
        private MyServiceClient objReport = null;
        /// <summary>
        /// Set once OK has been pressed. It enables the navigation buttons, and it makes
        /// account-list responses fill the lookup instead of checking a typed code.
        /// </summary>
        private bool IsOkClick = false;

        /// <summary>
        /// "GlobalZoom" turns on zoom mode: e-mail uses the zoom codes, the shortcut list shrinks,
        /// print locks the selected-client option, and client-wise results lock the criteria
        /// combos.
        /// </summary>
        public string POptionType = string.Empty;

        /// <summary>
        /// Client, scrip and branch codes of the row that opened zoom, set by getUltimateDelivery
        /// and read by CallNetFinalDelivery and EmailClick.
        /// </summary>
        private string tcClientCode = string.Empty;
        private string tcScripCode = string.Empty;
        private string tcBrCode = string.Empty;


        private string tcToEmail = string.Empty;
        private string tcBCEmail = string.Empty;
        private string tcCCEmail = string.Empty;

        /// <summary>
        /// Once true, CallNetFinalDelivery replaces both filters with the zoom codes after its
        /// normal filter building.
        /// </summary>
        private bool IsZoomClick = false;


        /// <summary>
        /// Exchange, book type and settlement of the grid row whose register is being opened. They
        /// are sent to getSettleDate and reused when the register tab is built.
        /// </summary>
        private string tcExchange = string.Empty;
        private string tcBookType = string.Empty;
        private int tnSettlement = 0;

        /// <summary>
        /// Filters handed to the transaction register. CallNetFinalDelivery and ZoomDetails declare
        /// locals with the same names, so assignments inside those methods don't change these
        /// fields.
        /// </summary>
        private string tcClientFilter = string.Empty;
        private string tcScripFilter = string.Empty;

        /// <summary>
        /// Set by the first constructor when the option is "GlobalZoom".
        /// </summary>
        public bool _ZoomFlag = false;

        /// <summary>
        /// Client used to record each action through OptionHistoryAsync; a new one is created for
        /// every logged action.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Register tab opened by the settle-date handler; it is replaced on each successful
        /// lookup.
        /// </summary>
        private FenraTo.MainReport.TransactionBook.TransactionBook _objNormalRegister = null;



        #endregion


        #region "<Constructor>"

        /// <summary>
        /// Opens the form in selection mode: the account box starts as the free-text ctxtAccCode,
        /// the navigation buttons stay off until OK, and Print, Email and Excel stay off until a
        /// data load succeeds.
        /// </summary>
        public GlobalDeliveryShares(FormTypeName _FormType, string OptionType = "")
        {
            InitializeComponent();

            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;

            POptionType = OptionType;


            // FormType must be set before the calls below, because AddDefaultDetails,
            // GridColumnGenerator and the completion handlers all branch on it.
            FormType = _FormType;
            // FillCombo only starts an asynchronous request; its completion handler writes
            // ProductCode into objUltimateStatusDeliveryCriteria, which AddDefaultDetails creates
            // further down in this constructor.
            FillCombo();
            ButtonFunk();
            AddDefaultDetails();
            GridColumnGenerator();

            ShortCutBind();
            EnableButtons(false);
            // The typed-code box is shown in place of the lookup until OkClick swaps the two.
            leAccCode.Visibility = Visibility.Collapsed;
            ctxtAccCode.Visibility = Visibility.Visible;
            // IsOkClick is still false here, so this turns the navigation and browse buttons off.
            EnableSingleDataButtons();
            if (POptionType == "GlobalZoom")
            {
                _ZoomFlag = true;
            }
        }



        /// <summary>
        /// Opens the form already tied to one account and loads that account's data at once, with
        /// two layout groups and the navigation hidden.
        /// </summary>
        public GlobalDeliveryShares(FormTypeName _FormType, string _tcFirmFilter, DateTime _ldPOADate, string _lcClientCode, string _lcClientName, string _lcBrCode)
        {
            InitializeComponent();


            _CurrActionControl = navCrud;

            layoutGroup3.Visibility = Visibility.Collapsed;
            layoutGroup7.Visibility = Visibility.Collapsed;

            navCrud.ShowNavigation = false;

            FormType = _FormType;
            lcFirmFilter = _tcFirmFilter;
            ldPOADate = _ldPOADate;
            lcClientCode = _lcClientCode;
            lcClientName = _lcClientName;
            lcBrCode = _lcBrCode;

            // AddDefaultDetails creates objUltimateStatusDeliveryCriteria, so it has to run before
            // the two assignments below, which would otherwise hit a null reference.
            AddDefaultDetails();

            objUltimateStatusDeliveryCriteria.OOWNCODE = _lcClientCode;
            objUltimateStatusDeliveryCriteria.BrCode = _lcBrCode;

            // The passed name goes straight into the name box because no account list is loaded in
            // this path.
            txtAccName.Text = _lcClientName;

            leAccCode.Visibility = Visibility.Collapsed;

            FillCombo();
            ButtonFunk();
            GridColumnGenerator();
            ShortCutBind();
            EnableButtons(false);
            // Loads the data straight away with the code and branch set above, without waiting for
            // OK.
            RefreshClick();
        }

        /// <summary>
        /// Back, Forward, Begin, End, Refresh and Browse follow IsOkClick, so they stay off until
        /// OK has been pressed at least once.
        /// </summary>
        private void EnableSingleDataButtons()
        {
            navCrud.EnableButton(ButtonType.Back, IsOkClick);
            navCrud.EnableButton(ButtonType.Forward, IsOkClick);

            navCrud.EnableButton(ButtonType.End, IsOkClick);
            navCrud.EnableButton(ButtonType.Begin, IsOkClick);

            navCrud.EnableButton(ButtonType.Refresh, IsOkClick);
            navCrud.EnableButton(ButtonType.Browse, IsOkClick);
        }

        #endregion


        #region "<COmmon Functions>"

        /// <summary>
        /// Fills the sorting and output combos, adapts the account labels and lookup template for
        /// Scrip, and creates the criteria object that the whole form binds to.
        /// </summary>
        private void AddDefaultDetails()
        {
            _listFinancialSorting = new List<FinancialSorting>();
            _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Alphabetical", SortingField = "FIBSACCT" });
            _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Codewise", SortingField = "OOWNCODE" });
            if (FormType == FormTypeName.Client || FormType == FormTypeName.ClientDetailed)
                _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Branchwise", SortingField = "BRCODE" });
            cboSortingq.ItemsSource = _listFinancialSorting;

            navCrud.ShowNavigation = true;

            cboOutputCriteria.ItemsSource = new OutputCriteriaList();

            // Focus is queued on the dispatcher so it runs after the current work on the UI thread
            // instead of during construction.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { cboFirmCriteria.Focus(); });


            if (FormType == FormTypeName.Scrip)
            {
                // In scrip mode the account box holds a scrip code, so the label, the name
                // placeholder and the lookup template change to scrip versions.
                labelAccCode.Label = "Scrip Code";
                txtAccName.NullText = "Scrip Name";
                leAccCode.ShowTemplate = MyLookUp.TemplateList.GlobalScripRate;

                leAccCode.PopupMaxWidth = 450;
            }
            else if (FormType == FormTypeName.Client)
                leAccCode.PopupMaxWidth = 750;

            // Replacing the criteria object also replaces LayoutRoot's DataContext, so every
            // binding under it now points at the new object. OOWNCODE and FIBSACCT start null
            // until an account is chosen.
            LayoutRoot.DataContext = objUltimateStatusDeliveryCriteria = new UltimateStatusDeliveryCriteria
            {
                CurrentFirm = 1,
                FormType = FormType,
                OpCriteria = 1,
                POADate = DateTime.Now,
                SortingBy = "FIBSACCT",
                FileName = "GLDELDEM",
                ReportType = "File",
                PageSkipPerClient = 0,
                EntireAccounts = 1
            };

            // The lookup stays disabled until OK or a Tab in the typed-code box fetches the
            // account list.
            leAccCode.IsEnabled = false;

        }


        /// <summary>
        /// Starts the request that fills the firm and product combos; the result is handled in
        /// objqwery_getGeneralUltimateStatusDetailsCompleted.
        /// </summary>
        private void FillCombo()
        {
            try
            {
                // The firm combo can be changed only while AppResources.LDDalvezo is false.
                cboFirmCriteria.IsEnabled = !AppResources.LDDalvezo;

                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getGeneralUltimateStatusDetailsCompleted += new EventHandler<getGeneralUltimateStatusDetailsCompletedEventArgs>(objqwery_getGeneralUltimateStatusDetailsCompleted);
                objqwery.getGeneralUltimateStatusDetailsAsync(null);
            }
            catch (Exception e)
            {
                // If starting the request throws, the error is logged and both combos stay empty.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Reloads the grid from the current criteria; the toolbar Refresh, paging and a matched
        /// typed code all come through here.
        /// </summary>
        private void RefreshClick()
        {
            CallNetFinalDelivery();
        }

        /// <summary>
        /// Records the export, then fetches the account address; the export itself runs in
        /// objqwery_getAccountaddressCompleted. ShowAccountInfo travels as the request's user state
        /// so the handler knows whether to put the account name and code in the header. A null grid
        /// does nothing.
        /// </summary>
        private void ExcelClick(GridControl grid, bool ShowAccountInfo = true)
        {

            if (grid != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The logged code falls back to the typed ctxtAccCode text while the criteria has
                // no account code; the same fallback appears in every log, header and address call
                // below.
                if (FormType == FormTypeName.Scrip)
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "SCRIP WISE - GLOBAL REPORTS - Delivery+Shares Details - Excel Click, Scrip Code: " + (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 786, null);
                else
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "CLIENT WISE - GLOBAL REPORTS - Delivery+Shares Details - Excel Click, Client Code: " + (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 785, null);

                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getAccountaddressCompleted += new EventHandler<getAccountaddressCompletedEventArgs>(objqwery_getAccountaddressCompleted);
                objqwery.getAccountaddressAsync(String.Empty, (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), ShowAccountInfo);
                // The loading indicator is cleared by the address handler.
                IsLoading = true;
            }
        }



        /// <summary>
        /// Builds a "|"-separated header: a title line with the financial year, optional name and
        /// code lines, the POA date with the firm, and the address when one was returned, then
        /// exports the main grid.
        /// </summary>
        void objqwery_getAccountaddressCompleted(object sender, getAccountaddressCompletedEventArgs e)
        {
            IsLoading = false;

            string _Header = string.Format("{0} Global Delivery+Shares For F.Y.: {1}|", (FormType == FormTypeName.Client ? "Client" : "Scrip"), CurrentCompany.FinancialYear);
            // The user state is ShowAccountInfo from ExcelClick; when it is false, the name and
            // code lines are left out.
            _Header += Convert.ToBoolean(e.UserState) ? string.Format("Account Name : {0}|Account Code : {1}|", this.objUltimateStatusDeliveryCriteria.FIBSACCT, this.objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE) : string.Empty;
            // The POA date is written as day/month/year, and the firm falls back to the combo text
            // while FirmNumber is blank.
            _Header += string.Format("POA Date : {0} Firm Criteria : {1}", this.objUltimateStatusDeliveryCriteria.POADate.ToString("dd/MM/yyyy"), (string.IsNullOrWhiteSpace(this.objUltimateStatusDeliveryCriteria.FirmNumber) ? this.cboFirmCriteria.Text : this.objUltimateStatusDeliveryCriteria.FirmNumber));
            if(!string.IsNullOrWhiteSpace(e.Result))
                _Header += "| Add : " + e.Result;
            
            // The two lists after the company value, "ScripName|ToDeliver|ToReceive" and
            // "Cyan|Yellow|Pink", have three entries each and line up by position.
            string _err = ExportToExcel.ExportDataGrid(gridUltimateStatusDel, "GlobalDeliveryShares", "GlobalDeliveryShares", _Header,
                                                    CurrentCompany.Telnofen, "ScripName|ToDeliver|ToReceive", "Cyan|Yellow|Pink", AppResources.XLVersion, 0);
            // Any non-blank string returned by the export is shown to the user.
            if (!string.IsNullOrWhiteSpace(_err)) MessageHelper.Show(_err, "Export Done", string.Empty);
        }


        /// <summary>
        /// Records the print action, makes sure FirmNumber is filled, then opens
        /// GlobalDeliverySharesFile modally with this form passed to its constructor.
        /// </summary>
        private void PrintClick()
        {

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            if (FormType == FormTypeName.Scrip)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "SCRIP WISE - GLOBAL REPORTS - Delivery+Shares Details - Print Click, Scrip Code: " + (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 786, null);
            else
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "CLIENT WISE - GLOBAL REPORTS - Delivery+Shares Details - Print Click, Client Code: " + (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 785, null);

            // A blank FirmNumber takes the combo text, so the dialog sees a firm even when the
            // user never changed the combo.
            objUltimateStatusDeliveryCriteria.FirmNumber = string.IsNullOrWhiteSpace(objUltimateStatusDeliveryCriteria.FirmNumber) ? cboFirmCriteria.Text : objUltimateStatusDeliveryCriteria.FirmNumber;
            // tnOnlymismatch is 1 only when the checkbox is checked; unchecked and indeterminate
            // (null) both give 0.
            GlobalDeliverySharesFile objFinForm = new GlobalDeliverySharesFile(this) { tnOnlymismatch  = chkOnlymismatch.IsChecked.GetValueOrDefault() && chkOnlymismatch.IsChecked.HasValue ? 1 : 0, Title = "Global Delivery Shares Details" };
            // In zoom mode the print dialog is forced to the selected client and the user can't
            // switch that option off.
            if ((FormType == FormTypeName.Client ||
               FormType == FormTypeName.Scrip) && POptionType == "GlobalZoom")
            {
                objFinForm.chkSelectedClient.IsChecked = true;
                objFinForm.chkSelectedClient.IsEnabled = false;
            }
            objFinForm.ShowDialog();
        }


        /// <summary>
        /// Narrows the criteria to the current account, asks the report service for the report
        /// file, and lets the completion handler open the send window.
        /// </summary>
        private void EmailClick()
        {
            IsLoading = true;

            String _AccountCode = string.Empty;
            String _ProductCode = string.Empty;

            // AngleSelection follows the output choice in the same way as in CallNetFinalDelivery,
            // so the e-mailed report matches the grid's level.
            if (cboOutputCriteria.Text == "Product Level")
            {
                objUltimateStatusDeliveryCriteria.AngleSelection = 32;//email product wise
            }
            else
            {
                objUltimateStatusDeliveryCriteria.AngleSelection = 31;//email normal wise
            }


            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.Client)
            {
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "CLIENT WISE - GLOBAL REPORTS - Delivery+Shares Details - Email Click, Client Code: " + (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 785, null);
                //if zooming
                if (POptionType == "GlobalZoom")
                {
                    // In zoom mode the account comes from the codes saved by getUltimateDelivery,
                    // overwriting the code and branch held in the criteria.
                    objUltimateStatusDeliveryCriteria.OOWNCODE = tcClientCode;
                    objUltimateStatusDeliveryCriteria.BrCode = tcBrCode;
                }
                // The client filter has the form "code,branch;", e.g. OOWNCODE "C01" and BrCode
                // "B1" give "C01,B1;". EntireAccounts goes from its default 1 to 0 and keeps that
                // value on the criteria for later requests.
                objUltimateStatusDeliveryCriteria.ClientFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                objUltimateStatusDeliveryCriteria.EntireAccounts = 0;
            }
            else if ((FormType == FormTypeName.Scrip))
            {
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "SCRIP WISE - GLOBAL REPORTS - Delivery+Shares Details - Email Click, Scrip Code: " + (objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 786, null);
                // For scrips the filter is the bare code, with no branch or separators, unlike the
                // "code,branch;" form built in CallNetFinalDelivery.
                objUltimateStatusDeliveryCriteria.ScripFilter = objUltimateStatusDeliveryCriteria.OOWNCODE;
                objUltimateStatusDeliveryCriteria.EntireAccounts = 0;
            }

            // A blank FirmNumber falls back to the firm combo text, as in PrintClick.
            if (string.IsNullOrWhiteSpace(objUltimateStatusDeliveryCriteria.FirmNumber))
                objUltimateStatusDeliveryCriteria.FirmNumber = cboFirmCriteria.Text;

            objReport = ServiceFactory.CreateMyReportsClient();
            objReport.GetGlobalDelSharesRptCompleted += new EventHandler<GetGlobalDelSharesRptCompletedEventArgs>(objReport_GetGlobalDelSharesRptCompleted);
            objReport.GetGlobalDelSharesRptAsync(objUltimateStatusDeliveryCriteria);
        }



        /// <summary>
        /// Detaches itself, then, on success, builds an e-mail with the returned attachment path
        /// and the account's addresses from listClients and shows it in a modal window.
        /// </summary>
        void objReport_GetGlobalDelSharesRptCompleted(object sender, GetGlobalDelSharesRptCompletedEventArgs e)
        {
            objReport.GetGlobalDelSharesRptCompleted -= new EventHandler<GetGlobalDelSharesRptCompletedEventArgs>(objReport_GetGlobalDelSharesRptCompleted);
            try
            {

                IsLoading = false;
                // When ErrorHandle returns false no window opens; the loading indicator has
                // already been cleared above.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    EmailParameter objEmail = new EmailParameter() { AttachmentPath = e.Result };

                    if (FormType == FormTypeName.Client) objEmail.Subject = string.Format("GLOBAL DELIVERY SHARES STATUS FOR CLIENT : {0} ", objUltimateStatusDeliveryCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.Scrip) objEmail.Subject = string.Format("GLOBAL DELIVERY SHARES STATUS FOR SCRIP : {0} ", objUltimateStatusDeliveryCriteria.OOWNCODE);


                    // The account is matched on trimmed OOWNCODE. If listClients is null or holds
                    // no match, the lookup throws, the catch logs it and no window opens.
                    getClientlisttable _customer = listClients.Where(p => p.OOWNCODE.Trim().Equals(objUltimateStatusDeliveryCriteria.OOWNCODE.Trim())).First();
                    // An empty address string is passed as null, so that field is left unset in
                    // the e-mail.
                    objEmail.ToAddress = _customer.TOMailAddress != string.Empty ? _customer.TOMailAddress : null;
                    objEmail.CcAddress = _customer.CCMailAddress != string.Empty ? _customer.CCMailAddress : null;
                    objEmail.BccAddress = _customer.BCCMailAddress != string.Empty ? _customer.BCCMailAddress : null;

                    BaseDXWindow win = new BaseDXWindow() { IsSizable = false, KeepPosition = false, VerticalAlignment = VerticalAlignment.Center, HorizontalAlignment = HorizontalAlignment.Center, AnimationType = WindowAnimationType.ScaleToEllipse, Title = "Send Email" };
                    var SendMail = new SendEmailOptions(objEmail, win);
                    win._CurrActionControl = SendMail.navCrud;
                    win.Content = SendMail;
                    win.ShowDialog();

                    // The references are dropped only after the modal window has closed.
                    objEmail = null;
                    win = null;
                    _customer = null;
                    SendMail = null;


                }
            }
            catch (Exception ex)
            {
                // The loading indicator is cleared here too, because an exception can occur before
                // the line above that clears it.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Validates the firm and product, swaps the typed-code box for the lookup, and on valid
        /// input fetches the account list.
        /// </summary>
        private void OkClick()
        {
            String _Message = ValidateControls();

            // IsOkClick, the lookup swap and the navigation buttons change before the validation
            // result is checked, so they also change when a message is shown instead.
            IsOkClick = true;

            leAccCode.Visibility = Visibility.Visible;
            ctxtAccCode.Visibility = Visibility.Collapsed;
            EnableSingleDataButtons();

            if (string.IsNullOrWhiteSpace(_Message))
            {
                leAccCode.IsEnabled = true;
                // The list response fills the lookup because IsOkClick is now true.
                GetClientList();
               
            }
            else MessageHelper.Show(_Message, "Invalid Data", this.cboFirmCriteria);
        }




        /// <summary>
        /// Opens a browse window and requests every row for the current criteria. IsBrowseClick
        /// makes CallNetFinalDelivery leave the account filter empty and makes the demat handler
        /// put the rows in this window.
        /// </summary>
        private void BrowseClick()
        {
            mSearchBox = new SearchBox();
            IsBrowseClick = true;
            GridBrowseColumnGenerator();
            mSearchBox.Open(true);
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = VerticalAlignment.Center;
            CallNetFinalDelivery();
        }


        /// <summary>
        /// Binds the toolbar buttons to this form's actions; each delegate returns true after
        /// running its action.
        /// </summary>
        void ButtonFunk()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.SendMailFunc = () => { EmailClick(); return true; };
            navCrudOK.OkFunc = () => { OkClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(gridUltimateStatusDel); return true; };
            navCrud.BrowseFunc = () => { BrowseClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }


        /// <summary>
        /// Print, Email and Excel are switched on only by a successful data load and switched off
        /// when an account-list request fails.
        /// </summary>
        void EnableButtons(bool IsTrue)
        {
            navCrud.EnableButton(ButtonType.Print, IsTrue);
            navCrud.EnableButton(ButtonType.Email, IsTrue);
            navCrud.EnableButton(ButtonType.Excel, IsTrue);
        }

        /// <summary>
        /// Requests the account list for the current form type;
        /// objqwery_getGlobalDelSharesClListCompleted handles the response and uses IsOkClick to
        /// choose what to do with it.
        /// </summary>
        public void GetClientList()
        {
            IsLoading = true;
            string tcFilter = string.Empty;
            string tcOrder = string.Empty;
            objqwery = ServiceFactory.CreateQuanevoDataClient();


            if (FormType == FormTypeName.Client)
            {
                // Client and Scrip send different ClientAngleSelection values; any other form type
                // sends whatever value the criteria already holds.
                objUltimateStatusDeliveryCriteria.ClientAngleSelection = 17;
                tcFilter = string.Empty;
                tcOrder = string.Empty;
            }
            else if (FormType == FormTypeName.Scrip)
                objUltimateStatusDeliveryCriteria.ClientAngleSelection = 20;

            objqwery.getGlobalDelSharesClListCompleted += new EventHandler<getGlobalDelSharesClListCompletedEventArgs>(objqwery_getGlobalDelSharesClListCompleted);
            // The list is requested with "FIBSACCT" as the sort, empty filter and order strings,
            // and the criteria's POA date.
            objqwery.getGlobalDelSharesClListAsync(objUltimateStatusDeliveryCriteria.ClientAngleSelection, "FIBSACCT", tcFilter, tcOrder, objUltimateStatusDeliveryCriteria.POADate);



        }


        /// <summary>
        /// Returns an empty string when both combos have a selection. When both are empty, the
        /// product message wins because it is assigned last, and the product combo is also made
        /// editable.
        /// </summary>
        private string ValidateControls()
        {
            string _Message = string.Empty;
            if (cboFirmCriteria.SelectedItem == null)
                _Message = "Firm cannot be left empty.";
            if (cboProduct.SelectedItem == null)
            {
                _Message = "Product cannot be left empty.";

                cboProduct.IsReadOnly = false;
            }
            return _Message;
        }


        /// <summary>
        /// Empties the lookup and clears the account code and name in the criteria; BrCode keeps
        /// its value.
        /// </summary>
        private void ClearClient()
        {
            leAccCode.IsEnabled = false;
            leAccCode.ItemsSource = listClients = new List<getClientlisttable>();
            objUltimateStatusDeliveryCriteria.OOWNCODE = objUltimateStatusDeliveryCriteria.FIBSACCT = null;
        }



        /// <summary>
        /// Called with a row from another grid. In client zoom it takes the row's codes directly;
        /// otherwise it selects the matching account from the supplied list. In both cases it then
        /// loads data with the zoom filters.
        /// </summary>
        public void getUltimateDelivery(UltimateStatusDeliveryEntity _objUltimate, List<getClientlisttable> _listClients)
        {
            try
            {
                if (POptionType == "GlobalZoom" && FormType == FormTypeName.Client)
                {

                    // The row's codes are saved for CallNetFinalDelivery's zoom override and for
                    // EmailClick, and the row's client name goes into the name box.
                    tcClientCode = _objUltimate.ClientCode;
                    tcScripCode = _objUltimate.ScripCode;
                    tcBrCode = _objUltimate.CBRANCHCODE;

                    txtAccName.Text = _objUltimate.ClientName;
                    IsZoomClick = true;
                    CallNetFinalDelivery();
                }
                else
                {
                    if (_listClients != null)
                    {
                        if (_listClients.Count > 0)
                        {
                            string tcAccount = string.Empty;
                            // Client mode matches on the row's client code, scrip mode on its
                            // scrip code.
                            if (FormType == FormTypeName.Client)
                                tcAccount = _objUltimate.ClientCode;
                            else
                                tcAccount = _objUltimate.ScripCode;

                            // The match is exact and untrimmed, unlike the trimmed comparisons
                            // elsewhere; with no match nothing is selected and nothing is loaded.
                            var result = _listClients.Where(p => p.OOWNCODE.Equals(tcAccount)).ToList();
                            if (result.Count > 0)
                            {
                                SetClientcode(result[0]);

                                tcClientCode = _objUltimate.ClientCode;
                                tcScripCode = _objUltimate.ScripCode;
                                tcBrCode = _objUltimate.CBRANCHCODE;

                                IsZoomClick = true;
                                CallNetFinalDelivery();
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Treats the pager index as a RECORDNUMBER: index 3 selects the account whose RECORDNUMBER
        /// is 3 and reloads. The widget form type never reloads here, and an index with no matching
        /// account does nothing.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {

                if (listClients != null) if (listClients.Count > 0)
                    {
                        var result = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                        if (FormType != FormTypeName.Clients4ClientWidgetFromMDI)
                        {

                            if (result.Count > 0)
                            {
                                SetClientcode(result[0]);
                                RefreshClick();
                            }
                        }
                    }
            }
            catch (Exception e)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Copies the chosen account's code, name and branch into the criteria, which are the
        /// values every later filter and header reads.
        /// </summary>
        private void SetClientcode(getClientlisttable _ClientCode)
        {
            objUltimateStatusDeliveryCriteria.OOWNCODE = _ClientCode.OOWNCODE;
            objUltimateStatusDeliveryCriteria.FIBSACCT = _ClientCode.FIBSACCT;
            objUltimateStatusDeliveryCriteria.BrCode = _ClientCode.BRCODE;
        }


        /// <summary>
        /// Returns "OOWNCODE" when the sorting combo shows no text, otherwise the combo's
        /// EditValue.
        /// </summary>
        private string PrepareSortingOption()
        {
            return (Convert.ToString(cboSortingq.Text) == string.Empty ? "OOWNCODE" : Convert.ToString(cboSortingq.EditValue));
        }


        /// <summary>
        /// Runs when the lookup selection changes: copies the selected account into the criteria
        /// and moves the pager to its RECORDNUMBER. It does nothing when the lookup is empty, the
        /// list is null, or the list holds only one account.
        /// </summary>
        private void CheckEnteredCode()
        {
            if (!string.IsNullOrEmpty(leAccCode.Text) && (listClients != null))
            {
                if (listClients.Count > 1)
                {
                    getClientlisttable _result = (getClientlisttable)leAccCode.SelectedItem;

                    SetClientcode(_result);

                    // ActiveIndex is set only when it differs, so selecting the account already
                    // shown leaves the pager alone.
                    if (_result.RECORDNUMBER != navCrud.ActiveIndex)
                        navCrud.ActiveIndex = _result.RECORDNUMBER;
                }
            }
        }


        /// <summary>
        /// Builds the filters and asks getGlobalDelSharesDemat for the rows; most arguments are
        /// fixed values here, and only the angle, mismatch flag, client and scrip filters, firm and
        /// product filters vary.
        /// </summary>
        private void CallNetFinalDelivery()
        {
            string tcClientFilter = string.Empty;
            string tcScripFilter = string.Empty;
            int tnScripStatuSelection = 0;
            string tcExchangeSelection = "Oracle";

            // 1 only when the checkbox is checked; unchecked or indeterminate send 0.
            int tnOnlymismatch = chkOnlymismatch.IsChecked.GetValueOrDefault() && chkOnlymismatch.IsChecked.HasValue ? 1 : 0;
            string tcBook = "BOTH";
            string tccountoffrivalclients = string.Empty;
            string tccountofsclients = string.Empty;
            int tnnewf = 0;
            string tcNetType = string.Empty;
            string tcDateName = string.Empty;
            int tnSettlementSelection = 0;

            string _fcDataFileDate = " ";
            string _fcActivationDate = " ";
            string _fcLstPosOnDate = " ";
            string _fcDematDPPosLiveDate = " ";

            // An empty firm filter stands for the current company's firm; any other firm is sent
            // by its combo text.
            if (cboFirmCriteria.Text == CurrentCompany.Firmnumber)
            {
                lcFirmFilter = string.Empty;
            }
            else
            {
                lcFirmFilter = cboFirmCriteria.Text;
            }



            // Product filter example: selected products with NPRODUCTCODE 3 and 7 build "3,7," and
            // the last comma is cut to give "3,7". No selection, or a disabled combo, sends an
            // empty filter.
            if (cboProduct.IsEnabled == false)
            {
                lcProductFilter = string.Empty;
            }
            else if (cboProduct.IsEnabled == true)
            {
                string pCode = string.Empty;
                string pCodes = string.Empty;
                for (int LoopCount = 0; LoopCount <= cboProduct.SelectedItems.Count - 1; LoopCount++)
                {
                    int Code = ((ProductMaster)cboProduct.SelectedItems[LoopCount]).NPRODUCTCODE;
                    pCode = pCode + Code + ",";
                }
                if (pCode.Length > 0)
                {
                    pCodes = pCode.Substring(0, pCode.Length - 1);
                }

                lcProductFilter = pCodes;
            }


            // Client mode: Browse leaves the client filter empty and logs a browse, otherwise the
            // filter is "code,branch;" and a refresh is logged. AngleSelection then follows the
            // output choice.
            if (FormType == FormTypeName.Client)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (IsBrowseClick)
                {
                    tcClientFilter = string.Empty;
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "CLIENT WISE - GLOBAL REPORTS - Delivery+Shares Details - Browser Click", 785, null);
                }
                else
                {
                    tcClientFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "CLIENT WISE - GLOBAL REPORTS - Delivery+Shares Details - Refresh Click, Client Code: " + tcClientFilter, 785, null);
                }

                if (cboOutputCriteria.Text == "Product Level")
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 32;//product wise
                }
                else
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 31;//normal wise
                }
            }
            else if (FormType == FormTypeName.Scrip)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (IsBrowseClick)
                {
                    tcScripFilter = string.Empty;
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "SCRIP WISE - GLOBAL REPORTS - Delivery+Shares Details - Browser Click", 786, null);
                }
                else
                {
                    // Scrip mode uses the same "code,branch;" shape with the scrip code in the
                    // code position.
                    tcScripFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "SCRIP WISE - GLOBAL REPORTS - Delivery+Shares Details - Refresh Click, Scrip Code: " + tcScripFilter, 786, null);
                }

                if (cboOutputCriteria.Text == "Product Level")
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 32;//product wise
                }
                else
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 31;//normal wise
                }
            }


            //First time called from clientgrid or ScripGrid
            if (IsZoomClick)
            {
                // The zoom codes replace whatever was built above. The scrip filter carries an
                // empty branch: client "C01", branch "B1" and scrip "S9" give "C01,B1;" and
                // "S9,;".
                tcClientFilter = tcClientCode + "," + tcBrCode + ";";
                tcScripFilter = tcScripCode + ",;";
            }

            // Today's date is sent as the last argument, not the POA date held in the criteria.
            DateTime _POA = DateTime.Today;
            // Skipped when another request has already set the loading indicator.
            if (!IsLoading) IsLoading = true;

            // A new client replaces objqwery, so the demat handler detaches from this one.
            objqwery = ServiceFactory.CreateQuanevoDataClient();
            objqwery.getGlobalDelSharesDematCompleted += new EventHandler<getGlobalDelSharesDematCompletedEventArgs>(objqwery_getGlobalDelSharesDematCompleted);
            objqwery.getGlobalDelSharesDematAsync(objUltimateStatusDeliveryCriteria.AngleSelection, tnScripStatuSelection,
                                        tcExchangeSelection, tccountoffrivalclients, tccountofsclients, tnOnlymismatch, tcBook,
                                        tcNetType, tcDateName, tnSettlementSelection,
                                        _fcDataFileDate, _fcActivationDate, _fcLstPosOnDate, _fcDematDPPosLiveDate,
                                        tcClientFilter, tcScripFilter, tnnewf,
                                        lcFirmFilter, lcProductFilter, _POA);
        }





        /// <summary>
        /// Builds the same request as CallNetFinalDelivery but logs nothing and applies no zoom
        /// override; its result goes to the same demat handler.
        /// </summary>
        public void ZoomDetails(UltimateStatusDeliveryEntity _objUltimate)
        {
            if (!IsLoading)
            {
                IsLoading = true;
            }

            string tcClientFilter = string.Empty;
            string tcScripFilter = string.Empty;
            int tnScripStatuSelection = 0;
            string tcExchangeSelection = "Oracle";

            int tnOnlymismatch = chkOnlymismatch.IsChecked.GetValueOrDefault() && chkOnlymismatch.IsChecked.HasValue ? 1 : 0;
            string tcBook = "BOTH";
            string tccountoffrivalclients = string.Empty;
            string tccountofsclients = string.Empty;
            int tnnewf = 0;
            string tcNetType = string.Empty;
            string tcDateName = string.Empty;
            int tnSettlementSelection = 0;

            string _fcDataFileDate = " ";
            string _fcActivationDate = " ";
            string _fcLstPosOnDate = " ";
            string _fcDematDPPosLiveDate = " ";


            if (cboFirmCriteria.Text == CurrentCompany.Firmnumber)
            {
                lcFirmFilter = string.Empty;
            }
            else
            {
                lcFirmFilter = cboFirmCriteria.Text;
            }




            if (cboProduct.IsEnabled == false)
            {
                lcProductFilter = string.Empty;
            }
            else if (cboProduct.IsEnabled == true)
            {
                string pCode = string.Empty;
                string pCodes = string.Empty;
                for (int LoopCount = 0; LoopCount <= cboProduct.SelectedItems.Count - 1; LoopCount++)
                {
                    int Code = ((ProductMaster)cboProduct.SelectedItems[LoopCount]).NPRODUCTCODE;
                    pCode = pCode + Code + ",";
                }
                if (pCode.Length > 0)
                {
                    pCodes = pCode.Substring(0, pCode.Length - 1);
                }

                lcProductFilter = pCodes;
            }


            if (FormType == FormTypeName.Client)
            {
                if (IsBrowseClick)
                {
                    tcClientFilter = string.Empty;
                }
                else
                {
                    tcClientFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                }
                if (cboOutputCriteria.Text == "Product Level")
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 32;//product wise
                }
                else
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 31;//normal wise
                }
            }
            else if (FormType == FormTypeName.Scrip)
            {
                if (IsBrowseClick)
                {
                    tcScripFilter = string.Empty;
                }
                else
                {
                    tcScripFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                }

                if (cboOutputCriteria.Text == "Product Level")
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 32;//product wise
                }
                else
                {
                    objUltimateStatusDeliveryCriteria.AngleSelection = 31;//normal wise
                }
            }



            // Today's date is sent here as well, matching CallNetFinalDelivery.
            DateTime _POA = DateTime.Today;

            objqwery = ServiceFactory.CreateQuanevoDataClient();
            objqwery.getGlobalDelSharesDematCompleted += new EventHandler<getGlobalDelSharesDematCompletedEventArgs>(objqwery_getGlobalDelSharesDematCompleted);
            objqwery.getGlobalDelSharesDematAsync(objUltimateStatusDeliveryCriteria.AngleSelection, tnScripStatuSelection, 
                                        tcExchangeSelection, tccountoffrivalclients, tccountofsclients, tnOnlymismatch, tcBook, 
                                        tcNetType, tcDateName, tnSettlementSelection, 
                                        _fcDataFileDate, _fcActivationDate, _fcLstPosOnDate, _fcDematDPPosLiveDate, 
                                        tcClientFilter, tcScripFilter, tnnewf, 
                                        lcFirmFilter, lcProductFilter, _POA);
        }




        /// <summary>
        /// Rebuilds the main grid's columns from six "|"-separated strings of 27 entries each,
        /// where entry i of every string describes column i. _ColWidth holds names such as
        /// ScripCode and ClientCode that this class reads from NotionalProfitLossDerEntity, and
        /// _BestFit holds the same numbers that GridBrowseColumnGenerator passes as column widths.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {

                this.gridUltimateStatusDel.Columns.Clear();
                string _FieldName = string.Empty, _ColWidth = string.Empty, _AutoStretch = string.Empty, _BestFit = string.Empty, _SummaryItem = string.Empty, _FreezeColumn = string.Empty;
                // The Client and Scrip layouts differ only in _AutoStretch: Client has Y for Scrip
                // Code and Scrip Name (entries 12 and 13, counting from 1) and N for Client Code
                // and Client Name (14 and 15), and Scrip has the reverse.
                if (FormType == FormTypeName.Client)
                {
                    _FieldName = "Branch Code|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Exchange|BookType|Settlement|Transaction Date|Scrip Code|Scrip Name|Client Code|Client Name|Product Code|Del. Qty.|Del. Value|Inward (P)|Inward (D)|Total|Act. Inward|Outward (P)|Outward (D)|Total|Act. Outward|Mismatch";
                    _ColWidth = "BrCode|Family|SubFamily|DealerCode|TeamLeader|IntroCode|RelationCode|ExchangeName|BookType|Settlement|TransactionDate|ScripCode|ScripName|ClientCode|ClientName|ProductCode|DelQty|DelValue|PInward|DInward|TotalInward|ActInward|POutward|DOutward|TotalOutward|ActOutward|Mismatch";
                    _AutoStretch = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    _BestFit = "80|80|80|80|80|80|80|80|80|87|80|90|150|80|150|80|100|100|100|100|100|100|100|100|100|100|100";
                    // Type codes C, D, N, N2 and N3 match the codes that GridBrowseColumnGenerator
                    // passes to SetDataType for the same columns.
                    _SummaryItem = "C|C|C|C|C|C|C|C|C|C|D|C|C|C|C|N|N3|N2|N3|N3|N3|N3|N3|N3|N3|N3|N3";
                    _FreezeColumn = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (FormType == FormTypeName.Scrip)
                {
                    _FieldName = "Branch Code|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Exchange|BookType|Settlement|Transaction Date|Scrip Code|Scrip Name|Client Code|Client Name|Product Code|Del. Qty.|Del. Value|Inward (P)|Inward (D)|Total|Act. Inward|Outward (P)|Outward (D)|Total|Act. Outward|Mismatch";
                    _ColWidth = "BrCode|Family|SubFamily|DealerCode|TeamLeader|IntroCode|RelationCode|ExchangeName|BookType|Settlement|TransactionDate|ScripCode|ScripName|ClientCode|ClientName|ProductCode|DelQty|DelValue|PInward|DInward|TotalInward|ActInward|POutward|DOutward|TotalOutward|ActOutward|Mismatch";
                    _AutoStretch = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    _BestFit = "80|80|80|80|80|80|80|80|80|87|80|90|150|80|150|80|100|100|100|100|100|100|100|100|100|100|100";
                    _SummaryItem = "C|C|C|C|C|C|C|C|C|C|D|C|C|C|C|N|N3|N2|N3|N3|N3|N3|N3|N3|N3|N3|N3";
                    _FreezeColumn = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // The SearchBox exists only to run Generate on the grid and is disposed when the
                // using block ends.
                using (SearchBox objSB = new SearchBox())
                {
                    objSB.Generate(_FieldName,
                                   _ColWidth,
                                   _AutoStretch,
                                   _BestFit,
                                   _SummaryItem,
                                   _FreezeColumn,
                                   gridUltimateStatusDel,
                                   "");
                }
            }
            catch (Exception ex)
            {
                // Column errors are shown in a message rather than logged, so the form still
                // opens.
                MessageHelper.Show(ex.Message);
            }


        }

        /// <summary>
        /// Sets up the browse window's columns with 27-entry arrays. The order differs from the
        /// main grid: Client Code and Client Name come before Scrip Code and Scrip Name, and each
        /// Act. column comes before its Total column. The first seven columns are hidden and no
        /// column gets a summary.
        /// </summary>
        private void GridBrowseColumnGenerator()
        {
            try
            {
                mSearchBox.SearchTitle = "Browse Delivery Shares + Demat Details";


 
                // Headers, field names, data types, visibility, summary flags and widths must all
                // keep the same length and order, because entry i in each array belongs to the
                // same column.
                mSearchBox.SetFieldHeader(new String[] { "Branch Code", "Family", "Sub Family", "Dealer Code", "Team Leader", "Introducer Code", "Relationship Code", "Exchange", "BookType", "Settlement", "Transaction Date", "Client Code", "Client Name", "Scrip Code", "Scrip Name", "Product Code", "Del. Qty.", "Del. Value", "Inward (P)", "Inward (D)", "Act. Inward", "Total", "Outward (P)", "Outward (D)", "Act. Outward", "Total", "Mismatch" });
                mSearchBox.SetFieldName(new String[] { "BrCode", "Family", "SubFamily", "DealerCode", "TeamLeader", "IntroCode", "RelationCode", "ExchangeName", "BookType", "Settlement", "TransactionDate", "ClientCode", "ClientName", "ScripCode", "ScripName", "ProductCode", "DelQty", "DelValue", "PInward", "DInward", "ActInward", "TotalInward", "POutward", "DOutward", "ActOutward", "TotalOutward", "Mismatch" });
                mSearchBox.SetDataType(new String[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "D", "C", "C", "C", "C", "N", "N3", "N2", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3" });
                var _SummaryItem = string.Empty;
                if (cboOutputCriteria.Text.ToUpperInvariant() == "PRODUCT LEVEL")
                    _SummaryItem = "Y";
                else
                    _SummaryItem = "N";
                mSearchBox.SetColumnVisible(new String[] { "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                mSearchBox.SetColumnSummary(new String[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
                mSearchBox.SetColumnWidth(new String[] { "80", "80", "80", "80", "80", "80", "80", "80", "80", "87", "80", "90", "150", "80", "150", "80", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100" });
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Empty; Enter in the main grid calls it and nothing happens.
        /// </summary>
        private void GridExpander()
        {
        }

        #endregion



        #region "<Events>"

        private void gridUltimateStatusDel_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
                GridExpander();
        }

        /// <summary>
        /// Tab in the typed-code box fetches the account list filtered to that code. Because
        /// IsOkClick is normally still false, the list handler checks for the code and refreshes
        /// when it exists.
        /// </summary>
        void ctxtAccCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                IsLoading = true;
                string tcFilter = string.Empty;
                string tcOrder = string.Empty;
                objqwery = ServiceFactory.CreateQuanevoDataClient();


                if (FormType == FormTypeName.Client)
                {
                    objUltimateStatusDeliveryCriteria.ClientAngleSelection = 18;
                    tcFilter = string.Empty;
                    tcOrder = string.Empty;
                }
                else if (FormType == FormTypeName.Scrip)
                    objUltimateStatusDeliveryCriteria.ClientAngleSelection = 20;



                string tcSortingOption = string.Empty;
                // "Alphabetical" maps to FIBSACCT and "Codewise" to OOWNCODE; any other text,
                // including "Branchwise" or an empty combo, gives an empty sorting option.
                tcSortingOption = (cboSortingq.Text).Equals("Alphabetical") ? "FIBSACCT" : ((cboSortingq.Text).Equals("Codewise") ? "OOWNCODE" :
                                                          ((cboSortingq.Text).Equals("Branch-Alphabetical") ? "BRCODE" : ""));
                // Single quotes are doubled because the code is placed inside a quoted filter
                // fragment, e.g. O'B becomes O''B; a null text counts as empty.
                string tcEnteredCode = (ctxtAccCode.Text ?? string.Empty).Replace("'", "''");
                if (FormType == FormTypeName.Client)
                {
                    // Client mode filters on Ldfibs.Oowncode and scrip mode on Company.Oowncode,
                    // each fragment starting with " and ".
                    tcFilter = " and Ldfibs.Oowncode='" + tcEnteredCode + "'";
                }
                else if (FormType == FormTypeName.Scrip)
                {
                    tcFilter = " and Company.Oowncode='" + tcEnteredCode + "'";
                }
                // The lookup is enabled before the response arrives; IsOkClick decides whether the
                // navigation buttons go on.
                leAccCode.IsEnabled = true;
                EnableSingleDataButtons();

                objqwery.getGlobalDelSharesClListCompleted += new EventHandler<getGlobalDelSharesClListCompletedEventArgs>(objqwery_getGlobalDelSharesClListCompleted);
                objqwery.getGlobalDelSharesClListAsync(objUltimateStatusDeliveryCriteria.ClientAngleSelection, tcSortingOption, tcFilter, tcOrder, objUltimateStatusDeliveryCriteria.POADate);
            }
        }


        /// <summary>
        /// Confirms a sent e-mail with a message anchored to the lookup.
        /// </summary>
        void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e)
        {
            MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent", leAccCode);
        }

        /// <summary>
        /// Pager moves go through SetControlAccCounter, which selects the account with that
        /// RECORDNUMBER and reloads.
        /// </summary>
        public void ActionControl_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);

        }


        private void leAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CheckEnteredCode();
        }

        /// <summary>
        /// Rebuilds the criteria's ProductCode from the selected products with the same comma join
        /// as the product filter, e.g. codes 3 and 7 give "3,7". An empty selection leaves it as an
        /// empty string.
        /// </summary>
        private void cboProduct_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboProduct.SelectedItems == null) return;
            var _selectedval = cboProduct.SelectedItems;
            objUltimateStatusDeliveryCriteria.ProductCode = string.Empty;
            ProductMaster _values;
            foreach (object value in _selectedval)
            {
                _values = (ProductMaster)value;
                objUltimateStatusDeliveryCriteria.ProductCode += _values.NPRODUCTCODE + ",";
            }
            if (!string.IsNullOrWhiteSpace(objUltimateStatusDeliveryCriteria.ProductCode))
                objUltimateStatusDeliveryCriteria.ProductCode = objUltimateStatusDeliveryCriteria.ProductCode.Substring(0, objUltimateStatusDeliveryCriteria.ProductCode.Length - 1);
        }


        /// <summary>
        /// Opens the transaction register for the double-clicked row: the row's exchange, book type
        /// and settlement go to getSettleDate, and its scrip and client codes, trimmed, become the
        /// register's filters.
        /// </summary>
        private void dgvUltimateStatusDel_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (gridUltimateStatusDel.IsValidRowHandle(dgvUltimateStatusDel.FocusedRowHandle))
            {
                NotionalProfitLossDerEntity _objNetFin = (NotionalProfitLossDerEntity)gridUltimateStatusDel.SelectedItem;

                objqwery = ServiceFactory.CreateQuanevoDataClient();

                this.tcExchange = _objNetFin.ExchangeName;
                this.tcBookType = _objNetFin.BookType;
                this.tnSettlement = _objNetFin.Settlement;

                tcScripFilter = _objNetFin.ScripCode.Trim();
                tcClientFilter = _objNetFin.ClientCode.Trim();

                this.objqwery.getSettleDateCompleted += new EventHandler<getSettleDateCompletedEventArgs>(objqwery_getSettleDateCompleted);
                objqwery.getSettleDateAsync(this.tcExchange, this.tcBookType, this.tnSettlement);

                _objNetFin = null;
            }
        }

        private void cboSorting1_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the sorting combo's drop-down open or closed.
            if (e.Key == Key.Space)
                if (cboSortingq.IsPopupOpen)
                    cboSortingq.IsPopupOpen = false;
                else cboSortingq.IsPopupOpen = true;
        }


        /// <summary>
        /// F9 opens the register like a double-click, but sets only the filter for the other side
        /// (scrip code in client mode, client code in scrip mode), untrimmed; the other filter
        /// keeps its previous value.
        /// </summary>
        private void gridUltimateStatusDel_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.F9))
            {
                if (gridUltimateStatusDel.IsValidRowHandle(dgvUltimateStatusDel.FocusedRowHandle))
                {
                    NotionalProfitLossDerEntity _objNetFin = (NotionalProfitLossDerEntity)gridUltimateStatusDel.SelectedItem;
                    objqwery = ServiceFactory.CreateQuanevoDataClient();
                    this.tcExchange = _objNetFin.ExchangeName;
                    this.tcBookType = _objNetFin.BookType;
                    this.tnSettlement = _objNetFin.Settlement;
                    if (FormType == FormTypeName.Client)
                    {

                        tcScripFilter = _objNetFin.ScripCode;

                    }
                    if ((FormType == FormTypeName.Scrip))
                    {
                        tcClientFilter = _objNetFin.ClientCode;
                    }

                    this.objqwery.getSettleDateCompleted += new EventHandler<getSettleDateCompletedEventArgs>(objqwery_getSettleDateCompleted);
                    objqwery.getSettleDateAsync(this.tcExchange, this.tcBookType, this.tnSettlement);

                    _objNetFin = null;
                }
            }
        }


        #endregion




        #region "<WCF_Events>"

        /// <summary>
        /// Handles account-list responses from both GetClientList and the Tab lookup; IsOkClick
        /// decides whether the result fills the lookup or checks the typed code.
        /// </summary>
        void objqwery_getGlobalDelSharesClListCompleted(object sender, getGlobalDelSharesClListCompletedEventArgs e)
        {
            try
            {
                objqwery.getGlobalDelSharesClListCompleted -= new EventHandler<getGlobalDelSharesClListCompletedEventArgs>(objqwery_getGlobalDelSharesClListCompleted);
                listClients = new List<getClientlisttable>();

                IsLoading = false;
                // Both conditions must hold: no service error and a successful decode of the
                // result into listClients.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients))
                {

                    if (IsOkClick)
                    {
                        // The lookup is sorted by the combo choice; text other than the three
                        // known choices leaves ItemsSource unchanged. TotalCount then sizes the
                        // pager to the number of accounts.
                        if (cboSortingq.Text == "Alphabetical")
                            leAccCode.ItemsSource = listClients.OrderBy(i => i.FIBSACCT);
                        else if (cboSortingq.Text == "Codewise")
                            leAccCode.ItemsSource = listClients.OrderBy(i => i.OOWNCODE);
                        else if (cboSortingq.Text == "Branchwise")
                            leAccCode.ItemsSource = listClients.OrderBy(i => i.BRCODE);

                        navCrud.TotalCount = listClients.Count;
                    }
                    else
                    {
                        // Before OK, the typed code is compared after trimming both sides; a match
                        // selects that account and reloads, and no match shows a message.
                        if (!string.IsNullOrWhiteSpace(ctxtAccCode.Text))
                        {
                            var __value = listClients.Where(i => i.OOWNCODE.Trim() == ctxtAccCode.Text.Trim()).ToList();
                            if (__value.Count > 0)
                            {
                                SetClientcode(__value[0]);
                                RefreshClick();
                            }
                            else
                            {
                                MessageHelper.Show("Account code entered does not exist in the master", "No Record", ctxtAccCode);
                            }
                        }
                    }
                }
                else
                {
                    // A service error or failed decode switches off the output buttons, empties
                    // the lookup and clears the chosen account.
                    EnableButtons(false);
                    ClearClient();
                    MessageHelper.Show("No record found for selected criteria.", "No Record", this.cboFirmCriteria);
                }
            }
            catch (Exception ex)
            {
                // The loading indicator is cleared in the catch too, so it doesn't stay on after
                // an exception.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Detaches itself, enables Print, Email and Excel only on a successful decode, then routes
        /// the rows to the browse window or the main grid depending on IsBrowseClick.
        /// </summary>
        void objqwery_getGlobalDelSharesDematCompleted(object sender, getGlobalDelSharesDematCompletedEventArgs e)
        {
            objqwery.getGlobalDelSharesDematCompleted -= new EventHandler<getGlobalDelSharesDematCompletedEventArgs>(objqwery_getGlobalDelSharesDematCompleted);
            List<ListContainer> _ListContainer = null;
            listNetFinalDel = new List<NotionalProfitLossDerEntity>();

            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _ListContainer))
            {
                EnableButtons(true);
            }
            if (IsBrowseClick)
            {
                // The rows sit in the first container. The browse window sorts them by client name
                // and scrip name joined into one string, opens them in a new tab and clears
                // IsBrowseClick.
                listNetFinalDel = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(_ListContainer[0].ListItem);
                mSearchBox.GridControl.ItemsSource = listNetFinalDel.OrderBy(i => (i.ClientName + i.ScripName));


                AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", base.TitleHint));
                IsBrowseClick = false;
                mSearchBox.GridControl.Focus();
            }
            else
            {
                if (listNetFinalDel != null)
                {
                    // Each row's GridExpand flag is set to false before the list is replaced
                    // below.
                    listNetFinalDel.ForEach(x => x.GridExpand = false);
                    // Rows are decoded only when a container came back; otherwise the grid gets
                    // the empty list created at the top of this handler.
                    if (_ListContainer != null) listNetFinalDel = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(_ListContainer[0].ListItem);
                    gridUltimateStatusDel.ItemsSource = listNetFinalDel;

                    // In client zoom with at least one row, the name comes from the first row and
                    // the firm, output, product and sorting combos are locked.
                    if (FormType == FormTypeName.Client && POptionType == "GlobalZoom" &&
                        listNetFinalDel != null && listNetFinalDel.Count > 0)
                    {
                        txtAccName.Text = listNetFinalDel[0].ClientName;
                        this.cboFirmCriteria.IsEnabled = false;
                        this.cboOutputCriteria.IsEnabled = false;
                        this.cboProduct.IsEnabled = false;
                        this.cboSortingq.IsEnabled = false;
                    }
                }
            }
        }


        /// <summary>
        /// Detaches itself, fills the firm and product combos from containers 0 and 1, selects the
        /// current company's firm and the first product, and for the widget form type selects the
        /// account and presses OK automatically.
        /// </summary>
        void objqwery_getGeneralUltimateStatusDetailsCompleted(object sender, getGeneralUltimateStatusDetailsCompletedEventArgs e)
        {
            objqwery.getGeneralUltimateStatusDetailsCompleted -= new EventHandler<getGeneralUltimateStatusDetailsCompletedEventArgs>(objqwery_getGeneralUltimateStatusDetailsCompleted);

            try
            {
                List<ListContainer> _ListContainer = null;
                listFirmDetails = new List<AllCompanies>();
                listProduct = new List<ProductMaster>();
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, out _ListContainer))
                {
                    cboFirmCriteria.ItemsSource = listFirmDetails = DeCompressor.Execute<List<AllCompanies>>(_ListContainer[0].ListItem);
                    cboFirmCriteria.SelectedText = lcFirmFilter;

                    // The firm lookup throws when no firm matches CurrentCompany.Firmnumber; the
                    // catch logs it and the product combo stays unfilled.
                    cboFirmCriteria.SelectedItem = listFirmDetails.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).First();

                    cboProduct.ItemsSource = listProduct = DeCompressor.Execute<List<ProductMaster>>(_ListContainer[1].ListItem);
                    // The first product becomes the default ProductCode and selection; an empty
                    // product list throws here and is logged by the catch.
                    objUltimateStatusDeliveryCriteria.ProductCode = Convert.ToString(listProduct[0].NPRODUCTCODE);

                    cboProduct.SelectedItem = listProduct[0];

                    if (FormType == FormTypeName.Clients4ClientWidgetFromMDI)
                    {
                        // Each comma entry of lcFirmFilter is compared with every firm, and the
                        // last match wins: "2,5" ends with the firm numbered 5 selected.
                        string[] _fcFirms = lcFirmFilter.Split(',');
                        for (int i = 0; i <= _fcFirms.Length - 1; i++)
                        {
                            for (int j = 0; j <= listFirmDetails.Count - 1; j++)
                            {
                                if (listFirmDetails[j].Firmnumber.ToString() == _fcFirms[i])
                                {
                                    cboFirmCriteria.SelectedIndex = j;
                                }
                            }
                        }

                    }
                    else
                        cboFirmCriteria.SelectedItem = listFirmDetails.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).First();

      
 

                    // The widget form type disables OK, copies the constructor's code, name and
                    // branch into the criteria, locks the output combo and calls OkClick so the
                    // account list loads without user input.
                    if (FormType == FormTypeName.Clients4ClientWidgetFromMDI)
                    {
                        this.navCrudOK.EnableButton(ButtonType.OK, false);
                        objUltimateStatusDeliveryCriteria.OOWNCODE = lcClientCode;
                        objUltimateStatusDeliveryCriteria.FIBSACCT = lcClientName;
                        objUltimateStatusDeliveryCriteria.BrCode = lcBrCode;
                        cboOutputCriteria.IsEnabled = false;
                        OkClick();
                    }
                }


                _ListContainer = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Only detaches itself.
        /// </summary>
        void objReport_ExportUltimateRptCompleted(object sender, ExportUltimateRptCompletedEventArgs e)
        {
            objReport.ExportUltimateRptCompleted -= new EventHandler<ExportUltimateRptCompletedEventArgs>(objReport_ExportUltimateRptCompleted);

        }


        /// <summary>
        /// Detaches itself and, when at least one settlement row comes back, opens a transaction
        /// register tab limited to that settlement's dates and the saved filters; no rows opens
        /// nothing.
        /// </summary>
        void objqwery_getSettleDateCompleted(object sender, getSettleDateCompletedEventArgs e)
        {
            this.objqwery.getSettleDateCompleted -= new EventHandler<getSettleDateCompletedEventArgs>(objqwery_getSettleDateCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettleDate))
            {
                _objNormalRegister = null;

                if (_listSettleDate.Count > 0)
                {
                    this.tdStartDate = _listSettleDate[0].DSTARTDATE;
                    this.tdEndDate = _listSettleDate[0].DENDDATE;

                    // A new register replaces the previous one each time; it is constructed with a
                    // fixed string argument and false.
                    _objNormalRegister = new FenraTo.MainReport.TransactionBook.TransactionBook("brShareRegis1441",false);
                    _objNormalRegister.dtStart.DateTime = this.tdStartDate;
                    _objNormalRegister.dtEnd.DateTime = this.tdEndDate;
                    // These are the class's filter fields set by the row handler, not the locals
                    // used in CallNetFinalDelivery.
                    _objNormalRegister.tcClientFilter = this.tcClientFilter;
                    _objNormalRegister.tcScripFilter = this.tcScripFilter;

                    // The exchange-book type text joins exchange, the settlement row's book type
                    // code and the settlement number: exchange "E", code "N" and settlement 12
                    // give "E-N-12;".
                    _objNormalRegister.cboExchangeBooktype.Text = tcExchange + "-" + _listSettleDate[0].CBOOKTYPECODE + "-" + tnSettlement + ";";
                    _objNormalRegister.cboTransType.Text = "All";

                    // The register loads its data before it is added as a tab, and its Browse and
                    // Print buttons are turned off.
                    _objNormalRegister.RefreshClick();

                    _objNormalRegister.BtnBasic.EnableButton(ButtonType.Browse, false);
                    _objNormalRegister.BtnBasic.EnableButton(ButtonType.Print, false);
                    _objNormalRegister.BtnBasic.ShowPrint = false;

                    AddTabItem(_objNormalRegister, string.Format("{0} - Normal Register", TitleHint));

                }
            }

        }


        #endregion





        /// <summary>
        /// Returns the form title and renames the first tab. Client and the widget form type share
        /// the client-wise title; any other form type gets an empty title and the tab header is
        /// left unchanged.
        /// </summary>
        public string GetTitle()
        {
            string _Title = string.Empty;
            // The non-short-circuit "|" evaluates both comparisons and gives the same result as
            // "||" here.
            if (FormType == FormTypeName.Client | FormType == FormTypeName.Clients4ClientWidgetFromMDI)
            {
                _Title = "Global Delivery + Shares Comparision (Client Wise)";
                ((DXTabItem)this.TabControl.Items[0]).Header = "Global Delivery + Shares Comparision (Client Wise) - Main Window";
            }

            if (FormType == FormTypeName.Scrip)
            {
                _Title = "Global Delivery + Shares Comparision (Scrip Wise)";
                ((DXTabItem)this.TabControl.Items[0]).Header = "Global Delivery + Shares Comparision (Scrip Wise) - Main Window";
            }

            return _Title;


        }



        /// <summary>
        /// The firm combo receives focus when the base class asks for a default control.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return cboFirmCriteria; }
        }

        /// <summary>
        /// Detaches handlers from the current service clients, aborts them, unhooks control events
        /// and drops references to lists, controls and the criteria object.
        /// </summary>
        public void Dispose()
        {
            Resources["BooleanToIntConverter"] = null;
            Resources["detailContainerTemplate"] = null;
            Resources["DetailCoreTemplate"] = null;
            Resources["expandableRowDetailTemplate"] = null;
            if (objqwery != null)
            {
                // Handlers are removed only from the client currently held in objqwery.
                objqwery.getGlobalDelSharesClListCompleted -= new EventHandler<getGlobalDelSharesClListCompletedEventArgs>(objqwery_getGlobalDelSharesClListCompleted);
                objqwery.getAccountaddressCompleted -= new EventHandler<getAccountaddressCompletedEventArgs>(objqwery_getAccountaddressCompleted);
                objqwery.getGeneralUltimateStatusDetailsCompleted -= new EventHandler<getGeneralUltimateStatusDetailsCompletedEventArgs>(objqwery_getGeneralUltimateStatusDetailsCompleted);
                objqwery.getGlobalDelSharesDematCompleted -= new EventHandler<getGlobalDelSharesDematCompletedEventArgs>(objqwery_getGlobalDelSharesDematCompleted);
                objqwery.getSettleDateCompleted -= new EventHandler<getSettleDateCompletedEventArgs>(objqwery_getSettleDateCompleted);
                objqwery.Abort();
                objqwery = null;
            }
            if (objReport != null)
            {
                // The report client is aborted before its handlers are removed; both of its
                // handlers are detached.
                objReport.Abort();
                objReport.ExportUltimateRptCompleted -= new EventHandler<ExportUltimateRptCompletedEventArgs>(objReport_ExportUltimateRptCompleted);
                objReport.GetGlobalDelSharesRptCompleted -= new EventHandler<GetGlobalDelSharesRptCompletedEventArgs>(objReport_GetGlobalDelSharesRptCompleted);
                objReport = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // Keyboard, double-click, pager, lookup and popup events are unhooked before the
            // controls are set to null, since each unhook reads the control field.
            this.gridUltimateStatusDel.PreviewKeyDown -= new KeyEventHandler(gridUltimateStatusDel_PreviewKeyDown);
            this.ctxtAccCode.KeyDown -= new KeyEventHandler(ctxtAccCode_KeyDown);
            this.dgvUltimateStatusDel.RowDoubleClick -= new RowDoubleClickEventHandler(dgvUltimateStatusDel_RowDoubleClick);
            this.gridUltimateStatusDel.KeyUp -= new KeyEventHandler(gridUltimateStatusDel_KeyUp);
            this.dgvUltimateStatusDel = null;
            gridUltimateStatusDel.ItemsSource = null;
            gridUltimateStatusDel = null;
            _listFinancialSorting = null;
            listFirmDetails = null;
            listProduct = null;
            listClients = null;
            listNetFinalDel = null;
            objUltimateStatusDeliveryCriteria = null;
            mSearchBox = null;
            this.cboSortingq.KeyDown -= new KeyEventHandler(cboSorting1_KeyDown);
            this.navCrud.PagerIndexChanged -= new ActionControl.PageIndexhandler(ActionControl_PagerIndexChanged);
            this.leAccCode.SelectedIndexChanged -= new RoutedEventHandler(leAccCode_SelectedIndexChanged);
            this.cboProduct.PopupClosed -= new ClosePopupEventHandler(cboProduct_PopupClosed);
            cboFirmCriteria.ItemsSource = null;
            cboFirmCriteria = null;
            cboOutputCriteria.ItemsSource = null;
            cboOutputCriteria = null; ;
            cboProduct.ItemsSource = null;
            cboProduct = null;
            cboSortingq.ItemsSource = null;
            cboSortingq = null;

            navCrud = null;
            layoutGroup2 = null;
            layoutGroup3 = null;
            layoutGroup4 = null;
            layoutGroup5 = null;
            layoutGroup6 = null;
            layoutGroup7 = null;
            layoutItem6 = null;
            _objNormalRegister = null;
            if (chkOnlymismatch != null) chkOnlymismatch = null;
            ctxtAccCode = null;
            labelAccCode = null;
            lcOperatorCriteria = null;
            lcSortingBy = null;
            leAccCode = null;
            navCrudOK = null;
            txtAccName = null;
            LayoutRoot = null;

            // Clearing DataContext and Content releases the bindings to the criteria and the
            // visual tree.
            DataContext = null;
            Content = null;

        }

        #region "<Show Shortcut keys Button>"


        /// <summary>
        /// Setting ShowShortcutKeyInfo asks the base control to show the shortcut list filled by
        /// ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// In zoom mode only Excel, Print and Send Mail are listed, since navigation, refresh and
        /// browse don't apply to a single zoomed row; the full list otherwise also names the F2
        /// register zoom.
        /// </summary>
        private void ShortCutBind()
        {
            var list = new List<tbllds>();

            if (POptionType == "GlobalZoom")
            {
                list.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                list.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
                list.Add(new tbllds { STr1 = "Send Mail", STr2 = "Alt + A", STr3 = "Send Mail" });


            }
            else
            {
                list.Add(new tbllds { STr1 = "First", STr2 = "Alt + F", STr3 = "Show First Record" });
                list.Add(new tbllds { STr1 = "Previous", STr2 = "Alt + V", STr3 = "Show Previous Record" });
                list.Add(new tbllds { STr1 = "Next", STr2 = "Alt + N", STr3 = "Show Next Record" });
                list.Add(new tbllds { STr1 = "Last", STr2 = "Alt + L", STr3 = "Show Last Record" });

                list.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                list.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                list.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
                list.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
                list.Add(new tbllds { STr1 = "Send Mail", STr2 = "Alt + A", STr3 = "Send Mail" });
                list.Add(new tbllds { STr1 = "Normal Register Zoom", STr2 = "F2", STr3 = "Grid Dbl click + Zooming Opt" });
            }

            ShortcutKeyInfo.FillGrid(list, true);
        }



        #endregion

        /// <summary>
        /// To Open Zoom Window when Press F2
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Form_Keydown(object sender, KeyEventArgs e)
        {
            // Acts only when a row is focused and the grid has data; F2 then opens the register
            // exactly as F9 does in gridUltimateStatusDel_KeyUp.
            try
            {
                if (dgvUltimateStatusDel.FocusedRowHandle >= 0 && gridUltimateStatusDel.ItemsSource != null)
                {
                    // _Shift is set when Shift is held and isn't cleared in this handler.
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                    {
                        _Shift = true;

                    }
                    switch (e.Key)
                    {

                        case Key.F2:
                            if (gridUltimateStatusDel.IsValidRowHandle(dgvUltimateStatusDel.FocusedRowHandle))
                            {
                                NotionalProfitLossDerEntity _objNetFin = (NotionalProfitLossDerEntity)gridUltimateStatusDel.SelectedItem;

                                objqwery = ServiceFactory.CreateQuanevoDataClient();

                                this.tcExchange = _objNetFin.ExchangeName;
                                this.tcBookType = _objNetFin.BookType;
                                this.tnSettlement = _objNetFin.Settlement;

                                // Client mode replaces the scrip filter and scrip mode the client
                                // filter; the other filter keeps its earlier value.
                                if (FormType == FormTypeName.Client)
                                {
                                    tcScripFilter = _objNetFin.ScripCode;
                                }
                                if ((FormType == FormTypeName.Scrip))
                                {
                                    tcClientFilter = _objNetFin.ClientCode;
                                }

                                this.objqwery.getSettleDateCompleted += new EventHandler<getSettleDateCompletedEventArgs>(objqwery_getSettleDateCompleted);
                                objqwery.getSettleDateAsync(this.tcExchange, this.tcBookType, this.tnSettlement);
                            }

                            break;
                        default: break;
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors while opening the register are logged and the key press is otherwise
                // ignored.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }



    }
}
