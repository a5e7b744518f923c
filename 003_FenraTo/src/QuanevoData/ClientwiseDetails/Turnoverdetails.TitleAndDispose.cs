/*
 * Filters the client search list by a letter or digit choice and maps two check boxes onto the
 * exchange combo and the strike-turnover flag. It also picks the window title, first-tab header
 * and initial focus control from the OptionName code, and releases everything on Dispose.
 * OptionName is the shared state that GetTitle and DefaultFocusableControl branch on, so it must
 * be set before either is used. Dispose aborts each service client before removing its completion
 * handlers, removes control event handlers while the controls still exist, and only then nulls
 * fields and controls.
 */
using AppControls;
using DevExpress.Xpf.EditStrategy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using LDMModels = Model;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.CodeView;
using DevExpress.Xpf.Charts;
using DevExpress.Printing.Core;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Docking.VisualElements;
using Model;
using DevExpress.Xpf.Accordion;
using DevExpress.Data.Summary;
using DevExpress.Printing;
using TalteTra;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class Turnoverdetails : BaseControl, IBaseControl
    {

        /// <summary>
        /// Reads the chosen filter from the sender's Content text and replaces
        /// mSearchBox.ItemsSource with a new list sorted by FIBSACCT. "All" and "Refresh" show
        /// every client, "0-9" shows non-letter starts, and any other text is used as a prefix.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            var lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            // IsOKClick is set to true on every filter choice, before any branch runs.
            this.IsOKClick = true;
            if (lcFilter == "All" || lcFilter == "Refresh")
            {
                var orderable = this._ClientUDS.OrderBy(p => p.FIBSACCT);
                mSearchBox.ItemsSource = orderable.ToList();
            }
            else if (lcFilter == "0-9")
            {
                // Keeps entries whose first character code falls outside 65–90, the ASCII range
                // 'A' to 'Z'. For example, "A123" gives 65 and is dropped, "9XYZ" gives 57 and is
                // kept, and "a12" gives 97 and is also kept. This branch takes Substring(0, 1), so
                // it relies on each FIBSACCT having at least one character.
                var result = from p in this._ClientUDS
                             let x = new
                             {
                                 p = p,
                                 i = System.Convert.ToInt32(p.FIBSACCT.Substring(0, 1).ToCharArray().First())
                             }
                             where x.i < 65 || x.i > 90
                             orderby x.p.FIBSACCT
                             select x.p;
                mSearchBox.ItemsSource = result.ToList();
            }
            else
            {
                // StartsWith(string) compares case-sensitively using the current culture, so a
                // filter of "B" matches "B01" but not "b01".
                var orderable = this._ClientUDS.Where(p => p.FIBSACCT.StartsWith(lcFilter)).OrderBy(p => p.FIBSACCT);
                mSearchBox.ItemsSource = orderable.ToList();
            }
        }
        /// <summary>
        /// A checked chkExch disables the exchange combo, and an unchecked one enables it again.
        /// Convert.ToBoolean returns false for a null NewValue, so a cleared box also enables the
        /// combo.
        /// </summary>
        private void CheckEdit_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (System.Convert.ToBoolean(e.NewValue))
                cboExch.IsEnabled = false;
            else
                cboExch.IsEnabled = true;
        }
        /// <summary>
        /// The mapping is inverted: a checked box stores 0 in tnTurnonStrike, and an unchecked or
        /// null value stores 1.
        /// </summary>
        private void chkOptTurnover_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (System.Convert.ToBoolean(e.NewValue))
                this._Turnover.tnTurnonStrike = 0;
            else
                this._Turnover.tnTurnonStrike = 1;
        }
        private void mBROWGenrater_GridDoubleClickHandler(int SelectedRecordNo) { }

        /// <summary>
        /// Clears _Title, then for the five known OptionName codes sets the title and renames the
        /// first tab. An unknown code returns an empty string and leaves the header as it was. The
        /// first item of TabControl must exist and be a DXTabItem, or the cast fails.
        /// </summary>
        public string GetTitle()
        {
            this._Title = string.Empty;
            if (this.OptionName == "brClientWise208")
            {
                this._Title = "Client Wise Turnover Details";
                ((DevExpress.Xpf.Core.DXTabItem)(this.TabControl.Items[0])).Header = "Client Wise Turnover Details - Main Window";
            }
            else if (this.OptionName == "brStockExcha175")
            {
                this._Title = "Exchange Wise Turnover Details";
                ((DevExpress.Xpf.Core.DXTabItem)(this.TabControl.Items[0])).Header = "Exchange Wise Turnover Details - Main Window";
            }
            else if (this.OptionName == "brScripWiseD265")
            {
                this._Title = "Company Wise Turnover Details";
                ((DevExpress.Xpf.Core.DXTabItem)(this.TabControl.Items[0])).Header = "Company Wise Turnover Details - Main Window";
            }
            else if (this.OptionName == "brCglobal1469")
            {
                // Here the tab header drops the "Client Global" prefix that the title carries.
                this._Title = "Client Global Bill Details + Ledger Details";
                ((DevExpress.Xpf.Core.DXTabItem)(this.TabControl.Items[0])).Header = "Bill Details + Ledger Details - Main Window";
            }
            else if (this.OptionName == "brVyajBadlaS2680")
            {
                // For this code the header equals the title, without the "- Main Window" suffix
                // the other codes add.
                this._Title = "SEBI MTF Report";
                ((DevExpress.Xpf.Core.DXTabItem)(this.TabControl.Items[0])).Header = "SEBI MTF Report";
            }
            return this._Title;
        }



        #region IDisposable Members
        /// <summary>
        /// Chooses the control that takes focus first: chkExch for brCglobal1469, dtTrans for
        /// brVyajBadlaS2680, and dtStart for every other code. OptionName must be non-null here
        /// because Equals is called on it, and Dispose sets it to null.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (this.OptionName.Equals("brCglobal1469"))
                    return this.chkExch;
                else if (this.OptionName == "brVyajBadlaS2680")
                    return this.dtTrans;
                else
                    return this.dtStart;
            }
        }

        /// <summary>
        /// Declared with new, so it hides the base member, and a call made through a
        /// BaseControl-typed reference does not reach this method. Each client block first checks
        /// for null, so a client that was never created is skipped.
        /// </summary>
        public new void Dispose()
        {
            if (this.mClient != null)
            {
                // Abort ends the client at once, and the Completed handlers are removed right
                // after so that pending asynchronous replies do not call back into a control whose
                // fields are nulled below.
                this.mClient.Abort();
                this.mClient.getTurnovrClientCompleted -= new EventHandler<getTurnovrClientCompletedEventArgs>(mClient_getTurnovrClientCompleted);
                this.mClient.getClientTurnplusbrokCompleted -= new EventHandler<getClientTurnplusbrokCompletedEventArgs>(mClient_getClientTurnplusbrokCompleted);
                this.mClient.getDosClientTurnplusbrokCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDosClientTurnplusbrokCompletedEventArgs>(mClient_getDosClientTurnplusbrokCompleted);
                this.mClient.getDematClientCompleted -= new EventHandler<getDematClientCompletedEventArgs>(mClient_getDematClientCompleted);
                this.mClient.getSEBIMTFClientlistCompleted -= new EventHandler<getSEBIMTFClientlistCompletedEventArgs>(mClient_getSEBIMTFClientlistCompleted);
                this.mClient.SebimtfclientreportCompleted -= new EventHandler<SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
                this.mClient.getAccountaddressCompleted -= new EventHandler<getAccountaddressCompletedEventArgs>(mClient_getAccountaddressCompleted);
                this.mClient = null;
            }


            // ReportDataProxy is a separate client carrying its own
            // getDosClientTurnplusbrokCompleted event, distinct from the one on mClient.
            if (this.ReportDataProxy != null)
            {
                this.ReportDataProxy.Abort();
                this.ReportDataProxy.getDosClientTurnplusbrokCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosClientTurnplusbrokCompletedEventArgs>(ReportDataProxy_getDosClientTurnplusbrokCompleted);
                this.ReportDataProxy = null;
            }

            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.Abort();
                _loReportProgressServiceClient.getSebiMtfCompleted -= new EventHandler<getSebiMtfCompletedEventArgs>(_loReportProgressServiceClient_getSebiMtfCompleted);
                // PdfGeneratedCountReceived is a static event on ServiceFactory and keeps a
                // reference to this control until it is removed. It is only removed when
                // _loReportProgressServiceClient is non-null.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);              
                _loReportProgressServiceClient = null;
            }

            // ReportClientDematConf has only its two events removed here; the field itself is
            // nulled further down.
            if (this.ReportClientDematConf != null)
            {
                this.ReportClientDematConf.OkClickEvent -= new System.EventHandler(this.ReportClientDematConf_OkClickEvent);
                this.ReportClientDematConf.UDSClickEvent -= new System.EventHandler(this.ReportClientDematConf_UDSClickEvent);
            }

            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.Abort();
                this.mOptionHistory = null;
            }

            // _MasterProxy is aborted and unhooked here, but it is set to null only in the
            // field-clearing list below.
            if (this._MasterProxy != null)
            {
                this._MasterProxy.Abort();
                this._MasterProxy.getProductMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getProductMasterCompletedEventArgs>(_MasterProxy_getProductMasterCompleted);
            }

            // These removals must come before the controls are set to null, since a -= on a null
            // field would throw. Of these controls, only chkOptTurnover and chkExch are
            // null-checked first.
            this.cboAccount.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.cboAccount_SelectedIndexChanged);
            this.cboOutput.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.cboOutput_SelectedIndexChanged);
            this.mSearchBox.RadioButtonChecked -= new System.EventHandler(this.mSearchBox_RadioButtonChecked);
            this.mSearchBox.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
            this.mSearchBox.Closed -= new System.EventHandler(this.mSearchBox_Closed);
            this.mBROWGenrater.GridDoubleClickHandler -= new AppControls.SearchBox.GridRowSelected(this.mBROWGenrater_GridDoubleClickHandler);
            if (this.chkOptTurnover != null)
                this.chkOptTurnover.EditValueChanged -= new EditValueChangedEventHandler(this.chkOptTurnover_EditValueChanged);
            if (this.chkExch != null)
                this.chkExch.EditValueChanged -= new EditValueChangedEventHandler(this.CheckEdit_EditValueChanged);
            this.ctxtAccCode.LostFocus -= new System.Windows.RoutedEventHandler(this.ctxtAccCode_LostFocus);
            // DownloadEngine's handler is removed here, before the engine itself is dropped near
            // the end.
            this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            // From here on, fields and named controls are released. Combos and grids get their
            // ItemsSource cleared before the reference is dropped, which detaches the bound
            // collections.
            this._listFinancialSorting = null;
            this.OptionCalledFor = null;
            this.OptionName = null;
            this._Title = null;
            this.BrCode = null;
            this._TurnoverGrid = null;
            this._Turnover = null;
            this._PrintOptionsSC = null;
            this.ReportClientDematConf = null;
            this.dxWindow = null;
            this._listClients = null;
            this.mSearchBox = null;
            this.mGridGenrater = null;
            this.mBROWGenrater = null;
            this.btnOk = null;
            this.myActionCtrl = null;
            this._ClientUDS = null;
            this._MasterProxy = null;
            this._product = null;
            this.cboAccount.ItemsSource = null;
            this.cboAccount = null;
            this.cboExch.ItemsSource = null;
            this.cboExch = null;
            this.cboOutput.ItemsSource = null;
            this.cboOutput = null;
            this.cboProduct.ItemsSource = null;
            this.cboProduct = null;
            this.cboSort.ItemsSource = null;
            this.cboSort = null;
            this.ccboIncludeCriteria.ItemsSource = null;
            this.ccboIncludeCriteria = null;
            this.chkDetRpt = null;
            this.chkExch = null;
            this.chkOptTurnover = null;
            this.ctxtAccCode = null;
            this.ctxtAccount = null;
            this.dtEnd = null;
            this.dtFin = null;
            this.dtFoEnd = null;
            this.dtFoStart = null;
            this.dtMkt = null;
            this.dtStart = null;
            this.dtTrans = null;
            this.dtVar = null;
            this.grdtblCollateral.ItemsSource = null;
            this.grdtblCollateral = null;
            this.grdtblFundedstkmtm.ItemsSource = null;
            this.grdtblFundedstkmtm = null;
            this.grdtblSebimtf.ItemsSource = null;
            this.grdtblSebimtf = null;
            this.grdtblTdaysell.ItemsSource = null;
            this.grdtblTdaysell = null;
            this.grdTurnover.ItemsSource = null;
            this.grdTurnover = null;
            this.layoutgroup2 = null;
            this.layoutgroup3 = null;
            this.lGropDate = null;
            this.lstSele = null;
            this.LyGrpTurnovr = null;
            this.lyinclude = null;
            this.lyRiskPer = null;
            this.LytChkExch = null;
            this.lytDetRep = null;
            this.LytEndDt = null;
            this.LytExchComb = null;
            this.LytFinDt = null;
            this.LytFoFrom = null;
            this.LytFoTo = null;
            this.LytGrpSebiMtf = null;
            this.lytlookCombo = null;
            this.LytMaktDt = null;
            this.lytOptTurnover = null;
            this.lytOutput = null;
            this.lytProd = null;
            this.LytSort = null;
            this.LytStartDt = null;
            this.LytTranDt = null;
            this.LytVarDt = null;
            this.lyValFact = null;
            this.spnRiskPer = null;
            this.spnValFact = null;
            this.tblCollateral = null;
            this.tblFundedstkmtm = null;
            this.tblSebimtf = null;
            this.tblTdaysell = null;
            this.tblTurnover = null;
            // tnClieAngleselection is reset to 0 rather than null.
            this.tnClieAngleselection = 0;
            this.DuplexExpStatus = null;
            this.AccountCode = null;
            this.dtFundDt = null;
            this.dtSqOffDt = null;
            this.lcColorStyle = null;
            this.lcExcelName = null;
            this.lcExcelSheetName = null;
            this.lcFieldname = null;
            this.lcStr = null;
            this.sRepHdr = null;
            // Setting Content to null removes the control's visual content.
            this.Content = null;
            this.DownloadEngine = null;
            this.fileDialog = null;
            this._EmailLogStatus = null;
        }
        #endregion
    }
}
