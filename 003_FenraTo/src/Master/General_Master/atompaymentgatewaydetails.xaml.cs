/*
 * Serves two screens, chosen by the menu name passed to the constructor. When that name is
 * "brGeneralMas2988", it edits eKYC helper entries filed under six fixed options. Otherwise it
 * edits one payment gateway setup: merchant, login, signatures, URL, voucher series, exchange,
 * bank code and two keys. Each load method creates a service client, attaches a Completed handler
 * and starts an async call; the handler detaches itself, then fills the controls. The toolbar
 * functions set CurrCRUDState before calling the add, edit, delete and save methods, and that
 * string is sent to the service as the user action, so it must be set before SaveData runs.
 */
using System.Collections.Generic;
using System;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Input;
using System.Reflection;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;

using FenraTo.DayToDayProxy;
using FenraTo.ImportProxy;
using FenraTo.MasterProxy;
using FenraTo.UtilityServiceProxy;
using FenraTo.AddonProxy;

using FenraTo.LDErrorWriter;
using Model;
using AppControls;

namespace FenraTo.Master.General_Master
{
    public partial class Atompaymentgatewaydetails : BaseControl, IBaseControl
    {
        #region Property & Variable Declaration

        /// <summary>
        /// Reads and writes Layoutroot.DataContext, so assigning to param replaces the object bound
        /// to the form. In the eKYC branches of btnDelete_Click and SaveData, a local variable with
        /// the same name hides this property.
        /// </summary>
        private ModAtomPaymentGateway param { get { return Layoutroot.DataContext as ModAtomPaymentGateway; } set { Layoutroot.DataContext = value; } }

        /// <summary>
        /// Id of the helper entry last picked by double-click in the grid, sent as NSUBOPTIONID on
        /// save and delete; 0 means no entry is picked.
        /// </summary>
        int lnsuboptionid = 0;
        /// <summary>
        /// Containers returned by the bank lookup call; the bank code list is read from its fifth
        /// container.
        /// </summary>
        List<ListContainer> _listBank = new List<ListContainer>();
        DayToDayServiceClient loWebSrv = null;
        ImportServiceClient loImport = null;
        /// <summary>
        /// Row last chosen in the browse window, copied into the editors by
        /// mSearchBox_GridDoubleClickHandler.
        /// </summary>
        ModAtomPaymentGateway objdeab = null;
        /// <summary>
        /// Result of the last gateway fetch. It is the source for the browse grid, the first row
        /// shown on the form and the duplicate check in SaveData, so that check is only as current
        /// as the last fetch.
        /// </summary>
        List<ModAtomPaymentGateway> loatomlist = new List<ModAtomPaymentGateway>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        UtilityServiceClient lodata = null;
        MasterServiceClient mProxy = null;
        /// <summary>
        /// One of "Inserted", "Updated", "Deleted" or "Cancel"; sent as cUserAction and also used
        /// as the word in the eKYC success message.
        /// </summary>
        string CurrCRUDState = string.Empty;
        bool brwsclick = false;
        /// <summary>
        /// Created here, so the null check in btnBrws_Click only matters after Dispose-like resets.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        List<getExchangemaster> _listExchange = null;
        AddonServiceClient _AddonProxy = null;
        App app = (App)Application.Current;
        /// <summary>
        /// Menu name from the constructor; every branch between the two screens tests it against
        /// "brGeneralMas2988".
        /// </summary>
        string tcOptionname = string.Empty;
        /// <summary>
        /// Full helper list from the last eKYC fetch; cbcOption_EditValueChanged filters this list,
        /// while loekychelperlistupdate holds only the filtered view shown in the grid.
        /// </summary>
        List<Ekychelperfiledetails> loekychelperlist = new List<Ekychelperfiledetails>();
        List<Ekychelperfiledetails> loekychelperlistupdate = new List<Ekychelperfiledetails>();
        List<tblld> lstoption = new List<tblld>();
        #endregion .................... Property & Variable Declaration

        #region Constructor

        /// <summary>
        /// Builds the screen named by MenuName, wires the toolbar and starts in read-only mode. All
        /// data arrives later through async handlers, so controls are still empty when the
        /// constructor returns.
        /// </summary>
        public Atompaymentgatewaydetails(string MenuName)
        {
            this.InitializeComponent();
            tcOptionname = MenuName;
            
            // The eKYC screen has no browse window, renames the first tab and swaps the gateway
            // layout group for the helper editor and grid groups.
            if (tcOptionname == "brGeneralMas2988")
            {
                crud.ShowBrowse = false;
                ((DevExpress.Xpf.Core.DXTabItem)this.TabControl.Items[0]).Header = "Ekyc Helper File";
                lygDetails.Visibility = Visibility.Collapsed;
                lyekycDetails.Visibility = Visibility.Visible;
                lygrdekycDetails.Visibility = Visibility.Visible;
                // Values 1 to 6 are sent as NPARENTID and the display text as COPTION; the grid
                // filter in cbcOption_EditValueChanged matches entries on this display text.
                var lstoption = new List<ComboBoxDataEntity>
                      {
                          new ComboBoxDataEntity{ NValueMember = 1, DisplayMember="KYC CHECK" },
                          new ComboBoxDataEntity{ NValueMember = 2, DisplayMember="PROFILE CREATION" },
                          new ComboBoxDataEntity{ NValueMember = 3, DisplayMember="BANK AND INCOME DETAILS" },
                          new ComboBoxDataEntity{ NValueMember = 4, DisplayMember="TRADING & PRODUCT PLAN" },
                          new ComboBoxDataEntity{ NValueMember = 5, DisplayMember="NOMINEE DETAILS" },
                          new ComboBoxDataEntity{ NValueMember = 6, DisplayMember="DOCUMENT UPLOAD" }
                      };
                cbcOption.DisplayMember = "DisplayMember";
                cbcOption.ValueMember = "NValueMember";
                cbcOption.ItemsSource = lstoption;
                // Index 0 selects "KYC CHECK" before the helper list has been fetched.
                cbcOption.SelectedIndex = 0;
                FillEkychelperfile();
            }
            else
            {
                // The five calls run in parallel and may complete in any order; each handler fills
                // only its own control, and the role result enables or disables Save.
                FillFirm();
                GetExchMast();
                GetBankCode();
                FillAtomPaymentGateway();
                CheckRole();
            }
            // Shared by both screens: the toolbar is wired, shortcut rows are bound and the
            // editors start locked until Add or Edit.
            CrudNavigation();
            ActAsTabControl = true;
            ShortcutBind();
            ReadOnly(true);
        }

        /// <summary>
        /// create navigation for buttom
        /// </summary>
        private void CrudNavigation()
        {
            // Registers crud as the toolbar for the base control. Each function below returns true
            // to the toolbar after calling the matching handler.
            _CurrCRUDControl = crud;
            crud.InfoFunc = InfoClick;

            crud.AddFunc = () =>
            {
                // The state is set here and again inside btnAdd_Click; either path leaves it at
                // "Inserted".
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };

            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };

            // Cancel discards unsaved edits by fetching the data again and locking the editors.
            // Focus is queued on the dispatcher so it runs after the current UI work finishes.
            crud.CancelFunc = () =>
            {
                if (tcOptionname == "brGeneralMas2988")
                {
                    CurrCRUDState = "Cancel";
                    IsLoading = false;
                    FillEkychelperfile();
                    
                    ReadOnly(true);
                    this.Dispatcher.BeginInvoke(() => {

                        if (cbcOption != null) cbcOption.Focus();
                    });
                    // The eKYC cancel reattaches the double-click handler, which btnAdd_Click
                    // removes, so picking a row in the grid loads it into the editors again.
                    this.dgvekychelperfile.RowDoubleClick += new RowDoubleClickEventHandler(tableView1_RowDoubleClick);
                }
                else
                {
                    CurrCRUDState = "Cancel";
                    IsLoading = false;
                    // With brwsclick false, this fetch refills the form with the first stored row.
                    FillAtomPaymentGateway();
                    leBankCode.IsReadOnly = true;
                    ReadOnly(true);
                    this.Dispatcher.BeginInvoke(() => {

                        if (ccboFirm != null) ccboFirm.Focus();
                    });
                }

                return true;
            };

            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };
        }

        #endregion .................... Constructor

        #region Crud Operation



        /// <summary>
        /// Opens the editors for a new record, clears them and, on the gateway screen, reloads the
        /// firm, exchange and bank lookups.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            CurrCRUDState = "Inserted";
            ReadOnly(false);
            if (tcOptionname == "brGeneralMas2988")
            {
               
                // ReadOnly(false) copies its flag into IsEnabled for these editors and leaves them
                // disabled, so they are enabled again here.
                cbcOption.IsEnabled = txtsuboption.IsEnabled = txtDescription.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() => { cbcOption.Focus(); });
                // While adding, a double-click on the grid must not load an existing entry, so the
                // row handler is removed until Cancel or Edit attaches it again.
                this.dgvekychelperfile.RowDoubleClick -= new RowDoubleClickEventHandler(tableView1_RowDoubleClick);
                // lnsuboptionid is reset so the new entry does not keep the id of the last
                // double-clicked row.
                lnsuboptionid = 0;
                txtsuboption.Text = string.Empty;
                txtDescription.Text = string.Empty;
            }
            else
            {
                // Firm and merchant id are enabled only on insert; btnEdit_Click disables them, so
                // an update keeps the pair that the duplicate check in SaveData matches on.
                ccboFirm.IsEnabled = txtMerchantId.IsEnabled = true;
                txtMerchantId.Text = string.Empty;
                txtTransaAmt.Text = string.Empty;
                txtLoginId.Text = string.Empty;
                txtPassword.Text = string.Empty;
                txtProductId.Text = string.Empty;
                txtChannelId.Text = string.Empty;
                txtSignatureRequest.Text = string.Empty;
                txtSignatureResponce.Text = string.Empty;
                txtDiscriminator.Text = string.Empty;
                txtURL.Text = string.Empty;
                chkupdatedIRECTlimit.IsChecked = false;
                txtVoucherSeries.Text = string.Empty;
                txtTPVKey.Text = string.Empty;
                txtNTPVKey.Text = string.Empty;

                // The lookups are fetched again, so the firm combo returns to the current
                // company's firm and the exchange and bank lists return to their first item.
                GetExchMast();
                GetBankCode();
                FillFirm();

                this.Dispatcher.BeginInvoke(() => { ccboFirm.Focus(); });
                // Marks every gateway editor as required while adding.
                setisrequred(true);
            }
        }

        /// <summary>
        /// ReadOnly property

        /// </summary>
        /// <param name="isReadOnly">True or False</param>
        void ReadOnly(bool isReadOnly)
        {
            // Locks or unlocks the editors of the current screen.
            if (tcOptionname == "brGeneralMas2988")
            {
                // IsEnabled receives the same flag as IsReadOnly, so a locked eKYC editor stays
                // enabled and an unlocked one is disabled until the caller enables it; cbcOption
                // is not touched here.
                txtsuboption.IsReadOnly = txtDescription.IsReadOnly = isReadOnly;
                txtsuboption.IsEnabled = txtDescription.IsEnabled = isReadOnly;
            }
            else
            {
                // cboCurrency is not in this chain, so its read-only state is not changed by this
                // method.
                txtMerchantId.IsReadOnly =
                txtTransaAmt.IsReadOnly =
                txtLoginId.IsReadOnly =
                txtPassword.IsReadOnly =
                txtProductId.IsReadOnly =
                txtChannelId.IsReadOnly =
                txtSignatureRequest.IsReadOnly =
                txtSignatureResponce.IsReadOnly =
                txtDiscriminator.IsReadOnly =
                txtURL.IsReadOnly =
                chkupdatedIRECTlimit.IsReadOnly =
                txtVoucherSeries.IsReadOnly =
                 txtNTPVKey.IsReadOnly =
                 txtTPVKey.IsReadOnly =
                cboExchange.IsReadOnly =
                ccboFirm.IsReadOnly =
                leBankCode.IsReadOnly = isReadOnly;
            }
        }

        /// <summary>
        /// Puts the screen in edit mode
        /// </summary>
        public void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // Opens the current record for change. On the eKYC screen the user then double-clicks
            // a grid row to choose which entry is updated.
            if (tcOptionname == "brGeneralMas2988")
            {
                CurrCRUDState = "Updated";
                ReadOnly(false);
                cbcOption.IsEnabled = true;
                txtsuboption.IsEnabled = true;
                txtDescription.IsEnabled = true;
                // The row handler supplies lnsuboptionid, the id that the save sends for the
                // update.
                this.dgvekychelperfile.RowDoubleClick += new RowDoubleClickEventHandler(tableView1_RowDoubleClick);
            }
            else
            {
                CurrCRUDState = "Updated";
                ReadOnly(false);
                // Firm and merchant id stay disabled so the update keeps the key pair; the
                // duplicate check in SaveData allows one matching row when updating.
                ccboFirm.IsEnabled = false;
                txtMerchantId.IsEnabled = false;
                txtTransaAmt.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() => { txtLoginId.Focus(); });
                setisrequred(true);
            }
        }

        /// <summary>
        /// Function For Browse
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            // Browse is offered only when a row is bound to the form; the fetch handler sets
            // DataContext to null when the service returns no rows.
            if (Layoutroot.DataContext != null)
            {
                // The flag routes the result of the fetch below into the browse grid instead of
                // the form.
                brwsclick = true;
                if (mSearchBox == null)
                {
                    mSearchBox = new SearchBox();
                }
                // The column layout must be set before the search box opens and before the fetch
                // result is assigned as the grid source.
                CreateBrowseGrid();
                mSearchBox.Open();
                mSearchBox.GridView.ShowGroupPanel = mSearchBox.KeepPosition = false;
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                // The grid is filled in mProxy_getAtomPaymentGatewayCompleted once this fetch
                // returns.
                FillAtomPaymentGateway();
            }
            else
                MessageHelper.Show("No data found.");
        }
        /// <summary>
        /// Function For Delete Data
        /// </summary>
        public void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            // The editors are locked before the delete request is sent, whatever its outcome.
            CurrCRUDState = "Deleted";
            ReadOnly(true);
            if (tcOptionname == "brGeneralMas2988")
            {
                // The eKYC delete sends the same payload as a save with the action "Deleted"; the
                // entry is identified by lnsuboptionid from the last double-clicked row.
                mProxy = ServiceFactory.CreateMasterClient();
                Ekychelperfiledetails param = new Ekychelperfiledetails
                {
                    cUserAction = CurrCRUDState,
                    COPTION = System.Convert.ToString((cbcOption.SelectedItem as ComboBoxDataEntity).DisplayMember),
                    NPARENTID = System.Convert.ToInt32((cbcOption.SelectedItem as ComboBoxDataEntity).NValueMember),
                    CSUBOPTION = txtsuboption.Text,
                    CDESCRIPTION = txtDescription.Text,
                    NSUBOPTIONID = lnsuboptionid
                };
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.saveEkychelperfiledetailsCompleted += new EventHandler<FenraTo.MasterProxy.saveEkychelperfiledetailsCompletedEventArgs>(mProxy_saveEkychelperfiledetailsCompleted);
                mProxy.saveEkychelperfiledetailsAsync(param);
            }
            else
            {
                if (Layoutroot.DataContext != null)
                {
                    mProxy = ServiceFactory.CreateMasterClient();
                    // Assigning param rebinds the form to this new object. The service receives
                    // the record with the action "Deleted" and the firm code of the selected firm.
                    param = new ModAtomPaymentGateway()
                    {
                        cUserAction = CurrCRUDState,
                        CFIRMNUMBER = System.Convert.ToString((ccboFirm.SelectedItem as GetFirmMaster).CUSERFIRMCODE),
                        CMERCHANTID = txtMerchantId.Text,
                        NTRANSACTIONAMT = System.Convert.ToInt32(txtTransaAmt.Text),
                        CLOGINID = txtLoginId.Text.Trim(),
                        CPASSWORD = txtPassword.Text.Trim(),
                        CPRODUCTID = txtProductId.Text,
                        CCURRENCY = cboCurrency.Text,
                        CCHANNELID = txtChannelId.Text,
                        CSIGNATURE_REQUEST = txtSignatureRequest.Text,
                        CSIGNATURE_RESPONSE = txtSignatureResponce.Text,
                        CDISCRIMINATOR = txtDiscriminator.Text,
                        CURL = txtURL.Text,
                        CUPDATEDIRECTLIMIT = (chkupdatedIRECTlimit.IsChecked == true) ? "Y" : "N",
                        CVOUCHERSERIES = txtVoucherSeries.Text,
                        CODE = System.Convert.ToString((cboExchange.SelectedItem as getExchangemaster).CODE),
                        OOWNCODE = System.Convert.ToString((leBankCode.SelectedItem as getClientlisttable).OOWNCODE)
                    };
                    mProxy = ServiceFactory.CreateMasterClient();
                    // The result is handled by the same completion handler as a save, which shows
                    // the message, refetches and commits or cancels the toolbar transaction.
                    mProxy.saveAtomPaymentGatewayCompleted += new EventHandler<saveAtomPaymentGatewayCompletedEventArgs>(mProxy_saveAtomPaymentGatewayCompleted);
                    mProxy.saveAtomPaymentGatewayAsync(param);
                }
            }

        }
        
        /// <summary>
        /// Function to call SaveData
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            SaveData();
        }
        #endregion


        #region Other Functions

        /// <summary>
        /// Show ShotcutKey For This Screen
        /// </summary>
        private bool InfoClick()
        {
            // Setting this flag shows the shortcut panel filled by ShortcutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// This method is for Bind ShortcutDetail
        /// </summary>
        private void ShortcutBind()
        {
            // Each row holds the action, its key and a description. The Save row also carries
            // "PAYMENTGATEWAY", the same code CheckRole sends for the role lookup.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data"});
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data"});
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data"});
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "PAYMENTGATEWAY" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data"});
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #endregion .................... Other Functions

        #region SaveData and Completed

        /// <summary>
        /// Save Button Redirect to This Function 
        /// </summary>
        private void SaveData()
        {
       
            // Any exception while building or sending the request is only logged here; no message
            // is shown and the service is not called.
            try
            {
                // On the eKYC screen the save sends the selected option, the editor texts and
                // lnsuboptionid, which is 0 after Add and the picked row's id after Edit.
                if (tcOptionname == "brGeneralMas2988")
                {
                    Ekychelperfiledetails param = new Ekychelperfiledetails
                    {
                        cUserAction = CurrCRUDState,
                        COPTION = System.Convert.ToString((cbcOption.SelectedItem as ComboBoxDataEntity).DisplayMember),
                        NPARENTID = System.Convert.ToInt32((cbcOption.SelectedItem as ComboBoxDataEntity).NValueMember),
                        CSUBOPTION = txtsuboption.Text,
                        CDESCRIPTION = txtDescription.Text,
                        NSUBOPTIONID = lnsuboptionid
                    };
                    mProxy = ServiceFactory.CreateMasterClient();
                    mProxy.saveEkychelperfiledetailsCompleted += new EventHandler<FenraTo.MasterProxy.saveEkychelperfiledetailsCompletedEventArgs>(mProxy_saveEkychelperfiledetailsCompleted);
                    mProxy.saveEkychelperfiledetailsAsync(param);
                    

                }
                else
                {
                    // The check uses the firm text and merchant id against the last fetched list
                    // and rejects an insert when any row already matches, and an update when
                    // more than one row matches.
                    if (loatomlist.Where(x => x.CFIRMNUMBER == ccboFirm.Text && x.CMERCHANTID == this.txtMerchantId.Text).ToList().Count > (CurrCRUDState == "Inserted" ? 0 : 1))
                    {
                        // Worked example: with one stored row for the same firm text and merchant
                        // id, an insert tests 1 > 0 and is rejected, while an update tests 1 > 1
                        // and goes on.
                        MessageHelper.Show("Duplicate Record");
                        // The toolbar transaction is cancelled and the method returns before any
                        // request is built.
                        crud.CancelTransaction();
                        return;
                    }
                    // This assignment also rebinds the form's DataContext to the object being
                    // saved.
                    param = new ModAtomPaymentGateway()
                    {
                        cUserAction = CurrCRUDState,
                        CFIRMNUMBER = System.Convert.ToString((ccboFirm.SelectedItem as GetFirmMaster).CUSERFIRMCODE),
                        CMERCHANTID = txtMerchantId.Text,
                        NTRANSACTIONAMT = System.Convert.ToInt32(txtTransaAmt.Text),
                        CLOGINID = txtLoginId.Text.Trim(),
                        CPASSWORD = txtPassword.Text.Trim(),
                        CPRODUCTID = txtProductId.Text,
                        CCURRENCY = cboCurrency.Text,
                        CCHANNELID = txtChannelId.Text,
                        CSIGNATURE_REQUEST = txtSignatureRequest.Text,
                        CSIGNATURE_RESPONSE = txtSignatureResponce.Text,
                        CDISCRIMINATOR = txtDiscriminator.Text,
                        CURL = txtURL.Text,
                        CUPDATEDIRECTLIMIT = (chkupdatedIRECTlimit.IsChecked == true) ? "Y" : "N",
                        CVOUCHERSERIES = txtVoucherSeries.Text,
                        CODE = (cboExchange.SelectedItem as getExchangemaster).CODE,
                        OOWNCODE = (leBankCode.SelectedItem as getClientlisttable).OOWNCODE,
                        CTPVKey = txtTPVKey.Text,
                        CNTPVKey = txtNTPVKey.Text

                    };
                    // A new client is created for each save; the completion handler is attached to
                    // this client and detaches itself from mProxy when it runs.
                    mProxy = ServiceFactory.CreateMasterClient();
                    mProxy.saveAtomPaymentGatewayCompleted += new EventHandler<saveAtomPaymentGatewayCompletedEventArgs>(mProxy_saveAtomPaymentGatewayCompleted);
                    mProxy.saveAtomPaymentGatewayAsync(param);
                    
                }

            }
             catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
            

        }

        /// <summary>
        /// Handles the result of a gateway save or delete: shows the service message, refetches the
        /// data and commits the toolbar transaction.
        /// </summary>
        void mProxy_saveAtomPaymentGatewayCompleted(object sender, FenraTo.MasterProxy.saveAtomPaymentGatewayCompletedEventArgs e)
        {
            mProxy.saveAtomPaymentGatewayCompleted -= new EventHandler<FenraTo.MasterProxy.saveAtomPaymentGatewayCompletedEventArgs>(mProxy_saveAtomPaymentGatewayCompleted);
            // The editors are locked and the loading state is cleared before the result is read,
            // so both hold on success and on failure.
            ReadOnly(true);
            IsLoading = false;
            try
            {
                // e.Result is read before the catch can log a service error; a failed call throws
                // here, is logged and shown, and the transaction is cancelled.
                MessageHelper.Show(e.Result);
                // Refetching refreshes loatomlist for the next duplicate check and shows its first
                // row on the form.
                FillAtomPaymentGateway();
                crud.CommitTransaction();

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // The service error is shown when there is one; otherwise the exception raised
                // while handling the result is shown.
                MessageHelper.Show(e.Error ?? ex);
                crud.CancelTransaction();
            }
          
        }

        #endregion .................... SaveData and Completed

        #region Get From Client

        /// <summary>
        /// To Browse Window
        /// </summary>
        public void CreateBrowseGrid()
        {

            try
            {
                // The six arrays are parallel, with 18 entries each, and position i of every array
                // describes the same column. A column added or removed must be changed in all six,
                // and the field names must match ModAtomPaymentGateway properties.
                mSearchBox.SearchTitle = "Atom Payment Gateway Details";
                mSearchBox.SetFieldHeader(new string[18] { "Firm Number", "Merchant Id", "Transaction Amt", "Login Id", "Password",
                                "Product Id","Currency",  "Channel Id", "Signature Request", "Signature Response", "Discriminator", "URL","Updated IRECT Limit", "Voucher Series","Exchange",
                    "Bank Code","TPV Key","NTPV Key"});
                // Only the transaction amount is typed "N"; every other column is "C".
                mSearchBox.SetDataType(new string[18] { "C", "C", "N", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", 
                 "C"});
                mSearchBox.SetFieldName(new string[18] { "CFIRMNUMBER", "CMERCHANTID", "NTRANSACTIONAMT", "CLOGINID", "CPASSWORD", "CPRODUCTID", "CCURRENCY", 
                                 "CCHANNELID", "CSIGNATURE_REQUEST", "CSIGNATURE_RESPONSE", "CDISCRIMINATOR", "CURL", "CUPDATEDIRECTLIMIT", "CVOUCHERSERIES", "CODE", "OOWNCODE" ,"CTPVKey", "CNTPVKey" });
                mSearchBox.SetColumnVisible(new string[18] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",  "Y", "Y", "Y",
                  "Y", "Y", "Y", "Y", "Y", "Y", "Y"});
                mSearchBox.SetColumnWidth(new string[18] { "100", "80", "80", "80", "80", "80", "80", "80", "110", "110", "100", "100", "100", "100", "100", "100", "100", "100" });
                mSearchBox.SetColumnSummary(new string[18] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", 
                "N", "N", "N", "N", "N", "N", "N", "N" });
                mSearchBox.ShowColumnChooser(false);

            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
           
        }

        private void FillAtomPaymentGateway()
        {
            try
            {
                // IsLoading stays true until the completion handler clears it.
                IsLoading = true;
                mProxy = ServiceFactory.CreateMasterClient();
                mProxy.getAtomPaymentGatewayCompleted += new EventHandler<getAtomPaymentGatewayCompletedEventArgs>(mProxy_getAtomPaymentGatewayCompleted);
                mProxy.getAtomPaymentGatewayAsync(null);
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
           
        }

        /// <summary>
        /// Routes the fetched gateway rows either to the browse grid or to the form, depending on
        /// brwsclick.
        /// </summary>
        void mProxy_getAtomPaymentGatewayCompleted(object sender, getAtomPaymentGatewayCompletedEventArgs e)
        {
            mProxy.getAtomPaymentGatewayCompleted -= new EventHandler<getAtomPaymentGatewayCompletedEventArgs>(mProxy_getAtomPaymentGatewayCompleted);
            try
            {
                IsLoading = false;
                // loatomlist is replaced through the out parameter, so every later reader sees the
                // new fetch.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModAtomPaymentGateway>>(e.Result, out loatomlist))
                {
                    // brwsclick is set by Browse and cleared once the browse grid is filled, so
                    // later refreshes, including those after save or cancel, fill the form.
                    if (brwsclick)
                    {
                        brwsclick = false;
                        this.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                        mSearchBox.GridControl.ItemsSource = loatomlist;
                        mSearchBox.GridControl.Focus();
                    }
                    else
                    {
                        // Only the first row is shown on the form and bound as DataContext; the
                        // other rows are reachable only through the browse window.
                        if (loatomlist != null && loatomlist.Count > 0)
                        {
                            Layoutroot.DataContext = loatomlist[0];
                            ccboFirm.Text = loatomlist[0].CFIRMNUMBER;
                            txtMerchantId.Text = loatomlist[0].CMERCHANTID;
                            txtTransaAmt.Text = System.Convert.ToString(loatomlist[0].NTRANSACTIONAMT);
                            txtLoginId.Text = loatomlist[0].CLOGINID;
                            txtPassword.Text = loatomlist[0].CPASSWORD;
                            txtProductId.Text = loatomlist[0].CPRODUCTID;
                            cboCurrency.Text = loatomlist[0].CCURRENCY;
                            txtChannelId.Text = loatomlist[0].CCHANNELID;
                            txtSignatureRequest.Text = loatomlist[0].CSIGNATURE_REQUEST;
                            txtSignatureResponce.Text = loatomlist[0].CSIGNATURE_RESPONSE;
                            txtDiscriminator.Text = loatomlist[0].CDISCRIMINATOR;
                            txtURL.Text = loatomlist[0].CURL;
                            chkupdatedIRECTlimit.IsChecked = (loatomlist[0].CUPDATEDIRECTLIMIT == "Y" ? true : false);
                            txtVoucherSeries.Text = loatomlist[0].CVOUCHERSERIES;
                            cboExchange.Text = loatomlist[0].CODE;
                            leBankCode.Text = loatomlist[0].OOWNCODE;
                            txtTPVKey.Text = loatomlist[0].CTPVKey;
                            txtNTPVKey.Text = loatomlist[0].CNTPVKey;
                        }
                        // With no rows, the DataContext is set to null, which also makes
                        // btnBrws_Click refuse to open the browse window.
                        if (loatomlist.Count == 0)
                        {
                            Layoutroot.DataContext = null;
                            ccboFirm.Text = string.Empty;
                            txtMerchantId.Text = string.Empty;
                            txtTransaAmt.Text = string.Empty;
                            txtLoginId.Text = string.Empty;
                            txtPassword.Text = string.Empty;
                            txtProductId.Text = string.Empty;
                            cboCurrency.Text = string.Empty;
                            txtChannelId.Text = string.Empty;
                            txtSignatureRequest.Text = string.Empty;
                            txtSignatureResponce.Text = string.Empty;
                            txtDiscriminator.Text = string.Empty;
                            txtURL.Text = string.Empty;
                            chkupdatedIRECTlimit.IsChecked = false;
                            txtVoucherSeries.Text = string.Empty;
                            cboExchange.Text = string.Empty;
                            leBankCode.Text = string.Empty;
                        }
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// The title follows the same menu-name test as the constructor.
        /// </summary>
        public string GetTitle()
        {
            if (tcOptionname == "brGeneralMas2988")
                return "Ekyc Helper File";
            else
                return "Atom Payment Gateway Details";
        }

        /// <summary>
        /// The firm combo is returned on both screens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboFirm; }
        }

        #endregion
        /// <summary>
        /// Releases the service clients, lists and editors. After it runs, the control fields are
        /// null, so no handler or method that touches them may run later.
        /// </summary>
        public void Dispose()
        {
            // For each client still held, its handler is detached before Abort so a late
            // completion does not reach this control.
            if (lodata != null)
            {
                lodata.GetFirmListForMaxPosCompleted -= new EventHandler<GetFirmListForMaxPosCompletedEventArgs>(lodata_GetFirmListForMaxPosCompleted);
                lodata.Abort();
                lodata = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (mProxy != null)
            {
                mProxy.saveAtomPaymentGatewayCompleted -= new EventHandler<saveAtomPaymentGatewayCompletedEventArgs>(mProxy_saveAtomPaymentGatewayCompleted);
                mProxy.Abort();
                mProxy = null;
            }
            if (loImport != null)
            {
                loImport.getExchangeMasterCompleted -= new EventHandler<FenraTo.ImportProxy.getExchangeMasterCompletedEventArgs>(loImport_getExchangeMasterCompleted);
                loImport.Abort();
                loImport = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            // The shared lists are emptied and then dropped.
            if (_listBank != null)
                _listBank.Clear();
            _listBank = null;

            if (_listExchange != null)
                _listExchange.Clear();
            _listExchange = null;

            if (loatomlist != null)
                loatomlist.Clear();
            loatomlist = null;

            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            // The three combo boxes lose their data context, item source and member names before
            // their fields are set to null.
            if (cboCurrency != null)
            {
                cboCurrency.DataContext = null;
                cboCurrency.ItemsSource = null;
                cboCurrency.DisplayMember = null;
                cboCurrency.ValueMember = null;
            }
            cboCurrency = null;

            if (cboExchange != null)
            {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;

            if (ccboFirm != null)
            {
                ccboFirm.DataContext = null;
                ccboFirm.ItemsSource = null;
                ccboFirm.DisplayMember = null;
                ccboFirm.ValueMember = null;
            }
            ccboFirm = null;

            chkupdatedIRECTlimit = null;

            // The layout containers are emptied and their headers and labels cleared before the
            // fields are dropped.
            Layoutroot.DataContext = null;
            Layoutroot.Children.Clear();
            Layoutroot = null;

            layoutGroup.Children.Clear();
            layoutGroup.Header = null;
            layoutGroup = null;

            lygDetails.Children.Clear();
            lygDetails.Header = null;
            lygDetails = null;

            layoutItem.Label = null;
            layoutItem.Content = null;
            layoutItem = null;

            lblExchange.Label = null;
            lblExchange.Content = null;
            lblExchange = null;

            lblFirm.Label = null;
            lblFirm.Content = null;
            lblFirm = null;

            lybankcode.Label = null;
            lybankcode.Content = null;
            lybankcode = null;

            // The bank lookup's columns are cleared only when its popup grid exists.
            if (leBankCode != null && leBankCode.GetGridControl() != null)
            {
                leBankCode.ItemsSource = null;
                leBankCode.PopupContentTemplate = null;
                leBankCode.GetGridControl().Columns.Clear();
            }
            leBankCode = null;

            // Each text editor has its text, mask and edit value cleared before its field is set
            // to null.
            txtBankCode.Text = null;
            txtBankCode.Mask = null;
            txtBankCode.EditValue = null;
            txtBankCode = null;

            txtChannelId.Text = null;
            txtChannelId.Mask = null;
            txtChannelId.EditValue = null;
            txtChannelId = null;

            txtDiscriminator.Text = null;
            txtDiscriminator.Mask = null;
            txtDiscriminator.EditValue = null;
            txtDiscriminator = null;

            txtLoginId.Text = null;
            txtLoginId.Mask = null;
            txtLoginId.EditValue = null;
            txtLoginId = null;

            txtMerchantId.Text = null;
            txtMerchantId.Mask = null;
            txtMerchantId.EditValue = null;
            txtMerchantId = null;

            txtPassword.Text = null;
            txtPassword.Mask = null;
            txtPassword.EditValue = null;
            txtPassword = null;

            txtProductId.Text = null;
            txtProductId.Mask = null;
            txtProductId.EditValue = null;
            txtProductId = null;

            txtSignatureRequest.Text = null;
            txtSignatureRequest.Mask = null;
            txtSignatureRequest.EditValue = null;
            txtSignatureRequest = null;

            txtSignatureResponce.Text = null;
            txtSignatureResponce.Mask = null;
            txtSignatureResponce.EditValue = null;
            txtSignatureResponce = null;

            txtTransaAmt.Text = null;
            txtTransaAmt.Mask = null;
            txtTransaAmt.EditValue = null;
            txtTransaAmt = null;

            txtURL.Text = null;
            txtURL.Mask = null;
            txtURL.EditValue = null;
            txtURL = null;

            txtVoucherSeries.Text = null;
            txtVoucherSeries.Mask = null;
            txtVoucherSeries.EditValue = null;
            txtVoucherSeries = null;



        }

        #region Check Role and Setting Properties

        /// <summary>
        /// To Call Getdetails In Addon Class
        /// </summary>
        private void CheckRole()
        {
            // The role client is created once, pointed at the application's current URL and reused
            // on later calls.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endPoint = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPoint;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // Asks for the role settings of "PAYMENTGATEWAY", the code also shown on the Save
            // shortcut row.
            _AddonProxy.GetRolesDetailsAsync("PAYMENTGATEWAY", "", "");
        }

        /// <summary>
        /// The first result item, converted to a bool, enables or disables Save. An error is shown
        /// instead, and an empty result leaves Save unchanged.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                crud.SetEnable(ButtonType.Save, System.Convert.ToBoolean(e.Result[0]));
        }

        /// <summary>
        /// To Fill Firm Name To Ccompobox
        /// </summary>
        private void FillFirm()
        {
            // A new utility client is created on each call; the firm list arrives in
            // lodata_GetFirmListForMaxPosCompleted.
            lodata = ServiceFactory.CreateUtilityServiceClient();
            lodata.GetFirmListForMaxPosCompleted += new EventHandler<GetFirmListForMaxPosCompletedEventArgs>(lodata_GetFirmListForMaxPosCompleted);
            lodata.GetFirmListForMaxPosAsync(null);
        }

        /// <summary>
        /// To Fill List Of Datas on gridcontrol
        /// </summary>
        private void FillEkychelperfile()
        {
            // Fetches all helper entries; IsLoading is cleared by
            // mProxy_GetEkychelperfileCompleted.
            IsLoading = true;
            mProxy = ServiceFactory.CreateMasterClient();
            mProxy.GetEkychelperfileCompleted += new EventHandler<GetEkychelperfileCompletedEventArgs>(mProxy_GetEkychelperfileCompleted);
            mProxy.GetEkychelperfileAsync(null);
        }

        /// <summary>
        /// Sets the required marker on all seventeen gateway editors; both call sites pass true
        /// when the editors open for input.
        /// </summary>
        private void setisrequred(bool isrequred)
        {
            MyControlManager.SetIsRequired(ccboFirm, isrequred);
            MyControlManager.SetIsRequired(txtMerchantId, isrequred);
            MyControlManager.SetIsRequired(txtTransaAmt, isrequred);
            MyControlManager.SetIsRequired(txtLoginId, isrequred);
            MyControlManager.SetIsRequired(txtPassword, isrequred);
            MyControlManager.SetIsRequired(txtProductId, isrequred);
            MyControlManager.SetIsRequired(cboCurrency, isrequred);
            MyControlManager.SetIsRequired(txtChannelId, isrequred);
            MyControlManager.SetIsRequired(txtSignatureRequest, isrequred);
            MyControlManager.SetIsRequired(txtSignatureResponce, isrequred);
            MyControlManager.SetIsRequired(txtDiscriminator, isrequred);
            MyControlManager.SetIsRequired(txtURL, isrequred);
            MyControlManager.SetIsRequired(txtVoucherSeries, isrequred);
            MyControlManager.SetIsRequired(cboExchange, isrequred);
            MyControlManager.SetIsRequired(leBankCode, isrequred);
            MyControlManager.SetIsRequired(txtTPVKey, isrequred);
            MyControlManager.SetIsRequired(txtNTPVKey, isrequred);
        }
        #endregion

        #region Method Event
        /// <summary>
        /// To Get Firm Name From Completed Function
        /// </summary>
        void lodata_GetFirmListForMaxPosCompleted(object sender, GetFirmListForMaxPosCompletedEventArgs e)
        {
            // The first container holds the firm list, shown and matched by CUSERFIRMCODE.
            try
            {
                List<ListContainer> _listContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listContainer))
                {
                    ccboFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(_listContainer[0].ListItem);
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    List<GetFirmMaster> loFirmcode = (List<GetFirmMaster>)ccboFirm.ItemsSource;
                    int i = ccboFirm.Items.Count;
                    // Selects the firm whose code equals CurrentCompany.Firmnumber; if none
                    // matches, the selection is left as it is, and if several match, the last one
                    // wins.
                    for (int j = 0; j <= (loFirmcode.Count - 1); j++)
                    {
                        if (loFirmcode[j].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        {
                            ccboFirm.SelectedIndex = j;
                        }
                    }
                }
            }
            catch (Exception ex) { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
          
        }

        /// <summary>
        /// To Show The Selected Browse Row In The Controls
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Copies the chosen browse row into the editors. Layoutroot.DataContext keeps the row
            // bound by the last fetch.
            objdeab = mSearchBox.GridControl.SelectedItem as ModAtomPaymentGateway;
            if (loatomlist != null)
            {
                ccboFirm.Text = objdeab.CFIRMNUMBER;
                txtMerchantId.Text = objdeab.CMERCHANTID;
                txtTransaAmt.Text = System.Convert.ToString(objdeab.NTRANSACTIONAMT);
                txtLoginId.Text = objdeab.CLOGINID;
                txtPassword.Text = objdeab.CPASSWORD;
                txtProductId.Text = objdeab.CPRODUCTID;
                cboCurrency.Text = objdeab.CCURRENCY;
                txtChannelId.Text = objdeab.CCHANNELID;
                txtSignatureRequest.Text = objdeab.CSIGNATURE_REQUEST;
                txtSignatureResponce.Text = objdeab.CSIGNATURE_RESPONSE;
                txtDiscriminator.Text = objdeab.CDISCRIMINATOR;
                txtURL.Text = objdeab.CURL;
                chkupdatedIRECTlimit.IsChecked = (objdeab.CUPDATEDIRECTLIMIT == "Y" ? true : false);
                txtVoucherSeries.Text = objdeab.CVOUCHERSERIES;
                cboExchange.Text = objdeab.CODE;
                leBankCode.Text = objdeab.OOWNCODE;
                txtNTPVKey.Text = objdeab.CNTPVKey;
                txtTPVKey.Text = objdeab.CTPVKey;
                // The switch back to the first tab is queued so it runs after the editors are
                // filled.
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    this.TabControl.SelectedIndex = 0;
                }));
            }
        }

        /// <summary>
        /// Fills the helper grid with all fetched entries and loads the first entry into the
        /// editors; the option filter applies only after cbcOption changes.
        /// </summary>
        void mProxy_GetEkychelperfileCompleted(object sender, FenraTo.MasterProxy.GetEkychelperfileCompletedEventArgs e)
        {
            mProxy.GetEkychelperfileCompleted -= new EventHandler<FenraTo.MasterProxy.GetEkychelperfileCompletedEventArgs>(mProxy_GetEkychelperfileCompleted);
            IsLoading = false;
            try
            {
                List<ListContainer> lstbank = new List<ListContainer>();
                // This overload of Execute also receives e.Error.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstbank))
                {

                    if (lstbank != null && lstbank.Count > 0)
                    {
                        // The helper list is read from the first container; when it is empty or
                        // missing, the grid and editors keep their previous content.
                        loekychelperlist = DeCompressor.Execute<List<Ekychelperfiledetails>>(lstbank[0].ListItem);
                        if (loekychelperlist != null && loekychelperlist.Count > 0)
                        {
                            grdEkycHelpFile.ItemsSource = loekychelperlist;
                            cbcOption.Text = loekychelperlist[0].COPTION;
                            txtsuboption.Text = loekychelperlist[0].CSUBOPTION;
                            txtDescription.Text = loekychelperlist[0].CDESCRIPTION;
                        }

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
        /// The save counts as done only when the result equals "99~". The message then uses the
        /// state word, for example "Record Inserted Successfully", and Browse is enabled; any other
        /// result shows nothing.
        /// </summary>
        void mProxy_saveEkychelperfiledetailsCompleted(object sender, FenraTo.MasterProxy.saveEkychelperfiledetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mProxy.saveEkychelperfiledetailsCompleted -= new EventHandler<FenraTo.MasterProxy.saveEkychelperfiledetailsCompletedEventArgs>(mProxy_saveEkychelperfiledetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == "99~")
                {
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully");
                    crud.SetEnable(ButtonType.Browse, true);
                    // The toolbar transaction is cancelled even after success, and the helper list
                    // is not fetched again here.
                    crud.CancelTransaction();
                }
            }
            else
            {
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
        }
        #endregion

        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the exchange drop-down from the keyboard.
            if (e.Key == Key.Space)
            {
                cboExchange.ShowPopup();
            }
        }

        /// <summary>
        /// Get Exchange Master
        /// </summary>
        private void GetExchMast()
        {
            // A new import client is created on each call; the exchange list is filled in
            // loImport_getExchangeMasterCompleted.
            loImport = ServiceFactory.CreateImportClient();
            loImport.getExchangeMasterCompleted += new EventHandler<FenraTo.ImportProxy.getExchangeMasterCompletedEventArgs>(loImport_getExchangeMasterCompleted);
            loImport.getExchangeMasterAsync(null);
        }

        private void GetBankCode()
        {
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.CashBankPayDetailsCompleted += new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
            // The bank list is requested with the "PYPageLoad" action and an empty second
            // argument.
            loWebSrv.CashBankPayDetailsAsync("PYPageLoad", string.Empty);
        }

        void loWebSrv_CashBankPayDetailsCompleted(object sender, FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs e)
        {
            loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
            _listBank = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listBank))
            {
                // The bank lookup is taken from the fifth container (index 4), and its first item
                // is selected.
                leBankCode.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(_listBank[4].ListItem);
                leBankCode.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Fills the bank lookup from the first container of a bank master load and selects its
        /// first item.
        /// </summary>
        void mClient_GetBankMasterLoadCompleted(object sender, FenraTo.MasterProxy.GetBankMasterLoadCompletedEventArgs e)
        {
            mProxy.GetBankMasterLoadCompleted -= new EventHandler<FenraTo.MasterProxy.GetBankMasterLoadCompletedEventArgs>(mClient_GetBankMasterLoadCompleted);
            _listBank = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listBank))
            {
                leBankCode.ItemsSource = DeCompressor.Execute<List<getBankmaster>>(_listBank[0].ListItem);
                leBankCode.SelectedIndex = 0;
            }
        }

        void loImport_getExchangeMasterCompleted(object sender, FenraTo.ImportProxy.getExchangeMasterCompletedEventArgs e)
        {
            loImport.getExchangeMasterCompleted -= new EventHandler<FenraTo.ImportProxy.getExchangeMasterCompletedEventArgs>(loImport_getExchangeMasterCompleted);
            // The exchange combo shows and stores CODE for each entry, and its first item is
            // selected.
            IsLoading = false;
            _listExchange = new List<getExchangemaster>();

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getExchangemaster>>(e.Result, out _listExchange, false))
            {
                cboExchange.DisplayMember = "CODE";
                cboExchange.ValueMember = "CODE";
                cboExchange.ItemsSource = _listExchange;
                cboExchange.SelectedIndex = 0;
            }
        }

        private void ccboBank_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Keeps the bank popup closed while the lookup is read-only, so a locked form cannot
            // change the bank code.
            if (leBankCode.IsReadOnly)
            {
                leBankCode.IsPopupOpen = false;
            }
            else
            {
                leBankCode.IsPopupOpen = true;
            }
        }

        private void txtTransaAmt_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Checks the amount only while it is being typed. A value of 99 shows the message and
            // 100 does not; the check only warns and does not mark the value invalid.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                if (this.txtTransaAmt != null && !string.IsNullOrWhiteSpace(this.txtTransaAmt.Text))
                {
                    if (Convert.ToInt32(this.txtTransaAmt.Text) < 100)
                    {
                        MessageHelper.Show("Fund Transfer Should be Greater than Rs. 99", "Message", this.txtTransaAmt);
                    }
                }
            }
        }



        /// <summary>
        /// Loads the double-clicked helper entry into the editors and keeps its id for the next
        /// save or delete.
        /// </summary>
        void tableView1_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            // Pending grid edits are committed before the current item is read, so the editors
            // receive the committed values.
            lnsuboptionid = 0;
            dgvekychelperfile.CommitEditing();
            int rowHandle = dgvekychelperfile.FocusedRowHandle;

            var CurrentIndex = grdEkycHelpFile.CurrentItem as Model.Ekychelperfiledetails;
            cbcOption.Text = CurrentIndex.COPTION;
            txtsuboption.Text = CurrentIndex.CSUBOPTION;
            txtDescription.Text = CurrentIndex.CDESCRIPTION;
            lnsuboptionid = CurrentIndex.NSUBOPTIONID;
        }



        private void cbcOption_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Shows only the entries whose COPTION equals the chosen option's display text;
            // choosing "NOMINEE DETAILS" lists just the entries stored under that text, while
            // loekychelperlist keeps all entries.
            var coption = (cbcOption.SelectedItem as ComboBoxDataEntity).DisplayMember.ToString();

            loekychelperlistupdate = loekychelperlist.Where(x => x.COPTION == coption).ToList();
            grdEkycHelpFile.ItemsSource = loekychelperlistupdate;
        }
    }
}
