/*
 * Builds the client master screen as a docked workspace: the constructor sets up a heading bound
 * to its own model, hooks the search window's events, gets a workspace manager for dockManager,
 * wires the CRUD toolbar's delegates, then creates and generates the client information form. Each
 * sub-form is held in its own public field, and the typed context properties read or replace a
 * form's data model through the DataContext of its layout root. Every CRUD action first records
 * its state in CurrCRUDState and UserAction.CrudState, then calls the matching click handler. The
 * closing handler keeps the client information panel docked.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo.ClientMaster.Helper;
using System.Collections.Generic;
using FenraTo.MasterProxy;
using System.ServiceModel;
using System.Windows;
using System;
using TalteTra;
using System.ComponentModel;

namespace FenraTo.ClientMaster
{
    public partial class ClientContainer : AppControls.BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector
    {
        private PartailHelper _PartailHelper;

        /// <summary>
        /// One search window is created with the control and reused; its SearchDone and Closed
        /// events are hooked once in the constructor.
        /// </summary>
        AppControls.LDSearchWindow gcSearch = new LDSearchWindow();

		/// <summary>
		/// Keyed by FormName, so it can hold at most one form per name; it stays null until
		/// something assigns it.
		/// </summary>
		public Dictionary<FormName, BaseControl> _FormCollection = null;
        public IWorkspaceManager Manager = null;
        public ClientInformation _ClientInformation = null;
        /// <summary>
        /// Application.Current cast to App, which throws InvalidCastException if the running
        /// application is another type.
        /// </summary>
        private App app = (App)System.Windows.Application.Current;
        public ClErrorMessage _ClErrorMessage = null;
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
        public ClientInformationHeadingSC _HeadingDetails = null;
		public CentralKycDetails _CentralKycDetails = null;
        public SecondGuardiandetail _SecondGuarddet = null;
        public ThirdGuardiandetails _ThirdGuarddet = null;
        public SecondndNomineeDetailsSC _SecondNominee = null;
        public ThirdNomineeDetailsSC _Thirdnominee = null;



        private StaticCollection _static = new StaticCollection();
        private Uploader objUploader = null;

        private bool _Shift = false;
        private FenraTo.MasterProxy.MasterServiceClient _ClientProxy = null;

        private bool _flagtrue = false;
        private bool _flagBranchtrue = false;
        private string CurrCRUDState = null;
        private bool _CtrlPressed = false;
        private bool _RecordChange = false;

        bool Pageload = false;
        string FiredFrom = string.Empty;

        string lcFilename = string.Empty;
        string _OldClientCode = string.Empty;
        bool GenerateNewForm = false;

        /// <summary>
        /// Gets or sets the ClientInformationContext value.
        /// </summary>
        /// <value>
        /// The ClientInformationContext.
        /// </value>
        public Model.ClientInformationSC ClientInformationContext {
            get {
                // Reads the model from the DataContext of the client information form's layout
                // root, so _ClientInformation must already exist (the constructor creates it) or
                // this throws NullReferenceException. Setting it replaces the model bound to that
                // form.
                return ((Model.ClientInformationSC)(((System.Windows.FrameworkElement)(this._ClientInformation.LayoutRoot)).DataContext));
            }
            set {
										((System.Windows.FrameworkElement)(this._ClientInformation.LayoutRoot)).DataContext = value;
            }
        }
        
        /// <summary>
        /// Gets or sets the KRADetails1Context value.
        /// </summary>
        /// <value>
        /// The KRADetails1Context.
        /// </value>
        public Model.KraClientDetailsSC KRADetails1Context {
            get {
                // Same pattern as ClientInformationContext, over the DataContext of the
                // _KRADetails1 form's layout root, so that form must be created before this is
                // used.
                return ((Model.KraClientDetailsSC)(((System.Windows.FrameworkElement)(this._KRADetails1.LayoutRoot)).DataContext));
            }
            set {
										((System.Windows.FrameworkElement)(this._KRADetails1.LayoutRoot)).DataContext = value;
            }
        }
        /// <summary>
        /// Gets or sets the ClientContainerContext value.
        /// </summary>
        /// <value>
        /// The ClientContainerContext.
        /// </value>
        public Model.ClientInformationHeadingSC ClientContainerContext {
            get {
                // The heading group's DataContext starts as the _HeadingDetails instance from the
                // constructor; assigning here rebinds the heading but leaves the _HeadingDetails
                // field pointing at the old object.
                return ((Model.ClientInformationHeadingSC)(((System.Windows.FrameworkElement)(this.lytgrpheading)).DataContext));
            }
            set {
										((System.Windows.FrameworkElement)(this.lytgrpheading)).DataContext = value;
            }
        }

        public ClientContainer()
        {
            try
            {
                InitializeComponent();
                ShortCutBind();
                // The tooltips only describe the keys; any key handling comes from ShortCutBind,
                // called just before.
                seClientBOID.SetToolTip("Press F2 for Search, Press F6 for Focus");
                seTerminalBOID.SetToolTip("Press F2 for Search, Press F7 for Focus");
				// In the designer only the XAML is loaded, with no models, search window, docking
				// or CRUD wiring.
				if (!DesignerProperties.GetIsInDesignMode(this))
				{
					_HeadingDetails = new ClientInformationHeadingSC();
					lytgrpheading.DataContext = _HeadingDetails;
					gcSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
					gcSearch.Closed += new EventHandler(gcSearch_Closed);
					// The manager is taken from dockManager before GenerateForm runs, and the
					// transition effect is set on it before any form is shown.
					Manager = WorkspaceManager.GetWorkspaceManager(dockManager);
					dockManager.DockItemClosing += new DevExpress.Xpf.Docking.Base.DockItemCancelEventHandler(dockManager_DockItemClosing);
					Manager.TransitionEffect = DevExpress.Xpf.Core.TransitionEffect.Ripple;
					CrudNavigation();
					CreateClientInformation();
					GenerateForm(FormName.ClientMaster, _ClientInformation);
				}				
            }
            catch (Exception ex)
            {
                // Any failure is shown as a message and the control is still created, possibly
                // with later steps left undone.
                MessageHelper.Show(ex.Message);
            }
        }

        private void dockManager_DockItemClosing(object sender, DevExpress.Xpf.Docking.Base.ItemCancelEventArgs e)
        {
            var documentPanel = e.Item as DevExpress.Xpf.Docking.DocumentPanel;
            dynamic content = documentPanel.Content;

            // Compares the content's ToString text with the type name, so the panel hosting
            // ClientInformation can never be closed.
            if (content.ToString() == "FenraTo.ClientMaster.ClientInformation")
                e.Cancel = true;
            // Set on every panel's content, including a cancelled one, through dynamic binding,
            // which throws RuntimeBinderException if the content has no DisposeAll member.
            content.DisposeAll = false;
        }

        void CrudNavigation()
        {
            // Add, Delete, Save and Cancel always report true to the toolbar. Only Edit passes on
            // its handler's result.
            CRUD.AddFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Inserted";
                UserAction.CrudState = "Inserted";
                AddClick();
                return true;
            });

            CRUD.EditFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Updated";
                UserAction.CrudState = "Updated";
                return EditClick();
            });

            CRUD.DeleteFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Deleted";
                UserAction.CrudState = "Deleted";
                DeleteClick();
                return true;
            });

            // Save and Cancel leave CurrCRUDState as the last Add, Edit or Delete set it.
            CRUD.SaveFunc = new Func<bool>(() =>
            {
                SaveClick();
                return true;
            });
            CRUD.CancelFunc = new Func<bool>(() =>
            {
                Cancelclick();
                return true;
            });
            CRUD.ValidateFunc = new Func<bool>(Validate);

            // Keeps a reference to this screen's CRUD toolbar in _CurrCRUDControl after all its
            // delegates are set.
            _CurrCRUDControl = CRUD;
        }
    }
}
