/*
 * Turns enums into combo box item lists and supplies shared validation and popup handlers for
 * DevExpress editors. Each property passes one enum type to GetEnumSOurce, which reflects over
 * that enum's constant fields and pairs each member's ToString value with its Description text.
 * Text_Validate checks for blank editors on LostFocus and picks a message by control name.
 * PopupOpened and ComboBoxKey open an editor's popup, but close an open popup instead when the
 * editor is read-only. The class has no fields, so no state is shared, and every list is rebuilt
 * on each call.
 */
using DevExpress.Xpf.Editors;
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using WinForms = System.Windows.Forms;
namespace FenraTo.ClientMaster.Helper
{
    /// <summary>
    /// Every property is an instance member even though none reads instance state, so callers need
    /// a StaticCollection object to reach them. GetEnumSOurce itself is static and can be called
    /// directly.
    /// </summary>
    public class StaticCollection
    {
        /// <summary>
        /// Each getter runs the reflection again on every read and returns a new ComboBoxSource
        /// with new items, so two reads never share an instance.
        /// </summary>
        public Model.ComboBoxSource Prefix
        {
            get { return GetEnumSOurce<Prefix>(); }
        }

        public Model.ComboBoxSource CGender
        {
            get { return GetEnumSOurce<CGender>(); }
        }

        public Model.ComboBoxSource MaritalStatus
        {
            get { return GetEnumSOurce<MaritalStatus>(); }
        }

        public Model.ComboBoxSource InterestFrequency
        {
            // Reads the enum Interestfrequency, not a type named InterestFrequency; the property
            // name and the enum name are independent.
            get { return GetEnumSOurce<Interestfrequency>(); }
        }

        public Model.ComboBoxSource AccountType
        {
            get { return GetEnumSOurce<AccountType>(); }
        }
        public Model.ComboBoxSource ContactType
        {
            get { return GetEnumSOurce<ContactType>(); }
        }
        public Model.ComboBoxSource ClientStatus
        {
            get { return GetEnumSOurce<ClientStatus>(); }
        }
        public Model.ComboBoxSource AuthorizationType
        {
            get { return GetEnumSOurce<AuthorizationType>(); }
        }
        public Model.ComboBoxSource UCCService
        {
            get { return GetEnumSOurce<UCCService>(); }
        }
        public Model.ComboBoxSource HolderTypeFlag
        {
            get { return GetEnumSOurce<HolderTypeFlag>(); }
        }
        public Model.ComboBoxSource AccountTypeHolder
        {
            get { return GetEnumSOurce<AccountTypeHolder>(); }
        }
        public Model.ComboBoxSource IdentificationType
        {
            get { return GetEnumSOurce<IdentificationType>(); }
        }

        public Model.ComboBoxSource RiskCategory
        {
            get { return GetEnumSOurce<RiskCategory>(); }
        }

        public Model.ComboBoxSource FatherSpouseFlag
        {
            get { return GetEnumSOurce<FatherSpouseFlag>(); }
        }
        public Model.ComboBoxSource FatherSpousePrefix
        {
            get { return GetEnumSOurce<FatherSpousePrefix>(); }
        }

        public Model.ComboBoxSource Orderpercentage
        {
            // Likewise, the Orderpercentage list is built from the enum Orderperc.
            get { return GetEnumSOurce<Orderperc>(); }
        }

        public Model.ComboBoxSource SpanInterest
        {
            get { return GetEnumSOurce<SpanInterest>(); }
        }
        public Model.ComboBoxSource BankCMS
        {
            get { return GetEnumSOurce<BankCMS>(); }
        }

        public Model.ComboBoxSource ContractDelivery
        {
            get { return GetEnumSOurce<ContractDelivery>(); }
        }
        public Model.ComboBoxSource BillDelivery
        {
            get { return GetEnumSOurce<BillDelivery>(); }
        }

        public Model.ComboBoxSource OneSideOn
        {
            get { return GetEnumSOurce<OneSideOn>(); }
        }
        public Model.ComboBoxSource Flag
        {
            get { return GetEnumSOurce<Flag>(); }
        }


        public Model.ComboBoxSource FlagAll
        {
            get { return GetEnumSOurce<FlagAll>(); }
        }

        public Model.ComboBoxSource SpanInterestOn
        {
            get { return GetEnumSOurce<SpanInterestOn>(); }
        }
        public Model.ComboBoxSource DefaultMode
        {
            get { return GetEnumSOurce<DefaultMode>(); }
        }
        public Model.ComboBoxSource PayoutStatus
        {
            get { return GetEnumSOurce<PayoutStatus>(); }
        }
        public Model.ComboBoxSource PriorityGrade
        {
            get { return GetEnumSOurce<PriorityGrade>(); }
        }
        public Model.ComboBoxSource BrokID
        {
            get { return GetEnumSOurce<BrokID>(); }
        }
        public Model.ComboBoxSource Nationality
        {
            get { return GetEnumSOurce<Nationality>(); }
        }
        public Model.ComboBoxSource FinancialPickup
        {
            get { return GetEnumSOurce<FinancialPickup>(); }
        }
        public Model.ComboBoxSource RsPer
        {
            get { return GetEnumSOurce<RsPer>(); }
        }
        public Model.ComboBoxSource ClientPayCategory
        {
            get { return GetEnumSOurce<ClientPayCategory>(); }
        }
        public Model.ComboBoxSource BuyTrade
        {
            get { return GetEnumSOurce<BuyTrade>(); }
        }
        public Model.ComboBoxSource DataSource
        {
            get { return GetEnumSOurce<DataSource>(); }
        }
        public Model.ComboBoxSource StpProvider
        {
            get { return GetEnumSOurce<StpProvider>(); }
        }

        public Model.ComboBoxSource AddressType
        {
            get { return GetEnumSOurce<AddressType>(); }
        }
        public Model.ComboBoxSource CorpServices
        {
            get { return GetEnumSOurce<CorpServices>(); }
        }
        public Model.ComboBoxSource FFIFlag
        {
            get { return GetEnumSOurce<FFIFlag>(); }
        }
        public Model.ComboBoxSource GIINCode
        {
            get { return GetEnumSOurce<GIINCode>(); }
        }
        public Model.ComboBoxSource NFFECategory
        {
            get { return GetEnumSOurce<NFFECategory>(); }
        }
        public Model.ComboBoxSource NatureBusiness
        {
            get { return GetEnumSOurce<NatureBusiness>(); }
        }
        public Model.ComboBoxSource ExchangeName
        {
            get { return GetEnumSOurce<ExchangeName>(); }
        }
        public Model.ComboBoxSource ReasonMaster
        {
            get { return GetEnumSOurce<ReasonMaster>(); }
        }
        public Model.ComboBoxSource NonIndFFIFlag
        {
            get { return GetEnumSOurce<NonIndFFIFlag>(); }
        }
        public Model.ComboBoxSource NonIndEntityType
        {
            get { return GetEnumSOurce<NonIndEntityType>(); }
        }
        /// <summary>
        /// Builds one ComboBoxData per enum member, with CValueMember set to the member's ToString
        /// value and DisplayMember set to its Description text. For example, a member declared as
        /// [Description("First")] A = 1 gives CValueMember "A" and DisplayMember "First". Unlike
        /// EnumExtensions.Description, a member without a DescriptionAttribute gets an empty
        /// DisplayMember rather than its name.
        /// </summary>
        public static Model.ComboBoxSource GetEnumSOurce<T>()
        {
            Type type = typeof(T);
            // T has no enum constraint, so the check happens at run time: a non-enum type throws
            // ArgumentException, naming the type, before any list is built.
            if (!type.IsEnum)
            {
                throw new ArgumentException("Type ‘" + type.Name + "’ is not an enum");
            }
            var combo = new Model.ComboBoxSource();
            // GetFields returns public fields only. For an enum these include the hidden instance
            // field that holds the underlying value, which the IsLiteral test skips, leaving only
            // the declared members.
            foreach (var field in type.GetFields())
            {
                if (field.IsLiteral)
                {
                    // The field is static, so the argument passed to GetValue is ignored. The
                    // boxed result is the enum member itself, and its ToString gives the member
                    // name.
                    object value = field.GetValue(type);
                    DescriptionAttribute[] attrs = (DescriptionAttribute[])field.GetCustomAttributes(typeof(DescriptionAttribute), false);
                    string sDescription = String.Empty;
                    // Only the first DescriptionAttribute is used, and the false argument means
                    // inherited attributes are not searched.
                    if (attrs != null && attrs.Length > 0)
                    {
                        sDescription = attrs[0].Description;
                    }
                    var v = new Model.ComboBoxData() { CValueMember = value.ToString(), DisplayMember = sDescription };
                    // Items are appended in the order GetFields yields them, so the list follows
                    // that reflection order.
                    combo.Add(v);

                }
            }
            return combo;
        }

        #region Controls Validation
        /// <summary>
        /// Shows a message for a blank required editor when it loses focus, choosing the text by
        /// the editor's Name. It never sets e.IsValid, so the message is its only effect and the
        /// editor's validation result is unchanged.
        /// </summary>
        public void Text_Validate(object sender, ValidationEventArgs e)
        {
            // The cast throws InvalidCastException if the sender is not a Control, so this handler
            // can only be attached to control events.
            var control = (Control)sender;
            if (control is TextEdit)
            {
                var ctxt = (TextEdit)control;
                var ctxtName = ctxt.Name.ToString();
                // Read-only editors are skipped, and only a LostFocus update source triggers the
                // check, so other update sources raise no message.
                if (!ctxt.IsReadOnly)
                    if (e.UpdateSource.ToString() == "LostFocus")
                    {
                        // Whitespace-only text counts as empty. Names not listed in the switch get
                        // no message, so a new required field needs its own case.
                        if (string.IsNullOrWhiteSpace(ctxt.Text))
                        {
                            switch (ctxtName)
                            {

                                case "txtFormNumber":
                                    AppControls.MessageHelper.Show("Form Number cannot be left empty", "Message Box", ctxt);
                                    break;
                                case "txtPanCard":
                                    AppControls.MessageHelper.Show("Pancard Number cannot be left empty", "Message Box", ctxt);
                                    break;
                                case "txtFirstName":
                                    AppControls.MessageHelper.Show("First Name cannot be left empty", "Message Box", ctxt);
                                    break;
                                case "ctxtadd1per":
                                    AppControls.MessageHelper.Show("Address cannot be left empty", "Message Box", ctxt);
                                    break;
                                case "nmobileper":
                                    AppControls.MessageHelper.Show("Mobile number cannot be left empty", "Message Box", ctxt);
                                    break;

                            }
                        }
                    }
            }
            if (control is ComboBoxEdit)
            {
                var cbc = (ComboBoxEdit)control;
                var cbcName = cbc.Name.ToString();
                if (!cbc.IsReadOnly)
                    if (e.UpdateSource.ToString() == "LostFocus")
                    {
                        if (string.IsNullOrWhiteSpace(cbc.Text))
                        {
                            switch (cbcName)
                            {
                                case "cbcUccCategory":
                                    AppControls.MessageHelper.Show("Please Select UCC Client Category", "Message Box", cbc);
                                    break;
                                case "cbcMarital":
                                    AppControls.MessageHelper.Show("Please Select Marital Status", "Message Box", cbc);
                                    break;
                                case "cbcNationality":
                                    AppControls.MessageHelper.Show("Please Select Nationality", "Message Box", cbc);
                                    break;
                                case "cbcStatus":
                                    AppControls.MessageHelper.Show("Please Select Client Status", "Message Box", cbc);
                                    break;
                                case "cbcCountry":
                                    AppControls.MessageHelper.Show("Please Select Country", "Message Box", cbc);
                                    break;
                                case "cbcFirm":
                                    AppControls.MessageHelper.Show("Please Select Firm", "Message Box", cbc);
                                    break;
                            }
                        }
                    }
            }
            // These are separate ifs rather than else-if, so a ComboBoxEdit, which is a
            // LookUpEditBase, reaches this block as well. This switch matches only le names, so a
            // combo box gets no second message.
            if (control is LookUpEditBase)
            {
                var lek = (LookUpEditBase)control;
                var lekName = lek.Name.ToString();
                if (!lek.IsReadOnly)
                    if (e.UpdateSource.ToString() == "LostFocus")
                    {
                        if (string.IsNullOrWhiteSpace(lek.Text))
                        {
                            switch (lekName)
                            {
                                case "leAddressProof":
                                    AppControls.MessageHelper.Show("Please Select One Address Proof", "Message Box", lek);
                                    break;
                                case "leIDProof":
                                    AppControls.MessageHelper.Show("Please Select One ID Proof", "Message Box", lek);
                                    break;
                                case "leBranchCode":
                                    AppControls.MessageHelper.Show("Branch code can not be left empty", "Message Box", lek);
                                    break;
                            }
                        }
                    }
            }
        }

        /// <summary>
        /// If the popup is open and the editor is read-only, the popup is closed at once. Otherwise
        /// IsPopupOpen is set to true, which leaves an already-open popup open. The branches form
        /// an else-if chain, so only the first matching type acts.
        /// </summary>
        public void PopupOpened(object sender, RoutedEventArgs e)
        {
            var control = (Control)sender;
            // ComboBoxEdit derives from LookUpEditBase, so combo boxes are handled by this first
            // branch.
            if (control is LookUpEditBase)
            {
                var control2 = (LookUpEditBase)control;
                if (control2.IsPopupOpen && control2.IsReadOnly)
                    control2.IsPopupOpen = false;
                else
                    control2.IsPopupOpen = true;
            }
            else if (control is ComboBoxEdit)
            {
                var control2 = (ComboBoxEdit)control;
                if (control2.IsPopupOpen && control2.IsReadOnly)
                    control2.IsPopupOpen = false;
                else
                    control2.IsPopupOpen = true;
            }
            else if (control is DateEdit)
            {
                var control2 = (DateEdit)control;
                if (control2.IsPopupOpen && control2.IsReadOnly)
                    control2.IsPopupOpen = false;
                else
                    control2.IsPopupOpen = true;
            }

            else if (control is AppControls.MyComboBoxEdit)
            {
                var control2 = (AppControls.MyComboBoxEdit)control;
                if (control2.IsPopupOpen && control2.IsReadOnly)
                    control2.IsPopupOpen = false;
                else
                    control2.IsPopupOpen = true;
            }
        }
        /// <summary>
        /// Acts on Space only. A ComboBoxEdit is a LookUpEditBase, so it is toggled once by the
        /// LookUpEditBase branch.
        /// </summary>
        public void ComboBoxKey(object sender, KeyEventArgs e)
        {
            var control = (Control)sender;
            // Every other key is ignored. e.Handled is never set, so other handlers of the same
            // key event still run after the popup is toggled.
            if (e.Key == Key.Space)
            {
                if (control is LookUpEditBase)
                {
                    var control2 = (LookUpEditBase)control;
                    // A read-only editor with an open popup has it closed. In every other case
                    // ShowPopup is called, including when an editable editor's popup is already
                    // open.
                    if (control2.IsPopupOpen && control2.IsReadOnly)
                        control2.ClosePopup();
                    else
                        control2.ShowPopup();
                }
                // Uses the IsPopupOpen property rather than ShowPopup, with the same read-only
                // rule as the branch above.
                if (control is AppControls.MyComboBoxEdit)
                {
                    var control2 = (AppControls.MyComboBoxEdit)control;
                    if (control2.IsPopupOpen && control2.IsReadOnly)
                        control2.IsPopupOpen = false;
                    else
                        control2.IsPopupOpen = true;
                }
            }


        }
        #endregion
    }
}
