/*
 * Shows one of four funds transfer export screens, chosen by the option string passed to the
 * constructor, and collects its parameters in a CreditDetailsParam bound to lgParams. On creation
 * the screen builds the shortcut list, wires the Ok and Info buttons and starts two background
 * requests. One request loads the product and bank lists from the utility service. The other asks
 * the day-to-day service whether the user's role may run the option. Ok validates the input, sends
 * the parameters to the export call, and then offers to save the returned zip and open it. Both
 * utility calls share the utilityClient field, and each completion handler detaches itself from
 * whatever client that field holds when it runs.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using Model;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Editors;
using System.Reflection;
#endregion

namespace FenraTo.GeneralUtilities
{
    public partial class NRICreditDetails : BaseControl, IBaseControl
    {
        #region Private Variables

        /// <summary>
        /// Replaced with a new client by both LoadMaster and OkClick, so this holds only the most
        /// recently created utility client; Dispose aborts that one.
        /// </summary>
        private UtilityServiceClient utilityClient = null;

        /// <summary>
        /// Created only in CheckRole, so it stays null for the user id that CheckRole skips;
        /// Dispose checks for null before using it.
        /// </summary>
        private DayToDayServiceClient locontract = null;

        /// <summary>
        /// The constructor sets strTitle and strRoleName from one of four pairs; an option name
        /// matching no case leaves both empty.
        /// </summary>
        private string strOptionName = string.Empty, strNRICreditTitle = "NRI Credit Funds Transfer", strQFICreditTitle = "QFI Credit Funds Transfer",
            strNRIExcessFundsTitle = "NRI Excess Funds Transfer", strQFIExcessFundsTitle = "QFI Excess Funds Transfer", strTitle = string.Empty, strRoleName = string.Empty, tcOption = string.Empty, str = string.Empty;

        private List<GetProductMaster> lstProductMaster = null;

        private List<getClientlisttable> lstBankMaster = null;

        private List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// The handler for the master call reads the product list from element 0 and the bank list
        /// from element 1.
        /// </summary>
        List<ListContainer> lstCreditDetailsMaster = null;

        /// <summary>
        /// Kept as a field so the chosen FileName can still be read after the save dialog closes.
        /// </summary>
        private SaveFileDialog objSFD = null;

        #endregion

        #region Properties
        /// <summary>
        /// The parameters live as the DataContext of lgParams, so controls bound inside it read and
        /// write this object; the getter returns null if that DataContext holds anything else.
        /// </summary>
        public CreditDetailsParam CreditReq
        {
            get
            {
                return lgParams.DataContext as CreditDetailsParam;
            }
            set
            {
                lgParams.DataContext = value;
            }
        }
        #endregion     

        #region Constructors
        /// <summary>
        /// CreditReq must exist before the switch writes cOptionName, and strRoleName must be set
        /// before ShortCutBind and CheckRole, which both read it.
        /// </summary>
        public NRICreditDetails(string OptionName)
        {
            InitializeComponent();
            CreditReq = new CreditDetailsParam();
            CreditReq.dTransactionDate = System.DateTime.Now;
            tcOption = OptionName;

            switch (OptionName)
            {
                case "brAsianCERCF1811":
                    strTitle = strNRICreditTitle;
                    // The two credit options hide the excess funds group; the two excess options
                    // keep it visible and preset its payout dates.
                    lgExcessFundsTransfer.Visibility = Visibility.Collapsed;
                    CreditReq.cOptionName = Model.enmOptionNames.NRICREDITFUNDS;
                    strRoleName = "NRICREDITFUNDS";
                    break;
                case "brAsianCERCF2005":
                    strTitle = strQFICreditTitle;
                    lgExcessFundsTransfer.Visibility = Visibility.Collapsed;
                    CreditReq.cOptionName = Model.enmOptionNames.QFICREDITDETAILS;
                    strRoleName = "QFICREDITDETAILS";
                    break;
                case "brAsianCERCF1798":
                    strTitle = strNRIExcessFundsTitle;
                    CreditReq.cOptionName = Model.enmOptionNames.NRIEXCESSFUND;
                    // The futures payout date defaults to one day after now and the cash payout
                    // date to two days after now.
                    CreditReq.dFOPayoutDate = System.DateTime.Now.AddDays(1);
                    CreditReq.dCashPayoutDate = System.DateTime.Now.AddDays(2);
                    strRoleName = "NRIEXCESSFUNDS";
                    break;
                case "brAsianCERCF2004":
                    strTitle = strQFIExcessFundsTitle;
                    CreditReq.cOptionName = Model.enmOptionNames.QFIEXCESSFUND;
                    CreditReq.dFOPayoutDate = System.DateTime.Now.AddDays(1);
                    CreditReq.dCashPayoutDate = System.DateTime.Now.AddDays(2);
                    strRoleName = "QFIEXCESSFUNDS";
                    break;
            }

            _CurrActionControl = navCrud;
            ShortCutBind();
            ButtonFuncCall();
            LoadMaster();
            CheckRole();
        }
        #endregion

        #region Button Function Call
        /// <summary>
        /// Both lambdas return true whatever the click does.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion

        #region Load Master
        /// <summary>
        /// IsLoading stays true until utilityClient_GetCreditDetailsMasterCompleted clears it.
        /// </summary>
        private void LoadMaster()
        {
            IsLoading = true;
            utilityClient = ServiceFactory.CreateUtilityServiceClient();
            utilityClient.GetCreditDetailsMasterCompleted += new EventHandler<GetCreditDetailsMasterCompletedEventArgs>(utilityClient_GetCreditDetailsMasterCompleted);
            utilityClient.GetCreditDetailsMasterAsync();
        }
        #endregion

        #region Button Events
        private void OkClick()
        {
            try
            {
                if (IsValid())
                {
                    IsLoading = true;
                    // The product description is taken from the combo's display text so that the
                    // export request carries the name as well as the bound value.
                    CreditReq.cProductDescription = cboProductCategory.DisplayText;
                    utilityClient = ServiceFactory.CreateUtilityServiceClient();
                    utilityClient.ExportCreditDetailsCompleted += new EventHandler<ExportCreditDetailsCompletedEventArgs>(utilityClient_ExportCreditDetailsCompleted);
                    // Only errors raised while starting the call reach the catch below; errors
                    // from the call itself arrive in e.Error in the completed handler.
                    utilityClient.ExportCreditDetailsAsync(CreditReq, tcOption);
                }
            }
            catch (Exception e)
            {
                IsLoading = false;
                MessageHelper.Show(e.Message, "Error");
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region ShortCut Bind
        /// <summary>
        /// Holds a single row for the Ok shortcut, tagged with the role name chosen in the
        /// constructor.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = strRoleName });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion

        #region Is Valid
        /// <summary>
        /// The only check is that a bank is given; product and dates are not checked here.
        /// </summary>
        private bool IsValid()
        {
            bool bValidate = true;

            if (luBankMaster.Text == string.Empty)
            {
                MessageHelper.Show("Select Bank Code", strTitle);
                bValidate = false;
            }            
            return bValidate;
        }
        #endregion

        #region CheckRole
        /// <summary>
        /// The request is skipped when the user id is "LDBO", so for that user no result arrives
        /// and the Ok button keeps its default state.
        /// </summary>
        public void CheckRole()
        {
            if (CurrentUser.Userid != "LDBO")
            {
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract.RoleCheckAsync(strRoleName, strRoleName);
            }
        }
        #endregion

        #region Events
        private void luBankMaster_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The bank name box shows the selected bank row's FIBSACCT value, and is cleared when
            // no row is selected.
            getClientlisttable selectedBank = ((LookUpEditBase)sender).SelectedItem as getClientlisttable;
            txeBankName.Text = selectedBank != null ? selectedBank.FIBSACCT : string.Empty;
        }

        private void utilityClient_GetCreditDetailsMasterCompleted(object sender, GetCreditDetailsMasterCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches from the client held in the field now, which is the one the handler was
            // added to unless OkClick has since replaced it.
            utilityClient.GetCreditDetailsMasterCompleted -= new EventHandler<GetCreditDetailsMasterCompletedEventArgs>(utilityClient_GetCreditDetailsMasterCompleted);

            try
            {
                // The list is cleared first, so a failed decompression cannot leave data from an
                // earlier load.
                lstCreditDetailsMaster = null;
                // The lists are filled only when ErrorHandle accepts the error state and the outer
                // decompression succeeds; otherwise the combo and lookup stay empty.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstCreditDetailsMaster))
                {
                    // Each container's ListItem is itself compressed and is decompressed into its
                    // own typed list.
                    lstProductMaster = DeCompressor.Execute<List<Model.GetProductMaster>>(lstCreditDetailsMaster[0].ListItem);
                    lstBankMaster = DeCompressor.Execute<List<Model.getClientlisttable>>(lstCreditDetailsMaster[1].ListItem);

                    cboProductCategory.ItemsSource = lstProductMaster;
                    // The combo shows CPRODUCTDESCRIPTION and uses NPRODUCTCODE as its value.
                    cboProductCategory.DisplayMember = "CPRODUCTDESCRIPTION";
                    cboProductCategory.ValueMember = "NPRODUCTCODE";

                    luBankMaster.ItemsSource = lstBankMaster;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void utilityClient_ExportCreditDetailsCompleted(object sender, ExportCreditDetailsCompletedEventArgs e)
        {
            try
            {
                utilityClient.ExportCreditDetailsCompleted -= new EventHandler<ExportCreditDetailsCompletedEventArgs>(utilityClient_ExportCreditDetailsCompleted);
                IsLoading = false;
                // The save prompt appears only when the export raised no error; otherwise the
                // error message is shown.
                str = string.Empty;

                if (e.Error == null)
                {
                    ErrorWindow.Result Res = MessageHelper.Show("Data successfully exported\nWould you Wish To Download DAT files?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (Res == ErrorWindow.Result.Yes)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        // The suggested file name comes from the ZipName returned by the service.
                        objSFD.DefaultFileName = e.Result.ZipName;
                        objSFD.FilterIndex = 1;
                        if (objSFD.ShowDialog() == true)
                        {
                            // The returned ZipStream bytes are written as they stand to the file
                            // the user picked.
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();

                            ErrorWindow.Result Res1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                            // The zip is opened only after the user acknowledges the saved message
                            // with Ok.
                            if (Res1 == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message.ToString(), "Error");
                }
            }
            catch (Exception generalException)
            {
                MessageHelper.Show(generalException.Message, "Error");
            }
        }

        /// <summary>
        /// Handles the role check result. A null or empty result changes nothing. A first element
        /// equal to "true" enables Ok, and any other value disables Ok and warns the user.
        /// </summary>
        private void locontract_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        // The comparison is exact and case-sensitive, so "True" counts as no
                        // access.
                        if (e.Result[0].Equals("true"))
                        {
                            navCrud.EnableButton(AppControls.ButtonType.Ok, true);
                        }
                        else
                        {
                            navCrud.EnableButton(AppControls.ButtonType.Ok, false);
                            MessageBox.Show("User does not have rights to access this option");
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

        #region IBaseControl Members

        /// <summary>
        /// Returns the title chosen in the constructor, which is empty for an unmatched option
        /// name.
        /// </summary>
        public string GetTitle()
        {
            return strTitle;
        }

        /// <summary>
        /// Focus starts on the transaction date editor, which the constructor fills with the
        /// current time.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return deTransDate; }
        }
        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts any pending service calls and detaches their handlers, so a late reply cannot
        /// update a screen that is being torn down, and then drops references to data and controls.
        /// </summary>
        public void Dispose()
        {
            if (utilityClient != null)
            {
                utilityClient.Abort();
                // Both utility handlers are removed because the single client may have had either
                // one attached.
                utilityClient.GetCreditDetailsMasterCompleted -= new EventHandler<GetCreditDetailsMasterCompletedEventArgs>(utilityClient_GetCreditDetailsMasterCompleted);
                utilityClient.ExportCreditDetailsCompleted -= new EventHandler<ExportCreditDetailsCompletedEventArgs>(utilityClient_ExportCreditDetailsCompleted);
                utilityClient = null;
            }
            if (locontract != null)
            {
                locontract.Abort();
                locontract.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract = null;
            }

            strOptionName = null;
            strNRICreditTitle = null;
            strQFICreditTitle = null;
            strNRIExcessFundsTitle = null;
            strQFIExcessFundsTitle = null;
            strTitle = null;
            strRoleName = null;
            tcOption = null;
            str = null;

            // The handler is removed before luBankMaster is set to null, since the control can no
            // longer be reached after that.
            luBankMaster.SelectedIndexChanged -= new RoutedEventHandler(luBankMaster_SelectedIndexChanged);

            lstProductMaster = null;
            lstBankMaster = null;
            lstShortcutInfo = null;
            lstCreditDetailsMaster = null;

            // Item sources are cleared while the controls are still referenced and before the
            // fields are nulled below.
            luBankMaster.ItemsSource = null;
            cboProductCategory.ItemsSource = null;

            lgParams = null;
            luBankMaster = null;
            txeBankName = null;
            deTransDate = null;
            cboProductCategory = null;
            navCrud = null;
            _CurrActionControl = null;
            lgExcessFundsTransfer = null;
            deFOPayoutDate = null;
            deCashPayoutDate = null;

            this.Content = null;
            this.DataContext = null;
        }
        #endregion
    }
}
