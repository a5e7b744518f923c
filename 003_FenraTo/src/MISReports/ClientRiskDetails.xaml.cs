#region Using Directives

using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo;
using FenraTo.CustomControl;
using Model;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

#endregion Using Directives

namespace FenraTo.MISReports
{
    public partial class ClientRiskDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Search box shared by the screen's lookups, created in code rather than declared with the
        /// other controls.
        /// </summary>
        private SearchBox _mbrowseBox;
        /// <summary>
        /// Template, risk ID and template-detail lists share one element type but are held apart so
        /// each can be filled and bound on its own.
        /// </summary>
        private List<GetClientRiskTemplate> _listTemplateCode;
        private List<ListContainer> _listClientDetails;
        private List<GetClientRiskTemplate> _listRiskID;
        private List<GetClientRiskTemplate> _listRiskTempDetails;
        private List<GetMarginType> _listMargin;
        /// <summary>
        /// Two lists of the same client row type; keep them separate, since one replacing the other
        /// would lose whichever set the grid is not showing.
        /// </summary>
        private List<getClientlisttable> _listSearch;
        private List<getClientlisttable> _listMain;
        /// <summary>
        /// Uploader and the select-all check box are kept here because they are not among the
        /// layout fields below.
        /// </summary>
        private Uploader oUploader;
        private CheckBox chkSelectAll;

        internal DevExpress.Xpf.LayoutControl.LayoutControl LayoutRoot;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytSlecttion;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup grpEntireClient;
        /// <summary>
        /// Each CheckEdit in this group is followed by the lookup or combo it goes with, covering
        /// zone, region, branch, family, sub-group, team, introducer, relationship manager and
        /// dealer; keep the pairs together when adding a level.
        /// </summary>
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireZone;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblZone;
        internal DevExpress.Xpf.Editors.ComboBoxEdit cbcZone;
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireRegion;
        internal MyLookUp lookUpRegion;
        internal DevExpress.Xpf.Editors.CheckEdit chkBranchSelection;
        internal MyLookUp leBrancCode;
        internal DevExpress.Xpf.Editors.CheckEdit chkFamilySelection;
        internal MyLookUp lookupFamily;
        internal DevExpress.Xpf.Editors.CheckEdit chkSubGroupSelection;
        internal LookUpEdit lookupSubFamily;
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireTeam;
        internal LookUpEdit lookUpTeamLeader;
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireIntroducer;
        internal LookUpEdit lookUpIntroducer;
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireRelation;
        internal LookUpEdit lookUpRelation;
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireDealer;
        internal LookUpEdit lookUpDealer;
        /// <summary>
        /// These three check boxes have no lookup of their own, unlike the selection pairs above.
        /// </summary>
        internal DevExpress.Xpf.Editors.CheckEdit chkIgswProv;
        internal DevExpress.Xpf.Editors.CheckEdit chkEntireClient;
        internal DevExpress.Xpf.Editors.CheckEdit chkRecAddClient;
        internal MyButtonEdit btnBasic;
        internal MyLookUp leCldetails;
        internal DevExpress.Xpf.Editors.ComboBoxEdit ccboRiskTemplateCode;
        internal Operations crud;
        internal MyPager myPager;
        /// <summary>
        /// Paged client grid; every column below is followed by the editor settings that decide how
        /// its cell is edited.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridControl gcProductRiskID;
        internal EvraNex grProductRiskID;
        /// <summary>
        /// Row-selection column, separate from the settings columns after it.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridColumn colSelect;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkNCELECT;
        internal DevExpress.Xpf.Grid.GridColumn colClientcode;
        internal DevExpress.Xpf.Grid.GridColumn colRiskTemplatecode;
        internal DevExpress.Xpf.Grid.GridColumn colRiskID;
        internal DevExpress.Xpf.Grid.GridColumn colRiskIDName;
        /// <summary>
        /// Margin type is picked from a combo, so cell values must match the items loaded into it.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridColumn colMarginType;
        internal DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings MarginTypeEdit;
        /// <summary>
        /// Benefit, ignore-margin, order-allowed and holding flags use check editors, so these
        /// columns hold true or false per client.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridColumn colM2MProfBene;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkM2MProfitBenefit;
        internal DevExpress.Xpf.Grid.GridColumn colM2MLossBenefit;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkM2MLossBenefit;
        internal DevExpress.Xpf.Grid.GridColumn colBookProfitBenefit;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkBookedProfitBenefit;
        internal DevExpress.Xpf.Grid.GridColumn colBookLossBenefit;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkBookLossBenefit;
        internal DevExpress.Xpf.Grid.GridColumn colIngoreSpanMargin;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkIngoreSpanMargin;
        internal DevExpress.Xpf.Grid.GridColumn colIngoreDervExpoMargin;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkIngoreDervExpoMargin;
        internal DevExpress.Xpf.Grid.GridColumn colMarginOrderAllowed;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkMarginOrderAllowed;
        internal DevExpress.Xpf.Grid.GridColumn colDeliveryOrderAllowed;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcchkDeliveryOrderAllowed;
        internal DevExpress.Xpf.Grid.GridColumn colPOA;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcPOA;
        internal DevExpress.Xpf.Grid.GridColumn colBEN;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcBEN;
        internal DevExpress.Xpf.Grid.GridColumn colCollat;
        internal DevExpress.Xpf.Editors.Settings.CheckEditSettings gcCollat;
        /// <summary>
        /// Percentage and top-up columns use text editors, so any limit on their range is not set
        /// by these declarations.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridColumn colAddMarginPerc;
        internal DevExpress.Xpf.Editors.Settings.TextEditSettings gctxtAddMarginPerc;
        internal DevExpress.Xpf.Grid.GridColumn colMarginPercent;
        internal DevExpress.Xpf.Editors.Settings.TextEditSettings gctxtMarginPercent;
        internal DevExpress.Xpf.Grid.GridColumn colDeliveryPercent;
        internal DevExpress.Xpf.Editors.Settings.TextEditSettings gctxtDeliveryPercent;
        internal DevExpress.Xpf.Grid.GridColumn colTopUpPerSpan;
        internal DevExpress.Xpf.Editors.Settings.TextEditSettings gctxtTopUpPerSpan;
        internal DevExpress.Xpf.Grid.GridColumn colTopUpPerExposure;
        internal DevExpress.Xpf.Editors.Settings.TextEditSettings gctxtTopUpPerExposure;
    }
}
