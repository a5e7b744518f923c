/*
 * Builds a basket breakup screen entirely in code and releases it again. InitializeComponent
 * creates a header row of date, search, upload and settlement inputs, then a basket grid and a
 * scrip detail grid stacked vertically. It wires editor and grid events to handlers in the other
 * parts of this class, which read and write the same fields. Dispose aborts each service proxy,
 * unhooks its completion handlers, detaches grid and search events, and then nulls every
 * reference. InitializeComponent must run before any of those handlers fires, and after Dispose
 * the grid fields are null, so no grid or editor event may be raised again.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using System.Windows.Interactivity;
using LD.Report;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using System.ServiceModel;
using System.Windows.Threading;
using System.IO.Compression;
using System.Data.SqlClient;
#region genutlity Uses
using System.Windows.Media.Converters;
using DevExpress.Xpf.Editors.Settings;
using Microsoft.Win32;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using Model;
using FenraTo.GeneralUtilities;
using FenraTo.SystemSupportProxy;
using FenraTo.DayToDayProxy;
using FenraTo.SystemSupport.TransactionUpload;
using Microsoft.VisualBasic.FileIO;
using FenraTo.ImportProxy;
using DevExpress.Xpf.Docking;
#endregion

namespace FenraTo.GeneralUtilities
{
    public partial class BasketBreakup : BaseControl
    {
        #region Controls
        // The controls InitializeComponent creates.
        private DateEdit dtTransaction, dtxtEnd;
        /// <summary>
        /// The shortage completion handler converts this editor's Text with Convert.ToInt32 into
        /// NSETTLEMENTNO for every auto-upload row, so text that is not an integer throws there.
        /// </summary>
        private SpinEdit spnSettle;
        /// <summary>
        /// When checked, a shortage result opens an Auto Trade Upload tab built from the selected
        /// rows; when unchecked, the returned zip bytes are offered for saving instead.
        /// </summary>
        private CheckEdit chkTradeUpload;
        /// <summary>
        /// The shortage completion handler disables its Generate button after any successful
        /// result.
        /// </summary>
        private ActionControl btnbasic;
        /// <summary>
        /// Each completion handler shown stops this timer on every path, including error and
        /// empty-result paths.
        /// </summary>
        private TimeFlipper myTimer;
        private DevExpress.Xpf.LayoutControl.LayoutItem layoutItem1, layoutItem4, lytmargin, lyTradeUpload, lyAucSett, lyBtns;
        private DevExpress.Xpf.LayoutControl.LayoutGroup lyGrid1, lyGrid2;
        private DevExpress.Xpf.LayoutControl.LayoutControl mainlayout;
        /// <summary>
        /// The basket grid is bound to a List&lt;ExchSpanMarginSC&gt;, and chkPickLTD_checked casts
        /// ItemsSource back to that type, so binding any other collection makes that cast throw.
        /// The scrip grid shows either ExchSpanMarginSC or TitanFin rows, depending on the option.
        /// </summary>
        private GridControl grdBasketBreakup, grdScripDet;
        /// <summary>
        /// AllowEditing is a column-wide setting, yet the basket view's ShowingEditor and
        /// CellValueChanged handlers set it from the Nselect of the row being edited. The last row
        /// touched therefore decides which columns are editable for every row.
        /// </summary>
        private EvraNex vwBasketBreakupPos, vwScripDet;
        /// <summary>
        /// Select hosts the select-all CheckEdit in its header template, and gcPickLTD creates a
        /// new CheckEdit for each cell from its template.
        /// </summary>
        private GridColumn Select, gcDateIll, gcGROUPNAME, gcExchBook, gcGROUPCODE, gcOpration, gcBookType, gcISINCode,
            gcSettlementNo, gcClientCodeMF, gcClientNameMF, gcFileType, gcPurchaseMargin, gcSaleMargin,
            gcCModDate, gcFilePercSelection, gcFileSelectionBasket, gcSSO3FileName, gcSSO3FileName1,
            gcSSO3FileName2, gcSSO3FileName3, gcDeliveryFileName, gcClientCode, gcClientName, gcMachineID,
            gcSolvaza, gcApproved, gcVarHairCut, gcdtCloseOut, gcdtOpening, gcPickLTD, gcMarketDate,
            gcResult, gcSampleFile;
        /// <summary>
        /// The edit settings are kept as fields so Dispose can reach them. cbFileType also has its
        /// ItemsSource cleared there.
        /// </summary>
        private TextEditSettings txtTrans, txtModDate, txtApproved, txtVarHairCut;
        private ComboBoxEditSettings cbFileType;
        private ButtonEditSettings ctxtPercFileName, ctxtFileName, ctxtSSO3FileName, ctxtSSO3FileName1, ctxtSSO3FileName2,
            ctxtSSO3FileName3, ctxtDeliveryFileName, ctxtgcClientCode;
        /// <summary>
        /// This extra button on the client code cells raises ButtonInfo_Click, separately from the
        /// default button used by the file columns.
        /// </summary>
        private DevExpress.Xpf.Editors.ButtonInfo ButtonInfo;
        #endregion

        #region InitializeComponent
        /// <summary>
        /// Builds the whole screen in code: a header row of date, search, upload and settlement
        /// inputs with the action buttons, then the basket grid and the scrip detail grid stacked
        /// vertically. The column array fixes the left-to-right column order in the basket grid, so
        /// insert new columns at the position they should appear.
        /// </summary>
        public void InitializeComponent()
        {
            dtTransaction = new DateEdit();
            layoutItem1 = new DevExpress.Xpf.LayoutControl.LayoutItem { Content = dtTransaction };

            dtxtEnd = new DateEdit();
            layoutItem4 = new DevExpress.Xpf.LayoutControl.LayoutItem { Content = dtxtEnd };

            MyButtonEdit txtDateSearch = new MyButtonEdit();
            txtDateSearch.Click += new MouseButtonEventHandler(DateSearchClick_Click);
            lytmargin = new DevExpress.Xpf.LayoutControl.LayoutItem { Content = txtDateSearch };

            chkTradeUpload = new CheckEdit();
            lyTradeUpload = new DevExpress.Xpf.LayoutControl.LayoutItem { Content = chkTradeUpload };

            spnSettle = new SpinEdit();
            lyAucSett = new DevExpress.Xpf.LayoutControl.LayoutItem { Content = spnSettle };

            btnbasic = new ActionControl();
            myTimer = new TimeFlipper();
            StackPanel pnlBtns = new StackPanel { Orientation = System.Windows.Controls.Orientation.Horizontal };
            pnlBtns.Children.Add(btnbasic);
            pnlBtns.Children.Add(myTimer);
            lyBtns = new DevExpress.Xpf.LayoutControl.LayoutItem { Content = pnlBtns };

            #region Basket Breakup Columns
            Select = new GridColumn();
            FrameworkElementFactory chkSelectAll = new FrameworkElementFactory(typeof(CheckEdit));
            chkSelectAll.AddHandler(BaseEdit.EditValueChangedEvent, new EditValueChangedEventHandler(nchkSelectAll_EditValueChanged));
            Select.HeaderTemplate = new DataTemplate { VisualTree = chkSelectAll };

            txtTrans = new TextEditSettings();
            gcDateIll = new GridColumn { EditSettings = txtTrans };
            gcGROUPNAME = new GridColumn();
            gcExchBook = new GridColumn();
            gcGROUPCODE = new GridColumn();
            gcOpration = new GridColumn();
            gcBookType = new GridColumn();
            gcISINCode = new GridColumn();
            gcSettlementNo = new GridColumn();
            gcClientCodeMF = new GridColumn();
            gcClientNameMF = new GridColumn();

            cbFileType = new ComboBoxEditSettings();
            gcFileType = new GridColumn { EditSettings = cbFileType };
            gcPurchaseMargin = new GridColumn();
            gcSaleMargin = new GridColumn();

            txtModDate = new TextEditSettings();
            gcCModDate = new GridColumn { EditSettings = txtModDate };

            ctxtPercFileName = new ButtonEditSettings();
            ctxtPercFileName.DefaultButtonClick += new RoutedEventHandler(ctxtPercFileName_DefaultButtonClick);
            gcFilePercSelection = new GridColumn { EditSettings = ctxtPercFileName };

            ctxtFileName = new ButtonEditSettings();
            ctxtFileName.DefaultButtonClick += new RoutedEventHandler(ctxtFileName_DefaultButtonClick);
            gcFileSelectionBasket = new GridColumn { EditSettings = ctxtFileName };

            ctxtSSO3FileName = new ButtonEditSettings();
            ctxtSSO3FileName.DefaultButtonClick += new RoutedEventHandler(ctxtSSO3FileName_DefaultButtonClick);
            gcSSO3FileName = new GridColumn { EditSettings = ctxtSSO3FileName };

            ctxtSSO3FileName1 = new ButtonEditSettings();
            ctxtSSO3FileName1.DefaultButtonClick += new RoutedEventHandler(ctxtSSO3FileName1_DefaultButtonClick);
            gcSSO3FileName1 = new GridColumn { EditSettings = ctxtSSO3FileName1 };

            ctxtSSO3FileName2 = new ButtonEditSettings();
            ctxtSSO3FileName2.DefaultButtonClick += new RoutedEventHandler(ctxtSSO3FileName2_DefaultButtonClick);
            gcSSO3FileName2 = new GridColumn { EditSettings = ctxtSSO3FileName2 };

            ctxtSSO3FileName3 = new ButtonEditSettings();
            ctxtSSO3FileName3.DefaultButtonClick += new RoutedEventHandler(ctxtSSO3FileName3_DefaultButtonClick);
            gcSSO3FileName3 = new GridColumn { EditSettings = ctxtSSO3FileName3 };

            ctxtDeliveryFileName = new ButtonEditSettings();
            ctxtDeliveryFileName.DefaultButtonClick += new RoutedEventHandler(ctxtDeliveryFileName_DefaultButtonClick);
            gcDeliveryFileName = new GridColumn { EditSettings = ctxtDeliveryFileName };

            ButtonInfo = new DevExpress.Xpf.Editors.ButtonInfo();
            ButtonInfo.Click += new RoutedEventHandler(ButtonInfo_Click);
            ctxtgcClientCode = new ButtonEditSettings();
            ctxtgcClientCode.Buttons.Add(ButtonInfo);
            gcClientCode = new GridColumn { EditSettings = ctxtgcClientCode };

            gcClientName = new GridColumn();
            gcMachineID = new GridColumn();
            gcSolvaza = new GridColumn();

            txtApproved = new TextEditSettings();
            gcApproved = new GridColumn { EditSettings = txtApproved };

            txtVarHairCut = new TextEditSettings();
            gcVarHairCut = new GridColumn { EditSettings = txtVarHairCut };

            gcdtCloseOut = new GridColumn();
            gcdtOpening = new GridColumn();

            gcPickLTD = new GridColumn();
            FrameworkElementFactory chkPickLTD = new FrameworkElementFactory(typeof(CheckEdit));
            chkPickLTD.AddHandler(FrameworkElement.LoadedEvent, new RoutedEventHandler(chkPickLTD_Loaded));
            chkPickLTD.AddHandler(BaseEdit.EditValueChangedEvent, new EditValueChangedEventHandler(chkPickLTD_EditValueChanged));
            gcPickLTD.CellTemplate = new DataTemplate { VisualTree = chkPickLTD };

            gcMarketDate = new GridColumn();
            gcResult = new GridColumn();
            gcSampleFile = new GridColumn();
            #endregion

            vwBasketBreakupPos = new EvraNex();
            vwBasketBreakupPos.CellValueChanged += new CellValueChangedEventHandler(vwBasketBreakupPos_CellValueChanged);
            vwBasketBreakupPos.ShowingEditor += new ShowingEditorEventHandler(vwBasketBreakupPos_ShowingEditor);

            grdBasketBreakup = new GridControl { View = vwBasketBreakupPos };
            grdBasketBreakup.CurrentItemChanged += new CurrentItemChangedEventHandler(grdBasketBreakup_CurrentItemChanged);
            foreach (GridColumn column in new GridColumn[] {
                Select, gcDateIll, gcGROUPNAME, gcExchBook, gcGROUPCODE, gcOpration, gcBookType, gcISINCode,
                gcSettlementNo, gcClientCodeMF, gcClientNameMF, gcFileType, gcPurchaseMargin, gcSaleMargin,
                gcCModDate, gcFilePercSelection, gcFileSelectionBasket, gcSSO3FileName, gcSSO3FileName1,
                gcSSO3FileName2, gcSSO3FileName3, gcDeliveryFileName, gcClientCode, gcClientName, gcMachineID,
                gcSolvaza, gcApproved, gcVarHairCut, gcdtCloseOut, gcdtOpening, gcPickLTD, gcMarketDate,
                gcResult, gcSampleFile })
            {
                grdBasketBreakup.Columns.Add(column);
            }

            lyGrid1 = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lyGrid1.Children.Add(grdBasketBreakup);

            vwScripDet = new EvraNex();
            grdScripDet = new GridControl { View = vwScripDet };
            lyGrid2 = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lyGrid2.Children.Add(grdScripDet);

            DevExpress.Xpf.LayoutControl.LayoutGroup lyHeader = new DevExpress.Xpf.LayoutControl.LayoutGroup { Orientation = System.Windows.Controls.Orientation.Horizontal };
            lyHeader.Children.Add(layoutItem1);
            lyHeader.Children.Add(layoutItem4);
            lyHeader.Children.Add(lytmargin);
            lyHeader.Children.Add(lyTradeUpload);
            lyHeader.Children.Add(lyAucSett);
            lyHeader.Children.Add(lyBtns);

            mainlayout = new DevExpress.Xpf.LayoutControl.LayoutControl { Orientation = System.Windows.Controls.Orientation.Vertical };
            mainlayout.Children.Add(lyHeader);
            mainlayout.Children.Add(lyGrid1);
            mainlayout.Children.Add(lyGrid2);

            Content = mainlayout;
        }
        #endregion

        #region Dispose Control
        /// <summary>
        /// Can run more than once. Every proxy and control is null-checked and then nulled, so a
        /// second call finds nothing left to release.
        /// </summary>
        public void Dispose()
        {
            // Each proxy follows the same order: Abort first, then unhook its completion handlers,
            // then drop the reference. WCF Abort tears the channel down at once without waiting,
            // and unlike Close it does not throw on a faulted channel, so it is the right call
            // during teardown.
            if (loService != null)
            {
                loService.Abort();
                // Unhooking keeps any late async completion from calling back into this closing
                // screen and keeps the proxy from holding the screen alive.
                loService.getMTCClientListCompleted -= new EventHandler<getMTCClientListCompletedEventArgs>(loService_getMTCClientListCompleted);
                // A null proxy makes the block above skip on a second Dispose call.
                loService = null;
            }

            // This proxy serves several unrelated lookups. Any new Completed event subscribed on
            // it must also be removed here.
            if (AddonProxy != null)
            {
                AddonProxy.Abort();
                // The completion handlers shown already detach themselves when they run, and
                // removing a delegate that is no longer subscribed does nothing, so repeating the
                // removal here is harmless.
                AddonProxy.ShortageTradeFileScCompleted -= new EventHandler<ShortageTradeFileScCompletedEventArgs>(AddonProxy_ShortageTradeFileScCompleted);
                AddonProxy.getArbitrialCloseOutCompleted -= new EventHandler<getArbitrialCloseOutCompletedEventArgs>(AddonProxy_getArbitrialCloseOutCompleted);
                AddonProxy.GetSolvazaScripCompleted -= new EventHandler<GetSolvazaScripCompletedEventArgs>(AddonProxy_GetSolvazaScripCompleted);
                AddonProxy.getBasketBreakupCompleted -= new EventHandler<getBasketBreakupCompletedEventArgs>(AddonProxy_getBasketBreakupCompleted);
                AddonProxy.GetCommodityDeliverySCCompleted -= new EventHandler<GetCommodityDeliverySCCompletedEventArgs>(AddonProxy_GetCommodityDeliverySCCompleted);
                AddonProxy.GetHavalaCopySCCompleted -= new EventHandler<GetHavalaCopySCCompletedEventArgs>(AddonProxy_GetHavalaCopySCCompleted);
                AddonProxy.ProductStockMovementCompleted -= new EventHandler<ProductStockMovementCompletedEventArgs>(AddonProxy_ProductStockMovementCompleted);
                AddonProxy.NoDmtDeliverySCCompleted -= new EventHandler<NoDmtDeliverySCCompletedEventArgs>(AddonProxy_NoDmtDeliverySCCompleted);
                // The completion handlers also set AddonProxy to null after a successful result,
                // so this block is skipped whenever that has already happened.
                AddonProxy = null;
            }

            // The remaining proxies follow the same Abort, unhook and null pattern, each with only
            // its own completion events.
            if (mClientDt != null)
            {
                mClientDt.Abort();
                mClientDt.GetInstitutionalClientCompleted -= new EventHandler<GetInstitutionalClientCompletedEventArgs>(mClientDt_GetInstitutionalClientCompleted);
                mClientDt = null;
            }

            if (mClient != null)
            {
                mClient.Abort();
                mClient.getImportExchangeTransdateCompleted -= new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
                mClient.getCloseOutTranDateCompleted -= new EventHandler<getCloseOutTranDateCompletedEventArgs>(mClient_getCloseOutTranDateCompleted);
                mClient.ImportExchangeCompleted -= new EventHandler<ImportExchangeCompletedEventArgs>(mClient_ImportExchangeCompleted);
                mClient = null;
            }

            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.CheckTradeRoleCompleted -= new EventHandler<CheckTradeRoleCompletedEventArgs>(loWebSrv_CheckTradeRoleCompleted);
                loWebSrv = null;
            }

            // Only the handlers listed here are detached. The grid and view references are cleared
            // further down.
            if (vwBasketBreakupPos != null)
            {
                vwBasketBreakupPos.KeyDown -= new KeyEventHandler(vwBasketBreakupPos_KeyDown);
                vwBasketBreakupPos.ShowingEditor -= new ShowingEditorEventHandler(vwBasketBreakupPos_ShowingEditor);
            }

            // The search window can outlive this screen, so its events are unhooked before the
            // reference is dropped.
            if (search != null)
            {
                search.Closed -= new EventHandler(search_Closed);
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
                search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            }
            // objTradeUpload is the auto upload screen created in the shortage handler; only this
            // reference is dropped here.
            objTradeUpload = null;
            frmSearch = null;
            lstSett = null;
            mSearchBox = null;
            // Only the last CheckEdit held in mCheckEdit is unhooked here. Other pick-LTD cell
            // editors created from the template still carry the handlers hooked in
            // InitializeComponent.
            if (mCheckEdit != null)
            {
                // chkPickLTD_Loaded removes its own Loaded subscription, so removing it again here
                // changes nothing if it already ran.
                mCheckEdit.Loaded -= new RoutedEventHandler(chkPickLTD_Loaded);
                mCheckEdit.EditValueChanged -= new EditValueChangedEventHandler(chkPickLTD_EditValueChanged);
                mCheckEdit = null;
            }
            // The select-all handler loops over _ExchSpanMar without a null check, so that header
            // checkbox must not change after this point.
            _ExchSpanMar = null;
            _listSettlementEntity = null;
            _MainClientDetails = null;
            loSampleFiles = null;
            btnbasic = null;
            ButtonInfo = null;
            lstFileType = null;
            // cbFileType gets its own block because it is the only settings object whose
            // ItemsSource is cleared before the reference is dropped.
            if (cbFileType != null)
            {
                // Clearing the combo's item source releases the file-type list before the settings
                // object is dropped.
                cbFileType.ItemsSource = null;
                cbFileType = null;
            }
            if (grdBasketBreakup != null)
            {
                // The row source is detached before the columns are cleared, so the grid no longer
                // holds the bound rows once the columns are gone.
                grdBasketBreakup.ItemsSource = null;
                grdBasketBreakup.Columns.Clear();
                grdBasketBreakup = null;
            }

            // The scrip grid is released the same way as the basket grid: rows first, then
            // columns, then the reference.
            if (grdScripDet != null)
            {
                grdScripDet.ItemsSource = null;
                grdScripDet.Columns.Clear();
                grdScripDet = null;
            }
            chkTradeUpload = null;
            generateCol = null;
            // The remaining assignments only drop references, so the garbage collector can reclaim
            // the controls, settings and cached lists. None of them needs any ordering.
            ColumnWidth = ColumnVisible = ColumnSummary = DataType = null;
            // Dropping these settings also drops their DefaultButtonClick delegates, which are not
            // removed one by one.
            ctxtSSO3FileName3 = ctxtSSO3FileName2 = ctxtSSO3FileName1 = ctxtSSO3FileName = ctxtPercFileName = ctxtgcClientCode = ctxtFileName = ctxtDeliveryFileName = null;
            dtTransaction = dtxtEnd = null;
            FieldName = FieldHeader = fileName = null;
            Select = gcdtCloseOut = gcDeliveryFileName = gcDateIll = gcCModDate = gcClientNameMF = gcClientName = gcClientCodeMF = gcClientCode = gcBookType = gcApproved = null;
            gcVarHairCut = gcSSO3FileName3 = gcISINCode = gcSolvaza = gcGROUPNAME = gcGROUPCODE = gcFileType = gcFileSelectionBasket = gcFilePercSelection = gcExchBook = gcdtOpening = null;
            gcSSO3FileName2 = gcSSO3FileName1 = gcSSO3FileName = gcSettlementNo = gcSaleMargin = gcResult = gcPurchaseMargin = gcPickLTD = gcOpration = gcMarketDate = gcMachineID = gcSampleFile = null;
            layoutItem1 = layoutItem4 = lytmargin = lyTradeUpload = lyBtns = null;
            lcSpanInterestOnFile = lcSql = null;

            lstTemp = null;
            lyGrid1 = lyGrid2 = null;
            mainlayout = null;
            modgrid = null;
            myTimer = null;
            OptionName = null;
            // This null only comes after the search events were unhooked above, so the order of
            // the two steps is kept.
            search = null;
            searchFilter = null;

            tcBrCode = tcBuysellType = tcClientCode = tcClientName = tcFilepath = null;
            tcInstrumentType = tcInternalClientCode = tcNetBrokRate = tcScripCode = tcTransactionCode = null;

            txtApproved = txtModDate = txtTrans = txtVarHairCut = null;
            // The views are nulled last, after their grids, and after the basket view's handlers
            // were detached earlier in Dispose.
            vwBasketBreakupPos = vwScripDet = null;
        }
        #endregion
    }
}
