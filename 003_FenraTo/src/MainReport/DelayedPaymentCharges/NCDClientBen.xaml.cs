/*
 * Shows NCD client benefit rows from the main reports service in a grid and can export them to
 * Excel. The constructor wires the toolbar's refresh, export and info actions, builds the grid
 * columns and fills the shortcut list, with export disabled until data arrives. A refresh creates
 * a service client, subscribes to its completion event and starts the asynchronous call. The
 * completion handler unpacks the result, binds the grid and enables export. Dispose aborts any
 * open clients, detaches the handler and clears the grid and layout.
 */
using DevExpress.Xpf.Core;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using Model;
using TalteTra;

namespace FenraTo.MainReport.DelayedPaymentCharges
{
    /// <summary>
    /// Interaction logic for NCDClientBen.xaml
    /// </summary>
    public partial class NCDClientBen : BaseControl, IBaseControl
    {
        /// <summary>
        /// A new instance is created on each refresh, and the completion handler and Dispose detach
        /// from whichever instance is current.
        /// </summary>
        MainReportsServiceClient webSrv = null;
        AddonServiceClient mOptionHistory = null;
        SearchBox grdColumnGenerate = null;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Holds the unpacked service result, of which only the first entry is read as report rows.
        /// </summary>
        List<ListContainer> mList = null; 

        #region Constructor

        public NCDClientBen()
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            btnBasic.RefreshFunc = () => { RefreshClick(); return true; };
            btnBasic.ExportToExcelFunc = () => { ExcelClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            // Export stays off until a successful load binds rows to the grid.
            btnBasic.EnableButton(ButtonType.Export, false);
            GridColumnGenerator();
            ShortCutBind();

        }

        #endregion Constructor

        #region Methods

        private void GridColumnGenerator()
        {
            // Clearing first leaves the grid with only the six columns generated below.
            grNCDClientBen.Columns.Clear();
            grdColumnGenerate = new SearchBox();
            // The pipe-separated lists match by position, so the sixth entry of each describes
            // StkFactor, which has width 100 and type N4 while the other columns use C.
            lcFieldHeader = "Client Code|Client Name|Branch Code|Scrip Code|Scrip Name|Stk Factor";
            lcFieldName = "ClientCode|ClientName|BranchCode|ScripCode|ScripName|StkFactor";
            lnColumnWidth = "100|200|100|100|200|100";
            lcDataType = "C|C|C|C|C|N4|";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|";
            lcColumnSummary = "N|N|N|N|N|N|";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grNCDClientBen, "", false, "", ""); 
        }

        public string GetTitle()
        {
            return "NCD Client Benefit";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return grNCDClientBen;
            }
        }

        public void Dispose()
        {
            // With no refresh yet, webSrv is null and only the cleanup below runs.
            if (webSrv != null)
            {
                webSrv.Abort();
                webSrv.getNCDClientBenCompleted -= new EventHandler<getNCDClientBenCompletedEventArgs>(webSrv_getNCDClientBenCompleted);
            }
            webSrv = null;
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            lcFieldHeader = lcFieldName = lnColumnWidth = lcDataType = lcColumnVisible = lcColumnSummary = sRepHdr = lcStr = null;
            if (mList != null) mList.Clear();
            mList = null;
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;
            // Each layout container is emptied before its reference is dropped.
            layOutBtn.Children.Clear();
            layOutBtn = null;
            btnBasic = null;
            _CurrActionControl = null;
            lytGrpGrid.Children.Clear(); 
            lytGrpGrid = null;
            if (grNCDClientBen != null)
            {
                grNCDClientBen.DataContext = null;
                grNCDClientBen.TotalSummary.Clear();
                grNCDClientBen.GroupSummary.Clear();
                grNCDClientBen.ItemsSource = null;
                grNCDClientBen.Columns.Clear();
            }
            grViewNCDClientBen = null;
            grNCDClientBen = null;
            lyOutCtrl.DataContext = null;
            lyOutCtrl.Children.Clear();
            lyOutCtrl = null;
            this.Content = null;
        }

        private void RefreshClick()
        {
            // IsLoading stays true until the completion handler resets it.
            IsLoading = true;
            webSrv = ServiceFactory.CreateMainReportsClient();
            webSrv.getNCDClientBenCompleted += new EventHandler<getNCDClientBenCompletedEventArgs>(webSrv_getNCDClientBenCompleted);
            // No user state is passed with the call.
            webSrv.getNCDClientBenAsync(null);
        }

        private void ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Records the export in the option history; this call is asynchronous and its result
            // isn't awaited here.
            mOptionHistory.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - NCD Client Benefit - Excel Click", 2101, null);
            GridControl gr = grNCDClientBen; 
            sRepHdr = "NCD Client Benefit : " + CurrentCompany.FinancialYear;
            // The returned string is a message for the user, and an empty one means nothing is
            // shown.
            lcStr = ExportToExcel.ExportDataGrid(gr, "NCDClientBen.xml", "NCDClientBen", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, (Control)null);
            // The "99~" and "01~" markers are removed before the message is displayed.
            if (lcStr != "") MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each entry holds an action, its key combination and a description for the shortcut
            // grid.
            List<tbllds> tm = new List<tbllds>();
            tm.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            tm.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(tm, true);
        }

        #endregion Methods

        #region Events

        #region Retrieve NCD Client Benefit

        private void webSrv_getNCDClientBenCompleted(object sender, getNCDClientBenCompletedEventArgs e)
        {
            // Resetting the flag first clears the loading state even when the call fails.
            IsLoading = false;
            // The handler detaches itself because each refresh subscribes on a newly created
            // client.
            webSrv.getNCDClientBenCompleted -= new EventHandler<getNCDClientBenCompletedEventArgs>(webSrv_getNCDClientBenCompleted);
            mList = new List<ListContainer>();
            // The grid is bound only when both calls return true; otherwise it keeps its earlier
            // rows and export keeps its earlier state.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList, true, "", ""))
            {
                // The first container's ListItem is unpacked again into NCDClientBen model rows.
                grNCDClientBen.ItemsSource = DeCompressor.Execute<List<Model.NCDClientBen>>(mList[0].ListItem, "");
                btnBasic.EnableButton(ButtonType.Export, true);
            }
        }

        #endregion Retrieve NCD Client Benefit

        #endregion Events

    }
}
