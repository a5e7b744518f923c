// Written for MyLookUp.xaml.cs, whose markup is not in the source: the resources its code looks up
// (FindResource) are built here. Kept in code, not XAML, so that screens may name elements inside the
// popup templates they give a MyLookUp (a XAML-built class would forbid those names, MC3093).
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;

namespace AppControls
{
    public partial class MyLookUp
    {
        /// <summary>
        /// Resource keys that InitializeComponent registers, each mapped to its own new, empty
        /// ControlTemplate. ResourceDictionary.Add throws ArgumentException on a key it already
        /// holds, so every entry must stay unique and must not clash with the three select-all
        /// keys.
        /// </summary>
        private static readonly string[] PopupTemplateKeys =
        {
            "template_LookupEditCashBank",
            "template_LookupEditCashBankDetail",
            "template_LookupEditCashBankWithRec",
            "template_LookupEditJVSeries",
            "template_LookupJvWithoutExchSeries",
            "template_LookupEditSeries",
            "template_LookupEditNarration",
            "template_LookupEditBranch",
            "template_LookupEditBranch_MultipleSelect",
            "template_LookupEditZonal",
            "template_LookupEditZonalNew",
            "template_LookupEditRegion",
            "template_LookupEditFirmWithExch",
            "template_LookupEditClient",
            "template_LookupEditFamily",
            "template_LookupEditFamily_MultipleSelect",
            "template_LookupEditCountry",
            "template_LookupEditAcType",
            "template_LookupEditBankName",
            "template_LookupEditBankName_FromSetup",
            "template_LookupEditNormalBroksage",
            "template_LookupEditBankPledgeMaster",
            "template_LookupEditCommTurnover",
            "template_LookupEditClientScripBrok",
            "template_LookupEditAnalyst",
            "template_LookupEditSector",
            "template_LookupEditEpay",
            "template_LookupEditRegionMaster",
            "template_LookupEditCtclIp",
            "template_LookupEditCourier",
            "template_LookupEditIntroducer",
            "template_LookupEditTeamLeader",
            "template_LookupEditReference",
            "template_LookupEditRelationship",
            "template_LookupEditAnalystNew",
            "template_LookupEditProduct",
            "template_LookupEditSubGroup",
            "template_LookupExchBookSettle",
            "template_LookupFirmDetails",
            "template_LookupEditFirmDetails_MultipleSelect",
            "template_LookupDPDetails",
            "template_LookupEditScriException",
            "template_LookupEditDpCodeDpId",
            "template_LookupEditBranchHold",
            "template_LookupEditBranchHoldClear",
            "template_LookupEditExhBookSetInd",
            "template_LookupEditPurposeCode",
            "template_LookupEditPledgeDetails",
            "template_LookupEditAdvanceQueryCode",
            "template_InstClientTurnover",
            "template_LookupEditclientDelivery",
            "template_LookupInstTurnover",
            "template_lookupclientNotional",
            "template_lookupscriptNotional",
            "template_lookupstockNotional",
            "template_LookupFirmwitchExch",
            "template_LookupOnlyBranch",
            "template_Scriplist",
            "template_BenDpExports",
            "template_BenDpSingle",
            "template_MultiClientBodParam",
            "template_LookupScripDetails",
            "template_LookupClientDetails",
            "template_LookupCustodianDetails"
        };

        /// <summary>
        /// Fills this control's Resources. It first adds three select-all DataTemplates whose check
        /// boxes differ only in content (none, "_Select" and "_DeSelect"), then one blank
        /// ControlTemplate for each key in PopupTemplateKeys. It must run only once for each
        /// instance, because a second call would add the same keys again and throw.
        /// </summary>
        private void InitializeComponent()
        {
            Resources.Add("temp_CheckAll", SelectAllTemplate(null));
            Resources.Add("temp_CheckAllBranchMult", SelectAllTemplate("_Select"));
            Resources.Add("temp_UnCheckAllBranchMult", SelectAllTemplate("_DeSelect"));
            foreach (string key in PopupTemplateKeys)
                Resources.Add(key, new ControlTemplate());
        }

        /// <summary>
        /// Builds a DataTemplate whose visual tree is a single CheckBox, with its check and uncheck
        /// events wired to chkSelectAll_Checked and chkSelectAll_Unchecked. A null content leaves
        /// the check box with no label, as in "temp_CheckAll". Each call returns a new template, so
        /// the three resources never share one template object.
        /// </summary>
        private DataTemplate SelectAllTemplate(string content)
        {
            // A FrameworkElementFactory describes the element rather than creating it, so a new
            // CheckBox is built each time the template is applied.
            FrameworkElementFactory check = new FrameworkElementFactory(typeof(CheckBox));
            // Content is set only when one is given, so the unlabelled template leaves
            // ContentProperty with no local value.
            if (content != null)
                check.SetValue(ContentControl.ContentProperty, content);
            // The handlers are bound to this MyLookUp instance, so every check box made from the
            // template reports its events to the lookup that built the resource.
            check.AddHandler(ToggleButton.CheckedEvent, new RoutedEventHandler(chkSelectAll_Checked));
            check.AddHandler(ToggleButton.UncheckedEvent, new RoutedEventHandler(chkSelectAll_Unchecked));
            return new DataTemplate { VisualTree = check };
        }
    }
}
