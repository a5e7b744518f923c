/*
 * Extends a DevExpress lookup editor so that a screen picks its popup layout by setting one enum
 * value, and the control applies that choice when it loads. On Loaded, the TemplateList value is
 * mapped to a named ControlTemplate resource. For a subset of values, the editor is also made
 * read-only and given a sortable search-style popup, and it subscribes its own key and popup-open
 * handlers. Those handlers let Ctrl+Space open the popup, let Space flip a boolean CHECKED
 * property on the focused grid row by reflection, and put check boxes in column headers that set
 * or clear a check column on every visible row. BranchMultHoldClear replaces the single CHECKED
 * column with paired _Select and _DeSelect columns. Dispose removes the handlers the control
 * attached to itself.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Collections.Generic;
using DevExpress.Xpf.Grid.LookUp;
using System.Windows.Controls;
using System.Reflection;
using System.Collections;
using DevExpress.Xpf.Grid;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for MyLookUp.xaml
    /// </summary>
    public partial class MyLookUp : LookUpEdit, IDisposable
    {

        public IEnumerable _ItemsSource;

        /// <summary>
        /// Chooses the popup layout and behaviour. Values are numbered by position from zero, so
        /// inserting a member shifts the number of every member after it. The Loaded handler
        /// matches each value to a resource key. A value with no case there leaves
        /// PopupContentTemplate as it already is.
        /// </summary>
        public enum TemplateList
        {
            /// <summary>
            /// CTCLIPAddress is the first member and therefore the default, so a control whose
            /// ShowTemplate is never set still loads the template_LookupEditCtclIp layout.
            /// </summary>
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            CTCLIPAddress,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Region,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            RegionMaster,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Branch,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            OnlyBranch,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Branch_Multiple_selection,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            BranchMultHold,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            BranchMultHoldClear,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Series,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            JVSeries,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            JvWithoutExchSeries,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            CashBank,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            CashBankWithTotalRec,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Narration,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Zonal,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ZonalNew,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Client,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Country,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Family,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Family_Multiple_Select,
            /// <summary>
            /// Normal has no case in either switch of the Loaded handler, so the popup keeps its
            /// existing template and gets none of the multi-select handlers.
            /// </summary>
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Normal,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            AccountType,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            BankName,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            SetupBankName,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            NormalBrokerage,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            BankPledgeMaster,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            CommodityTurnOver,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ClientScripBrokerage,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            AnalystLookUp,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            SectorLookUp,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            EpayLookUp,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Courier,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Introducer,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Team_Leader,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Product,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Reference,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Relationship,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Analyst,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            SubGroup,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            AdvanceQueryCode,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ExchBookSettle,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            FirmDetails,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            FirmDetails_Multiple_Select,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            DpDetails,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripException,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            DpCodeDpIDDetails,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            PledgeDetails,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ExchBookSetInd,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            PurposeCode,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            InstClient,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ClientNotional,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripNotional,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            StockNotional,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            InstScrip,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            FirmwitchExch,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            FirmWithExchange,
            /// <summary>
            /// FirmwithBranch is separate from FirmWithExchange and FirmwitchExch, and unlike them
            /// it has no case in the Loaded handler.
            /// </summary>
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            FirmwithBranch,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Scriplist,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            CashBankWithToReTemp_MultiSel,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ClientDelivery,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            TabColumn,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            BenDpSinglesele,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Multiple_Client_Template,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripDetails,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ClientDetails,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            CustodianCompanyList,
            // templates the screens name that have no layout here (their templates are not in the source)
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Blank,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            Expanded,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            GlobalScripRate,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripMaster,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            StockExchange,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            SE_getClientlist,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            getScriplisttable,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripsCodes,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripsName,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            lookupscriptname,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            GENDED,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            BillLedSelection,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            EXCHGRPVal,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            DpCode,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            PledgeDpCode,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            ScripNameTemplate,
            [Obfuscation(Exclude = true, ApplyToMembers = true)]
            AllGrid
        }

        /// <summary>
        /// Backing store for ShowTemplate; until set it holds CTCLIPAddress, the zero value.
        /// </summary>
        private TemplateList _ShowTemplate;
        /// <summary>
        /// A plain CLR property, not a dependency property, so XAML can set it as an attribute but
        /// cannot bind to it. It is read when Loaded fires and by the handlers, so a change made
        /// after Loaded affects the template only on the next Loaded.
        /// </summary>
        public TemplateList ShowTemplate
        {
            get { return _ShowTemplate; }
            set { _ShowTemplate = value; }
        }

        public MyLookUp()
        {
            // Loads the XAML part. Every FindResource call below looks in this element's resources
            // first and then walks up the tree to application resources, so each template_ and
            // temp_ key must exist somewhere on that path.
            InitializeComponent();
            // Lets the editor rebuild its popup content, so the template picked on Loaded is used
            // for the content it creates.
            this.AllowRecreatePopupContent = true;
            
            // The template is chosen on Loaded rather than here because attributes written on the
            // element in a screen's XAML, such as ShowTemplate, are applied after the constructor
            // returns.
            Loaded += new RoutedEventHandler(MyLookupEditControl_Loaded);
        }

        /// <summary>
        /// Subscribed only for the multi-select values in the Loaded handler. Ctrl+Space in the
        /// editor opens the popup if it is closed and then flips CHECKED on the grid's current row.
        /// The two steps run in that order, so a single press both shows the list and marks the
        /// focused item.
        /// </summary>
        private void LookUpEdit1_KeyDown(object sender, KeyEventArgs e)
        {
            // A bitwise test, so any combination that includes Ctrl matches; Ctrl+Shift+Space is
            // treated the same as Ctrl+Space.
            if ((Keyboard.Modifiers & ModifierKeys.Control) != 0)
            {
                if (e.Key == Key.Space)
                {
                    if (!IsPopupOpen)
                        this.ShowPopup();
                    // Both guards matter. GetGridControl returns nothing when the popup holds no
                    // grid, and CurrentItem is null when no row is focused; in either case the
                    // press only opens the popup.
                    if (this.GetGridControl() != null && this.GetGridControl().CurrentItem != null)
                    {
                        // CHECKED must be a bool. The cast on the next line fails for a nullable
                        // bool holding null or for any other type.
                        PropertyInfo mPropertyInfo = this.GetGridControl().CurrentItem.GetType().GetProperty("CHECKED");
                        // Rows whose type has no CHECKED property are left alone, so templates
                        // without a check column ignore the toggle. When the property exists, its
                        // value is read, negated and written back; true becomes false, and false
                        // becomes true.
                        if (mPropertyInfo != null)
                            mPropertyInfo.SetValue(this.GetGridControl().CurrentItem, !(Boolean)mPropertyInfo.GetValue(this.GetGridControl().CurrentItem, null), null);
                    }
                }
            }
        }

        /// <summary>
        /// Runs on each popup opening for the multi-select values. The popup must hold a grid whose
        /// View is a TableView. Each opening subscribes the grid-level key handler and sets the
        /// check-all header templates.
        /// </summary>
        private void LookUpEdit1_PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl mGrid = new GridControl();
            mGrid = this.GetGridControl();
            TableView mTableView = mGrid.View as TableView;
            // Space pressed inside the grid reaches this TableView rather than the editor, so the
            // grid needs its own key handler to toggle rows while the popup has focus.
            mTableView.KeyDown += new KeyEventHandler(mTableView_KeyDown);

            // BranchMultHoldClear needs its template to define columns named _Select and
            // _DeSelect. Each gets its own header template, so the two check-all boxes drive
            // different columns.
            if (ShowTemplate == TemplateList.BranchMultHoldClear)
            {
                mGrid.Columns["_Select"].HeaderTemplate = this.FindResource("temp_CheckAllBranchMult") as DataTemplate;
                mGrid.Columns["_DeSelect"].HeaderTemplate = this.FindResource("temp_UnCheckAllBranchMult") as DataTemplate;
            }
            else if (mGrid.Columns["CHECKED"] != null)
                mGrid.Columns["CHECKED"].HeaderTemplate = this.FindResource("temp_CheckAll") as DataTemplate;

            // Turns off column highlighting for the popup grid's column provider.
            GridControlColumnProviderBase.GetColumnProvider(mGrid).AllowColumnsHighlighting = false;
        }

        /// <summary>
        /// Key handler on the popup grid's TableView. Ctrl+Space reopens the popup if it has
        /// closed. Any Space, with or without Ctrl, then toggles CHECKED on the current row while
        /// the popup is open. For example, Ctrl+Space with the popup already open skips the first
        /// block and toggles the row once.
        /// </summary>
        private void mTableView_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if ((Keyboard.Modifiers & ModifierKeys.Control) != 0)
            {
                if (e.Key == Key.Space)
                {
                    if (!IsPopupOpen)
                        this.ShowPopup();
                }
            }

            if (e.Key == Key.Space)
            {
                // Unlike the editor-level handler, this path needs a focused row, because
                // CurrentItem is dereferenced directly.
                if (IsPopupOpen && this.GetGridControl() != null)
                {
                    PropertyInfo mPropertyInfo = this.GetGridControl().CurrentItem.GetType().GetProperty("CHECKED");
                    // Same reflection toggle as in the editor handler: CHECKED must be a bool, and
                    // row types without that property are skipped.
                    if (mPropertyInfo != null)
                        mPropertyInfo.SetValue(this.GetGridControl().CurrentItem, !(Boolean)mPropertyInfo.GetValue(this.GetGridControl().CurrentItem, null), null);
                }
            }
        }

        /// <summary>
        /// Handler for the header check boxes. Checking one sets the matching column to true on row
        /// handles 0 through VisibleRowCount - 1. For example, with 5 visible rows, handles 0, 1,
        /// 2, 3 and 4 are set.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            if (this.GetGridControl() != null)
            {
                // The grid's loading panel is shown while the loop runs and hidden once every row
                // has been written.
                this.GetGridControl().ShowLoadingPanel = true;
                for (int i = 0; i < this.GetGridControl().VisibleRowCount; i++)
                {
                    // ShowTemplate is tested inside the loop, but it does not change during the
                    // loop, so every row takes the same branch.
                    if (ShowTemplate == TemplateList.BranchMultHoldClear)
                    {
                        // The sender's Content text picks the column and must be exactly "_Select"
                        // or "_DeSelect". Any other content writes nothing for
                        // BranchMultHoldClear.
                        if (Convert.ToString((sender as CheckBox).Content) == "_Select")
                        {
                            this.GetGridControl().SetCellValue(i, this.GetGridControl().Columns["_Select"], true);
                        }
                        else if (Convert.ToString((sender as CheckBox).Content) == "_DeSelect")
                        {
                            this.GetGridControl().SetCellValue(i, this.GetGridControl().Columns["_DeSelect"], true);
                        }
                    }
                    else
                    {
                        // For every other value, the single CHECKED column is set on each row,
                        // which is the same column the Space toggle flips through the row's
                        // property.
                        this.GetGridControl().SetCellValue(i, this.GetGridControl().Columns["CHECKED"], true);
                    }
                }
                this.GetGridControl().ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Mirror of the checked handler: unchecking a header box writes false to the same column
        /// on the same row handles, so the two handlers must keep the same column choice.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            if (this.GetGridControl() != null)
            {
                // Loading panel brackets the loop as in the checked handler.
                this.GetGridControl().ShowLoadingPanel = true;
                for (int i = 0; i < this.GetGridControl().VisibleRowCount; i++)
                {
                    if (ShowTemplate == TemplateList.BranchMultHoldClear)
                    {
                        // The "_Select" and "_DeSelect" boxes clear only their own column, so
                        // clearing one leaves the other column's values as they were.
                        if (Convert.ToString((sender as CheckBox).Content) == "_Select")
                        {
                            this.GetGridControl().SetCellValue(i, this.GetGridControl().Columns["_Select"], false);
                        }
                        else if (Convert.ToString((sender as CheckBox).Content) == "_DeSelect")
                        {
                            this.GetGridControl().SetCellValue(i, this.GetGridControl().Columns["_DeSelect"], false);
                        }
                    }
                    else
                    {
                        // Clears CHECKED on each of the row handles 0 through VisibleRowCount - 1.
                        this.GetGridControl().SetCellValue(i, this.GetGridControl().Columns["CHECKED"], false);
                    }
                }
                this.GetGridControl().ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Applies ShowTemplate in two passes. The first switch sets the popup template and, for
        /// one value, the popup width. The second switch adds handlers and search-style settings
        /// for the multi-select values. Values missing from a switch skip that pass.
        /// </summary>
        private void MyLookupEditControl_Loaded(object sender, RoutedEventArgs e)
        {
            // FindResource throws when a key cannot be found. The as cast yields null if the
            // resource is not a ControlTemplate, and assigning that null clears the popup
            // template.
            switch (ShowTemplate)
            {
                case TemplateList.CashBank:
                    PopupContentTemplate = this.FindResource("template_LookupEditCashBank") as ControlTemplate;
                    break;

                case TemplateList.CashBankWithTotalRec:
                    // CashBankWithTotalRec is the only value that sets a width; every other value
                    // keeps the width the editor already has.
                    PopupWidth = 450;
                    PopupContentTemplate = this.FindResource("template_LookupEditCashBankDetail") as ControlTemplate;
                    break;
                case TemplateList.CashBankWithToReTemp_MultiSel:
                    PopupContentTemplate = this.FindResource("template_LookupEditCashBankWithRec") as ControlTemplate;
                    break;
                case TemplateList.JVSeries:
                    PopupContentTemplate = this.FindResource("template_LookupEditJVSeries") as ControlTemplate;
                    break;
                case TemplateList.JvWithoutExchSeries:
                    PopupContentTemplate = this.FindResource("template_LookupJvWithoutExchSeries") as ControlTemplate;
                    break;
                case TemplateList.Series:
                    PopupContentTemplate = this.FindResource("template_LookupEditSeries") as ControlTemplate;
                    break;
                case TemplateList.Narration:
                    PopupContentTemplate = this.FindResource("template_LookupEditNarration") as ControlTemplate;
                    break;
                case TemplateList.Branch:
                    PopupContentTemplate = this.FindResource("template_LookupEditBranch") as ControlTemplate;
                    break;
                case TemplateList.Branch_Multiple_selection:
                    PopupContentTemplate = this.FindResource("template_LookupEditBranch_MultipleSelect") as ControlTemplate;
                    break;
                case TemplateList.Zonal:
                    PopupContentTemplate = this.FindResource("template_LookupEditZonal") as ControlTemplate;
                    break;
                case TemplateList.ZonalNew:
                    PopupContentTemplate = this.FindResource("template_LookupEditZonalNew") as ControlTemplate;
                    break;
                case TemplateList.Region:
                    PopupContentTemplate = this.FindResource("template_LookupEditRegion") as ControlTemplate;
                    break;
                case TemplateList.FirmWithExchange:
                    PopupContentTemplate = this.FindResource("template_LookupEditFirmWithExch") as ControlTemplate;
                    break;
                case TemplateList.Client:
                    PopupContentTemplate = this.FindResource("template_LookupEditClient") as ControlTemplate;
                    break;
                case TemplateList.Family:
                    PopupContentTemplate = this.FindResource("template_LookupEditFamily") as ControlTemplate;
                    break;
                case TemplateList.Family_Multiple_Select:
                    PopupContentTemplate = this.FindResource("template_LookupEditFamily_MultipleSelect") as ControlTemplate;
                    break;
                case TemplateList.Country:
                    PopupContentTemplate = this.FindResource("template_LookupEditCountry") as ControlTemplate;
                    break;
                case TemplateList.AccountType:
                    PopupContentTemplate = this.FindResource("template_LookupEditAcType") as ControlTemplate;
                    break;
                case TemplateList.BankName:
                    PopupContentTemplate = this.FindResource("template_LookupEditBankName") as ControlTemplate;
                    break;
                case TemplateList.SetupBankName:
                    PopupContentTemplate = this.FindResource("template_LookupEditBankName_FromSetup") as ControlTemplate;
                    break;
                case TemplateList.NormalBrokerage:
                    // Resource keys are used exactly as written, so each must match the XAML key
                    // character for character.
                    PopupContentTemplate = this.FindResource("template_LookupEditNormalBroksage") as ControlTemplate;
                    break;
                case TemplateList.BankPledgeMaster:
                    PopupContentTemplate = this.FindResource("template_LookupEditBankPledgeMaster") as ControlTemplate;
                    break;
                case TemplateList.CommodityTurnOver:
                    PopupContentTemplate = this.FindResource("template_LookupEditCommTurnover") as ControlTemplate;
                    break;
                case TemplateList.ClientScripBrokerage:
                    PopupContentTemplate = this.FindResource("template_LookupEditClientScripBrok") as ControlTemplate;
                    break;
                case TemplateList.AnalystLookUp:
                    PopupContentTemplate = this.FindResource("template_LookupEditAnalyst") as ControlTemplate;
                    break;
                case TemplateList.SectorLookUp:
                    PopupContentTemplate = this.FindResource("template_LookupEditSector") as ControlTemplate;
                    break;
                case TemplateList.EpayLookUp:
                    PopupContentTemplate = this.FindResource("template_LookupEditEpay") as ControlTemplate;
                    break;
                case TemplateList.RegionMaster:
                    PopupContentTemplate = this.FindResource("template_LookupEditRegionMaster") as ControlTemplate;
                    break;
                case TemplateList.CTCLIPAddress:
                    PopupContentTemplate = this.FindResource("template_LookupEditCtclIp") as ControlTemplate;
                    break;
                case TemplateList.Courier:
                    PopupContentTemplate = this.FindResource("template_LookupEditCourier") as ControlTemplate;
                    break;
                case TemplateList.Introducer:
                    PopupContentTemplate = this.FindResource("template_LookupEditIntroducer") as ControlTemplate;
                    break;
                case TemplateList.Team_Leader:
                    PopupContentTemplate = this.FindResource("template_LookupEditTeamLeader") as ControlTemplate;
                    break;
                case TemplateList.Reference:
                    PopupContentTemplate = this.FindResource("template_LookupEditReference") as ControlTemplate;
                    break;
                case TemplateList.Relationship:
                    PopupContentTemplate = this.FindResource("template_LookupEditRelationship") as ControlTemplate;
                    break;
                case TemplateList.Analyst:
                    PopupContentTemplate = this.FindResource("template_LookupEditAnalystNew") as ControlTemplate;
                    break;
                case TemplateList.Product:
                    PopupContentTemplate = this.FindResource("template_LookupEditProduct") as ControlTemplate;
                    break;
                case TemplateList.SubGroup:
                    PopupContentTemplate = this.FindResource("template_LookupEditSubGroup") as ControlTemplate;
                    break;
                case TemplateList.ExchBookSettle:
                    PopupContentTemplate = this.FindResource("template_LookupExchBookSettle") as ControlTemplate;
                    break;
                case TemplateList.FirmDetails:
                    PopupContentTemplate = this.FindResource("template_LookupFirmDetails") as ControlTemplate;
                    break;
                case TemplateList.FirmDetails_Multiple_Select:
                    PopupContentTemplate = this.FindResource("template_LookupEditFirmDetails_MultipleSelect") as ControlTemplate;
                    break;
                case TemplateList.DpDetails:
                    PopupContentTemplate = this.FindResource("template_LookupDPDetails") as ControlTemplate;
                    break;
                case TemplateList.ScripException:
                    PopupContentTemplate = this.FindResource("template_LookupEditScriException") as ControlTemplate;
                    break;
                case TemplateList.DpCodeDpIDDetails:
                    PopupContentTemplate = this.FindResource("template_LookupEditDpCodeDpId") as ControlTemplate;
                    break;
                case TemplateList.BranchMultHold:
                    PopupContentTemplate = this.FindResource("template_LookupEditBranchHold") as ControlTemplate;
                    break;
                case TemplateList.BranchMultHoldClear:
                    PopupContentTemplate = this.FindResource("template_LookupEditBranchHoldClear") as ControlTemplate;
                    break;
                case TemplateList.ExchBookSetInd:
                    PopupContentTemplate = this.FindResource("template_LookupEditExhBookSetInd") as ControlTemplate;
                    break;
                case TemplateList.PurposeCode:
                    PopupContentTemplate = this.FindResource("template_LookupEditPurposeCode") as ControlTemplate;
                    break;
                case TemplateList.PledgeDetails:
                    PopupContentTemplate = this.FindResource("template_LookupEditPledgeDetails") as ControlTemplate;
                    break;
                case TemplateList.AdvanceQueryCode:
                    PopupContentTemplate = this.FindResource("template_LookupEditAdvanceQueryCode") as ControlTemplate;
                    break;
                case TemplateList.InstClient:
                    // Several keys do not follow the enum name: InstClient loads
                    // template_InstClientTurnover and InstScrip loads template_LookupInstTurnover,
                    // so searching the XAML by enum name will not find them.
                    PopupContentTemplate = this.FindResource("template_InstClientTurnover") as ControlTemplate;
                    break;
                case TemplateList.ClientDelivery:
                    PopupContentTemplate = this.FindResource("template_LookupEditclientDelivery") as ControlTemplate;
                    break;
                case TemplateList.InstScrip:
                    PopupContentTemplate = this.FindResource("template_LookupInstTurnover") as ControlTemplate;
                    break;
                case TemplateList.ClientNotional:
                    PopupContentTemplate = this.FindResource("template_lookupclientNotional") as ControlTemplate;
                    break;
                case TemplateList.ScripNotional:
                    PopupContentTemplate = this.FindResource("template_lookupscriptNotional") as ControlTemplate;
                    break;
                case TemplateList.StockNotional:
                    PopupContentTemplate = this.FindResource("template_lookupstockNotional") as ControlTemplate;
                    break;
                case TemplateList.FirmwitchExch:
                    PopupContentTemplate = this.FindResource("template_LookupFirmwitchExch") as ControlTemplate;
                    break;
                case TemplateList.OnlyBranch:
                    PopupContentTemplate = this.FindResource("template_LookupOnlyBranch") as ControlTemplate;
                    break;
                case TemplateList.Scriplist:
                    PopupContentTemplate = this.FindResource("template_Scriplist") as ControlTemplate;
                    break;
                case TemplateList.TabColumn:
                    // TabColumn loads template_BenDpExports, a key unrelated to the enum name.
                    PopupContentTemplate = this.FindResource("template_BenDpExports") as ControlTemplate;
                    break;
                case TemplateList.BenDpSinglesele:
                    PopupContentTemplate = this.FindResource("template_BenDpSingle") as ControlTemplate;
                    break;
                case TemplateList.Multiple_Client_Template:
                    // Multiple_Client_Template loads template_MultiClientBodParam.
                    PopupContentTemplate = this.FindResource("template_MultiClientBodParam") as ControlTemplate;
                    break;
                case TemplateList.ScripDetails:
                    PopupContentTemplate = this.FindResource("template_LookupScripDetails") as ControlTemplate;
                    break;
                case TemplateList.ClientDetails:
                    PopupContentTemplate = this.FindResource("template_LookupClientDetails") as ControlTemplate;
                    break;
                case TemplateList.CustodianCompanyList:
                    PopupContentTemplate = this.FindResource("template_LookupCustodianDetails") as ControlTemplate;
                    break;
            }
            // Only the values listed here get the editor handlers, read-only mode and search-style
            // settings. For any other value, Ctrl+Space, the Space toggle and the header check-all
            // boxes never run.
            switch (ShowTemplate)
            {
                case TemplateList.Zonal:
                case TemplateList.ExchBookSettle:
                case TemplateList.FirmDetails_Multiple_Select:
                case TemplateList.DpDetails:
                case TemplateList.ScripException:
                case TemplateList.PledgeDetails:
                case TemplateList.InstClient:
                case TemplateList.InstScrip:
                case TemplateList.FirmwitchExch:
                case TemplateList.FirmWithExchange:
                case TemplateList.Client:
                case TemplateList.FirmDetails:
                case TemplateList.RegionMaster:
                case TemplateList.ClientDelivery:
                case TemplateList.Family_Multiple_Select:
                case TemplateList.Multiple_Client_Template:
                case TemplateList.CashBankWithToReTemp_MultiSel:
                case TemplateList.Scriplist:
                case TemplateList.OnlyBranch:
                case TemplateList.TabColumn:
                case TemplateList.Branch_Multiple_selection:
                case TemplateList.BranchMultHold:
                case TemplateList.BranchMultHoldClear:
                case TemplateList.Region:
                    // Loaded fires again each time the control re-enters the visual tree. Any
                    // earlier subscription is removed first, so each handler is attached once.
                    this.KeyDown -= new KeyEventHandler(LookUpEdit1_KeyDown);
                    this.PopupOpened -= new RoutedEventHandler(LookUpEdit1_PopupOpened);
                    this.KeyDown += new KeyEventHandler(LookUpEdit1_KeyDown);
                    this.PopupOpened += new RoutedEventHandler(LookUpEdit1_PopupOpened);
                    // The editor is made read-only only for the listed values; all others keep the
                    // base editor's setting.
                    this.IsReadOnly = true;
                    // A new settings object is built on each Loaded and replaces any StyleSettings
                    // given in XAML, so for these values sorting and editable search text always
                    // apply.
                    var dt = new SearchLookUpEditStyleSettings()
                    {
                        AllowSorting = true,
                        IsTextEditable = true
                    };
                    this.StyleSettings = dt;
                    break;
            }
        }

        /// <summary>
        /// WPF does not call Dispose on controls, so the owning screen must call it. It removes the
        /// two editor handlers and the Loaded handler; removing a delegate that was never added
        /// does nothing, so it can run for any ShowTemplate value and more than once.
        /// </summary>
        public void Dispose()
        {
            this.KeyDown -= new KeyEventHandler(LookUpEdit1_KeyDown);
            this.PopupOpened -= new RoutedEventHandler(LookUpEdit1_PopupOpened);
            // With Loaded detached, the control no longer reapplies its template if it is shown
            // again after Dispose.
            Loaded -= new RoutedEventHandler(MyLookupEditControl_Loaded);
        }
    }
}
