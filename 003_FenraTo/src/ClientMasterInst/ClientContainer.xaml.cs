/*
 * Hosts the client-master editing screen, with the client information page as the first docked
 * form and further detail pages created on demand. The constructor sets up the shared heading
 * context, the search window, the workspace manager over the dock manager and the CRUD toolbar
 * callbacks, then opens the client information page and subscribes to its charge-state events.
 * Each CRUD callback records the action in CurrCRUDState and UserAction.CrudState before calling
 * the matching click handler. Editing creates any missing detail pages, gives them empty data
 * contexts, then requests the selected record asynchronously through the service proxy. Deleting
 * serializes the current client, compresses it and uploads it under a unique file name, with the
 * outcome left to the upload event handlers.
 */
using System;
using System.Windows;
using System.Xml.Serialization;
using System.Windows.Controls;
using System.Windows.Documents;
using System.ComponentModel;
using System.Collections.Generic;
using System.ServiceModel.Description;
using System.Windows.Media.Animation;

using DevExpress.Xpf.Core;
using DevExpress.Xpf.Alerter;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors.Settings;

using AppControls;

using Serialization;
using FenraTo.ClientMaster.Helper;
using MasterProxy = FenraTo.MasterProxy;

using Model;
using System.Net.NetworkInformation;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Editors.Helpers;
using System.Media;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core.Internal;

using System.Net.Mail;
using System.Windows.Threading;
using System.Net.Sockets;
using System.Windows.Forms;


namespace FenraTo.ClientMasterInst
{
    public partial class ClientContainer : BaseControl
    {
        private PartailHelper _PartailHelper;
        /// <summary>
        /// Created with the control; its SearchDone and Closed handlers are attached only in the
        /// runtime branch of the constructor.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();

        public Dictionary<FormName, BaseControl> _FormCollection = null;
        public IWorkspaceManager Manager = null;
        public ClientInformation _ClientInformation = null;
        /// <summary>
        /// These detail pages stay null until InitAllPages creates them, and NullDataContext
        /// dereferences them, so InitAllPages must run first, as EditClick does.
        /// </summary>
        public KRADetailsI _KRADetails1 = null;
        public KRADetailsII _KRADetailsII = null;
        public BankDetails _BankDetails = null;
        public InstitutionalParameter _InstParameter = null;
        public MinorDetails _MinorDetails = null;
        public BrokerageI _BrokerageI = null;
        public BrokerageII _BrokerageII = null;
        public BrokerageIII _BrokerageIII = null;
        public SMSandDirectors _SmsUserDefine = null;
        public OtherDetails _OtherDetails = null;
        public BillingDetails _BillDetails = null;
        public RemissierDetails _RemissierDetails = null;
        public RemisserDetails1 _RemissierDetails1 = null;
        public ProductSegment _ProductDetails = null;
        public ExtraDetails _ExtraDetails = null;
        public GroupingDetails _GroupingDetails = null;
        public JointHolders _JointHolders = null;
        public FatcaDetails _FatcaDetails = null;
        public FatcaDetails1 _FatcaDetails1 = null;
        public SecondHolderFatcaDetails _ShFatcaDetails = null;
        public ThirdHolderFatcaDetails _ThFatcaDetails = null;
        public NonIndFatcaDetails _NonIndFatcaDetails = null;
        /// <summary>
        /// Created once in the constructor and passed to ClientInformation as well as bound to
        /// lytgrpheading, so both read the same heading object unless ClientContainerContext is
        /// reassigned.
        /// </summary>
        public ClientInformationHeadingSC _HeadingDetails = null;
        public CentralKycDetails _CentralKycDetails = null;
        public Model.CommodityitemsSC _CommodityitemsSC = null;
        private StaticCollection _static = new StaticCollection();
        Uploader objUploader = null;
        private bool _Shift = false;
        private MasterProxy.MasterServiceClient _ClientProxy = null;
        private bool _flagtrue = false;
        private bool _flagBranchtrue = false;
        /// <summary>
        /// Reads and writes the DataContext of the client information page's LayoutRoot; the
        /// getter's cast returns null when the context has been cleared and throws if a context of
        /// another type was bound.
        /// </summary>
        public ClientInformationSC ClientInformationContext
        {
            get { return (ClientInformationSC)_ClientInformation.LayoutRoot.DataContext; }
            set { _ClientInformation.LayoutRoot.DataContext = value; }
        }

        public KraClientDetailsSC KRADetails1Context
        {
            get { return (KraClientDetailsSC)_KRADetails1.LayoutRoot.DataContext; }
            set { _KRADetails1.LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Wraps the DataContext of the heading layout group that the constructor binds to
        /// _HeadingDetails.
        /// </summary>
        public ClientInformationHeadingSC ClientContainerContext
        {
            get { return (ClientInformationHeadingSC)lytgrpheading.DataContext; }
            set { lytgrpheading.DataContext = value; }

        }

        /// <summary>
        /// Holds null, an empty string, "Inserted", "Updated" or "Deleted"; the CRUD callbacks set
        /// it before calling the click handlers that read it.
        /// </summary>
        private string CurrCRUDState = null;
        private bool _CtrlPressed = false;
        private bool _RecordChange = false;
        private bool Pageload = false;
        private string FiredFrom = string.Empty;
        public ClientContainer()
        {
            try
            {
                InitializeComponent();
                ShortCutBind();
                // Everything that follows needs runtime services and live controls, so it is
                // skipped when the control is rendered in a designer.
                if (!DesignerProperties.GetIsInDesignMode(this))
                {
                    _HeadingDetails = new ClientInformationHeadingSC();
                    lytgrpheading.DataContext = _HeadingDetails;
                    gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                    gcSearch.Closed += new EventHandler(gcSearch_Closed);
                    Manager = WorkspaceManager.GetWorkspaceManager(dockManager);
                    dockManager.DockItemClosing += new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);
                    Manager.TransitionEffect = TransitionEffect.Ripple;
                    // The callbacks must be registered before the first form is generated so the
                    // toolbar is ready once the page is shown.
                    CrudNavigation();
                    // The assignment inside the argument sets _ClientInformation before
                    // GenerateForm runs, so the event subscriptions below always attach to the
                    // page that was just docked.
                    GenerateForm(FormName.ClientMaster, _ClientInformation = new ClientInformation(_HeadingDetails));
                    _ClientInformation.ServiceChargesStateChanged += new ClientInformation.ServiceChargesChangedStateHandler(_ClientInformation_ServiceChargesStateChanged);
                    _ClientInformation.TurnoverTaxStateChanged += new ClientInformation.TurnoverTaxChangedStateHandler(_ClientInformation_TurnoverTaxStateChanged);
                    _ClientInformation.StampChargesStateChanged += new ClientInformation.StampChargesChangedStateHandler(_ClientInformation_StampChargesStateChanged);
                    _ClientInformation.OtherChargesStateChanged += new ClientInformation.OtherChargesChangedStateHandler(_ClientInformation_OtherChargesStateChanged);
                    _ClientInformation.STTTaxesStateChanged += new ClientInformation.STTTaxesChangedStateHandler(_ClientInformation_STTTaxesStateChanged);
                    _ClientInformation.ChargesStateChanged += new ClientInformation.ChargesChangedStateHandler(_ClientInformation_ChargesStateChanged);
                }
            }
            catch (Exception ex)
            {
                // Any failure during setup is only shown as a message, which can leave the control
                // partly initialised.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Cancels closing only for the panel whose content's string form equals the
        /// ClientInformation type name, so the main page cannot be closed. Every other panel closes
        /// with DisposeAll set to false.
        /// </summary>
        void dockManager_DockItemClosing(object sender, DevExpress.Xpf.Docking.Base.ItemCancelEventArgs e)
        {
            DevExpress.Xpf.Docking.DocumentPanel p = e.Item as DevExpress.Xpf.Docking.DocumentPanel;
            // Dynamic is used so DisposeAll can be set on any page type. This expects every
            // closing item to be a DocumentPanel whose content has that property, otherwise the
            // call throws at run time.
            dynamic content = p.Content;
            if (content.ToString() == "FenraTo.ClientMasterInst.ClientInformation")
                e.Cancel = true;
            content.DisposeAll = false;
        }


        /// <summary>
        /// Connects the CRUD toolbar's add, edit, delete, save, cancel and validate actions to this
        /// container, then stores CRUD as the current CRUD control.
        /// </summary>
        private void CrudNavigation()
        {
            CRUD.AddFunc = () =>
            {

                CurrCRUDState = "Inserted";
                UserAction.CrudState = "Inserted";
                AddClick();
                return true;

            };
            CRUD.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                UserAction.CrudState = "Updated";


                // The toolbar gets EditClick's result, so a false return, when no code is
                // selected, stops the edit.
                return EditClick();

            };
            CRUD.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                UserAction.CrudState = "Deleted";
                DeleteClick();
                return true;
            };
            // Does not change CurrCRUDState, so SaveClick relies on the state left by the
            // preceding add, edit or delete action.
            CRUD.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };
            CRUD.CancelFunc = () =>
            {
                MDIContainer.SelectedTabIndex = 0;
                _CheckCancel._CancelFlag = true;

                // IsReadOnly must be set before the context is cleared, because once it is null
                // the getter returns null and this line would throw.
                ClientInformationContext.IsReadOnly = true;
                ClientInformationContext = null;

                CurrCRUDState = null;
                // Unlocks the client and terminal search boxes that EditClick made read-only, and
                // clears the heading text boxes filled by the previous selection.
                seClientBOID.IsEnabled = true;
                seClientBOID.IsReadOnly = false;
                seDummyClient.IsEnabled = false;
                ctxtclientname.IsEnabled = true;
                seTerminalBOID.IsReadOnly = false;
                seTerminalBOID.IsEnabled = true;
                ctxtpancardno.IsReadOnly = false;
                seClientBOID.Text = String.Empty;
                ctxtclientname.Text = String.Empty;
                txtClientCode.Text = String.Empty;
                txtFullName.Text = String.Empty;
                txtTerminalid.Text = String.Empty;
                txtBranchCode.Text = String.Empty;
                UserAction.CrudState = String.Empty;

                _ClientInformation.txtBackofficid.IsReadOnly = true;
                _ClientInformation.leBranchCode.IsReadOnly = true;

                // The transaction is cancelled before the pages are made read-only and the
                // required markers on the back-office ID and first name are removed, undoing what
                // EditClick set.
                CRUD.CancelTransaction();
                ReadOnlyTrue();
                MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, false);
                MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, false);

                return true;

            };

            CRUD.ValidateFunc = Validate;
            _CurrCRUDControl = CRUD;
        }

        #region Validation

        /// <summary>
        /// The only check is that the back-office ID box is not blank; all other fields pass here.
        /// </summary>
        private bool Validate()
        {

            if (string.IsNullOrWhiteSpace(_ClientInformation.txtBackofficid.Text))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        #endregion

        /// <summary>
        /// Takes one of three paths: deletion is refused when Helper.ClientAddEditChk is true, a
        /// record with a client code is sent for deletion, and otherwise the form is reset to New
        /// with a message.
        /// </summary>
        private void DeleteClick()
        {
            if (Helper.ClientAddEditChk())
            {
                MessageHelper.Show("Record Deletion has been disabled at your End.", "Client Deletion");
            }
            else if (!string.IsNullOrWhiteSpace(txtClientCode.Text))
            {
                // Falls back to an empty ClientInformationSC when the page does not exist, so
                // serialization always has an object.
                ClientInformationSC _ClientDelete = _ClientInformation != null ? _ClientInformation.ClientInformationContext : new ClientInformationSC();
                List<ListContainer> DeleteClient = new List<ListContainer>();
                // The client is wrapped as the single item of a ListContainer list, which is then
                // compressed into the byte payload for the upload.
                DeleteClient.Add(new ListContainer { ListItem = Serialization.Client.Serialize(_ClientDelete) });
                byte[] ClientMasterAdd = DeCompressor.ExecuteCompressInByte(DeleteClient);
                // A new Guid in the name keeps the file names of repeated deletions from
                // colliding, e.g. ClientMasterUpd_ followed by the Guid and ".txt".
                string filename = "ClientMasterUpd_" + Guid.NewGuid() + ".txt";
                objUploader = new Uploader(filename, ClientMasterAdd);

                // The upload runs asynchronously: this method returns at once, and success or
                // failure is handled only in these two event handlers.
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            else
            {
                // With no client code there is nothing to delete, so the form goes back to New and
                // the pending transaction is cancelled.
                CRUD.CurrFormState = FormStates.New;
                CurrCRUDState = string.Empty;
                CRUD.CancelTransaction();
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }

        }

        /// <summary>
        /// Returns true without editing when editing is disabled, and false after resetting the
        /// form when no back-office ID is entered. Otherwise it prepares every page and starts
        /// loading the record asynchronously.
        /// </summary>
        private bool EditClick()
        {
            if (Helper.ClientAddEditChk())
            {
                MessageHelper.Show("Record Edition has been disabled at your End.", "Client Edition");
                return true;
            }
            if (string.IsNullOrWhiteSpace(_ClientInformation.txtBackofficid.Text))
            {
                MessageHelper.Show("Code not selected for Edit");
                CRUD.CurrFormState = FormStates.New;
                CurrCRUDState = string.Empty;
                CRUD.CancelTransaction();
                return false;
            }
            // IsLoading is raised before the pages are built and their contexts replaced, so those
            // changes can be treated as loading rather than as user edits.
            IsLoading = true;
            InitAllPages();
            // Must follow InitAllPages, because it dereferences every detail page field.
            NullDataContext();
            _CtrlPressed = false;
            ctxtclientname.Focus();
            EnableControls(true);
            MyControlManager.SetIsRequired(_ClientInformation.txtBackofficid, true);
            MyControlManager.SetIsRequired(_ClientInformation.txtFirstName, true);
            // Safe to call ToString here because EditFunc sets CurrCRUDState to "Updated" before
            // calling this method.
            UserAction.CrudState = CurrCRUDState.ToString();

            // A client or terminal that is already chosen is locked so the record being edited
            // cannot change while the fetch is in progress.
            if (!string.IsNullOrWhiteSpace(seClientBOID.Text))
            {
                seClientBOID.IsReadOnly = true;
            }
            if (!string.IsNullOrWhiteSpace(seTerminalBOID.Text))
                seTerminalBOID.IsReadOnly = true;
            MDIContainer.SelectedTabIndex = 0;
            _ClientInformation.AddClick(CurrCRUDState.ToString(), " ");
            // The record for txtClientCode.Text arrives in _ClientProxy_getEditRecCompleted. The 0
            // passed as the first argument is sent to the service unchanged.
            _ClientProxy.getEditRecCompleted += new EventHandler<MasterProxy.getEditRecCompletedEventArgs>(_ClientProxy_getEditRecCompleted);
            _ClientProxy.getEditRecAsync(0, txtClientCode.Text);
            _ClientInformation.txtBackofficid.IsReadOnly = true;
            _ClientInformation.leBranchCode.IsReadOnly = true;
            // The cancel flag is cleared for the new edit session; CancelFunc sets it back to
            // true.
            _CheckCancel._CancelFlag = false;
            CRUD.SetEnable(ButtonType.Save, true);
            ClientMasterDetails.IsExpanded = false;
            return true;

        }

        /// <summary>
        /// Gives every detail page new, empty context objects and lists rather than null, so bound
        /// controls show blank values instead of the previous client's data. The risk-profile
        /// combo's ItemsSource is the one binding set to null.
        /// </summary>
        private void NullDataContext()
        {
            this._KRADetails1.KRADetails1Context = new KraClientDetailsSC { };
            this._KRADetailsII.KRADetailsIIContext = new KraClientDetailsIISC { };
            this._BankDetails.BankDetailContext = new List<BankDetailsSC>();
            this._BankDetails.DpDetailContext = new List<DPDetailsSC>();
            this._BankDetails.BankDpDetailContext = new BankandDpOtherDetailsSC();
            this._InstParameter.InstitutionParameterContext = new InstitutionalParameterSC();
            this._InstParameter.ContractParameterContext = new List<ContractParameterSC>();
            this._MinorDetails.MinorNomineeContext = new MinorandNomineeDetailsSC();
            this._MinorDetails.MinorGuardianContext = new MinorGuardianDetailsSC();
            this._BrokerageI.JobbingDetailContext = new List<JobbingBrokSC>();
            this._BrokerageI.DeliveryDetailContext = new List<DeliveryBrokSC>();
            this._BrokerageII.TurnoverDetailContext = new List<TurnoverBrokSC>();
            this._BrokerageII.CarryfwdDetailContext = new List<CarryForwardBrokSC>();
            this._BrokerageIII.ExtraLeviesContext = new List<ExtraLeviesChargesSC>();
            this._BrokerageIII.ExtraChargesContext = new ExtraChargesSC();
            this._SmsUserDefine.SmsDetailsContext = new List<SmsDetailsSC>();
            this._SmsUserDefine.UserDefineDetailContext = new UserdefinedDetailsSC();
            this._OtherDetails.OtherIncomeDetailContext = new List<OtherIncomeDetailsSC>();
            this._OtherDetails.OtherDetailContext = new OtherDetailsSC();
            this._OtherDetails.cbcRiskProfile.ItemsSource = null;
            this._BillDetails.BillDetailsContext = new BillDetailsSC();
            this._RemissierDetails.RemissierDetailContext = new List<RemissierDetailSC>();
            this._RemissierDetails.RemissierExchDetailContext = new List<RemissierExchDetailSC>();
            this._RemissierDetails1.RemissierDetail1Context = new RemissierDetail1SC();
            this._ProductDetails.SegmentDetailContext = new List<SegmentActivationDetailsSC>();
            this._ProductDetails.ProductDetailContext = new List<ProductActivationDetailsSC>();
            this._ExtraDetails.ExtraDetailContext = new ExtraDetailsSC();
            this._ExtraDetails.EnableWapServiceContext = new WapServiceDetailsSC();
            this._ExtraDetails.EnableClientAcessContext = new ClientAccessPasswordSC();
            this._GroupingDetails.GroupDetailContext = new List<getReferenceMasterSC>();
            this._GroupingDetails.GroupDetailDataContext = new getGroupMasterSC { };
            this._JointHolders.SecondHolderContext = new SejointHolderDetailsSC();
            this._JointHolders.ThirdHolderContext = new ThirdJointHolderDetailsSC();
            this._FatcaDetails.FatcaDetailsContext = new FatcaDetailsSC();
            this._FatcaDetails1.FatcaDetailsIContext = new FatcaDetailsISC();
            this._ShFatcaDetails.SHFatcaDetailsContext = new SecondHolderFatcaDetailsSC();
            this._ThFatcaDetails.THFatcaDetailsContext = new ThirdHolderFatcaDetailsSC();
            this._NonIndFatcaDetails.NonIndFatcaDetailsContext = new NonIndFatcaDetailsSC();
        }

        /// <summary>
        /// Creates only the detail pages that do not exist yet, so pages and their subscriptions
        /// survive between edits. BankDetails and MinorDetails are constructed with a null
        /// argument. _CentralKycDetails is created here but NullDataContext does not reset it.
        /// </summary>
        private void InitAllPages()
        {
            if (this._KRADetails1 == null)
                this._KRADetails1 = new KRADetailsI();
            if (this._KRADetailsII == null)
                this._KRADetailsII = new KRADetailsII();
            if (this._BankDetails == null)
                this._BankDetails = new BankDetails(null);
            if (this._InstParameter == null)
                this._InstParameter = new InstitutionalParameter();
            if (this._MinorDetails == null)
                this._MinorDetails = new MinorDetails(null);
            if (this._BrokerageI == null)
                this._BrokerageI = new BrokerageI();
            if (this._BrokerageII == null)
                this._BrokerageII = new BrokerageII();
            if (this._BrokerageIII == null)
                this._BrokerageIII = new BrokerageIII();
            if (this._SmsUserDefine == null)
                this._SmsUserDefine = new SMSandDirectors();
            if (this._OtherDetails == null)
                this._OtherDetails = new OtherDetails();
            if (this._BillDetails == null)
                this._BillDetails = new BillingDetails();
            if (this._RemissierDetails == null)
                this._RemissierDetails = new RemissierDetails();
            if (this._RemissierDetails1 == null)
                this._RemissierDetails1 = new RemisserDetails1();
            if (this._ProductDetails == null)
                this._ProductDetails = new ProductSegment();
            if (this._ExtraDetails == null)
                this._ExtraDetails = new ExtraDetails();
            if (this._GroupingDetails == null)
                this._GroupingDetails = new GroupingDetails();
            if (this._JointHolders == null)
                this._JointHolders = new JointHolders();
            if (this._FatcaDetails == null)
                this._FatcaDetails = new FatcaDetails();
            if (this._FatcaDetails1 == null)
                this._FatcaDetails1 = new FatcaDetails1();
            if (this._ShFatcaDetails == null)
                this._ShFatcaDetails = new SecondHolderFatcaDetails();
            if (this._ThFatcaDetails == null)
                this._ThFatcaDetails = new ThirdHolderFatcaDetails();
            if (this._NonIndFatcaDetails == null)
                this._NonIndFatcaDetails = new NonIndFatcaDetails();
            if (this._CentralKycDetails == null)
                this._CentralKycDetails = new CentralKycDetails();
        }

    }


}
