/*
 * Configures a DevExpress lookup editor's popup with fixed sizing and search behaviour, and swaps
 * its popup content template to match an enum value. The constructor loads the assembly's
 * AppResources.xaml into a private dictionary for each instance. Whenever the ShowTemplate
 * dependency property changes, the static callback forwards to an instance method. That method
 * looks up a ControlTemplate by key in that dictionary, assigns it to PopupContentTemplate and
 * records the chosen value in the plain field behind CurrentTemplate. Templates resolve only
 * because the dictionary is filled in the constructor, before XAML or code sets ShowTemplate.
 */
using DevExpress.Xpf.Grid.LookUp;
using System;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    public class MyLookUpEditSettings : LookUpEditSettings
    {
        /// <summary>
        /// Backing field for CurrentTemplate; it starts as default(TemplateList), which is
        /// CTCLIPAddress (0), and keeps that value until ChangeTamplate or the setter writes it, so
        /// an instance whose ShowTemplate was never changed reports CTCLIPAddress while
        /// ShowTemplate returns Normal.
        /// </summary>
        TemplateList _CurrentTemplate;

        public MyLookUpEditSettings()
        {
            // Builds a relative pack URI from the assembly's simple name, for an assembly named
            // AppControls giving "AppControls;component/Themes/AppResources.xaml", so the XAML is
            // read from this library's resources even when another application hosts it.
            // ResourceDictionary_ is already non-null here because field initializers run before
            // the constructor body, despite its declaration further down.
            ResourceDictionary_.MergedDictionaries.Add(new ResourceDictionary { Source = new Uri(Assembly.GetExecutingAssembly().GetName().Name + ";component/Themes/AppResources.xaml", UriKind.Relative) });

            PopupHeight = 600;
            // Enum.IsDefined checks whether TemplateList declares a member with this name,
            // independent of any ShowTemplate value; Normal is declared, so PopupWidth is set to
            // 370.
            if(Enum.IsDefined(typeof(TemplateList), "Normal") == true){
            PopupWidth = 370;   
            }
            else if (Enum.IsDefined(typeof(TemplateList), "Zonal") == true)
            {
                PopupWidth = 400;   
            }
            else
            {
                PopupWidth = 1000;
            }
            // The 100 by 100 minimums set a lower bound on the popup's size, separate from the 600
            // initial height above.
            PopupMinHeight = 100;
            PopupMinWidth = 100;
            // Columns are not generated from the data source, so the popup grid shows only columns
            // that are defined explicitly.
            AutoPopulateColumns = false;
            AutoComplete = true;
            IncrementalFiltering = true;
            // ImmediatePopup, IncrementalFiltering and AutoComplete together open the popup while
            // the user types and narrow or complete against the typed text, which relies on
            // IsTextEditable staying true below.
            ImmediatePopup = true;
            // With auto width off, the PopupWidth chosen in the branches above is applied instead
            // of a width fitted to the content.
            IsPopupAutoWidth = false;
            VerticalContentAlignment = VerticalAlignment.Center;
            HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center;
            IsTextEditable = true;
        }
        /// <summary>
        /// Per-instance dictionary whose only content is the merged AppResources.xaml; key lookups
        /// through its indexer fall through to that merged dictionary.
        /// </summary>
        ResourceDictionary ResourceDictionary_ = new ResourceDictionary();

        /// <summary>
        /// Defaults to Normal, and WPF calls Template_Changed only when the effective value
        /// actually changes, so leaving ShowTemplate unset, or setting it to Normal on a new
        /// instance, assigns no popup template at all.
        /// </summary>
        public static readonly DependencyProperty ShowTemplateProperty =
                                DependencyProperty.Register("ShowTemplate", typeof(TemplateList),
                                typeof(MyLookUpEditSettings), new PropertyMetadata(TemplateList.Normal, Template_Changed));

        /// <summary>
        /// Plain CLR property rather than a dependency property: its setter only overwrites the
        /// field, neither changing ShowTemplate nor swapping PopupContentTemplate, and it raises no
        /// change notification for bindings.
        /// </summary>
        public TemplateList CurrentTemplate { get { return _CurrentTemplate; } set { _CurrentTemplate = value; } }

        public TemplateList ShowTemplate
        {
            get { return (TemplateList)GetValue(ShowTemplateProperty); }
            set { SetValue(ShowTemplateProperty, value); }
        }

        /// <summary>
        /// Explicit numbers fix each member's underlying integer, so reordering or inserting
        /// members does not change values that are stored or compared as numbers; XAML refers to
        /// members by name.
        /// </summary>
        public enum TemplateList
        {
            CTCLIPAddress = 0, Region = 1, RegionMaster = 2,
            Branch = 3, Branch_Multiple_selection = 4
           , Series = 5, JVSeries = 6, JvWithoutExchSeries = 7,
            CashBank = 8, CashBankWithTotalRec = 9, Narration = 10,
            Zonal = 11, ZonalNew = 12, Client = 13, Country = 14,
            Family = 15, Family_Multiple_Select = 16,
            Normal = 17, AccountType = 18, BankName = 19,
            NormalBrokerage = 20, AnalystLookUp = 21, SectorLookUp = 22,
            EpayLookUp = 23,Courier=24,
            Introducer = 25, Team_Leader = 26,
            Product = 27,Reference=28,
            Relationship=29, DpDetails = 30,
            BenIDList = 31, Analyst = 32,SubGroup=33,
            AdvanceQueryCode=34,ClientBank=35,
            ScripMasterLookup=36, ScripExpDateLookup=37, ISINCode=38
        }

        /// <summary>
        /// Static because property-changed callbacks are registered with the metadata; d is the
        /// object whose ShowTemplate changed, and the cast holds because the property is registered
        /// with this class as its owner.
        /// </summary>
        public static void Template_Changed(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((MyLookUpEditSettings)d).ChangeTamplate(e);
        }

        /// <summary>
        /// Maps the new ShowTemplate value to a resource key and assigns the matching
        /// ControlTemplate. If the key is absent or its resource is not a ControlTemplate, the as
        /// cast yields null and PopupContentTemplate is cleared. Normal is the only member with no
        /// branch, so switching from Client to Normal keeps the ClientTemp template and leaves
        /// _CurrentTemplate at Client.
        /// </summary>
        private void ChangeTamplate(DependencyPropertyChangedEventArgs e)
        {
            if ((TemplateList)e.NewValue == TemplateList.CashBank)
            {
                // Each branch assigns the template first and then records the value, so
                // CurrentTemplate reflects the last ShowTemplate value that had a branch.
                PopupContentTemplate = ResourceDictionary_["AccTempCashBank"] as ControlTemplate; _CurrentTemplate = TemplateList.CashBank;
            }
            else if ((TemplateList)e.NewValue == TemplateList.ClientBank){
                PopupContentTemplate = ResourceDictionary_["ClientTempBank"] as ControlTemplate; _CurrentTemplate = TemplateList.ClientBank;
            }
            else if ((TemplateList)e.NewValue == TemplateList.CashBankWithTotalRec){
                PopupContentTemplate = ResourceDictionary_["AccTempCashBankTotalRec"] as ControlTemplate; _CurrentTemplate = TemplateList.CashBankWithTotalRec;
            }
            else if ((TemplateList)e.NewValue == TemplateList.JVSeries)
            {
                PopupContentTemplate = ResourceDictionary_["AccTempJV"] as ControlTemplate; _CurrentTemplate = TemplateList.JVSeries;
            }
            else if ((TemplateList)e.NewValue == TemplateList.JvWithoutExchSeries)
            {
                PopupContentTemplate = ResourceDictionary_["AccTempJVWithoutExch"] as ControlTemplate; _CurrentTemplate = TemplateList.JvWithoutExchSeries;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Series)
            {
                PopupContentTemplate = ResourceDictionary_["AccTempSeries"] as ControlTemplate; _CurrentTemplate = TemplateList.Series;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Narration)
            {
                PopupContentTemplate = ResourceDictionary_["AccTempNarration"] as ControlTemplate; _CurrentTemplate = TemplateList.Narration;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Branch)
            {
                // String keys are compared exactly, so each literal here must match an x:Key in
                // AppResources.xaml character for character, including case and underscores.
                PopupContentTemplate = ResourceDictionary_["TemplateBranch"] as ControlTemplate; _CurrentTemplate = TemplateList.Branch;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Branch_Multiple_selection)
            {
                PopupContentTemplate = ResourceDictionary_["Tempate_Branch_Multiple"] as ControlTemplate; _CurrentTemplate = TemplateList.Branch_Multiple_selection;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Zonal)
            {
                // Zonal and ZonalNew resolve to separate resources, so the two can show different
                // popup layouts.
                PopupContentTemplate = ResourceDictionary_["Template_Zonal"] as ControlTemplate; _CurrentTemplate = TemplateList.Zonal;
            }
            else if ((TemplateList)e.NewValue == TemplateList.ZonalNew)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Zonal_New"] as ControlTemplate; _CurrentTemplate = TemplateList.ZonalNew;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Region)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Region"] as ControlTemplate; _CurrentTemplate = TemplateList.Region;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Client)
            {
                PopupContentTemplate = ResourceDictionary_["ClientTemp"] as ControlTemplate; _CurrentTemplate = TemplateList.Client;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Family)
            {
                PopupContentTemplate = ResourceDictionary_["Family_Template"] as ControlTemplate; _CurrentTemplate = TemplateList.Family;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Family_Multiple_Select)
            {
                PopupContentTemplate = ResourceDictionary_["Familymutiple_Template"] as ControlTemplate; _CurrentTemplate = TemplateList.Family;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Country)
            {
                PopupContentTemplate = ResourceDictionary_["CountryTemplate"] as ControlTemplate; _CurrentTemplate = TemplateList.Country;
            }
            else if ((TemplateList)e.NewValue == TemplateList.AccountType)
            {
                // AccountType and BankName follow the same pattern: look up by key, cast, assign,
                // record.
                PopupContentTemplate = ResourceDictionary_["PopupAccTypeTemp"] as ControlTemplate; _CurrentTemplate = TemplateList.AccountType;
            }
            else if ((TemplateList)e.NewValue == TemplateList.BankName)
            {
                PopupContentTemplate = ResourceDictionary_["BankNameTemplate"] as ControlTemplate; _CurrentTemplate = TemplateList.BankName;
            }
            else if ((TemplateList)e.NewValue == TemplateList.NormalBrokerage)
            {
                PopupContentTemplate = ResourceDictionary_["Temp_NormalBrokerage"] as ControlTemplate; _CurrentTemplate = TemplateList.NormalBrokerage;
            }
            else if ((TemplateList)e.NewValue == TemplateList.AnalystLookUp)
            {
                PopupContentTemplate = ResourceDictionary_["Tempate_Analyst"] as ControlTemplate; _CurrentTemplate = TemplateList.AnalystLookUp;
            }
            else if ((TemplateList)e.NewValue == TemplateList.SectorLookUp)
            {
                PopupContentTemplate = ResourceDictionary_["Tempate_Sector"] as ControlTemplate; _CurrentTemplate = TemplateList.SectorLookUp;
            }
            else if ((TemplateList)e.NewValue == TemplateList.EpayLookUp){
                PopupContentTemplate = ResourceDictionary_["Tempate_Epay"] as ControlTemplate; _CurrentTemplate = TemplateList.EpayLookUp;
            }
            else if ((TemplateList)e.NewValue == TemplateList.RegionMaster)
            {
                PopupContentTemplate = ResourceDictionary_["Template_RegionMaster"] as ControlTemplate; _CurrentTemplate = TemplateList.RegionMaster;
            }
            else if ((TemplateList)e.NewValue == TemplateList.CTCLIPAddress)
            {
                // CTCLIPAddress, value 0, still goes through this branch when set after another
                // value, because the change callback fires on any real change, including a change
                // back to the field's default.
                PopupContentTemplate = ResourceDictionary_["Template_CTCL"] as ControlTemplate; _CurrentTemplate = TemplateList.CTCLIPAddress;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Courier)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Courier"] as ControlTemplate; _CurrentTemplate = TemplateList.Courier;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Introducer)
            {
                PopupContentTemplate = ResourceDictionary_["IntroducerTemplate"] as ControlTemplate; _CurrentTemplate = TemplateList.Introducer;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Team_Leader)
            {
                PopupContentTemplate = ResourceDictionary_["Template_TL"] as ControlTemplate; _CurrentTemplate = TemplateList.Team_Leader;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Reference)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Reference"] as ControlTemplate; _CurrentTemplate = TemplateList.Reference;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Relationship)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Relation"] as ControlTemplate; _CurrentTemplate = TemplateList.Relationship;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Analyst)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Analyst"] as ControlTemplate; _CurrentTemplate = TemplateList.Analyst;
            }
            else if ((TemplateList)e.NewValue == TemplateList.Product)
            {
                PopupContentTemplate = ResourceDictionary_["Template_Product"] as ControlTemplate; _CurrentTemplate = TemplateList.Product;
            }
            else if ((TemplateList)e.NewValue == TemplateList.SubGroup)
            {
                PopupContentTemplate = ResourceDictionary_["Template_SubGroup"] as ControlTemplate; _CurrentTemplate = TemplateList.SubGroup;
            }
            else if ((TemplateList)e.NewValue == TemplateList.AdvanceQueryCode)
            {
                PopupContentTemplate = ResourceDictionary_["Template_AdvancedQueryCode"] as ControlTemplate; _CurrentTemplate = TemplateList.AdvanceQueryCode;
            }
            else if ((TemplateList)e.NewValue == TemplateList.DpDetails)
            {
                // DpDetails and BenIDList keys end in _Template rather than starting with
                // Template_, so new entries cannot assume a single naming pattern when adding
                // resources.
                PopupContentTemplate = ResourceDictionary_["DP_Template"] as ControlTemplate; _CurrentTemplate = TemplateList.DpDetails;
            }
            else if ((TemplateList)e.NewValue == TemplateList.BenIDList)
            {
                PopupContentTemplate = ResourceDictionary_["BenIDList_Template"] as ControlTemplate; _CurrentTemplate = TemplateList.BenIDList;
            }
            else if ((TemplateList)e.NewValue == TemplateList.ScripMasterLookup)
            {
                PopupContentTemplate = ResourceDictionary_["ScripMasterLookup_Template"] as ControlTemplate; _CurrentTemplate = TemplateList.ScripMasterLookup;
            }
            else if ((TemplateList)e.NewValue == TemplateList.ScripExpDateLookup)
            {
                PopupContentTemplate = ResourceDictionary_["ScripExpDateLookup_Template"] as ControlTemplate; _CurrentTemplate = TemplateList.ScripExpDateLookup;
            }
            else if ((TemplateList)e.NewValue == TemplateList.ISINCode)
            {
                // The ISIN lookup uses a key that starts with Scrip, unlike its enum name;
                // renaming the resource in AppResources.xaml requires changing this literal as
                // well.
                PopupContentTemplate = ResourceDictionary_["ScripISINCode_Lookup"] as ControlTemplate; _CurrentTemplate = TemplateList.ISINCode;
            }
        }
    }
}
