/*
 * Code-behind for a client master entry form: it loads lookup lists from the master service, keeps
 * the bound ClientInformationSC in step with what the user picks, and checks fields as they lose
 * focus. The constructor calls FillDetails, whose asynchronous getMasterDetails reply fills the
 * combos and lookups from positional lists in the result, sets defaults and caches the state and
 * city rows that the country and state handlers later filter. Most handlers first read
 * UserAction.CrudState and act only for "Inserted" or "Updated", or for anything but "Deleted", so
 * the form stays inert while that string is null. Values shown masked with "**" are read back from
 * the context instead of from the editor. Branch, back-office id, terminal id and full name are
 * mirrored into the heading object passed to the constructor. Duplicate checks for client code,
 * terminal and PAN go through further service calls that reuse the mClient field, and the charge
 * check boxes are forwarded to listeners through events.
 */
using FenraTo.ClientMaster;
using FenraTo.ClientMaster.Helper;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Editors;
using System.Data;
using System.Collections;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Docking;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Printing;
using System.Windows.Threading;
using DevExpress.Xpf.Core;
using AppControls;
using System.Linq.Expressions;

namespace FenraTo.ClientMasterInst
{
    public partial class ClientInformation : BaseControl, IBaseControl
    {
        #region Declaration
        App app = (App)Application.Current;
        /// <summary>
        /// Holds the service client of the most recent call. FillDetails, btnPanCheck_Click and
        /// each duplicate check replace it with a new client, so Dispose aborts whichever client
        /// was created last.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Supplies the static lists for gender, status, marital status, UCC service, contact type
        /// and prefix, plus the shared Text_Validate and PopupOpened logic. Dispose sets it to
        /// null, after which Text_Validate and PopupOpenedEvent do nothing.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        bool Validstring = true;
        string _UsrAction = string.Empty;
        /// <summary>
        /// City rows from position 27 of the master-details reply. Both the permanent and the
        /// correspondence city combos are refilled from this one list, filtered by state, so it
        /// serves both addresses.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        /// <summary>
        /// State rows from position 26 of the reply. Both country handlers filter it by Ccountry to
        /// rebuild the permanent or correspondence state combo.
        /// </summary>
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        /// <summary>
        /// Full family list from position 41. It is kept so leBranchCode_PopupClosed can narrow the
        /// family lookup by branch and the family handlers can find a name by code. It can be null,
        /// which the branch handler checks.
        /// </summary>
        public List<ClientFamilyMasterSC> _getSortFamily = new List<ClientFamilyMasterSC>();
        public List<getSubFamilySC> _getSortSubFamily = new List<getSubFamilySC>();
        /// <summary>
        /// Holds every UCC category row from position 30 without the grouping applied to the
        /// category combo, so duplicate descriptions remain in it.
        /// </summary>
        public List<ClientUccCategoryMasterSC> _fatcaCategory = new List<ClientUccCategoryMasterSC>();
        #region "Public Properties"
        
        /// <summary>
        /// Reads and writes LayoutRoot.DataContext, so every binding in the layout shares one
        /// ClientInformationSC. The getter casts, so it returns null before a context is set and
        /// throws InvalidCastException if the DataContext holds another type.
        /// </summary>
        public ClientInformationSC ClientInformationContext
        {
            get
            {
                return (ClientInformationSC)LayoutRoot.DataContext;
            }
            set
            {
                LayoutRoot.DataContext = value;
            }
        }

        /// <summary>
        /// Heading object from the constructor. Branch, terminal id, back-office id and full name
        /// are mirrored into it as they change. Dispose nulls it, and the id and name handlers
        /// check it for null first.
        /// </summary>
        private ClientInformationHeadingSC _loclientcontainer = null;
        #endregion
        #region Events
        /// <summary>
        /// Raised by ChargesCheckBox_EditValueChanged according to the Tag of the check box that
        /// changed. Each event is raised only when it has at least one subscriber.
        /// </summary>
        public event ServiceChargesChangedStateHandler ServiceChargesStateChanged;
        public event TurnoverTaxChangedStateHandler TurnoverTaxStateChanged;
        public event StampChargesChangedStateHandler StampChargesStateChanged;
        public event OtherChargesChangedStateHandler OtherChargesStateChanged;
        public event STTTaxesChangedStateHandler STTTaxesStateChanged;
        /// <summary>
        /// Raised by ChargesCheckBox_Unchecked, with the box's Tag as the charge type and false as
        /// IsReadOnly.
        /// </summary>
        public event ChargesChangedStateHandler ChargesStateChanged;
        #endregion
        #region Delegate
        public delegate void ServiceChargesChangedStateHandler(object sender, RoutedEventArgs e);
        public delegate void TurnoverTaxChangedStateHandler(object sender, RoutedEventArgs e);
        public delegate void StampChargesChangedStateHandler(object sender, RoutedEventArgs e);
        public delegate void OtherChargesChangedStateHandler(object sender, RoutedEventArgs e);
        public delegate void STTTaxesChangedStateHandler(object sender, RoutedEventArgs e);
        /// <summary>
        /// Unlike the other handler types, this one carries no sender or event args. The listener
        /// gets only the Tag text and the read-only flag.
        /// </summary>
        public delegate void ChargesChangedStateHandler(string ChargesType, bool IsReadOnly);
        #endregion
        /// <summary>
        /// Order matters here. InitializeComponent must create LayoutRoot before the context setter
        /// writes its DataContext. The new context must exist before FillDetails, whose callback
        /// writes default codes into it. The PAN button stays disabled until AddClick enables it.
        /// </summary>
        public ClientInformation(ClientInformationHeadingSC ClientContainerContext)
        {
            InitializeComponent();
            ClientInformationContext = new ClientInformationSC();
            ClientInformationContext.IsReadOnly = false;
            _loclientcontainer = ClientContainerContext;
            btnPanCheck.IsEnabled = false;
            FillDetails();
        }
        #endregion
        #region ServiceCall
        public void FillDetails()
        {
            // The branch text is read now and sent with the request. At construction leBranchCode
            // has no items yet, because the callback is what fills it.
            string branch = leBranchCode.Text;
            mClient = ServiceFactory.CreateMasterClient();
            // The completed handler is attached before the asynchronous call starts.
            // mClient_getMasterDetailsCompleted then fills the lookups from the reply.
            mClient.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
            mClient.getMasterDetailsAsync(32, branch);
        }
        #endregion

        #region "Event Methods"

        /// <summary>
        /// Prepares the form for a new record or an edit. UserAction must be non-empty, because
        /// Substring(0, 1) reads its first character. 'I' reloads lookups and sets phone masks. 'U'
        /// switches the city/state editors and the mobile mask to match the bound countries. Any
        /// other letter only attaches the UCC validator and enables the PAN button.
        /// </summary>
        public void AddClick(string UserAction, string cBranchcode = " ")
        {
            // From here on, leaving the UCC category combo re-runs the PAN checks in UccValidation
            // against the newly chosen category.
            cbcUccCategory.Validate += new ValidateEventHandler(cbcUccCategory_Validate);
            btnPanCheck.IsEnabled = true;

            // Only the first character is tested, so "Inserted" and "I" behave the same.
            if (UserAction.Substring(0, 1) == "I")
            {
                // Insert set-up runs only while the context has no back-office id, so a form that
                // already holds a client code keeps its lookups and masks.
                if (string.IsNullOrWhiteSpace(ClientInformationContext.Backofficeid))
                {
                    // IsLoading is raised only when the tab container is not active. The
                    // master-details callback clears it again.
                    if (!_TabContainer.TabActive)
                        IsLoading = true;
                    FillDetails();
                    // A new record starts with the first client status selected.
                    cbcStatus.SelectedIndex = 0;
                    if (cbcCountry != null)
                    {
                        // Phone masks follow the permanent country: up to 10 digits for INDIA,
                        // otherwise up to 12, applied both as MaxLength and as a
                        // regular-expression mask. For example, \d{0,10} accepts an empty value or
                        // any run of 0 to 10 digits.
                        if (cbcCountry.Text == "INDIA")
                        {
                            nmobileper.MaxLength = 10;
                            nmobileper.Mask = "\\d{0,10}";
                            nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel1.MaxLength = 10;
                            ntel1.Mask = "\\d{0,10}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 10;
                            ntel2.Mask = "\\d{0,10}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel3per.MaxLength = 10;
                            ntel3per.Mask = "\\d{0,10}";
                            ntel3per.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                        else
                        {
                            nmobileper.MaxLength = 12;
                            nmobileper.Mask = "\\d{0,12}";
                            nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;


                            ntel1.MaxLength = 12;
                            ntel1.Mask = "\\d{0,12}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 12;
                            ntel2.Mask = "\\d{0,12}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;


                            ntel3per.MaxLength = 12;
                            ntel3per.Mask = "\\d{0,12}";
                            ntel3per.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                        }
                    }


                    // This block runs after the permanent-country block and also sets ntel1 and
                    // ntel2, so those two editors end up with the length rule of the
                    // correspondence country. With a permanent address in INDIA and a
                    // correspondence address elsewhere, they allow 12 digits.
                    if (cbcCorCountry != null)
                    {
                        if (cbcCorCountry.Text == "INDIA")
                        {
                            nmobile.MaxLength = 10;
                            nmobile.Mask = "\\d{0,10}";
                            nmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel1.MaxLength = 10;
                            ntel1.Mask = "\\d{0,10}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 10;
                            ntel2.Mask = "\\d{0,10}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                        }
                        else
                        {
                            nmobile.MaxLength = 12;
                            nmobile.Mask = "\\d{0,12}";
                            nmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;


                            ntel1.MaxLength = 12;
                            ntel1.Mask = "\\d{0,12}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 12;
                            ntel2.Mask = "\\d{0,12}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                    }
                }

            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Editing unlocks the form. When the stored permanent country is not INDIA, the
                // free-text city and state editors replace the combos, matching what
                // cbcCountry_EditValueChanged does when the country changes.
                ClientInformationContext.IsReadOnly = false;

                if (ClientInformationContext.Countryper != "INDIA")
                {
                    lytCitycmb.Visibility = Visibility.Collapsed;
                    lytCitytxt.Visibility = Visibility.Visible;
                    lytStatecmb.Visibility = Visibility.Collapsed;
                    lytStatetxt.Visibility = Visibility.Visible;
                    nmobileper.MaxLength = 12;
                    nmobileper.Mask = "\\d{0,12}";
                    nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                }
                else
                {
                    lytCitycmb.Visibility = Visibility.Visible;
                    lytCitytxt.Visibility = Visibility.Collapsed;
                    lytStatecmb.Visibility = Visibility.Visible;
                    lytStatetxt.Visibility = Visibility.Collapsed;
                    nmobileper.MaxLength = 10;
                    nmobileper.Mask = "\\d{0,10}";
                    nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                }

                // The correspondence editors switch on Countrycor the same way. The correspondence
                // mobile mask is not changed in the update path.
                if (ClientInformationContext.Countrycor != "INDIA")
                {
                    lytCorCitycmb.Visibility = Visibility.Collapsed;
                    lytCorCitytxt.Visibility = Visibility.Visible;
                    lytCorStatecmb.Visibility = Visibility.Collapsed;
                    lytCorStatetxt.Visibility = Visibility.Visible;
                }
                else
                {
                    lytCorCitycmb.Visibility = Visibility.Visible;
                    lytCorCitytxt.Visibility = Visibility.Collapsed;
                    lytCorStatecmb.Visibility = Visibility.Visible;
                    lytCorStatetxt.Visibility = Visibility.Collapsed;
                }
            }
        }

        /// <summary>
        /// Runs UccValidation only when the category editor validates on losing focus and a PAN has
        /// been entered, so changing the category re-checks the PAN's fourth character.
        /// </summary>
        void cbcUccCategory_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && e.UpdateSource.ToString() == "LostFocus" && !string.IsNullOrEmpty(txtPanCard.Text))
                UccValidation();
        }

        /// <summary>
        /// Checks the PAN format through Helper.Panvalidation, then checks its fourth character
        /// against the chosen UCC category. On a failure it clears the PAN editor and shows a
        /// message focused on it. On success it stores the PAN in the context. An empty value and
        /// "PAN_EXEMPT" skip every check.
        /// </summary>
        private void UccValidation()
        {
            string lv_pan_no = string.Empty;//E for Non-Individuals

            // When "**" appears after the first character, the editor shows a masked form of the
            // stored number, so the real value comes from the context. Otherwise the typed text is
            // upper-cased first.
            if (txtPanCard.Text.IndexOf("**") > 0)
                lv_pan_no = ClientInformationContext.Pancardno;
            else
                lv_pan_no = (txtPanCard.Text).ToUpper();

            if (!string.IsNullOrEmpty(lv_pan_no) && !lv_pan_no.Equals("PAN_EXEMPT"))
            {
                if (Helper.Panvalidation(lv_pan_no))
                {
                    // Substring(3, 1) takes the fourth character. For a made-up value "ABCPX1234Y"
                    // it is "P", which passes the Individual rule.
                    var Chk4thpan = !string.IsNullOrWhiteSpace(lv_pan_no) ? lv_pan_no.Substring(3, 1) : string.Empty;
                    if (!string.IsNullOrEmpty(Chk4thpan))
                    {
                        // Each branch fires only when its category test matches and the letter
                        // differs, and the chain stops at the first branch that fires. A category
                        // that matches no branch passes with any fourth letter.
                        if ((cbcUccCategory.Text == "Individual" || cbcUccCategory.Text == "Sole Propreitor" || cbcUccCategory.Text == "Alternate Investment Fund") && Chk4thpan != "P")
                        {
                            txtPanCard.Text = string.Empty;
                            // Only the PAN editor is cleared on a failure. The method returns
                            // before Pancardno is written.
                            MessageHelper.Show("Enter 4th digit in PAN No. as P for Individual", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text == "QFI-I" && Chk4thpan != "F")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as F for QFI-I", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text == "HUF" && Chk4thpan != "H")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as H for HUF", "Error", txtPanCard);
                            return;
                        }
                        else if ((cbcUccCategory.Text == "Trust/Society") | (cbcUccCategory.Text == "AOP") && Chk4thpan != "T")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as T for Trust Society", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text == "QFI-G/A" && Chk4thpan != "T")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as T for QFI-G/A", "Error", txtPanCard);
                            return;
                        }
                        else if ((cbcUccCategory.Text.Contains("Insurance Companies") | cbcUccCategory.Text.Contains("Body Corporate") | cbcUccCategory.Text.Contains("DORLELIO-NON Clients")) && Chk4thpan != "C")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as C for Company", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text.Contains("Firm") && Chk4thpan != "F")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as F for Firm", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text.Contains("Association of Persons (AOP)") && Chk4thpan != "A")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as A for Association of Persons", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text.Contains("Body of Individuals (BOI)") && Chk4thpan != "B")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as B for Body of Individuals (BOI)", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text.Contains("Local Authority") && Chk4thpan != "L")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as L for Local Authority", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text.Contains("Artificial Judicial Person") && Chk4thpan != "J")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as J for Artificial Judicial Person", "Error", txtPanCard);
                            return;
                        }
                        else if (cbcUccCategory.Text.Contains("Government") && Chk4thpan != "G")
                        {
                            txtPanCard.Text = string.Empty;
                            MessageHelper.Show("Enter 4th digit in PAN No. as G for Government", "Error", txtPanCard);
                            return;
                        }
                        // Clientcode.PanDetail receives the editor text, which can still be the
                        // masked display. The context line below receives the unmasked value.
                        Clientcode.PanDetail = txtPanCard.Text;
                    }
                    ClientInformationContext.Pancardno = lv_pan_no;
                }
                else
                {
                    txtPanCard.Text = string.Empty;
                    MessageHelper.Show("Invalid PAN", "Error", txtPanCard);
                }
            }
        }
        #endregion

        #region "Call Back Methods"
        /// <summary>
        /// Fills the lookups from the positional lists in the reply. IsLoading is cleared before
        /// the error check, so a failed call still ends the loading state. Nothing else runs unless
        /// DeCompressor.ErrorHandle accepts e.Error and DeCompressor.Execute unpacks the result.
        /// </summary>
        void mClient_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> ListContainerContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out ListContainerContext))
                {
                    #region Gender
                    // Each static list binds DisplayMember to the caption and ValueMember to
                    // CValueMember, so the editors store the CValueMember of the chosen item.
                    cbcGender.ItemsSource = _static.CGender;
                    cbcGender.DisplayMember = "DisplayMember";
                    cbcGender.ValueMember = "CValueMember";
                    #endregion
                    #region ClientStatus
                    cbcStatus.ItemsSource = _static.ClientStatus;
                    cbcStatus.DisplayMember = "DisplayMember";
                    cbcStatus.ValueMember = "CValueMember";
                    // This selects the first gender. cbcStatus gets its first item later, in
                    // AddClick.
                    cbcGender.SelectedIndex = 0;
                    #endregion
                    #region MaritalStatus
                    cbcMarital.ItemsSource = _static.MaritalStatus;
                    cbcMarital.DisplayMember = "DisplayMember";
                    cbcMarital.ValueMember = "CValueMember";
                    cbcMarital.SelectedIndex = 0;
                    #endregion
                    #region UCCService
                    cbcUccService.ItemsSource = _static.UCCService;
                    cbcUccService.DisplayMember = "DisplayMember";
                    cbcUccService.ValueMember = "CValueMember";
                    cbcUccService.SelectedIndex = 0;
                    #endregion
                    #region ContactType
                    // Contact type gets no default here. nmobileper_LostFocus later picks index 0,
                    // 1 or 2 depending on which phone fields are filled.
                    cbcContactType.ItemsSource = _static.ContactType;
                    cbcContactType.DisplayMember = "DisplayMember";
                    cbcContactType.ValueMember = "CValueMember";
                    #endregion
                    #region Prefix
                    cbcPrefix.ItemsSource = _static.Prefix;
                    cbcPrefix.DisplayMember = "DisplayMember";
                    cbcPrefix.ValueMember = "CValueMember";
                    cbcPrefix.SelectedIndex = 0;
                    #endregion
                    #region Firm
                    // Each list sits at a fixed position in ListContainerContext and is
                    // decompressed into its own row type. Position 42 is the highest one read
                    // below, so the reply must hold at least 43 entries.
                    cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(ListContainerContext[23].ListItem);
                    cbcFirm.DisplayMember = "CUSERFIRMCODE";
                    cbcFirm.ValueMember = "CFIRMNAME";
                    // The loop selects the firm whose CUSERFIRMCODE equals
                    // CurrentCompany.Firmnumber. With several matches the last one wins: codes 5,
                    // 7, 5 with firm 5 select index 2. With no match, the selection stays as it
                    // was.
                    var items = (List<GetFirmMaster>) cbcFirm.ItemsSource;
                    int TotalItems = cbcFirm.Items.Count;
                    for (int i = 0; i <= items.Count - 1; i++)
                        if (items[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            cbcFirm.SelectedIndex = i;

                  
                    #endregion
                    #region Nationality
                    cbcNationality.ItemsSource = DeCompressor.Execute<List<getNationilitylookupSC>>(ListContainerContext[15].ListItem);
                    cbcNationality.DisplayMember = "Cnationalitydesc";
                    cbcNationality.ValueMember = "Cnationalitycode";
                    cbcNationality.SelectedIndex = 0;

                    // After the first nationality is selected, its description is matched back to
                    // a row, trimmed on both sides, to seed Cnationalitycode with that row's code.
                    // The count check leaves the code unset when nothing matches.
                    var lNationality = DeCompressor.Execute<List<getNationilitylookupSC>>(ListContainerContext[15].ListItem);

                    var lxNationality = lNationality.Where(p => p.Cnationalitydesc.ToString().Trim()
                         == cbcNationality.Text.ToString().Trim()).ToList();
                    if (lxNationality!=null && lxNationality.Count>0)
                    ClientInformationContext.Cnationalitycode = lxNationality.FirstOrDefault().Cnationalitycode;

                    #endregion
                    #region leAddressProof
                    leAddressProof.ItemsSource = DeCompressor.Execute<List<getKraAddressProofSC>>(ListContainerContext[17].ListItem);
                    leAddressProof.DisplayMember = "Caddressproofdesc";
                    leAddressProof.ValueMember = "Caddressproofcode";
                    leAddressProof.SelectedIndex = 0;

                    // The default address-proof code is found the same way, but without trimming
                    // and without a count check. The list must contain the selected description,
                    // otherwise FirstOrDefault returns null and reading Caddressproofcode throws
                    // NullReferenceException.
                    var proof = DeCompressor.Execute<List<getKraAddressProofSC>>(ListContainerContext[17].ListItem);
                    var res = proof.Where(p => p.Caddressproofdesc.ToString()
                        == leAddressProof.Text.ToString()).ToList();

                    ClientInformationContext.Addressproofper = res.FirstOrDefault().Caddressproofcode;
                    #endregion
                    #region leCorrAddressProof
                    leCorrAddressProof.ItemsSource = DeCompressor.Execute<List<getKraCorAddressProofSC>>(ListContainerContext[29].ListItem);
                    leCorrAddressProof.DisplayMember = "CCoraddressproofdesc";
                    leCorrAddressProof.ValueMember = "CCoraddressproofcode";
                    leCorrAddressProof.SelectedIndex = 0;

                    // The correspondence address proof repeats the pattern with list 29 and fills
                    // CCoraddressproofcode. The same non-empty requirement applies.
                    var coraddressproof = DeCompressor.Execute<List<getKraCorAddressProofSC>>(ListContainerContext[29].ListItem);
                    var rescoradd = coraddressproof.Where(p => p.CCoraddressproofdesc.ToString()
                        == leCorrAddressProof.Text.ToString()).ToList();

                    ClientInformationContext.CCoraddressproofcode = rescoradd.FirstOrDefault().CCoraddressproofcode;
                    #endregion
                    #region cbcCountry
                    // Both country combos start from list 25 with the text INDIA. The state combos
                    // start with the whole list 26 and the city combos with list 27, and they are
                    // narrowed only when a country or state handler runs.
                    cbcCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[25].ListItem);
                    cbcCountry.ValueMember = "Ccountry";
                    cbcCountry.DisplayMember = "Ccountry";
                    cbcCountry.Text = "INDIA";
                    #endregion
                    #region cbcState
                    cbcState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[26].ListItem);
                    cbcState.ValueMember = "Cstate";
                    cbcState.DisplayMember = "Cstate";
                    #endregion
                    #region cbcPerCity
                    // These caches hold the state and city rows that the two country handlers and
                    // two state handlers filter.
                    _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[26].ListItem);
                    _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[27].ListItem);
                    cbcPerCity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[27].ListItem);
                    cbcPerCity.ValueMember = "Ccity";
                    cbcPerCity.DisplayMember = "Ccity";
                    #endregion
                    // Corresponding Address    
                    #region cbcCorCountry
                    cbcCorCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[25].ListItem);
                    cbcCorCountry.DisplayMember = "Ccountry";
                    cbcCorCountry.ValueMember = "Ccountry";
                    cbcCorCountry.Text = "INDIA";
                    #endregion
                    #region cbcCorrState
                    cbcCorrState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[26].ListItem);
                    cbcCorrState.ValueMember = "Cstate";
                    cbcCorrState.DisplayMember = "Cstate";
                    #endregion
                    #region cbcCorrCity  
                    cbcCorrCity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[27].ListItem);
                    cbcCorrCity.ValueMember = "Ccity";
                    cbcCorrCity.DisplayMember = "Ccity";
                    #endregion
                    #region leBranchSett
                    var BranchSett = DeCompressor.Execute<List<ClientBranchMasterSC>>(ListContainerContext[28].ListItem);
                    // Branches are sorted by Branchname but shown and stored by Branchcode. The
                    // first branch in sorted order is selected, and its code is copied into the
                    // heading as Branchcode1.
                    leBranchCode.ItemsSource = BranchSett.OrderBy(i => i.Branchname);
                    leBranchCode.SelectedIndex = 0;
                    leBranchCode.DisplayMember = "Branchcode";
                    leBranchCode.ValueMember = "Branchcode";

                    _loclientcontainer.Branchcode1 = leBranchCode.Text;

                    #endregion
                    #region GetClientCategory
                    var _UCCCategory = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(ListContainerContext[30].ListItem);

                    // Rows are grouped by description and one row is kept per group, then sorted,
                    // so each description appears once. For rows HUF, HUF, IFI the combo lists HUF
                    // and IFI. The default text is then set to IFI.
                    List<ClientUccCategoryMasterSC> _lstUCCCategory = _UCCCategory.GroupBy(p => p.CUccCategoryDesc)
                                                                   .Select(g => g.First()).OrderBy(s => s.CUccCategoryDesc).ToList();

                    cbcUccCategory.ItemsSource = _lstUCCCategory;
                    cbcUccCategory.DisplayMember = "CUccCategoryDesc";
                    cbcUccCategory.ValueMember = "CUccCategoryDesc";
                    cbcUccCategory.Text = "IFI";


                    _fatcaCategory = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(ListContainerContext[30].ListItem);
                    #endregion
                    // The pincode and ISD editors are cleared so a new form starts without those
                    // values.
                    ntxtpincode.Text = string.Empty;
                    nisdnocor.Text = string.Empty;
                    npincodeper.Text = string.Empty;
                    nisdnoper.Text = string.Empty;

                    // The default birth date is parsed as dd/MM/yyyy with an en-GB culture, so the
                    // text is read day first.
                    ClientInformationContext.Dateofbirth = DateTime.ParseExact("01/01/1900", "dd/MM/yyyy",
                                            new System.Globalization.CultureInfo("en-GB"));

                    #region cbcServiceState
                    // The service-state combo gets the full list 26 and is never narrowed by a
                    // country.
                    cbcServiceState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(ListContainerContext[26].ListItem);
                    cbcServiceState.ValueMember = "Cstate";
                    cbcServiceState.DisplayMember = "Cstate";
                    #endregion
                    #region getFamily
                    // The family and sub-family lists are kept in fields for branch filtering.
                    // When either list is null, its lookup keeps its earlier ItemsSource, but the
                    // member names are still set.
                    _getSortFamily = DeCompressor.Execute<List<ClientFamilyMasterSC>>(ListContainerContext[41].ListItem);

                    if (_getSortFamily != null)
                        leFamily.ItemsSource = _getSortFamily.OrderBy(i => i.Familyname);
                    leFamily.DisplayMember = "Familycode";
                    leFamily.ValueMember = "Familycode";

                    #endregion
                    #region getSubFamily
                    _getSortSubFamily = DeCompressor.Execute<List<getSubFamilySC>>(ListContainerContext[42].ListItem);

                    if (_getSortSubFamily != null)
                        leSubFamily.ItemsSource = _getSortSubFamily.OrderBy(i => i.CSubFamilyname);
                    leSubFamily.DisplayMember = "CSubFamilycode";
                    leSubFamily.ValueMember = "CSubFamilycode";

                    #endregion
                    dtdob.Validate += new ValidateEventHandler(dtdob_LostFocus);

                    // Focus is queued on the dispatcher, so it is applied after this callback
                    // returns and puts the cursor in the back-office id editor.
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtBackofficid.Focus();
                    });
                }
        }
        #endregion

        #region "Event Methods"
        private void dtdob_LostFocus(object sender, ValidationEventArgs e)
        {
        }

        private void dtdob_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            
        }

        /// <summary>
        /// Checks the e-mail on losing focus for any CrudState other than null, empty or "Deleted".
        /// A masked value is taken from the context. A valid address is written to Emailaddress; an
        /// invalid one shows a message and clears the editor.
        /// </summary>
        private void txtEmailAddress_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(txtEmailAddress.Text))
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    var lv_email_address = string.Empty;
                    if (txtEmailAddress.Text.IndexOf("**") > 0)
                        lv_email_address = ClientInformationContext.Emailaddress;
                    else
                        lv_email_address = txtEmailAddress.Text;

                    if (Helper.EmailValidation(lv_email_address))
                    {
                        ClientInformationContext.Emailaddress = lv_email_address;
                    }
                    else
                    {
                        MessageHelper.Show("Invalid Email ID", "Error", txtEmailAddress);
                        txtEmailAddress.Text = string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Same flow as the primary address, storing into Emailcc.
        /// </summary>
        private void txtEmailCC_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(txtEmailCC.Text))
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    var lv_email_cc = string.Empty;
                    if (txtEmailCC.Text.IndexOf("**") > 0)
                        lv_email_cc = ClientInformationContext.Emailcc;
                    else
                        lv_email_cc = txtEmailCC.Text;
                    if (Helper.EmailValidation(lv_email_cc))
                    {
                        ClientInformationContext.Emailcc = lv_email_cc;
                    }
                    else
                    {
                        MessageHelper.Show("Invalid Email ID", "Error", txtEmailCC);
                        txtEmailCC.Text = string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Same flow as the primary address, storing into Emailbcc.
        /// </summary>
        private void txtEmailBCC_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(txtEmailBCC.Text))
            {
                if (UserAction.CrudState != null && UserAction.CrudState.ToString() != "Deleted" && UserAction.CrudState != "")
                {
                    var lv_email_bcc = string.Empty;
                    if (txtEmailBCC.Text.IndexOf("**") > 0)
                        lv_email_bcc = ClientInformationContext.Emailbcc;
                    else
                        lv_email_bcc = txtEmailBCC.Text;
                    if (Helper.EmailValidation(lv_email_bcc))
                    {
                        ClientInformationContext.Emailbcc = lv_email_bcc;
                    }
                    else
                    {
                        MessageHelper.Show("Invalid Email ID", "Error", txtEmailBCC);
                        txtEmailBCC.Text = string.Empty;
                    }
                }
            }
        }

        #endregion

        #region Interface Implementation
        public string GetTitle()
        {
            return "Client Information";
        }

        /// <summary>
        /// Returns null, so the control names no default focus target. Initial focus is set by the
        /// dispatcher call at the end of the master-details callback.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts the current service client and detaches handlers, then nulls the static helper,
        /// the city and state caches and the heading reference. Afterwards Text_Validate and
        /// PopupOpenedEvent do nothing, and handlers that read _cityper, _citystate or
        /// _loclientcontainer would find them null.
        /// </summary>
        public void Dispose()
        {
            dtdob.EditValueChanged -= new EditValueChangedEventHandler(dtdob_EditValueChanged);

            if (mClient != null)
            {
                // Abort runs before the completed handler is removed. The field is then cleared,
                // so a second Dispose skips this block.
                mClient.Abort();
                mClient.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
                mClient = null;
            }
            cbcNationality.PopupClosed -= new ClosePopupEventHandler(cbcNationality_PopupClosed);
            leAddressProof.PopupClosed -= new ClosePopupEventHandler(leAddressProof_PopupClosed);

            leBranchCode.PopupClosed -= new ClosePopupEventHandler(leBranchCode_PopupClosed);
            leCorrAddressProof.PopupClosed -= new ClosePopupEventHandler(leCorrAddressProof_PopupClosed);
            txtEmailAddress.Validate -= new ValidateEventHandler(txtEmailAddress_LostFocus);
            txtEmailCC.Validate -= new ValidateEventHandler(txtEmailCC_LostFocus);
            txtEmailBCC.Validate -= new ValidateEventHandler(txtEmailBCC_LostFocus);
            nmobileper.Validate -= new ValidateEventHandler(nmobileper_LostFocus);
            _static = null;
            Validstring = true;
            _UsrAction = string.Empty;
            _cityper = null;
            _citystate = null;
            _loclientcontainer = null;
        }


        public void IntializeCRUD()
        {
            
        }
        #endregion

        #region Copy Permanent Address

        /// <summary>
        /// True while the permanent address still equals the copied correspondence values.
        /// chkAddress sets it false when a permanent value is edited away from its counterpart.
        /// Unchecking chkPermanent clears the permanent fields only while it is true.
        /// </summary>
        bool PerAddresChk = true;
        /// <summary>
        /// Checking copies the correspondence values into the permanent fields, so permanent takes
        /// correspondence, not the reverse. Unchecking blanks those fields. It runs only when
        /// CrudState is non-blank and a context is set.
        /// </summary>
        private void chkPermanent_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (!string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (ClientInformationContext != null)
                    {
                        if (chkPermanent.IsChecked == true)
                        {
                            PerAddresChk = true;

                            // The correspondence editors switch between combos for INDIA and free
                            // text for other countries, matching the country being copied.
                            if (cbcCorCountry.Text == "INDIA")
                            {
                                lytCorCitycmb.Visibility = Visibility.Visible;
                                lytCorCitytxt.Visibility = Visibility.Collapsed;
                                lytCorStatecmb.Visibility = Visibility.Visible;
                                lytCorStatetxt.Visibility = Visibility.Collapsed;
                            }
                            else
                            {
                                lytCorCitycmb.Visibility = Visibility.Collapsed;
                                lytCorCitytxt.Visibility = Visibility.Visible;
                                lytCorStatecmb.Visibility = Visibility.Collapsed;
                                lytCorStatetxt.Visibility = Visibility.Visible;
                            }

                            ClientInformationContext.Address1per = ClientInformationContext.Address1cor;
                            ClientInformationContext.Address2per = ClientInformationContext.Address2cor;
                            ClientInformationContext.Address3per = ClientInformationContext.Address3cor;

                            ClientInformationContext.Countryper = ClientInformationContext.Countrycor;
                            ClientInformationContext.Stateper = ClientInformationContext.Statecor;
                            ClientInformationContext.Cityper = ClientInformationContext.Citycor;

                            // Both the combo-bound and the text-bound state and city fields
                            // receive the correspondence value, so the copy shows in whichever
                            // editor pair is visible.
                            ClientInformationContext.StateperTxt = ClientInformationContext.Statecor;
                            ClientInformationContext.CityperTxt = ClientInformationContext.Citycor;
                            ClientInformationContext.Pincodeper = ClientInformationContext.Pincodecor;
                            ClientInformationContext.Telphone1per = ClientInformationContext.Telphone1cor;
                            ClientInformationContext.Telphone2per = ClientInformationContext.Telphone2cor;
                            ClientInformationContext.Mobilenoper = ClientInformationContext.Mobilenocor;

                            #region KRA address proof

                            // The address-proof fields follow the same direction, and
                            // Caddressproofcode takes the correspondence code
                            // CCoraddressproofcode.
                            ClientInformationContext.Addressproofper = ClientInformationContext.Addressproofcor;
                            ClientInformationContext.Caddressproofdescper = ClientInformationContext.Caddressproofdesccor;
                            ClientInformationContext.Caddressproofcode = ClientInformationContext.CCoraddressproofcode;
                            #endregion

                            // ISD and STD are joined as text, because Isdnoper is a string. With
                            // ISD "91" and STD "22", the permanent ISD field becomes "9122".
                            ClientInformationContext.Isdnoper = ClientInformationContext.Isdnocor + ClientInformationContext.Stdnocor;
                        }
                        else
                        {

                            // The fields are cleared only if no permanent value has been edited
                            // away from the correspondence copy since it was made; otherwise the
                            // user's edits stay. Pincodeper is numeric and resets to 0.
                            if (chkPermanent.IsChecked == false && PerAddresChk == true)
                            {
                                ClientInformationContext.Address1per = null;
                                ClientInformationContext.Address2per = null;
                                ClientInformationContext.Address3per = null;

                                ClientInformationContext.Countryper = null;
                                ClientInformationContext.Stateper = null;
                                ClientInformationContext.Cityper = null;

                                ClientInformationContext.StateperTxt = null;
                                ClientInformationContext.CityperTxt = null;
                                ClientInformationContext.Pincodeper = 0;
                                ClientInformationContext.Telphone1per = null;
                                ClientInformationContext.Telphone2per = null;
                                ClientInformationContext.Mobilenoper = null;

                                ClientInformationContext.Caddressproofcode = null;
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region cbxCountry_SelectedIndexChanged
        /// <summary>
        /// Rebuilds the permanent state and city lists when the country changes during insert or
        /// update. For INDIA, it loads that country's states and selects the first, then loads that
        /// state's cities. The state must be selected first, because the city filter reads
        /// cbcState.Text. For any other country, the free-text city and state editors are shown and
        /// emptied.
        /// </summary>
        private void cbcCountry_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {

                    IEnumerable<getCityStateLookupSC> current;
                    List<getCityStateLookupSC> newlist;

                    var _objCountry = cbcCountry.SelectedItem as getCityStateLookupSC;
                    if (_objCountry != null)
                    {
                        if (_objCountry.Ccountry == "INDIA")
                        {
                            current = _citystate.Where(i => i.Ccountry == _objCountry.Ccountry);
                            newlist = new List<getCityStateLookupSC>();
                            newlist.AddRange(current.ToList());
                            cbcState.ItemsSource = newlist;
                            cbcState.SelectedIndex = 0;

                            newlist = new List<getCityStateLookupSC>();
                            current = _cityper.Where(i => i.Cstate == cbcState.Text);
                            newlist.AddRange(current.ToList());
                            cbcPerCity.ItemsSource = newlist;
                            cbcPerCity.SelectedIndex = 0;

                            lytCitycmb.Visibility = Visibility.Visible;
                            lytCitytxt.Visibility = Visibility.Collapsed;
                            lytStatecmb.Visibility = Visibility.Visible;
                            lytStatetxt.Visibility = Visibility.Collapsed;
                            nmobileper.MaxLength = 10;
                            nmobileper.Mask = "\\d{0,10}";
                            nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;


                        }
                        else
                        {
                            lytCitycmb.Visibility = Visibility.Collapsed;
                            lytCitytxt.Visibility = Visibility.Visible;
                            txtCity.Text = string.Empty;
                            lytStatecmb.Visibility = Visibility.Collapsed;
                            lytStatetxt.Visibility = Visibility.Visible;
                            txtState.Text = string.Empty;
                            nmobileper.MaxLength = 12;
                            nmobileper.Mask = "\\d{0,12}";
                            nmobileper.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                        }
                    }

                    // Passing both country texts lets chkAddress drop the same-as-correspondence
                    // flag as soon as the two countries differ.
                    chkAddress(cbcCountry.Text, cbcCorCountry.Text);
                }
            }
        }

        /// <summary>
        /// Narrows the permanent city list to the chosen state and selects its first city. The
        /// chkAddress call runs for any non-null CrudState, but chkAddress itself acts only for
        /// "Inserted" or "Updated".
        /// </summary>
        private void cbcState_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {

                    IEnumerable<getCityStateLookupSC> current;
                    List<getCityStateLookupSC> newlist;

                    var _objState = cbcState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        current = _cityper.Where(i => i.Cstate == _objState.Cstate);
                        newlist = new List<getCityStateLookupSC>();
                        newlist.AddRange(current.ToList());
                        cbcPerCity.ItemsSource = newlist;
                        cbcPerCity.SelectedIndex = 0;
                    }
                }
                chkAddress(cbcState.Text, cbcCorrState.Text);
            }
        }
        #endregion

        #region cbxCountry_Corr_SelectedIndexChanged
        /// <summary>
        /// Correspondence counterpart of cbcCountry_EditValueChanged. It does the same
        /// state-then-city rebuild from the shared caches and the same INDIA/other switch, and sets
        /// the correspondence mobile mask. It makes no chkAddress call.
        /// </summary>
        private void cbcCorCountry_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    IEnumerable<getCityStateLookupSC> current;
                    List<getCityStateLookupSC> newlist;

                    var _objCorCountry = cbcCorCountry.SelectedItem as getCityStateLookupSC;
                    if (_objCorCountry != null)
                    {
                        if (_objCorCountry.Ccountry == "INDIA")
                        {
                            current = _citystate.Where(i => i.Ccountry == _objCorCountry.Ccountry);
                            newlist = new List<getCityStateLookupSC>();
                            newlist.AddRange(current.ToList());
                            cbcCorrState.ItemsSource = newlist;
                            cbcCorrState.SelectedIndex = 0;

                            newlist = new List<getCityStateLookupSC>();
                            current = _cityper.Where(i => i.Cstate == cbcCorrState.Text);
                            newlist.AddRange(current.ToList());
                            cbcCorrCity.ItemsSource = newlist;
                            cbcCorrCity.SelectedIndex = 0;

                            nmobile.MaxLength = 10;
                            nmobile.Mask = "\\d{0,10}";
                            nmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;


                            lytCorCitycmb.Visibility = Visibility.Visible;
                            lytCorCitytxt.Visibility = Visibility.Collapsed;
                            lytCorStatecmb.Visibility = Visibility.Visible;
                            lytCorStatetxt.Visibility = Visibility.Collapsed;


                        }
                        else
                        {
                            nmobile.MaxLength = 12;
                            nmobile.Mask = "\\d{0,12}";
                            nmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            txtCorCity.Text = string.Empty;
                            txtCorState.Text = string.Empty;

                            lytCorCitycmb.Visibility = Visibility.Collapsed;
                            lytCorCitytxt.Visibility = Visibility.Visible;
                            lytCorStatecmb.Visibility = Visibility.Collapsed;
                            lytCorStatetxt.Visibility = Visibility.Visible;
                        }


                    }
                }
            }
        }

        /// <summary>
        /// Narrows the correspondence city list to the chosen state, using the same city cache as
        /// the permanent address.
        /// </summary>
        private void cbcCorrState_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {

                    IEnumerable<getCityStateLookupSC> current;
                    List<getCityStateLookupSC> newlist;

                    var _objState = cbcCorrState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        current = _cityper.Where(i => i.Cstate == _objState.Cstate);
                        newlist = new List<getCityStateLookupSC>();
                        newlist.AddRange(current.ToList());
                        cbcCorrCity.ItemsSource = newlist;
                        cbcCorrCity.SelectedIndex = 0;
                    }
                }
            }
        }
        #endregion

        #region Text_Validate

        /// <summary>
        /// Shared validator. It skips the marital-status combo unless the UCC category contains
        /// "Individual", warns when a permanent INDIA mobile number is shorter than 10 digits, then
        /// hands the rest to _static.Text_Validate. After Dispose nothing runs.
        /// </summary>
        private void Text_Validate(object sender, ValidationEventArgs e)
        {
            if (_static != null)
            {
                Control clk = (Control)sender;
                if (clk is ComboBoxEdit)
                {
                    ComboBoxEdit cba = (ComboBoxEdit)clk;
                    if (cbcUccCategory.Text != null)
                    {
                        // The return also skips _static.Text_Validate, so a category such as HUF
                        // leaves marital status unchecked.
                        if (cba.Name == "cbcMarital" & !cbcUccCategory.Text.Contains("Individual"))
                        { return; }
                    }
                }

                if (clk is TextEdit && e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (clk.Name == "nmobileper" && ClientInformationContext != null && !string.IsNullOrWhiteSpace(ClientInformationContext.Mobilenoper) && ClientInformationContext.Countryper == "INDIA")
                    {
                        // The warning does not reject the value. For "98765", five digits, it only
                        // shows the message, and validation continues below.
                        if (ClientInformationContext.Mobilenoper.Length < 10)
                            MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox");
                    }
                }
                _static.Text_Validate(sender, e);
            }
        }
        #endregion
         
        #region PopupOpened
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            if (_static != null)
                _static.PopupOpened(sender, e); 
        }
        #endregion

        /// <summary>
        /// After a branch is picked, stores its code in the context and the heading. It then
        /// narrows the family and sub-family lookups to rows whose cBranchcode equals the branch
        /// text. When no rows match, the lookup is left with no items.
        /// </summary>
        private void leBranchCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.CloseMode != PopupCloseMode.Normal || e.CloseMode == PopupCloseMode.Normal)
                    {

                        ClientInformationContext.Branchcode = e.EditValue != null ? e.EditValue.ToString() : string.Empty;

                        _loclientcontainer.Branchcode1 = leBranchCode.Text;

                        if (_getSortFamily != null)
                        {
                            List<ClientFamilyMasterSC> newlist = _getSortFamily.Where(p => p.cBranchcode == leBranchCode.Text.ToString()).ToList();
                            if (newlist.Count > 0)
                            {
                                leFamily.ItemsSource = null;
                                leFamily.ItemsSource = newlist;
                             }
                            else
                            {
                                leFamily.ItemsSource = null;
                            }
                        }
                        if (_getSortSubFamily != null)
                        {
                            List<getSubFamilySC> newlist = _getSortSubFamily.Where(p => p.cBranchcode == leBranchCode.Text.ToString()).ToList();
                            if (newlist.Count > 0)
                            {
                                leSubFamily.ItemsSource = null;
                                leSubFamily.ItemsSource = newlist;
                            }
                            else
                            {
                                leSubFamily.ItemsSource = null;
                            }
                        }
                    }
                }
            }
        }


        /// <summary>
        /// While the back-office id editor is editable, copies Backofficeid into Terminalid, Formno
        /// and the heading's Terminalid1 and Backofficeid1, using an empty string for null. Those
        /// fields therefore start out equal to the client code.
        /// </summary>
        private void txtBackofficid_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var Action = !string.IsNullOrWhiteSpace(UserAction.CrudState) ? UserAction.CrudState.Substring(0, 1) : string.Empty; 
                      

                if (!txtBackofficid.IsReadOnly && !string.IsNullOrWhiteSpace(Action))
                {
                    if (ClientInformationContext != null && _loclientcontainer != null)
                    {
                        ClientInformationContext.Terminalid = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty;
                        ClientInformationContext.Formno = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty;
                        _loclientcontainer.Terminalid1 = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty;
                        _loclientcontainer.Backofficeid1 = ClientInformationContext.Backofficeid != null ? ClientInformationContext.Backofficeid : string.Empty;
                    }
                }
            }
        }
        }

        /// <summary>
        /// Rebuilds Fullname from first, middle and last names separated by single spaces, for both
        /// the context and the heading. A null part becomes empty, so first "A", no middle and last
        /// "B" give "A  B" with two spaces.
        /// </summary>
        private void txtFirstName_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (ClientInformationContext != null)
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {

                            ClientInformationContext.Fullname = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;

                            _loclientcontainer.Fullname1 = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same rebuild as txtFirstName_EditValueChanged, triggered by the middle name.
        /// </summary>
        private void txtmiddlename_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (ClientInformationContext != null)
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {

                            ClientInformationContext.Fullname = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;

                            _loclientcontainer.Fullname1 = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same rebuild as txtFirstName_EditValueChanged, triggered by the last name.
        /// </summary>
        private void txtlastname_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (ClientInformationContext != null)
                    {
                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {

                            ClientInformationContext.Fullname = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;

                            _loclientcontainer.Fullname1 = ClientInformationContext.Firstname + " " + ClientInformationContext.Middlename + " " + ClientInformationContext.Lastname;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Warns when the client access date is later than the company system date. Display text
        /// that cannot be parsed makes the method return without a message.
        /// </summary>
        private void DtClientAccess_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (DtClientAccess != null)
                        {

                            // The client access date may not be later than the company's system
                            // date. Both are parsed in en-GB, and Helper.year4Dig is applied to the
                            // displayed text first; the editor's mask shows dd/MM/yyyy HH:mm.
                            DateTime LocClientAccessDate;
                            if (!DateTime.TryParseExact(Helper.year4Dig(DtClientAccess.DisplayText), new[] { "dd/MM/yyyy", "dd/MM/yyyy HH:mm" },
                                            new System.Globalization.CultureInfo("en-GB"), System.Globalization.DateTimeStyles.None, out LocClientAccessDate)) return;

                            // CurrentCompany.sysDate must be dd/MM/yyyy text; ParseExact throws
                            // FormatException for any other shape.
                            DateTime LocCompDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy",
                                    new System.Globalization.CultureInfo("en-GB"));

                            // Days truncates toward zero, so only a full day ahead triggers the
                            // warning. An access time of 10:30 on the company date gives -10.5
                            // hours, Days 0 and no message; midnight of the next day gives -1.
                            var LocDays = (LocCompDate - LocClientAccessDate).Days;
                            if (LocDays < 0)
                            {
                                MessageHelper.Show("Date cannot be greater than Today's Date", "Message Box", DtClientAccess);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Focus chain for keyboard entry: leaving the branch lookup queues focus to the prefix,
        /// the prefix to the form number, and, on insert only, the form number to the first name.
        /// </summary>
        private void leBranchSett_Lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() != "Deleted")
                {
                    Dispatcher.BeginInvoke(() =>
                    {
                        cbcPrefix.Focus();
                    });
                }
            }
        }

        private void cbcPrefix_Lostfocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() != "Deleted")
                {
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtFormNumber.Focus();
                    });
                }
            }
        }

        #region LostFocus

        /// <summary>
        /// For an INDIA permanent address, a pincode shorter than 6 characters gets a warning;
        /// "4000" has 4 characters and triggers it. An empty pincode in an editable editor is
        /// reported and the method returns before chkAddress. Both checks are skipped while
        /// _CheckCancel._CancelFlag is set.
        /// </summary>
        private void npincodeper_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {

                        if (!string.IsNullOrWhiteSpace(npincodeper.Text) && ClientInformationContext.Countryper == "INDIA" && !_CheckCancel._CancelFlag)
                        {
                            string LvPincode = Convert.ToString(npincodeper.Text);
                            int LvCountPin = LvPincode.Length;
                            if (LvCountPin < 6)
                                MessageHelper.Show("Pincode should be 6 digit", "Messagebox", npincodeper);
                        }
                        else if (string.IsNullOrWhiteSpace(npincodeper.Text) && !npincodeper.IsReadOnly && !_CheckCancel._CancelFlag)
                        {
                            MessageHelper.Show("Pincode cannot be left empty", "Message Box", npincodeper);
                            return;
                        }
                        // chkAddress compares the permanent and correspondence pincodes as text.
                        chkAddress(npincodeper.Text, ntxtpincode.Text);
                    }
                }
            }
        }

        /// <summary>
        /// Validates the permanent mobile number, then sets the contact type from the numbers that
        /// are filled. A masked display takes the number from the context. For an INDIA permanent
        /// address, fewer than 10 digits show a message and return before the number is stored.
        /// </summary>
        private void nmobileper_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                string LvmobileNo = string.Empty;
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrEmpty(nmobileper.Text))
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (nmobileper.Text.IndexOf("**") > 0)
                        {
                            LvmobileNo = ClientInformationContext.Mobilenoper;
                        }
                        else
                        {
                            LvmobileNo = nmobileper.Text;
                        }
                        if (!string.IsNullOrWhiteSpace(LvmobileNo) && !string.IsNullOrEmpty(ClientInformationContext.Countryper))
                        {
                            string LvMobile = Convert.ToString(LvmobileNo);
                            int LvCountMobile = LvMobile.Length;
                            if (LvCountMobile < 10 && ClientInformationContext.Countryper == "INDIA")
                            {
                                MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox", nmobileper);
                                return;
                            }
                        }
                       
                        // Reached for a number of valid length or a non-INDIA address, so the
                        // context gets the unmasked number.
                        ClientInformationContext.Mobilenoper = LvmobileNo;

                        // Contact type index: a mobile plus any landline (ntel1per, ntel2per,
                        // ntel3per, ntel1, ntel2) selects 2, and a mobile alone selects 1. No
                        // mobile but a landline selects 0; with neither, the index is left alone.
                        if (!string.IsNullOrEmpty(LvmobileNo))
                        {
                            if (!string.IsNullOrWhiteSpace(ntel1per.Text) || !string.IsNullOrWhiteSpace(ntel2per.Text) || !string.IsNullOrWhiteSpace(ntel3per.Text)
                             || !string.IsNullOrWhiteSpace(ntel1.Text) || !string.IsNullOrWhiteSpace(ntel2.Text))
                            { cbcContactType.SelectedIndex = 2; }
                            else cbcContactType.SelectedIndex = 1;

                        }
                        else
                        {
                            if (!string.IsNullOrWhiteSpace(ntel1per.Text) || !string.IsNullOrWhiteSpace(ntel2per.Text) || !string.IsNullOrWhiteSpace(ntel3per.Text)
                             || !string.IsNullOrWhiteSpace(ntel1.Text) || !string.IsNullOrWhiteSpace(ntel2.Text))
                            { cbcContactType.SelectedIndex = 0; }
                        }


                    }
                }
            }
        }

        #endregion
        #region leAddessProof
        /// <summary>
        /// Stores the chosen permanent address-proof code, or an empty string for a null or blank
        /// value.
        /// </summary>
        private void leAddressProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (leAddressProof != null)
                        ClientInformationContext.Addressproofper = e.EditValue != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        /// <summary>
        /// Writes the chosen correspondence proof code to both Addressproofcor and
        /// Caddressproofcode, using an empty string for a null or blank value.
        /// </summary>
        private void leCorrAddressProof_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ClientInformationContext.Addressproofcor = e.EditValue != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;   
                    if (leCorrAddressProof != null)
                        ClientInformationContext.Caddressproofcode = e.EditValue != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }

        #endregion

        #region cbcNationality
        /// <summary>
        /// Stores the chosen nationality code, replacing the default seeded by the master-details
        /// callback.
        /// </summary>
        private void cbcNationality_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    ClientInformationContext.Cnationalitycode = e.EditValue != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                }
            }
        }
        #endregion
        #region Event Handle
        /// <summary>
        /// Requests firm behaviour data through a new service client during insert or update. The
        /// reply is handled in mClient_getFirmBehaviourCompleted.
        /// </summary>
        private void btnPanCheck_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getFirmBehaviourCompleted += new EventHandler<getFirmBehaviourCompletedEventArgs>(mClient_getFirmBehaviourCompleted);
                    mClient.getFirmBehaviourAsync(null);

                }

            }
        }

        #endregion        
        #region CallBackMethod
        /// <summary>
        /// Reads Cpanverification from the first row, so a successful reply must contain at least
        /// one row. new Uri throws UriFormatException when the text is not an absolute URI.
        /// </summary>
        void mClient_getFirmBehaviourCompleted(object sender, getFirmBehaviourCompletedEventArgs e)
        {
            List<GetFirmBehaviourSC> firmBehaviourSC = null;

            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out firmBehaviourSC))
                {
                    string Cpanverification = firmBehaviourSC[0].Cpanverification.ToString();
                    Uri blankuri = new Uri(Cpanverification);
                }

        }
        #endregion

        /// <summary>
        /// Queues focus to the first name on insert only; during an update the focus chain stops at
        /// the form number.
        /// </summary>
        private void txtFormNumber_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted")
                {
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtFirstName.Focus();
                    });
                }
            }
        }

        /// <summary>
        /// Mirrors a hand-edited Terminalid into the heading's Terminalid1. Unlike the back-office
        /// id handler, it copies a null value as it is.
        /// </summary>
        private void txtTerminalid_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    var Action = !string.IsNullOrWhiteSpace(UserAction.CrudState) ? UserAction.CrudState.Substring(0, 1) : string.Empty; 

                    if (!txtTerminalid.IsReadOnly && !string.IsNullOrWhiteSpace(Action))
                    {

                        if (ClientInformationContext != null && _loclientcontainer != null)
                        {
                            _loclientcontainer.Terminalid1 = ClientInformationContext.Terminalid;
                        }
                    }
                }
            }
        }
        #region duplicate Validation
        private void txtBackofficid_LostFocus(object sender, RoutedEventArgs e)
        {
        }
        /// <summary>
        /// On insert only, asks the service whether the typed back-office id already exists.
        /// mClient_getDuplicateClientCompleted clears the editor and shows an alert when any row
        /// comes back.
        /// </summary>
        private void txtBackofficid_Validate(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" & e.UpdateSource.ToString() == "LostFocus")
                    {
                        if (!string.IsNullOrWhiteSpace(txtBackofficid.Text))
                        {
                            mClient = ServiceFactory.CreateMasterClient();
                            mClient.getDuplicateClientCompleted += new EventHandler<getDuplicateClientCompletedEventArgs>(mClient_getDuplicateClientCompleted);
                            mClient.getDuplicateClientAsync(txtBackofficid.Text, string.Empty, null);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Any returned row counts as a duplicate, whatever it contains.
        /// </summary>
        private void mClient_getDuplicateClientCompleted(object sender, getDuplicateClientCompletedEventArgs e)
        {
            List<getClientDetailsSC> sc = new List<getClientDetailsSC>();

            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out sc))
                {
                    if (sc.Count > 0)
                    {
                        txtBackofficid.Text = string.Empty;
                        MessageHelper.Show("Duplicate Client Code", "Alert", txtBackofficid);
                    }

                }
        }
        /// <summary>
        /// Terminal id counterpart: on insert, a non-empty id is checked with
        /// getDuplicateTerminalAsync, passing the terminal second and an empty client code first.
        /// </summary>
        private void txtTerminalid_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted")
                    {
                        if (!string.IsNullOrWhiteSpace(txtTerminalid.Text))
                        {
                            mClient = ServiceFactory.CreateMasterClient();
                            mClient.getDuplicateTerminalCompleted += new EventHandler<getDuplicateTerminalCompletedEventArgs>(mClient_getDuplicateTerminalCompleted);
                            mClient.getDuplicateTerminalAsync(string.Empty, txtTerminalid.Text, null);
                        }
                    }
                }
            }
        }
        private void mClient_getDuplicateTerminalCompleted(object sender, getDuplicateTerminalCompletedEventArgs e)
        {
            List<getClientDetailsSC> sc = new List<getClientDetailsSC>();

            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out sc))
                {
                    if (sc.Count > 0)
                    {
                        txtTerminalid.Text = string.Empty;
                        MessageHelper.Show("Duplicate Terminal Code", "Alert", txtTerminalid);
                    }

                }
        }
        /// <summary>
        /// Runs the PAN and category checks first. Because | binds tighter than &amp;&amp;, it then
        /// asks for duplicates when the state is "Inserted" or "Updated" and the category is not
        /// "Mutual Fund".
        /// </summary>
        private void txtPanCard_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    UccValidation();

                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated" && ClientInformationContext.Uccclientcategory != "Mutual Fund")
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.getDuplicatePanCardCompleted += new EventHandler<getDuplicatePanCardCompletedEventArgs>(mClient_getDuplicatePanCardCompleted);
                        mClient.getDuplicatePanCardAsync(txtPanCard.Text, string.Empty);
                    }

                }
            }
        }
        /// <summary>
        /// A first row whose client code differs from the current back-office id triggers an alert
        /// naming that client; the same code means the record being edited. A row with only a
        /// debarred name alerts and returns. In every other case, including an empty reply and
        /// after the client alert, Clientcode.PanDetail receives the editor text.
        /// </summary>
        private void mClient_getDuplicatePanCardCompleted(object sender, getDuplicatePanCardCompletedEventArgs e)
        {
            List<getClientDetailsSC> sc = new List<getClientDetailsSC>();

            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute(e.Result, out sc))
                {
                    if (sc.Count > 0)
                    {
                        if (!string.IsNullOrWhiteSpace(sc[0].CClientCode))
                        {
                            if (sc[0].CClientCode != txtBackofficid.Text)
                            {
                                MessageHelper.Show("Pan No. already exist for Client :-" + sc[0].CClientCode, "Alert");
                            }
                        }
                        else if (!string.IsNullOrWhiteSpace(sc[0].CDebarredName))
                        {
                            MessageHelper.Show("Pan No. already exist for Debarred Client Name :-" + sc[0].CDebarredName, "Alert", txtPanCard);
                            return;
                        }
                    }

                    Clientcode.PanDetail = txtPanCard.Text;                        

                }
        }
        #endregion

        #region CorrespondanceAddress

        /// <summary>
        /// On losing focus, each permanent address line is compared with its correspondence line
        /// through chkAddress.
        /// </summary>
        private void ctxtadd1per_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Address1per, ClientInformationContext.Address1cor);
        }

        private void ctxtadd2per_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Address2per, ClientInformationContext.Address2cor);
        }

        private void ctxtadd3per_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Address3per, ClientInformationContext.Address3cor);
        }

        /// <summary>
        /// During insert or update, if CorrSameasPer is true and the two strings differ,
        /// CorrSameasPer and PerAddresChk both become false. string.Equals treats two nulls as
        /// equal and null as different from any text. This method never sets either flag back to
        /// true.
        /// </summary>
        private void chkAddress(string Address, string CorrAddress)
        {
            if (UserAction.CrudState != null)
            {
                if (ClientInformationContext != null)
                {
                    if ((UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                    {
                        if (ClientInformationContext.CorrSameasPer)
                        {
                            // The comparison is ordinal and case-sensitive, so "Main Road" and
                            // "main road" count as different.
                            if (!string.Equals(Address, CorrAddress))
                            {
                                PerAddresChk = false;
                                ClientInformationContext.CorrSameasPer = false;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The state, city, ISD and telephone handlers pass their permanent and correspondence pair
        /// to chkAddress in the same way.
        /// </summary>
        private void txtState_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ClientInformationContext != null)
            {
                chkAddress(ClientInformationContext.Stateper, ClientInformationContext.Statecor);
            }
        }

        private void cbcPerCity_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ClientInformationContext !=null)
            {
                chkAddress(ClientInformationContext.Cityper, ClientInformationContext.Citycor);
            }
        }

        private void txtCity_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ClientInformationContext != null)
            {
                chkAddress(ClientInformationContext.Cityper, ClientInformationContext.Citycor);
            }
        }
        private void nisdnoper_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Isdnoper, ClientInformationContext.Isdnocor);
        }
        private void ntel1per_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
                chkAddress(ClientInformationContext.Telphone1per, ClientInformationContext.Telphone1cor);
        }

        /// <summary>
        /// Correspondence pincode check: the same 6-character warning for an INDIA correspondence
        /// address, but an empty value is not reported and chkAddress is not called.
        /// </summary>
        private void ntxtpincode_LostFocus(object sender, ValidationEventArgs e)
        {

            if (UserAction.CrudState != null)
            {

                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        if (!string.IsNullOrWhiteSpace(ntxtpincode.Text) && ClientInformationContext.Countrycor == "INDIA" && !_CheckCancel._CancelFlag)
                        {
                            string LvPincode = Convert.ToString(ntxtpincode.Text);
                            int LvCountPin = LvPincode.Length;
                            if (LvCountPin < 6)
                                MessageHelper.Show("Pincode should be 6 digit", "Messagebox", ntxtpincode);
                        }

                    }
                }
            }
        }

        /// <summary>
        /// Any exception inside is shown as its message instead of propagating.
        /// </summary>
        private void ctxtGstNumber_LostFocus(object sender, ValidationEventArgs e)
        {
            try
            {
                if (UserAction.CrudState != null)
                {

                    if (e.UpdateSource == UpdateEditorSource.LostFocus)
                    {
                        if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                        { 
                            if (!string.IsNullOrWhiteSpace(ctxtGstNumber.Text))
                            {
                                // A GST number must have 15 characters. Its first two must equal
                                // the first two of the state code, and characters 3–12 must equal
                                // the PAN, ignoring case; a masked PAN is read from the context.
                                if (ctxtGstNumber.Text.Length != 15)
                                {
                                    MessageHelper.Show("GST number should be 15 digit", "Error");
                                    return;
                                }

                                // Reached only with exactly 15 characters, so the fixed substrings
                                // taken from the GST text below stay in range.
                                var lv_statecode = string.Empty;
                                bool isValid = false;

                                // The state code comes from the correspondence state when its text
                                // is filled, otherwise from the permanent state. With no selected
                                // item, lv_statecode stays empty and Substring(0, 2) throws into
                                // the catch below.
                                if (!string.IsNullOrWhiteSpace(cbcCorrState.Text))
                                {
                                    if (cbcCorrState.SelectedItem != null)
                                        lv_statecode = ((Model.getCityStateLookupSC)cbcCorrState.SelectedItem).CstateCode;
                                }
                                else
                                {
                                    if (cbcState.SelectedItem != null)
                                        lv_statecode = ((Model.getCityStateLookupSC)cbcState.SelectedItem).CstateCode;
                                }

                                // Only the first two characters of each value are compared, so a
                                // state code of either "27" or "27X" accepts a GST number starting
                                // "27".
                                if (!string.IsNullOrWhiteSpace(ctxtGstNumber.Text) && ctxtGstNumber.Text.Substring(0, 2) == lv_statecode.Substring(0, 2))
                                    isValid = true;
                                else
                                    isValid = false;

                                if (!isValid)
                                {
                                    MessageHelper.Show("Invalid GST Number", "Error");
                                    return;
                                }

                                // A masked PAN display is replaced by the stored PAN, as in
                                // UccValidation.
                                var lv_gst_pan = txtPanCard.Text.IndexOf("**") > 0 ? ClientInformationContext.Pancardno : txtPanCard.Text;
                                // Substring(2, 10) takes characters 2 to 11. With a made-up GST
                                // value "27ABCPX1234Y1Z5", a state code starting "27" and PAN
                                // "abcpx1234y", both checks pass.
                                if (!string.Equals(ctxtGstNumber.Text.Substring(2, 10), lv_gst_pan, StringComparison.OrdinalIgnoreCase))
                                {
                                    MessageHelper.Show("Invalid GST Number", "Error");
                                    return;
                                }

                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region Charges

        /// <summary>
        /// Forwards a charge check-box change to the event named by its Tag. Tags other than the
        /// five listed raise nothing, and a sender that is not a CheckEdit makes the cast throw
        /// InvalidCastException.
        /// </summary>
        private void ChargesCheckBox_EditValueChanged(object sender, RoutedEventArgs e)
        {
            if (Convert.ToString(((CheckEdit)sender).Tag) == "ServiceTax")
            {
                if (ServiceChargesStateChanged != null)
                    ServiceChargesStateChanged(sender, e);
            }
            else if (Convert.ToString(((CheckEdit)sender).Tag) == "TurnoverTax")
            {
                if (TurnoverTaxStateChanged != null)
                    TurnoverTaxStateChanged(sender, e);
            }
            else if (Convert.ToString(((CheckEdit)sender).Tag) == "StampCharges")
            {
                if (StampChargesStateChanged != null)
                    StampChargesStateChanged(sender, e);
            }
            else if (Convert.ToString(((CheckEdit)sender).Tag) == "OtherCharges")
            {
                if (OtherChargesStateChanged != null)
                    OtherChargesStateChanged(sender, e);
            }
            else if (Convert.ToString(((CheckEdit)sender).Tag) == "STTTaxes")
            {
                if (STTTaxesStateChanged != null)
                    STTTaxesStateChanged(sender, e);
            }
        }

        /// <summary>
        /// Any unchecked charge box reports its Tag text and false through ChargesStateChanged.
        /// Convert.ToString turns a null Tag into an empty string.
        /// </summary>
        private void ChargesCheckBox_Unchecked(object sender, RoutedEventArgs e)
        {
            if (ChargesStateChanged != null)
                ChargesStateChanged(Convert.ToString(((CheckEdit)sender).Tag), false);
        }

        #endregion

        /// <summary>
        /// Copies the selected family's Familyname into the context during insert or update. The
        /// sender must be a LookUpEdit whose items are ClientFamilyMasterSC rows.
        /// </summary>
        private void leFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (ClientInformationContext != null && (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated"))
                {
                    var Family = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    string lcFamilyName = string.Empty;
                    if (leFamily != null)
                    {
                        if (Family.SelectedItem != null)
                        {
                            lcFamilyName = (Family.SelectedItem as ClientFamilyMasterSC).Familyname;
                            ClientInformationContext.Familyname = lcFamilyName;

                            var Famname = _getSortFamily.Where(j => j.Familyname == lcFamilyName).ToList();
                            if (Famname.Count > 0)
                            {

                                ClientInformationContext.Familycode = ClientInformationContext.Familycode;
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// After a family is picked, stores its code and shows the matching name in txtFamilyName,
        /// whatever the CrudState. _getSortFamily must contain that code, otherwise FirstOrDefault
        /// returns null and reading Familyname throws.
        /// </summary>
        private void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (ClientInformationContext != null)
            {
                if (e.EditValue != null && leFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    ClientInformationContext.Familycode = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                    var Fam = _getSortFamily.Where(j => j.Familycode == e.EditValue.ToString());
                    txtFamilyName.Text = Fam.FirstOrDefault().Familyname != null ? Fam.FirstOrDefault().Familyname : string.Empty;
                }
            }
        }

        /// <summary>
        /// Keeps Familycode equal to the non-blank lookup text during insert or update, so typing a
        /// code updates the context just as picking one does.
        /// </summary>
        private void leFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            #region leSettOrder
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leFamily.Text))
                    {
                        if (leFamily != null)
                        {
                            if (ClientInformationContext != null)
                            {
                                ClientInformationContext.Familycode = !string.IsNullOrWhiteSpace(leFamily.Text) ? leFamily.Text : string.Empty;

                                if (leFamily != null && _getSortFamily != null)
                                {
                                    var Famname = _getSortFamily.Where(j => j.Familycode == leFamily.Text.ToString()).ToList();
                                    if (Famname.Count > 0)
                                    {

                                        ClientInformationContext.Familycode = ClientInformationContext.Familycode;
                                    }
                                }

                            }
                        }
                    }

                }
            }
            #endregion
        }

        /// <summary>
        /// Sub-family counterpart of leFamily_EditValueChanged: non-blank lookup text becomes
        /// CSubFamilycode.
        /// </summary>
        private void leSubFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            #region leSettOrder
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(leSubFamily.Text))
                    {
                        if (leSubFamily != null)
                        {
                            if (ClientInformationContext != null)
                            {
                                ClientInformationContext.CSubFamilycode = !string.IsNullOrWhiteSpace(leSubFamily.Text) ? leSubFamily.Text : string.Empty;

                                if (leSubFamily != null && _getSortSubFamily != null)
                                {
                                    var Famname = _getSortSubFamily.Where(j => j.CSubFamilycode == leSubFamily.Text.ToString()).ToList();
                                    if (Famname.Count > 0)
                                    {

                                        ClientInformationContext.CSubFamilycode = ClientInformationContext.CSubFamilycode;
                                    }
                                }

                            }
                        }
                    }

                }
            }
            #endregion
        }



        /// <summary>
        /// Copies the selected sub-family's name into CSubFamilyname during insert or update.
        /// </summary>
        private void leSubFamily_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (ClientInformationContext != null && (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated"))
                {
                    var SubFamily = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                    string lcSubFamily = string.Empty;
                    if (leSubFamily != null)
                    {
                        if (SubFamily.SelectedItem != null)
                        {
                            lcSubFamily = (SubFamily.SelectedItem as getSubFamilySC).CSubFamilyname;
                            ClientInformationContext.CSubFamilyname = lcSubFamily;

                            var Famname = _getSortSubFamily.Where(j => j.CSubFamilyname == lcSubFamily).ToList();
                            if (Famname.Count > 0)
                            {

                                ClientInformationContext.CSubFamilycode = ClientInformationContext.CSubFamilycode;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// After the popup closes, takes the sub-family name from the lookup's SelectedItem,
        /// whatever the CrudState. If the item is not a getSubFamilySC, the as-cast gives null and
        /// reading the name throws.
        /// </summary>
        private void leSubFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (ClientInformationContext != null)
            {
                if (e.EditValue != null && leSubFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    ClientInformationContext.CSubFamilyname = (leSubFamily.SelectedItem as getSubFamilySC).CSubFamilyname;

                    var Famname = _getSortSubFamily.Where(j => j.CSubFamilycode == e.EditValue.ToString()).ToList();
                    if (Famname.Count > 0)
                    {

                        ClientInformationContext.CSubFamilycode = ClientInformationContext.CSubFamilycode;
                    }
                }
            }
        }
    }
}
