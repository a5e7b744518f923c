/*
 * Tears down the MarRiskMonitor control and defines the plain row types it uses for finance,
 * margin finance, notional and position data. Dispose works in a fixed sequence. It aborts the
 * three service clients and detaches their completion handlers. Then it clears and drops the data
 * collections, detaches UI event handlers, unbinds the combo boxes and grids, and empties the
 * layout containers down to LayoutRoot. The nested classes hold no logic. Each property reads and
 * writes its own private backing field.
 */
using System;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using DevExpress.Xpf.Core;
using DevExpress.Office.Utils;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.RichEdit;
using DevExpress.Office;
using DevExpress.Office.Model;
using DevExpress.Utils.Commands;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Preview;
using DevExpress.XtraReports.Parameters;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.UserDesigner;
using DevExpress.Xpf.DocumentViewer;
using AddonSvcs = FenraTo.QueryDataProxy;
using System.ServiceModel.Channels;
using DevExpress.Utils.Drawing;
using AddonServices = FenraTo.AddonProxy;
using AppControls;
using System.Reflection.Emit;
using System.Security.Cryptography;
using ICSharpCode.SharpZipLib.Zip;
using DevExpress.Data;
using System.ComponentModel;
using System.Xml.Serialization;
using DevExpress.Xpf.Controls;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for MarRiskMonitor.xaml
    /// </summary>

    public partial class MarRiskMonitor : BaseControl, IBaseControl
    {
        /// <summary>
        /// Releases everything the control holds so that service clients, bound data and visual
        /// children no longer reference it. Several controls are used without a null check: the
        /// grid, the grid view, the date and combo editors, and the layout groups. Those fields
        /// must still be set when Dispose runs. Dispose also nulls them, so it can run only once
        /// per instance.
        /// </summary>
        public void Dispose()
        {
            // The first service client is shut down before its completion handlers are removed.
            // The handlers are detached with new delegate instances, which works because C# event
            // removal matches delegates by target and method, not by reference.
            if (loSvc1 != null)
            {
                // ClientBase.Abort tears the channel down immediately instead of waiting for a
                // graceful Close. A faulted or busy client therefore does not block disposal.
                loSvc1.Abort();
                loSvc1.LD_MarginFundingriskfactorCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingriskfactorCompletedEventArgs>(loSvc1_LD_MarginFundingriskfactorCompleted);
                loSvc1.LD_DatatableCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(loSvc1_LD_DatatableCompleted);
                loSvc1.LD_MarginFundingriskfactorCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingriskfactorCompletedEventArgs>(loSvc1_LD_MarginFundingriskfactorCompleted);
                loSvc1.LD_MarginFundingBreakupCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);
                loSvc1.LD_MarginFundingSaveCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingSaveCompletedEventArgs>(loSvc1_LD_MarginFundingSaveCompleted);
                // The field is nulled only after all handlers are detached, because the removals
                // above still need the live client reference.
                loSvc1 = null;
            }
            

            // The query-data client gets the same treatment: abort, detach its exchange,
            // date-criteria and risk-factor completion handlers, then drop the reference.
            if (objService != null)
            {
                objService.Abort();
                objService.GetExchangeDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
                objService.getDateCriteriaCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDateCriteriaCompletedEventArgs>(objService_getDateCriteriaCompleted);
                objService.MarginFundingriskfactorCompleted -= new EventHandler<FenraTo.QueryDataProxy.MarginFundingriskfactorCompletedEventArgs>(objService_MarginFundingriskfactorCompleted);
                objService = null;
            }

            // The addon client uses two handler types. DownloadFileCompleted has its own generated
            // event args. OptionHistoryCompleted uses the plain AsyncCompletedEventArgs, so its
            // removal must use that delegate type to match.
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.DownloadFileCompleted -= new EventHandler<FenraTo.AddonProxy.DownloadFileCompletedEventArgs>(_AddonProxy_DownloadFileCompleted);
                _AddonProxy.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
                _AddonProxy = null;
            }

            // In each of these one-line statements only Clear is guarded by the null test. The
            // assignment to null after the semicolon always runs, so every listed collection ends
            // up null whether or not it was set.
            if (loMarRiskMonitorData != null) loMarRiskMonitorData.Clear(); loMarRiskMonitorData = null;
            if (loDates != null) loDates.Clear(); loDates = null;
            // These two fields are only dropped and not cleared, unlike the collections around
            // them.
            if (lotblldCboFirm1 != null) lotblldCboFirm1 = null;
            if (lotblldCboFirm != null) lotblldCboFirm = null;
            if (IlstCboFirm != null) IlstCboFirm.Clear(); IlstCboFirm = null;
            if (SelCri != null) SelCri.Clear(); SelCri = null;
            if (pics1 != null) pics1.Clear(); pics1 = null;
            if (loResult != null) loResult.Clear(); loResult = null;
            if (mContainer != null) mContainer.Clear(); mContainer = null;
            if (loNetStock != null) loNetStock.Clear(); loNetStock = null;
            if (loOsSettle != null) loOsSettle.Clear(); loOsSettle = null;
            if (loTaxes != null) loTaxes.Clear(); loTaxes = null;
            if (loPCSpanTotal != null) loPCSpanTotal.Clear(); loPCSpanTotal = null;
            if (loOsSettlement != null) loOsSettlement.Clear(); loOsSettlement = null;
            if (loFinance != null) loFinance.Clear(); loFinance = null;
            if (loMarfinance != null) loMarfinance.Clear(); loMarfinance = null;
            if (loMfnotional != null) loMfnotional.Clear(); loMfnotional = null;
            if (loFoposition != null) loFoposition.Clear(); loFoposition = null;
            if (loExSpantotal != null) loExSpantotal.Clear(); loExSpantotal = null;
            if (loSpanbreakup != null) loSpanbreakup.Clear(); loSpanbreakup = null;
            if (loCollateral != null) loCollateral.Clear(); loCollateral = null;
            if (loScripcollateral != null) loScripcollateral.Clear(); loScripcollateral = null;
            if (_lcSortedList != null) _lcSortedList.Clear(); _lcSortedList = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (loExp != null) loExp.Clear(); loExp = null;
            // The main grid is unbound here without a null check, so this line requires
            // grdMarRiskMonitor to still be set. It is unbound again and nulled further down
            // together with its columns and summaries.
            grdMarRiskMonitor.ItemsSource = null;

            // The upload helper's completed and error handlers are removed under a null guard, and
            // the field itself is nulled later with the other references.
            if (oUpload != null)
            {
                oUpload.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUpload_FileUploadCompleted);
                oUpload.UploadError -= new EventHandler<UploadErrorEventArgs>(oUpload_UploadError);
            }

            // Each checkbox below had its Loaded handler and its state-change handlers attached.
            // All of them are removed before the checkbox field is nulled further down.
            if (nchkEntireExchange != null)
            {
                nchkEntireExchange.Loaded -= new RoutedEventHandler(nchkEntireExchange_Loaded);
                nchkEntireExchange.Checked -= new RoutedEventHandler(nchkEntireExchange_Checked);
                nchkEntireExchange.Unchecked -= new RoutedEventHandler(nchkEntireExchange_Unchecked);
            }

            if (nchkAccruedInterest != null)
            {
                // The accrued-interest checkbox listens to the DevExpress EditValueChanged event
                // rather than Checked or Unchecked, so that is the handler detached here.
                nchkAccruedInterest.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(nchkAccruedInterest_EditValueChanged);
                nchkAccruedInterest.Loaded -= new RoutedEventHandler(this.nchkAccruedInterest_Loaded);
            }

            // These removals run without null checks and need the grid view, both date editors and
            // both combo boxes to still exist. The date editors' Validate events are removed with
            // handler methods named for LostFocus, which must be the same methods originally
            // attached.
            grvwMarRiskMonitor.RowDoubleClick -= new RowDoubleClickEventHandler(grvwMarRiskMonitor_RowDoubleClick);
            dtxtTransactiondate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtTransactiondate_LostFocus);
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboFirmnumber.KeyDown -= new KeyEventHandler(ccboFirmnumber_KeyDown);
            dtxtCashPayindate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtCashPayindate_LostFocus);

            // The mouse-move handler on the main grid is detached before the grid block below
            // nulls the grid.
            grdMarRiskMonitor.MouseMove -= new MouseEventHandler(grdMarRiskMonitor_MouseMove);

            if (nchkEntireFirmnumber != null)
            {
                nchkEntireFirmnumber.Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);
                nchkEntireFirmnumber.Checked -= new RoutedEventHandler(nchkEntireFirmnumber_Checked);
                nchkEntireFirmnumber.Unchecked -= new RoutedEventHandler(nchkEntireFirmnumber_Unchecked);
            }

            // The string and helper fields are dropped in bulk with chained assignments. Some of
            // these, such as lcXmlFileName, lcTaxes and myFlipper, are nulled again further down,
            // which has no further effect.
            p_Error = null;
            lcXmlFileName = null;
            tcClientcode = tcClientname = tcBranchcode = null;
            lcTotalNetValue = lcFinancialPos = lcTaxes = lcTotalOSSettlement = null;
            lcTotalPCSpanTotal = lcIudsstring = lcFirmstring = lcExcelFile = tcFormulatype = tcOption = lcFileName = lcFieldHeader = null;
            lcFirmcode = lcExchangecode = null;
            lcWord = lcColumnSummary = lcColumnVisible = lnColumnWidth = lcDataType = lcFieldName = null;
            lcStr = sRepHdr = tcOptionType = lcCudsstring = tcExchangeFilter = tcBackend = tcDbfalias = tcDatacriteria = null;
            app = null;
            myFlipper = null;
            nchkEntireExchange = null;
            nchkEntireFirmnumber = null;
            gcSMS = null;
            grdColumnGenerate = null;
            nchkAccruedInterest = null;
            gcSMS = null;
            oUpload = null;
            loMarZoom = null;
            lcStream = null;
            lcStreamReader = null;
            objSFD = null;

            dtxtCashPayindate = null;
            dtxtFOPayindate = null;
            dtxtTransactiondate = null;
            ntxtHaircut = null;
            ntxtlosspercentage = null;
            ntxtOssalesper = null;
            ntxtProfitpercentage = null;

            // For each combo box, the data context, items source and display/value member bindings
            // are cleared before the field is nulled. The control then no longer references the
            // lists it displayed.
            if (ccboExchange != null)
            {
                ccboExchange.DataContext = null;
                ccboExchange.ItemsSource = null;
                ccboExchange.DisplayMember = null;
                ccboExchange.ValueMember = null;
                ccboExchange = null;
            }

            if (ccboFirmnumber != null)
            {
                ccboFirmnumber.DataContext = null;
                ccboFirmnumber.ItemsSource = null;
                ccboFirmnumber.DisplayMember = null;
                ccboFirmnumber.ValueMember = null;
                ccboFirmnumber = null;
            }

            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = null;
                cboSelectionCriteria.ValueMember = null;
                cboSelectionCriteria = null;
            }

            // The summaries are cleared first, then the items source and columns. The grid view
            // field is nulled together with its grid, so neither reference outlives the other.
            if (grdMarRiskMonitor != null)
            {
                grdMarRiskMonitor.DataContext = null;
                grdMarRiskMonitor.TotalSummary.Clear();
                grdMarRiskMonitor.GroupSummary.Clear();
                grdMarRiskMonitor.ItemsSource = null;
                grdMarRiskMonitor.Columns.Clear();
                grdMarRiskMonitor = null;
                grvwMarRiskMonitor = null;
            }

            // The risk-factor grid is released in the same order as the main grid: data context,
            // total and group summaries, items source, columns, then the grid and its view fields.
            if (grdRiskFact != null)
            {
                grdRiskFact.DataContext = null;
                grdRiskFact.TotalSummary.Clear();
                grdRiskFact.GroupSummary.Clear();
                grdRiskFact.ItemsSource = null;
                grdRiskFact.Columns.Clear();
                grdRiskFact = null;
                grvwRiskFact = null;
            }

            // The remaining labels, editors, flippers and checkboxes are simply dereferenced. They
            // have no handlers or bindings that this method detaches.
            lblCashPayinDate = null;
            lblExchange = null;
            lblFirmnumber = null;
            lblFOPayinDate = null;
            lblHairCut = null;
            lblLoss = null;
            lblOSSales = null;
            lblProfit = null;
            lblTransactionDate = null;
            lcExcelFile = null;
            lcFinancialPos = null;
            lcTaxes = null;
            lcTotalNetValue = null;
            lcTotalOSSettlement = null;
            lcTotalPCSpanTotal = null;
            lcXmlFileName = null;
            myFlipper = null;
            lytgExchange = null;
            navCrud = null;
            ccboFirmnumber = null;
            chkcboSelect = null;
            dtxtEndDate = null;
            dtxtSapn = null;
            dtxtPOADt = null;
            dtxtStartDate = null;
            lblCrBalInt = null;
            lblEndDate = null;
            lblExclFO = null;
            lblIntAbove = null;
            lblSetoffBal = null;
            lblSetOffCash = null;
            lblSpan = null;
            lblStartDate = null;
            myFlipper1 = null;
            nchkCrBalInt = null;
            nchkSetoffBal = null;
            nchkSetOffCash = null;
            ntxtIntAbove = null;
            nchkExclFO = null;

            // The layout groups are emptied without null checks, so they must still be set.
            // Clearing Children detaches each child element from its parent panel before the group
            // reference is dropped.
            lyoutTop.Children.Clear();
            lyoutTop = null;

            // Groups with a header template have it cleared as well as their children, so the
            // template no longer stays attached to the group.
            lblSelectionCriteria.HeaderTemplate = null;
            lblSelectionCriteria.Children.Clear();
            lblSelectionCriteria = null;

            lytgFirmnumber.HeaderTemplate = null;
            lytgFirmnumber.Children.Clear();
            lytgFirmnumber = null;

            lytgAccruedInterest.HeaderTemplate = null;
            lytgAccruedInterest.Children.Clear();
            lytgAccruedInterest = null;

            layoutFlip1.Children.Clear();
            layoutFlip1 = null;

            layoutFlip.Children.Clear();
            layoutFlip = null;

            lyoutGrid.Children.Clear();
            lyoutGrid = null;

            lytGrpSelection.Children.Clear();
            lytGrpSelection = null;

            // LayoutRoot is emptied last because it contains the groups above. Its data context is
            // cleared first so no binding under it keeps the source alive.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

        /// <summary>
        /// Row type for a client's finance amounts. Each current amount (UnRelAmt, FinAmt, FOAmt)
        /// has a matching Till-prefixed counterpart stored in its own field. Unset amounts read as
        /// 0 and an unset ClientCode reads as null.
        /// </summary>
        public class tblfinance
        {
            private string mcClientCode;
            private double mnUnRelAmt;
            private double mnFinAmt;
            private double mnFOAmt;
            private double mnTillUnRelAmt;
            private double mnTillFinAmt;
            private double mnTillFOAmt;

            /// <summary>
            /// Identifies the client the amounts belong to. The setter stores any value, including
            /// null or empty, without validation.
            /// </summary>
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public double UnRelAmt
            {
                get { return mnUnRelAmt; }
                set { mnUnRelAmt = value; }
            }


            public double FinAmt
            {
                get { return mnFinAmt; }
                set { mnFinAmt = value; }
            }

            public double FOAmt
            {
                get { return mnFOAmt; }
                set { mnFOAmt = value; }
            }

            /// <summary>
            /// The Till-prefixed properties mirror the three amounts above but are stored
            /// separately. Setting one never changes its counterpart.
            /// </summary>
            public double TillUnRelAmt
            {
                get { return mnTillUnRelAmt; }
                set { mnTillUnRelAmt = value; }
            }

            public double TillFinAmt
            {
                get { return mnTillFinAmt; }
                set { mnTillFinAmt = value; }
            }

            public double TillFOAmt
            {
                get { return mnTillFOAmt; }
                set { mnTillFOAmt = value; }
            }
        }

        /// <summary>
        /// Row type for a client's margin finance: an unreleased amount, a margin balance and a
        /// Till-prefixed margin balance, plus the client code. It holds no logic. Values default to
        /// 0 and ClientCode to null.
        /// </summary>
        public class tblMarfinance
        {
            private string mcClientCode;
            private double mnUnRelAmt;
            private double mnMarginBalance;
            private double mnTillMarBal;

            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public double UnRelAmt
            {
                get { return mnUnRelAmt; }
                set { mnUnRelAmt = value; }
            }


            public double MarginBalance
            {
                get { return mnMarginBalance; }
                set { mnMarginBalance = value; }
            }

            /// <summary>
            /// TillMarBal is kept independently of MarginBalance. Neither property derives from or
            /// updates the other.
            /// </summary>
            public double TillMarBal
            {
                get { return mnTillMarBal; }
                set { mnTillMarBal = value; }
            }

        }

        /// <summary>
        /// Row type keyed by client, exchange, group and book-type code plus an integer settlement.
        /// It carries a single MFNotional amount. All four string keys default to null and the
        /// numbers to 0.
        /// </summary>
        public class tblMfnotional
        {
            private string mcClientCode;
            private string mcExchCode;
            private string mcGroupName;
            private string mcBooktypeCode;
            private int mnSettlement;
            private double mnMFNotional;

            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public string ExchCode
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            public string GroupName
            {
                get { return mcGroupName; }
                set { mcGroupName = value; }
            }

            public string BooktypeCode
            {
                get { return mcBooktypeCode; }
                set { mcBooktypeCode = value; }
            }

            /// <summary>
            /// Settlement is an int rather than a string, so callers filling this row must supply a
            /// parsed number.
            /// </summary>
            public int Settlement
            {
                get { return mnSettlement; }
                set { mnSettlement = value; }
            }

            public double MFNotional
            {
                get { return mnMFNotional; }
                set { mnMFNotional = value; }
            }
        }


        public partial class tblFoposition
        {
            /// <summary>
            /// Backing fields for a position row. Client, exchange, Vallan, transaction date,
            /// scrip, strike, option type and quantities each get a property below. mnGrsExposure
            /// and mnProLoss have no property in this declaration.
            /// </summary>
            private string mcClientCode;
            private string mcExchCode;
            private int mnVallan;
            /// <summary>
            /// A DateTime field defaults to DateTime.MinValue, so a row whose DtOfTran was never
            /// set reports that value rather than null.
            /// </summary>
            private DateTime mdDtOfTran;
            private string mcScripCode;
            /// <summary>
            /// StrikePrice and OptionType are plain fields with no link between them. A row may
            /// carry a strike of 0 and a null option type when they are not set.
            /// </summary>
            private double mnStrikePrice;
            private string mcOptionType;
            private string mcScripName;
            /// <summary>
            /// Quantities are stored as doubles, so GrossQty and NetQty can hold fractional values.
            /// Neither property checks the sign or the relation between the two.
            /// </summary>
            private double mnGrossQty;
            private double mnNetQty;
            private double mnNetValue;
            private double mnMarketRate;
            private double mnGrsExposure;
            private double mnProLoss;


            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public string ExchCode
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            public int Vallan
            {
                get { return mnVallan; }
                set { mnVallan = value; }
            }

            public DateTime DtOfTran
            {
                get { return mdDtOfTran; }
                set { mdDtOfTran = value; }
            }
            public string ScripCode
            {
                get { return mcScripCode; }
                set { mcScripCode = value; }
            }

            public double StrikePrice
            {
                get { return mnStrikePrice; }
                set { mnStrikePrice = value; }
            }

            public string OptionType
            {
                get { return mcOptionType; }
                set { mcOptionType = value; }
            }

            public string ScripName
            {
                get { return mcScripName; }
                set { mcScripName = value; }
            }

            public double GrossQty
            {
                get { return mnGrossQty; }
                set { mnGrossQty = value; }
            }

            public double NetQty
            {
                get { return mnNetQty; }
                set { mnNetQty = value; }
            }

            /// <summary>
            /// NetValue and MarketRate are stored as given; neither is computed from the quantities
            /// or from each other.
            /// </summary>
            public double NetValue
            {
                get { return mnNetValue; }
                set { mnNetValue = value; }
            }

            public double MarketRate
            {
                get { return mnMarketRate; }
                set { mnMarketRate = value; }
            }
        }
        
    }
}
