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
        /// elements the XAML declares.
        /// </summary>
        private Uploader oUploader;
        private CheckBox chkSelectAll;
    }
}
