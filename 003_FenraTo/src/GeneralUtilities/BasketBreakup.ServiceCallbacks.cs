/*
 * Handles the completion events of asynchronous service calls for the basket breakup screen. Most
 * handlers follow one path: detach themselves, clear IsLoading, check the error with
 * DeCompressor.ErrorHandle, unpack a ListContainer list, deserialize its first item into
 * ExchSpanMarginSC rows kept in _ExchSpanMar, and bind those rows to grdBasketBreakup when there
 * are any. The client lookup handler copies the found account's name, branch and code into the
 * focused grid row, then reads the scrip, rate and option type back into the tc/tn fields. The
 * institutional client handler either fills the search popup or checks a typed client code,
 * depending on UserState. The lError flag and the tc fields are state shared with the rest of the
 * partial class.
 */
#region "Namespace"

using System;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using System.Collections.Generic;
using System.Reflection;
using DevExpress.Xpf.Grid;
using AppControls;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDayProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.ImportProxy;
using Model;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using FenraTo.GeneralUtilities;

#endregion

namespace FenraTo.GeneralUtilities
{
    public partial class BasketBreakup : BaseControl
    {
        #region Service Events

        /// <summary>
        /// Detaching first means this subscription handles only one completion; if it stayed
        /// attached, a later completion of the same call on this proxy would run it again.
        /// </summary>
        void AddonProxy_getBasketBreakupCompleted(object sender, getBasketBreakupCompletedEventArgs e)
        {
            this.AddonProxy.getBasketBreakupCompleted -= new EventHandler<getBasketBreakupCompletedEventArgs>(AddonProxy_getBasketBreakupCompleted);
            this.IsLoading = false;
            List<ListContainer> ListCont = null;

            // The && short-circuits, so the result is unpacked only when ErrorHandle returns true;
            // otherwise ListCont stays null and nothing is bound.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
            {
                // The first container carries the payload, and its item is deserialized a second
                // time into the row list.
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ListCont[0].ListItem);
                if (_ExchSpanMar != null)
                {
                    if (_ExchSpanMar.Count > 0)
                    {
                        // A null or empty result skips this block, so the grid keeps whatever rows
                        // it showed before.
                        this.grdBasketBreakup.RefreshData();
                        this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                        this.grdBasketBreakup.Focus();
                    }
                }
            }
            // The timer is stopped whether or not rows came back.
            this.myTimer.StopTimer();
        }

        /// <summary>
        /// This is a different service call, but it yields the same row type and binds to the same
        /// grid in the same way as the handler above.
        /// </summary>
        void AddonProxy_GetHavalaCopySCCompleted(object sender, GetHavalaCopySCCompletedEventArgs e)
        {
            this.AddonProxy.GetHavalaCopySCCompleted -= new EventHandler<GetHavalaCopySCCompletedEventArgs>(AddonProxy_GetHavalaCopySCCompleted);
            this.IsLoading = false;
            List<ListContainer> ListCont = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
            {
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ListCont[0].ListItem);
                if (_ExchSpanMar != null)
                {
                    if (_ExchSpanMar.Count > 0)
                    {
                        this.grdBasketBreakup.RefreshData();
                        this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                        this.grdBasketBreakup.Focus();
                    }
                }
            }
            this.myTimer.StopTimer();
        }

        /// <summary>
        /// This handler follows the same detach, unpack and bind sequence, with the same row type
        /// and grid.
        /// </summary>
        void AddonProxy_NoDmtDeliverySCCompleted(object sender, NoDmtDeliverySCCompletedEventArgs e)
        {
            this.AddonProxy.NoDmtDeliverySCCompleted -= new EventHandler<NoDmtDeliverySCCompletedEventArgs>(AddonProxy_NoDmtDeliverySCCompleted);
            this.IsLoading = false;
            List<ListContainer> ListCont = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
            {
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ListCont[0].ListItem);
                if (_ExchSpanMar != null)
                {
                    if (_ExchSpanMar.Count > 0)
                    {
                        this.grdBasketBreakup.RefreshData();
                        this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                        this.grdBasketBreakup.Focus();
                    }
                }
            }
            this.myTimer.StopTimer();
        }

        /// <summary>
        /// Unlike its siblings, this handler is wrapped in try. If unpacking or binding throws, the
        /// timer is still stopped, IsLoading is cleared, and the failure is logged under this
        /// method's name.
        /// </summary>
        void AddonProxy_GetCommodityDeliverySCCompleted(object sender, GetCommodityDeliverySCCompletedEventArgs e)
        {
            try
            {
                this.AddonProxy.GetCommodityDeliverySCCompleted -= new EventHandler<GetCommodityDeliverySCCompletedEventArgs>(AddonProxy_GetCommodityDeliverySCCompleted);
                this.IsLoading = false;
                List<ListContainer> ListCont = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ListCont[0].ListItem);
                    if (_ExchSpanMar != null)
                    {
                        if (_ExchSpanMar.Count > 0)
                        {
                            this.grdBasketBreakup.RefreshData();
                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar;                       
                        }                    
                    }
                }
                // Focus is set outside the count check, so the grid gets focus even when no rows
                // are returned.
                this.grdBasketBreakup.Focus();
                this.myTimer.StopTimer();
            }
            catch (Exception ex)
            {
                this.myTimer.StopTimer();
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// After every completion, this handler disables the Print button and sets AddonProxy to
        /// null. Any later call must therefore assign a new proxy before it subscribes.
        /// </summary>
        void AddonProxy_ProductStockMovementCompleted(object sender, ProductStockMovementCompletedEventArgs e)
        {
            this.AddonProxy.ProductStockMovementCompleted -= new EventHandler<ProductStockMovementCompletedEventArgs>(AddonProxy_ProductStockMovementCompleted);
            this.IsLoading = false;
            List<ListContainer> ListCont = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
            {
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ListCont[0].ListItem);
                if (_ExchSpanMar != null)
                {
                    if (_ExchSpanMar.Count > 0)
                    {
                        this.grdBasketBreakup.RefreshData();
                        this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                        // Setting the current column to the first one makes keyboard entry start
                        // at the left of the focused row.
                        this.grdBasketBreakup.CurrentColumn = this.grdBasketBreakup.Columns[0];
                        this.grdBasketBreakup.Focus();
                    }
                }
            }
            this.btnbasic.EnableButton(ButtonType.Print, false);
            this.myTimer.StopTimer();
            this.AddonProxy = null;
        }


        /// <summary>
        /// This handler responds only when UserState is "ValidClient" and ignores every other
        /// state. Unlike the other handlers, it stays subscribed.
        /// </summary>
        void loService_getMTCClientListCompleted(object sender, getMTCClientListCompletedEventArgs e)
        {
            this.IsLoading = false;
            if (e.UserState.Equals("ValidClient"))
            {
                // The view is passed to ErrorHandle along with the error, and the lookup result
                // goes straight into _getClient, whose first element is read below.
                if (DeCompressor.ErrorHandle(e.Error, "", this.vwBasketBreakupPos) && DeCompressor.Execute(e.Result, out _getClient, false))
                {
                    // Setting lError after a successful lookup arms the "does not exist" message
                    // below. That message shows once and then clears the flag, so later failed
                    // lookups stay silent until another lookup succeeds.
                    lError = true;
                    tcClientCode = Convert.ToString(_getClient[0].AccountCode);
                    tcClientName = Convert.ToString(_getClient[0].AccountName);
                    tcBrCode = Convert.ToString(_getClient[0].BranchCode);
                    tcInternalClientCode = Convert.ToString(_getClient[0].Code);

                    // All four cells are written into the focused row. CSAUDATYPE receives
                    // tcTransactionCode, which this handler does not set, so that cell gets
                    // whatever value was set elsewhere.
                    this.grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CCLIENTNAME"], Convert.ToString(tcClientName));
                    this.grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CBRCODE"], Convert.ToString(tcBrCode));
                    this.grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["COLDCLIENTID"], Convert.ToString(tcClientCode));
                    this.grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns["CSAUDATYPE"], Convert.ToString(tcTransactionCode));

                    // CommitEditing pushes the pending cell edit into the row before the values
                    // are read back. The casts require NMARKETRATE to hold a double and the other
                    // two cells to hold strings; a null or differently typed rate throws.
                    this.vwBasketBreakupPos.CommitEditing();
                    tcScripCode = (string)this.grdBasketBreakup.GetCellValue(this.vwBasketBreakupPos.FocusedRowHandle, "CSCRIPCODE");
                    tnMarketRate = (double)this.grdBasketBreakup.GetCellValue(this.vwBasketBreakupPos.FocusedRowHandle, "NMARKETRATE");
                    tcInstrumentType = (string)this.grdBasketBreakup.GetCellValue(this.vwBasketBreakupPos.FocusedRowHandle, "COPTIONTYPE");
                }
                else
                {
                    // On a failed lookup, the name and branch fields are blanked and
                    // ClearClientDetails clears the client cells of the focused row.
                    tcClientName = string.Empty;
                    tcBrCode = string.Empty;
                    ClearClientDetails(grdBasketBreakup.View.FocusedRowHandle);

                    if (lError)
                    {
                        MessageHelper.Show("Account Code does not exist in the Master", "Error", true, this.grdBasketBreakup, this.grdBasketBreakup.Columns["CCLIENTCODE"]);
                        lError = false;
                    }
                }
            }
        }

        /// <summary>
        /// The trade upload checkbox is enabled only when the result is exactly the string "true".
        /// Any other non-null string disables it, and a null result leaves it as it was.
        /// </summary>
        void loWebSrv_CheckTradeRoleCompleted(object sender, CheckTradeRoleCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (e.Result == "true") this.chkTradeUpload.IsEnabled = true;
                    else this.chkTradeUpload.IsEnabled = false;
                }
            }
        }
        #endregion

        #region Search

        /// <summary>
        /// The same query serves two callers, chosen by UserState: "ClientSerch" fills the search
        /// popup, and "ClientLost" checks the client code typed in the grid.
        /// </summary>
        void mClientDt_GetInstitutionalClientCompleted(object sender, GetInstitutionalClientCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> ListCont = null;

                // The loading panel is hidden before the error check, so it also goes away when
                // the call fails.
                search.GridControl.ShowLoadingPanel = false;
                mClientDt.GetInstitutionalClientCompleted -= new EventHandler<GetInstitutionalClientCompletedEventArgs>(mClientDt_GetInstitutionalClientCompleted);

                //de compress data

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
                {
                    // _MainClientDetails is replaced on every successful completion, whichever
                    // UserState asked for it.
                    _MainClientDetails = DeCompressor.Execute<List<getClientlisttable>>(ListCont[0].ListItem);

                    if (e.UserState.Equals("ClientSerch"))
                    {
                        search.GridControl.ShowLoadingPanel = false;
                        if (_MainClientDetails != null && _MainClientDetails.Count > 0)
                        {
                            search.ItemsSource = _MainClientDetails;


                        }
                        else
                        {
                            // A null or empty list is still assigned, so the popup drops stale
                            // rows before "No data found" is shown.
                            search.ItemsSource = _MainClientDetails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }
                    else if (e.UserState.Equals("ClientLost"))
                    {
                        if (_MainClientDetails != null && _MainClientDetails.Count > 0)
                        {
                            // In both outcomes, FIBSACCT is set to a single space and the current
                            // column returns to the client code column. Only the not-found case
                            // also shows a message.
                            grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, grdBasketBreakup.Columns["FIBSACCT"], " ");
                            grdBasketBreakup.CurrentColumn = gcClientCode;
                            this.grdBasketBreakup.Focus();
                        }
                        else
                        {
                            grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, grdBasketBreakup.Columns["FIBSACCT"], " ");
                            grdBasketBreakup.CurrentColumn = gcClientCode;
                            MessageHelper.Show("Client Code not found", "No Data", this.grdBasketBreakup);
                            return;
                        }
                    }
                }
                ListCont = null;

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Service Event
        /// <summary>
        /// This handler binds close-out rows. It does not call RefreshData and does not stop
        /// myTimer, unlike the addon handlers above.
        /// </summary>
        void mClient_getCloseOutTranDateCompleted(object sender, getCloseOutTranDateCompletedEventArgs e)
        {

            try
            {
                mClient.getCloseOutTranDateCompleted -= new EventHandler<getCloseOutTranDateCompletedEventArgs>(mClient_getCloseOutTranDateCompleted);
                IsLoading = false;
                List<ListContainer> ListCont = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListCont))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ListCont[0].ListItem);
                    if (_ExchSpanMar != null)
                    {
                        if (_ExchSpanMar.Count > 0)
                        {
                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                            // After binding, the first column becomes current and the grid takes
                            // focus, so editing starts at the start of the focused row.
                            this.grdBasketBreakup.CurrentColumn = this.grdBasketBreakup.Columns[0];
                          
                            this.grdBasketBreakup.Focus();
                            object secondCellValue = this.grdBasketBreakup.GetCellValue(this.grdBasketBreakup.View.FocusedRowHandle, this.grdBasketBreakup.Columns[1]);

                        }
                    }
                }

            }

            catch (Exception ex)
            {
                // Exceptions from unpacking or binding clear IsLoading and are logged under this
                // method's name instead of propagating to the service callback.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
