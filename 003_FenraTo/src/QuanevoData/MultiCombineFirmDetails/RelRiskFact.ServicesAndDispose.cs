/*
 * Handles the results of two asynchronous service calls that fill the exchange and firm pickers,
 * the pay-in date editors and saved settings. It also supplies a fixed title and a default focus
 * control, and tears the control down on disposal. Both result handlers unsubscribe themselves
 * from objService before reading anything, so each runs once per subscription. Dispose aborts the
 * service clients and detaches service and editor event handlers first. It then empties and nulls
 * the lists, resets the numeric option fields, and unbinds the grid, combos and layout groups
 * before dropping their references.
 */
#region Using Directives

using Model;

using AppControls;

using DevExpress.Xpf.Grid;


using TalteTra;

using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Accordion;
using FenraTo.QueryDataProxy;
using Microsoft.VisualBasic;
using System.Windows;
using Win = System.Windows;
using System.Windows.Interactivity;
using System.Collections.Generic;
using System;
using System.Data.SqlClient;
using System.Windows.Input;
using System.Windows.Controls;
using System.Windows.Threading;
using DevExpress.XtraReports;
using FenraTo.QuanevoData;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using System.Windows.Markup;


#endregion

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
   /// <summary>
    /// Usercontrol to display the RelRiskFact Details
    /// </summary>
    public partial class RelRiskFact : BaseControl 
    {
        
        #region RelRiskFact serviceOperation

        /// <summary>
        /// complieted event of servie method "GetExchangeDetails"
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objService_GetExchangeDetailsCompleted(object sender, QueryDataProxy.GetExchangeDetailsCompletedEventArgs e)
        {
            // The loading flag is cleared before the result is checked, so the busy state ends
            // even when the call failed.
            IsLoading = false;
            mContainer = new List<ListContainer>();
            // Detaching here makes the handler one-shot; a later exchange-details request has to
            // attach it again before calling the service or its result is ignored.
            objService.GetExchangeDetailsCompleted -= new EventHandler<QueryDataProxy.GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
            // When DeCompressor.Execute returns false nothing below runs, so the pickers and date
            // editors keep whatever they showed before.
            if ((DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer)))
            {

                // The container is read by position: slot 0 exchanges, slot 1 firms, slot 2 dates
                // and an optional slot 3 settings dictionary. A container with fewer than three
                // slots throws an index error here or in the lines below.
                _listExchange = DeCompressor.Execute<List<ExchangeMaster>>(mContainer[0].ListItem);
                // CODE is used both as the shown text and as the value, so the selected values are
                // the exchange codes themselves.
                ccboExchange.ItemsSource = _listExchange;
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                // Every exchange starts selected, so the default criteria cover all exchanges.
                ccboExchange.SelectAllItems();

                // Firms follow the same pattern as exchanges, keyed on CUSERFIRMCODE for both text
                // and value.
                _listFirm = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[1].ListItem);
                ccboFirmnumber.ItemsSource = _listFirm;
                ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                ccboFirmnumber.SelectAllItems();
                
                // The loop has no break, so when several firms match the current company the last
                // match wins. For codes A, B, A with Firmnumber A, index 2 ends up selected. With
                // no match, the selection left by SelectAllItems stands.
                for (int i = 0; i <= _listFirm.Count - 1; i++)
                {
                    if (_listFirm[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        ccboFirmnumber.SelectedIndex = i;
                    }
                    
                }
                // Only the first date row is read; an empty list throws here.
                loDates = DeCompressor.Execute<List<tblDates>>(mContainer[2].ListItem);
                // The strings must match dd/MM/yyyy exactly, with two-digit day and month and a
                // four-digit year; any other shape makes ParseExact throw FormatException. The
                // en-GB culture fixes day-before-month reading regardless of the machine culture.
                dtxtCashPayindate.EditValue = DateTime.ParseExact(loDates[0].CASHPAYINDATE, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                dtxtFOPayindate.EditValue = DateTime.ParseExact(loDates[0].FOPAYINDATE, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Slot 3 is optional and read only when present and non-null. The earlier slots
                // are not guarded this way.
                if (mContainer != null && mContainer.Count > 3 && mContainer[3] != null && mContainer[3].ListItem != null)
                {
                    // The settings slot is deserialized with ServerSerialization rather than
                    // DeCompressor. The as cast yields null when the payload is not a
                    // Dictionary<string, string>, and AssignSetting then receives null.
                    IDictionary<string, string> dictShortcut = (ServerSerialization.Client.Deserialize(mContainer[3].ListItem) as Dictionary<string, string>);
                    AssignSetting(dictShortcut);
                }
            }
        }

        /// <summary>
        /// completed event of service method "GetDates"
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objService_GetDatesCompleted(object sender, QueryDataProxy.GetDatesCompletedEventArgs e)
        {
            // Like the exchange handler, this one detaches itself first, so each GetDates request
            // needs a fresh subscription.
            objService.GetDatesCompleted -= new EventHandler<QueryDataProxy.GetDatesCompletedEventArgs>(objService_GetDatesCompleted);
            // Default dates are applied only when ErrorHandle reports no error and a stream
            // actually came back; otherwise the date editors keep their current values.
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && e.Result.ZipStream != null)
            {                               
                // The as cast turns a payload of any other type into null, which is then passed to
                // setDefDate.
                IDictionary<string, string> GetDatestring = (ServerSerialization.Client.Deserialize(e.Result.ZipStream) as Dictionary<string, string>);
                setDefDate(GetDatestring);
            }
        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Returns a fixed caption that does not depend on loaded data or selections.
        /// </summary>
        public string GetTitle()
        {
            return "Stock Limit Risk Monitoring";
        }

        /// <summary>
        /// Focus defaults to the transaction date editor; after Dispose has run, this field is null
        /// and the property returns null.
        /// </summary>
        public Win.Controls.Control DefaultFocusableControl
        {
            get
            {
                return dtxtTransactiondate;
            }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Call this once only. The layout groups near the end are dereferenced without null checks
        /// and are null after the first call, so a second call throws NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            if (objService != null)
            {
                // Aborting comes before handler removal, and both come before any control is
                // nulled, so no completion handler is left attached to reach the controls released
                // below.
                objService.Abort();
                // Removing a handler that is not attached is a no-op for .NET events. The
                // GetExchangeDetails and GetDates handlers may already have detached themselves,
                // and removing them again here is harmless.
                objService.SaveStockLimitFileCompleted -= new EventHandler<SaveStockLimitFileCompletedEventArgs>(objService_SaveStockLimitFileCompleted);
                objService.RelRiskFactBreakupCompleted -= new EventHandler<RelRiskFactBreakupCompletedEventArgs>(objService_RelRiskFactBreakupCompleted);
                objService.RelRiskFactCompleted -= new System.EventHandler<FenraTo.QueryDataProxy.RelRiskFactCompletedEventArgs>(objService_RelRiskFactCompleted);
                objService.GetExchangeDetailsCompleted -= new EventHandler<QueryDataProxy.GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
                objService.GetDatesCompleted -= new EventHandler<QueryDataProxy.GetDatesCompletedEventArgs>(objService_GetDatesCompleted);
            }
            objService = null;
            // The second client, loWeb, is aborted as well and then released whether or not it
            // existed.
            if (loWeb != null)
                loWeb.Abort();
            loWeb = null;
            // Editor and check-box handlers are detached while the controls are still referenced;
            // nulling the fields first would make these lines throw.
            nspnClTypeforComp.EditValueChanged -= new EditValueChangedEventHandler(nspnClTypeforComp_EditValueChanged);
            nspnBDRCode.EditValueChanged -= new EditValueChangedEventHandler(nspnBDRCode_EditValueChanged);
            nspnProdTypeforComp.EditValueChanged -= new EditValueChangedEventHandler(nspnProdTypeforComp_EditValueChanged);
            nspnClientCategory.EditValueChanged -= new EditValueChangedEventHandler(nspnClientCategory_EditValueChanged);
            dtxtTransactiondate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtTransactiondate_LostFocus);
            ccboExchange.KeyDown -= new KeyEventHandler(ccboExchange_KeyDown);
            ccboFirmnumber.KeyDown -= new KeyEventHandler(ccboFirmnumber_KeyDown);
            dtxtCashPayindate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtCashPayindate_LostFocus);
            grvwRelRiskFact.RowDoubleClick -= new RowDoubleClickEventHandler(grvwRelRiskFact_RowDoubleClick);
            cboSelectionCriteria.PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
            sDelayedPayCharges.OkClickRaised -= new EventHandler(sDelayedPayCharges_OkClickRaised);
            nchkEntireFirmnumber.Checked -= new RoutedEventHandler(nchkEntireFirmnumber_Checked);
            nchkEntireFirmnumber.Unchecked -= new RoutedEventHandler(nchkEntireFirmnumber_Unchecked);
            nchkDelayPayChrg.Loaded -= new RoutedEventHandler(nchkDelayPayChrg_Loaded);
            nchkAccruedInterest.Loaded -= new RoutedEventHandler(nchkAccruedInterest_Loaded);
            nchkEntireExchange.Loaded -= new RoutedEventHandler(nchkEntireExchange_Loaded);
            nchkEntireFirmnumber.Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);
            nchkAccruedInterest.EditValueChanged -= new EditValueChangedEventHandler(nchkAccruedInterest_EditValueChanged);
            dtxtTransactiondate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtTransactiondate_LostFocus);


            // Text options and criteria strings are dropped here; they carry no state that later
            // code in this method reads.
            CsvFileName = null;
            tcDematfilter = null;
            lc_Option = null;
            lcXmlFileName = null;
            p_Error = null;
            tcBranchcode = null;
            tcClientname = null;
            tcClientcode = null;
            // Each list is emptied with Clear before its field is nulled. Clear empties the shared
            // list object itself, so anything else still holding the same list sees it empty.
            if (_listCriteria != null)
                _listCriteria.Clear();
            _listCriteria = null;
            if (loDates != null)
                loDates.Clear();
            loDates = null;
            if (SelCri != null)
                SelCri.Clear();
            SelCri = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (mList != null)
                mList.Clear();
            mList = null;
            if (FillRelRiskFact != null)
                FillRelRiskFact.Clear();
            FillRelRiskFact = null;
            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;
            if (_listParam != null)
                _listParam.Clear();
            _listParam = null;
            if (lstFields != null)
                lstFields.Clear();
            lstFields = null;
            // _listExchange and _listFirm are the combos' ItemsSource, so clearing them here
            // empties those pickers before their bindings are removed further down.
            if (_listExchange != null)
                _listExchange.Clear();
            _listExchange = null;
            if (_listFirm != null)
                _listFirm.Clear();
            _listFirm = null;
            // Numeric option fields go back to zero and the boolean client-category flag to false,
            // the same values a freshly built control would hold.
            tnBentopoolcharge = 0.00;
            tnIntercharge = 0.00;
            tnOffmarket = 0.00;
            tnInpercentage = 0;
            tnBothside = 0;
            tnPerscriponlyonce = 0;
            tnExcludePOA = 0;
            tnAngleselection = 0;
            tnHaircut = 0.00;
            tnlosspercentage = 0.00;
            tnProfitpercentage = 0.00;
            tnExcludevb = 0;
            tlCategoryclient = false;
            tnIgnorespan = 0;
            tnClearbalance = 0;
            tnOssalesper = 0.00;
            tnClearStocks = 0;
            tnBalancemargin = 0;
            tnProductgroup = 0;
            tnClitypeusd = 0;
            tnProdtypeusd = 0;
            tnBdrcodeusd = 0;
            tnClicatusd = 0;
            tnChargeInterest = 0;
            tnCreditInterest = 0;
            tnExcludefo = 0;
            tnSetoff = 0;
            tnDpCharges = 0;
            tnChargeabove = 0.00;
            tnSchemeper = 0.00;
            strValue = null;
            lcFirmstring = null;
            lcCudsstring = null;
            lcIudsstring = null;
            tcExchangeFilter = null;
            tcDbfalias = null;
            tcDatacriteria = null;
            tcBackend = null;
            lcHaircut = null;
            lcProfitPer = null;
            lcLossPer = null;
            lcEndDate = null;
            lcStartDate = null;
            lcFOPayinDate = null;
            lcCashPayinDate = null;
            lcTransactionDate = null;
            lcIgnoreMaxPos = null;
            lcBalMargin = null;
            lcClearFinBalance = null;
            lcIgnoreSpan = null;
            lcCategoryClient = null;
            lcProductGroup = null;
            lcClearStock = null;
            lcOssalesper = null;
            lcFirmString = null;
            lcExchangeString = null;
            lcAccruedInterest = null;
            nchkDelayPayChrg = null;
            nchkAccruedInterest = null;
            nchkEntireFirmnumber = null;
            nchkEntireExchange = null;

            // The grid is unbound step by step: data context, summaries, rows and columns. The
            // null check lets this part run even when the grid was never created.
            if (grdRelRiskFact != null)
            {
                grdRelRiskFact.DataContext = null;
                grdRelRiskFact.TotalSummary.Clear();
                grdRelRiskFact.GroupSummary.Clear();
                grdRelRiskFact.ItemsSource = null;
                grdRelRiskFact.Columns.Clear();
            }
            grdRelRiskFact = null;
            grvwRelRiskFact = null;

            // The selection-criteria combo and both checked combos are unbound the same way.
            // DisplayMember and ValueMember are reset alongside the source so no member path
            // outlives the data.
            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = null;
                cboSelectionCriteria.ValueMember = null;
            }
            cboSelectionCriteria = null;

            if (ccboExchange != null)
            {
                ccboExchange.DataContext = null;
                ccboExchange.ItemsSource = null;
                ccboExchange.DisplayMember = null;
                ccboExchange.ValueMember = null;
            }
            ccboExchange = null;

            if (ccboFirmnumber != null)
            {
                ccboFirmnumber.DataContext = null;
                ccboFirmnumber.ItemsSource = null;
                ccboFirmnumber.DisplayMember = null;
                ccboFirmnumber.ValueMember = null;
            }
            ccboFirmnumber = null;
            // loRelMarZoom and sDelayedPayCharges are disposed but their fields are not nulled.
            // sDelayedPayCharges had its OkClickRaised handler removed earlier, before this
            // Dispose call.
            if (loRelMarZoom != null)
            {
                loRelMarZoom.Dispose();
            }
            if (sDelayedPayCharges != null)
                sDelayedPayCharges.Dispose();
            // The zoom host's content is cleared so the hosted element is detached before the host
            // reference is dropped.
            if (dxFinZoom != null)
                dxFinZoom.Content = null;
            dxFinZoom = null;
            // The date editors, labels, text boxes and spinners are released only by nulling their
            // fields; their handlers were already removed above.
            dtxtFOPayindate = null;
            dtxtCashPayindate = null;
            dtxtTransactiondate = null;
            lblProfit = null;
            lblLoss = null;
            lblOSSales = null;
            lblHairCut = null;
            lblSelectionCriteria = null;
            lblFOPayinDate = null;
            lblCashPayinDate = null;
            lblTransactionDate = null;
            ntxtHaircut = null;
            ntxtOssalesper = null;
            ntxtlosspercentage = null;
            ntxtProfitpercentage = null;
            navCrud = null;
            myFlipper = null;
            nchkCrBalInt = null;
            nchkSetoffBal = null;
            ntxtIntAbove = null;
            ntxtIntAbove = null;
            nchkSetOffCash = null;
            dtxtStartDate = null;
            dtxtEndDate = null;
            dtxtCommodityDate = null;
            nspnProdTypeforComp = null;
            nspnBDRCode = null;
            nspnClientCategory = null;
            ntxtSchemePer = null;
            nspnClTypeforComp = null;
            lblEndDate = null;
            lblStartDate = null;
            lblSetOffCash = null;
            lblExclFO = null;
            lblIntAbove = null;
            lblSetoffBal = null;
            lblCrBalInt = null;
            lblClTypeforComp = null;
            lblSchemePer = null;
            lblClientCategory = null;
            lblCommodityDate = null;
            lblBDRCode = null;
            lblProdTypeforComp = null;
            lblFirmnumber = null;
            lblExchange = null;
            // The numbered fields Col1 through Col148 are released by nulling only; the grid's
            // Columns collection was already cleared further up.
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col4 = null;
            Col5 = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;
            Col13 = null;
            Col14 = null;
            Col15 = null;
            Col16 = null;
            Col17 = null;
            Col18 = null;
            Col19 = null;
            Col20 = null;
            Col21 = null;
            Col22 = null;
            Col23 = null;
            Col24 = null;
            Col25 = null;
            Col26 = null;
            Col27 = null;
            Col28 = null;
            Col29 = null;
            Col30 = null;
            Col31 = null;
            Col32 = null;
            Col33 = null;
            Col34 = null;
            Col35 = null;
            Col36 = null;
            Col37 = null;
            Col38 = null;
            Col39 = null;
            Col40 = null;
            Col41 = null;
            Col42 = null;
            Col43 = null;
            Col44 = null;
            Col45 = null;
            Col46 = null;
            Col47 = null;
            Col48 = null;
            Col49 = null;
            Col50 = null;
            Col51 = null;
            Col52 = null;
            Col53 = null;
            Col54 = null;
            Col55 = null;
            Col56 = null;
            Col57 = null;
            Col58 = null;
            Col59 = null;
            Col60 = null;
            Col61 = null;
            Col62 = null;
            Col63 = null;
            Col64 = null;
            Col65 = null;
            Col66 = null;
            Col67 = null;
            Col68 = null;
            Col69 = null;
            Col70 = null;
            Col71 = null;
            Col72 = null;
            Col73 = null;
            Col74 = null;
            Col75 = null;
            Col76 = null;
            Col77 = null;
            Col78 = null;
            Col79 = null;
            Col80 = null;
            Col81 = null;
            Col82 = null;
            Col83 = null;
            Col84 = null;
            Col85 = null;
            Col86 = null;
            Col87 = null;
            Col88 = null;
            Col89 = null;
            Col90 = null;
            Col91 = null;
            Col92 = null;
            Col93 = null;
            Col94 = null;
            Col95 = null;
            Col96 = null;
            Col97 = null;
            Col98 = null;
            Col99 = null;
            Col100 = null;
            Col101 = null;
            Col102 = null;
            Col103 = null;
            Col104 = null;
            Col105 = null;
            Col106 = null;
            Col107 = null;
            Col108 = null;
            Col109 = null;
            Col110 = null;
            Col111 = null;
            Col112 = null;
            Col113 = null;
            Col114 = null;
            Col116 = null;
            Col117 = null;
            Col118 = null;
            Col119 = null;
            Col120 = null;
            Col121 = null;
            Col122 = null;
            Col123 = null;
            Col124 = null;
            Col125 = null;
            Col126 = null;
            Col127 = null;
            Col128 = null;
            Col129 = null;
            Col130 = null;
            Col131 = null;
            Col132 = null;
            Col133 = null;
            Col134 = null;
            Col135 = null;
            Col136 = null;
            Col137 = null;
            Col138 = null;
            Col139 = null;
            Col140 = null;
            Col141 = null;
            Col142 = null;
            Col143 = null;
            Col144 = null;
            Col145 = null;
            Col146 = null;
            Col147 = null;
            Col148 = null;
            // Each layout group has its header template and children removed before the field is
            // nulled. None of these groups is null-checked, so each must still be set when Dispose
            // runs.
            lytgFirmnumber.HeaderTemplate = null;
            lytgFirmnumber.Children.Clear();
            lytgFirmnumber = null;
            lytgExchange.HeaderTemplate = null;
            lytgExchange.Children.Clear();
            lytgExchange = null;
            lytgAccruedInterest.HeaderTemplate = null;
            ((System.Windows.Controls.Panel)lytgAccruedInterest).Children.Clear();
            lytgAccruedInterest = null;
            // The top, selection and grid layouts are emptied after their inner groups, working
            // from the inner groups out to the outer containers.
            lyoutTop.Children.Clear();
            lyoutTop = null;
            lytGrpSlct1.Children.Clear();
            lytGrpSlct1 = null;
            lytGrpSlct2.Children.Clear();
            lytGrpSlct2 = null;
            lytGrpSlct3.Children.Clear();
            lytGrpSlct3 = null;
            lytGrpSlct4.Children.Clear();
            lytGrpSlct4 = null;
            lytGrpSlct5.Children.Clear();
            lytGrpSlct5 = null;
            lytGrpSlct6.Children.Clear();
            lytGrpSlct6 = null;
            lytGrpSlct7.Children.Clear();
            lytGrpSlct7 = null;
            lyoutGrid.Children.Clear();
            lyoutGrid = null;
            // LayoutRoot is handled last, so everything still attached under it is detached in one
            // step once the named parts have been unhooked.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
        #endregion
    }
}
