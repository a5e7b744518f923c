/*
 * Manages the nominee and guardian entry panels for a client record: three nominees, each paired
 * with a guardian, and each panel bound to its own data object. The constructor creates all six
 * objects. AddClick receives the user action and the current client, loads lookup data through the
 * master service when the nominee country list is still empty, and in insert mode resets the
 * panels and the nominee-opted check box. EnableDisableControl changes editability by writing
 * flags into the six bound objects rather than into the controls themselves.
 */
#region NameSpaces

using System.Windows.Controls;
using FenraTo.MasterProxy;
using System.ServiceModel;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Office.Commands;
using DevExpress.Office.Utils;
using AppControls;
using System.Windows.Markup;
using DevExpress.Xpf.LayoutControl;
using Model;
using FenraTo.ClientMaster.Helper;
using System.Windows.Interactivity;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Docking;
#endregion

namespace FenraTo.ClientMaster
{
    public partial class MinorDetails : BaseControl
    {
        private App app = (App)Application.Current; MasterServiceClient _MasterProxy = null;
        StaticCollection _static = new StaticCollection();
        private ClientInformationSC ClientDataContext = null;
        /// <summary>
        /// The setter assigns LayoutRoot while the getter reads laygrp1, so the value is seen only
        /// through DataContext inheritance, as long as laygrp1 has no DataContext of its own.
        /// </summary>
        public MinorandNomineeDetailsSC MinorNomineeContext { get { return (MinorandNomineeDetailsSC)this.laygrp1.DataContext; } set { this.LayoutRoot.DataContext = value; } }
        public MinorGuardianDetailsSC MinorGuardianContext { get { return (MinorGuardianDetailsSC)this.laygrp12.DataContext; } set { this.laygrp12.DataContext = value; } }
        public SecondndNomineeDetailsSC SecondNominee { get { return (SecondndNomineeDetailsSC)this.laygNomineeII.DataContext; } set { this.laygNomineeII.DataContext = value; } }
        public SecondGuardiandetail SecondGurd { get { return (SecondGuardiandetail)this.laygrp122.DataContext; } set { this.laygrp122.DataContext = value; } }
        public ThirdGuardiandetails Thirdgurd { get { return (ThirdGuardiandetails)this.lyGurdianDetails3.DataContext; } set { this.lyGurdianDetails3.DataContext = value; } }
        public ThirdNomineeDetailsSC ThirdNominee { get { return (ThirdNomineeDetailsSC)this.lgNomineedtIII.DataContext; } set { this.lgNomineedtIII.DataContext = value; } }
        private List<NomineeProofID> _listNomineeProofId = new List<NomineeProofID>();
        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        private List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();

        private bool _chkSelectedindex = false;

        #region Constructor

        public MinorDetails(ClientInformationSC ClientinformationDataContext)
        {
            InitializeComponent();
            ClientDataContext = ClientinformationDataContext;
            // This must run before the other five assignments, because setting LayoutRoot's
            // DataContext would otherwise be inherited by the inner groups in place of their own
            // objects.
            MinorNomineeContext = new MinorandNomineeDetailsSC();
            MinorGuardianContext = new MinorGuardianDetailsSC();
            //Second Nominee And Guardian Datacontext
            SecondGurd = new SecondGuardiandetail();
            SecondNominee = new SecondndNomineeDetailsSC();
            //Third Nominee And Guardian Datacontext
            Thirdgurd = new ThirdGuardiandetails();
            ThirdNominee = new ThirdNomineeDetailsSC();
            // Mobile2's Validate event is routed to the handler named Mobile2_LostFocus.
            this.Mobile2.Validate += Mobile2_LostFocus;
        }
        #endregion

        #region Fill The ComboBox

        /// <summary>
        /// depending on Add Button then Refresh the Nomineecombo Adding Data and Mode of Operation
        /// </summary>
        /// <param name="ClientinformationDataContext"></param>
        public void AddClick(string UserAction, ClientInformationSC ClientinformationDataContext)
        {
            ClientDataContext = ClientinformationDataContext;
            // An empty ItemsSource means the lookups have not been loaded yet, so they are fetched
            // once, and only for the "Inserted" or "Updated" actions.
            if (cbcnomineecountry.ItemsSource == null && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
            {
                FillDetails();
            }
            // Only the first letter is compared, so "Inserted" gives "I". UserAction must
            // therefore be non-empty, since Substring(0, 1) throws on an empty string.
            if (UserAction.Substring(0, 1) == "I")
            {
                // The reset runs only when TabActive is false. Any missing context object is
                // recreated first, because EnableDisableControl dereferences all six.
                if (!_TabContainer.TabActive)
                {
                    if (MinorNomineeContext == null) MinorNomineeContext = new MinorandNomineeDetailsSC();
                    if (MinorGuardianContext == null) MinorGuardianContext = new MinorGuardianDetailsSC();
                    if (SecondNominee == null) SecondNominee = new SecondndNomineeDetailsSC();
                    if (SecondGurd == null) SecondGurd = new SecondGuardiandetail();
                    if (ThirdNominee == null) ThirdNominee = new ThirdNomineeDetailsSC();
                    if (Thirdgurd == null) Thirdgurd = new ThirdGuardiandetails();
                    EnableDisableControl(false);
                    chkNomineeOpted.IsChecked = false;
                    chkNomineeOpted.IsEnabled = true;
                    chkNomineeOpted.IsReadOnly = false;
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {

                // Update mode leaves the panel data untouched and only makes the nominee-opted box
                // editable again.
                chkNomineeOpted.IsEnabled = true;
                chkNomineeOpted.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Fill The ComboBox Nominee
        /// </summary>
        public void FillDetails()
        {
            base.IsLoading = true;
            // Each call creates a new proxy and attaches the completion handler to it, so results
            // arrive asynchronously in _MasterProxy_getMasterDetailsCompleted.
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += _MasterProxy_getMasterDetailsCompleted;
            _MasterProxy.getMasterDetailsAsync(32, null);
        }
        #endregion

        #region Enablediaable and Fill

        private bool ptrue = false;
        /// <summary>
        /// EnableDisableControl By True or False
        /// </summary>
        /// <param name="ptrue"></param>
        void EnableDisableControl(bool ptrue)
        {
            // The chained assignment gives all six objects the same IsEnable value.
            MinorNomineeContext.IsEnable = ThirdNominee.IsEnable = Thirdgurd.IsEnable = MinorGuardianContext.IsEnable = SecondNominee.IsEnable = SecondGurd.IsEnable = ptrue;
            // IsReadOnly is always the inverse of IsEnable. For example, false makes every panel
            // disabled and read-only.
            MinorNomineeContext.IsReadOnly = ThirdNominee.IsReadOnly = Thirdgurd.IsReadOnly = MinorGuardianContext.IsReadOnly = SecondNominee.IsReadOnly = SecondGurd.IsReadOnly = !ptrue;
        }
        #endregion
    }
}
