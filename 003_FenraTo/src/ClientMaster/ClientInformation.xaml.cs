/*
 * Drives the client information form: it binds a ClientInformationSC to the layout root, loads
 * master data through an asynchronous service call, and prepares the editors when the host passes
 * a user action. The constructor binds a fresh context and requests master details. The host then
 * calls AddClick, whose first letter selects insert ("I") or update ("U") preparation; only after
 * that call is the PAN check button enabled and the UCC category validator attached. When the
 * category editor loses focus with a PAN entered, UccValidation checks the PAN and its fourth
 * character against the chosen category. It copies the PAN to the bound context only when every
 * check passes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using AppControls;
using Model;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using System.Windows;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for ClientInformation.xaml
    /// </summary>
    public partial class ClientInformation : BaseControl
    {
        public event EventHandler PanNoVerified;
        App app = (App)App.Current;

        MasterServiceClient mClient = null;
        private StaticCollection _static = new StaticCollection();

        /// <summary>
        /// Reads and writes the layout root's data context, so the bound form and this property
        /// refer to the same object. The explicit cast throws if the data context holds any other
        /// type.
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
        bool Validstring = true;
        string _UsrAction = string.Empty;
        private List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        private List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        public List<ClientUccCategoryMasterSC> _fatcaCategory = new List<ClientUccCategoryMasterSC>();
        private List<ClientUccSubCategoryMasterSC> _uccsubcat = new List<ClientUccSubCategoryMasterSC>();
        /// <summary>
        /// Heading context handed in by the constructor and kept for the lifetime of the form.
        /// </summary>
        private ClientInformationHeadingSC _loclientcontainer = null;
        Boolean PerAddresChk = true;
        private bool lbnriucccheck = false;

        /// <summary>
        /// The new context is bound before FillDetails, so the service reply finds a context
        /// already in place. PAN checking stays disabled until AddClick runs.
        /// </summary>
        public ClientInformation(ClientInformationHeadingSC ClientContainerContext)
        {
            this.InitializeComponent();
            ClientInformationContext = new ClientInformationSC();
            _loclientcontainer = ClientContainerContext;
            btnPanCheck.IsEnabled = false;
            FillDetails();
        }

        /// <summary>
        /// Each call creates a new service client and attaches the completion handler to that
        /// client. The request is asynchronous, so this method returns before any data arrives.
        /// </summary>
        public void FillDetails()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
            mClient.getMasterDetailsAsync(32, "");
        }

        /// <summary>
        /// Prepares the form for editing. UserAction must be non-blank, and only its first
        /// character selects the branch; any other first letter just makes the context editable.
        /// </summary>
        public void AddClick(string UserAction)
        {
            if (String.IsNullOrWhiteSpace(UserAction))
            {
                AppControls.MessageHelper.Show("User Action is blank");
                return;
            }
            _UsrAction = UserAction;

            // The handler is attached on each call and is not removed here, so after two calls
            // UccValidation runs twice per validation.
            this.cbcUccCategory.Validate += cbcUccCategory_Validate;
            btnPanCheck.IsEnabled = true;

            if (!string.IsNullOrEmpty(UserAction))
            {
                ClientInformationContext.IsReadOnly = false;
            }

            // Substring cannot fail here, because a string that passed the blank check has at
            // least one character.
            if (UserAction.Substring(0, 1) == "I")
            {
                // Insert preparation runs only while the context has no back-office id, so a
                // record that already has one keeps its current field values.
                if (string.IsNullOrWhiteSpace(ClientInformationContext.Backofficeid))
                {
                    // The loading flag is set only when the tab container is not active.
                    if (!_TabContainer.TabActive)
                        this.IsLoading = true;
                    // Requests master data again through a fresh client. The selections below act
                    // on the editors at once, not after the reply.
                    FillDetails();
                    cbcStatus.SelectedIndex = 0;
                    leBranchCode.SelectedIndex = 0;

                    chkInpersonveri.IsChecked = true;

                    // Phone masks depend on the exact, case-sensitive country text "INDIA": ten
                    // digits for it and more otherwise. The regex masks accept from zero up to the
                    // stated number of digits.
                    if (cbcCountry != null)
                    {
                        if (cbcCountry.Text == "INDIA")
                        {
                            ntel1.MaxLength = 10;
                            ntel1.Mask = @"\d{0,10}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 10;
                            ntel2.Mask = @"\d{0,10}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel3per.MaxLength = 10;
                            ntel3per.Mask = @"\d{0,10}";
                            ntel3per.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                        else
                        {
                            ntel1.MaxLength = 12;
                            ntel1.Mask = @"\d{0,12}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 12;
                            ntel2.Mask = @"\d{0,12}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel3per.MaxLength = 12;
                            ntel3per.Mask = @"\d{0,12}";
                            ntel3per.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                    }

                    // This block runs after the one above and sets ntel1 and ntel2 again, so the
                    // correspondence country decides their final length. Example: country "INDIA"
                    // with correspondence country "USA" leaves ntel3per at 10 digits, while ntel1,
                    // ntel2 and nmobile end at 14.
                    if (cbcCorCountry != null)
                    {
                        if (cbcCorCountry.Text == "INDIA")
                        {
                            nmobile.MaxLength = 10;
                            nmobile.Mask = @"\d{0,10}";
                            nmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel1.MaxLength = 10;
                            ntel1.Mask = @"\d{0,10}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 10;
                            ntel2.Mask = @"\d{0,10}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }
                        else
                        {
                            nmobile.MaxLength = 14;
                            nmobile.Mask = @"\d{0,14}";
                            nmobile.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel1.MaxLength = 14;
                            ntel1.Mask = @"\d{0,14}";
                            ntel1.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;

                            ntel2.MaxLength = 14;
                            ntel2.Mask = @"\d{0,14}";
                            ntel2.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                        }

                    }
                }

            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // For updates, each address shows combo boxes for city and state when its country
                // equals "INDIA", and free-text boxes otherwise. A null country does not equal
                // "INDIA", so it gets the text boxes.
                ClientInformationContext.IsReadOnly = false;

                if (ClientInformationContext.Countryper != "INDIA")
                {
                    lytCitycmb.Visibility = Visibility.Collapsed;
                    lytCitytxt.Visibility = Visibility.Visible;

                    lytStatecmb.Visibility = Visibility.Collapsed;
                    lytStatetxt.Visibility = Visibility.Visible;

                }
                else
                {
                    lytCitycmb.Visibility = Visibility.Visible;
                    lytCitytxt.Visibility = Visibility.Collapsed;

                    lytStatecmb.Visibility = Visibility.Visible;
                    lytStatetxt.Visibility = Visibility.Collapsed;

                }

                // Same switch for the correspondence address, decided independently of the
                // permanent address.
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
        /// Runs the PAN checks only when validation comes from losing focus and the PAN box holds
        /// text; other update sources skip them.
        /// </summary>
        void cbcUccCategory_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus
                && !String.IsNullOrEmpty(txtPanCard.Text)
               )
                UccValidation();
        }

        /// <summary>
        /// Checks the PAN against the selected UCC category. On any failure it clears the PAN box,
        /// shows an error tied to that box and returns, leaving Pancardno unchanged. On success it
        /// stores the PAN in the context.
        /// </summary>
        private void UccValidation()
        {
            string _pan = string.Empty;
            // A "**" found after the first character marks a masked display value, so the stored
            // full PAN is used instead of the box text. A "**" at the very start is not treated as
            // masked, because the test is greater than zero.
            if (txtPanCard.Text.IndexOf("**") > 0)
                _pan = ClientInformationContext.Pancardno;
            else
                _pan = txtPanCard.Text.ToUpper();


            String _panchar;
            // Empty input and the PAN_EXEMPT marker, in any letter case, skip every check and
            // leave the context untouched.
            if (!string.IsNullOrEmpty(_pan) && !_pan.ToUpper().Equals("PAN_EXEMPT"))
            {
                if (FenraTo.Helper.Panvalidation(_pan))
                {
                    // The fourth character (index 3) is the letter compared with the category
                    // below. Substring(3, 1) needs at least four characters.
                    _panchar = !string.IsNullOrWhiteSpace(_pan) ? _pan.Substring(3, 1) : string.Empty;
                    if (!string.IsNullOrEmpty(_panchar))
                    {
                        // The checks run in order, and the first mismatch stops the method.
                        // Example: category "Partnership Firm" with PAN "ABCPE1234F" matches none
                        // of the earlier names and reaches the Firm check; its fourth character P
                        // is not F, so the box is cleared. Categories named in no check pass with
                        // any letter. This first test compares the untrimmed text exactly.
                        if ((cbcUccCategory.Text == "Individual" || cbcUccCategory.Text == "Sole Propreitor" || cbcUccCategory.Text == "Alternate Investment Fund"
                           ) &&
                            _panchar != "P")
                        {

                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as P for Individual", "Error", txtPanCard);
                            return;

                        }

                        // Trimmed exact match, unlike the Contains tests further down, which also
                        // fire for longer category names that hold the phrase.
                        if (cbcUccCategory.Text.Trim() == "QFI-I"
                            && _panchar != "F")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as F for QFI-I", "Error", txtPanCard);
                            return;
                        }

                        if (cbcUccCategory.Text.Trim() == "HUF"
                            && _panchar != "H")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as H for HUF", "Error", txtPanCard);
                            return;
                        }
                        if (cbcUccCategory.Text.Trim() == "Trust/Society"
                            && _panchar != "T")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as T for Trust Society", "Error", txtPanCard);
                            return;
                        }

                        if (cbcUccCategory.Text.Trim() == "AOP"
                            && _panchar != "A")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as A for AOP", "Error", txtPanCard);
                            return;
                        }
                        // Exact, untrimmed comparison. QFI-G/A shares the letter T with
                        // Trust/Society.
                        if (cbcUccCategory.Text == "QFI-G/A" && _panchar != "T")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as T for QFI-G/A", "Error", txtPanCard);
                            return;
                        }
                        // Any of these three names, found by Contains, requires C.
                        if (
                            (cbcUccCategory.Text.Contains("Insurance Companies") || cbcUccCategory.Text.Contains("Body Corporate") ||
                                cbcUccCategory.Text.Contains("DORLELIO-NON Clients"))
                             && _panchar != "C")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as C for Company", "Error", txtPanCard);
                            return;
                        }
                        // "Firm" is matched by Contains, and PF by trimmed equality.
                        if (((cbcUccCategory.Text.Contains("Firm")) || (cbcUccCategory.Text.Trim() == "PF")) && _panchar != "F")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as F for Firm", "Error", txtPanCard);
                            return;
                        }
                        if (cbcUccCategory.Text.Contains("Association of Persons (AOP)") && _panchar != "A")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as A for Association of Persons", "Error", txtPanCard);
                            return;
                        }

                        if (cbcUccCategory.Text.Contains("Body of Individuals (BOI)") && _panchar != "B")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as B for Body of Individuals (BOI)", "Error", txtPanCard);
                            return;
                        }

                        if (cbcUccCategory.Text.Contains("Local Authority") && _panchar != "L")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as L for Local Authority", "Error", txtPanCard);
                            return;
                        }
                        if (cbcUccCategory.Text.Contains("Artificial Judicial Person") && _panchar != "J")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as J for Artificial Judicial Person", "Error", txtPanCard);
                            return;
                        }
                        if (cbcUccCategory.Text.Contains("Government") && _panchar != "G")
                        {
                            txtPanCard.Text = string.Empty;
                            AppControls.MessageHelper.Show("Enter 4th digit in PAN No. as G for Government", "Error", txtPanCard);
                            return;
                        }
                        // PanDetail receives the box text as shown, which may be the masked form.
                        // Pancardno below receives the resolved _pan instead.
                        Clientcode.PanDetail = txtPanCard.Text;
                    }

                    // Reached only when no category check failed; this is the only place the
                    // method changes the bound context's PAN.
                    ClientInformationContext.Pancardno = _pan;
                }
                else
                {
                    // A PAN rejected by the shared helper is cleared the same way as a category
                    // mismatch.
                    txtPanCard.Text = string.Empty;
                    AppControls.MessageHelper.Show("Invalid PAN", "Error", txtPanCard);

                }
            }
        }
    }
}
