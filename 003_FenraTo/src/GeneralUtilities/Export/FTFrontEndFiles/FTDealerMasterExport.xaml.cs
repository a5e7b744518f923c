/*
 * Builds the screen that exports dealer master data. The constructor binds a new parameter object
 * as the DataContext, seeded with the option name and the current time. For every option but one,
 * it also builds the grid columns and starts an asynchronous master-details request, whose result
 * arrives in a completion handler. It then maps the option name to a grid report code, loads
 * masters, wires buttons and shortcuts, and may run a role check. Any exception in these steps is
 * logged rather than rethrown.
 */
#pragma warning disable 108
#pragma warning disable 114

using System;
using System.Windows;
using System.Windows.Media.Animation;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.Xpf.Editors;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Validation;
using System.Collections.Generic;
using Model;
using TalteTra;
using System.Windows.Controls.Primitives;
using System.Data.OleDb;
using FenraTo.DayToDayProxy;
using System.IO.Compression;
using ICSharpCode.SharpZipLib.Zip;
using System.ServiceModel;


using System.Security.Cryptography;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.WindowsUI;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Grid.HitInfo;
using System.Windows.Controls;
using System.Windows;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using System.Management;
using DevExpress.Xpf.DocumentViewer;
using FenraTo.DayToDayProxy;
namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    public partial class FTDealerMasterExport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Typed view of the DataContext; because the getter uses "as", it returns null whenever
        /// the DataContext holds some other type, and setting it replaces the XAML binding source.
        /// </summary>
        public Model.ClientDealerMappingParamSC _ReportData
        {
            get
            {
                return this.DataContext as Model.ClientDealerMappingParamSC;
            }
            set
            {
                this.DataContext = value;
            }
        }
        #region Declaration Variables
        private string[] _Exchanges;
        private string[] _Values;
        /// <summary>
        /// Created only in the constructor and only when the option is not the excluded one, so it
        /// can remain null for that option.
        /// </summary>
        private UtilityServiceProxy.UtilityServiceClient loService = null;
        private QueryDataProxy.QuanevoDataServiceClient objQuanevo = null;
        private DayToDayProxy.DayToDayServiceClient locontract = null;
        private CheckEdit nchkDealerSelection = null;
        private CheckEdit nchkModifiedData = null;
        /// <summary>
        /// This cast runs as a field initializer, before the constructor body, so a failure here is
        /// not caught by the constructor's try block.
        /// </summary>
        private App app = (App)System.Windows.Application.Current;
        private SearchBox grdColumnGenerate = null;
        private SaveFileDialog objSFD = null;
        List<Model.getExchangemaster> lstExchange = null;
        List<Model.GetProductMaster> lstProduct = null;
        List<Model.GetMarRiskMonitor> lstProductClassification = null;
        List<Model.GetMarRiskMonitor> lstSegment = null;
        List<Model.VersionControl> mVersion = null;
        List<tbllds> lstShortcutInfo = null;
        List<Model.GetBranchMaster> _listBranch = null;
        List<Model.GetFirmMaster> _listFirm = null;
        List<Model.clsZipFile> _loClsZip = null;  
        List<Model.FTDelMastEntity> _FTDelMastEntity = null;
        List<Model.ListContainer> lstFTDealerMaster = null;
        List<Model.getSettlementMaster> _listSettlementEntity = null;
        List<Model.BTSTDetailsSC> _lstBTSTDtls = null;

        /// <summary>
        /// Unlike the other lists, this one starts empty rather than null.
        /// </summary>
        List<SelectCrit>  ob= new List<SelectCrit>();

        private bool IsSingleExchange = false;
        List<Model.tblld> lstsequence = null;
        string strRoleName = string.Empty;
        List<Model.GetMarRiskMonitor> SelCri = null;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        List<Model.ListContainer> mContainer = null;
        string strInnerQuery = string.Empty;
        string strMainFilter = string.Empty;
        string lcFirmcode = string.Empty;
        string strFirmNumList = string.Empty;
        string strExchNumList = string.Empty;
        string lcFirmstring = string.Empty;
        string tcStartclientcode = string.Empty;
        List<Model.clsZipFile> result = null;
        string tcFilepath = string.Empty;
        string tcExportcriteria = string.Empty;
        string tcFilename = string.Empty;
        string strReoprtHeader = string.Empty;

        string lcStr = string.Empty;
        #endregion
        public FTDealerMasterExport(string OptionName)
        {
            try
            {
                InitializeComponent();

                // The login-date layout is made visible only for this one licence value; otherwise
                // it keeps the visibility set in the XAML.
                if (app.lcLicVal == "UTI-000001")
                    lytloginDate.Visibility = Visibility.Visible;

                // The bound object is created and assigned first, and later steps such as
                // SetDefault read and fill it through _ReportData.
                _ReportData = new Model.ClientDealerMappingParamSC { NUSERDEFINED7 = 1 };
                _ReportData.COPTION = OptionName;
                _ReportData.SystemDate = DateTime.Now;
                _CurrActionControl = navCrud;
                SetDefault();
                // For this option, both the column generation and the master-details request are
                // skipped, so loService_GetMasterDetailsCompleted never runs.
                if (OptionName != "brAsianCERCF1684")
                {
                    OmnesysGridColumnGenerator();
                    loService = ServiceFactory.CreateUtilityServiceClient();
                    // The handler is attached before the asynchronous call starts, so the
                    // completion cannot fire without a listener.
                    loService.GetMasterDetailsCompleted += new EventHandler<UtilityServiceProxy.GetMasterDetailsCompletedEventArgs>(loService_GetMasterDetailsCompleted);
                    loService.GetMasterDetailsAsync(null);
                }
                // Each option selects one report code, for example "brexrupee2830" gives "1015".
                // The checks are independent ifs, but the option names differ, so at most one
                // matches; an unlisted option leaves ReportCode at its default.
                if (OptionName == "brexrupee2824")
                {
                    this.grvwDelMastExportr.ReportCode = "1013";
                }
                if (OptionName == "brexrupee2830")
                {
                    this.grvwDelMastExportr.ReportCode = "1015";
                }
                if (OptionName == "brTradeLABSF2966")
                {
                    this.grvwDelMastExportr.ReportCode = "1083";
                }
                if (OptionName == "brexrupee2826")
                {
                    this.grvwDelMastExportr.ReportCode = "1016";
                } if (OptionName == "br_4qt12dtru2992")
                {
                    this.grvwDelMastExportr.ReportCode = "1094";
                }
                LoadMasters();
                ButtonFuncCall();
                ShortCutBind();
                // strRoleName starts empty, so CheckRole runs only if one of the preceding calls
                // has set it by this point.
                if (strRoleName != string.Empty)
                {
                    CheckRole();
                }

            }
            catch (Exception ex)
            {
                // Logs the message, stack trace and current method name, which is ".ctor" for a
                // constructor. The control is still created, though possibly only partly
                // initialised.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
