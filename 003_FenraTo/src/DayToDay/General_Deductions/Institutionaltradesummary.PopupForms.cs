/*
 * These methods of the institutional trade summary screen start the follow-up work on the grid
 * rows the user has marked, mostly by opening a child control in a popup window. Most of them
 * filter the shared loInstSumm list for RowState "U", which the messages treat as selected. If
 * nothing qualifies they show a message and stop. Otherwise they build a BaseDXWindow in the
 * shared dxZoom field, place the child control in it, set gcClose and tcChildform, show it, and
 * hook Closing to refresh the main screen. Several parse the date picker's text as dd/MM/yyyy and
 * map tcOptionname to the code 1435 or 1437. Two of them build OR-joined SQL condition text from
 * the selected rows, escaping each value with SqlQuote.
 */
using System;
using System.Linq;
using System.Windows;
using System.Collections.Generic;
using AppControls;
using Model;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using System.Globalization;
using DevExpress.Xpf.Printing;
using FenraTo.DayToDayProxy;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for Institutionaltradesummary.xaml
    /// </summary>
    public partial class Institutionaltradesummary : BaseControl
    {
        #region BulkBrokerage

        /// <summary>
        /// Passes every selected row to InstitutionalLotwisebrok, not only the lot-wise ones, and
        /// appends "_BulkBrok" to the option name. That is how the same control is told to run in
        /// bulk mode; for example "britsmbreak1435" becomes "britsmbreak1435_BulkBrok".
        /// </summary>
        private void BulkBrokerage()
        {
            try
            {
                List<Institutionalsumm> mlist = null;
                mlist = new List<Institutionalsumm>();
                mlist = loInstSumm.Where(p => p.RowState.Equals("U")).ToList();

                // An empty selection ends here with a message and no window is created.
                if (mlist != null && mlist.Count == 0)
                {
                    MessageHelper.Show("No records selected");
                    return;
                }


                // dxZoom is a field shared by all the popups here, so each call replaces the
                // reference to the previous window.
                dxZoom = new BaseDXWindow
                {
                    Top = 0,
                    Left = 0,
                    Height=500,
                    KeepPosition = false,
                    HorizontalAlignment = HorizontalAlignment.Left,
                    Title = "Bulk Brokerage",
                    AnimationType =WindowAnimationType.SlideUp,
                };

                InstitutionalLotwisebrok loLotwise = new InstitutionalLotwisebrok(mlist, dtpTransactiondate.DisplayText, tcOptionname + "_BulkBrok", dxZoom);
                dxZoom.Content = loLotwise;
                // Every popup path in this class sets gcClose and tcChildform before calling Show.
                gcClose = false;
                tcChildform = "Institutional Bulk Brokerage";
                dxZoom.Show();
                // The Closing handler is attached after Show. Closing the window then refreshes
                // the main screen.
                dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Lotwise Brokerage

        
        /// <summary>
        /// Filters in two stages: first the selected rows, then those whose client has
        /// nPassonlotwise set to 1. For example, with three selected rows of which one has
        /// nPassonlotwise = 1, only that one row reaches the control.
        /// </summary>
        private void Lotwisebrok()
        {
            try
            {
                List<Institutionalsumm> mlist, mlistlotwise = null;
                mlist = new List<Institutionalsumm>();

                // If no rows are selected, the method shows "No records selected" and returns
                // before the lot-wise filter runs.
                mlist = loInstSumm.Where(p => p.RowState.Equals("U")).ToList();

                if (mlist.Count == 0)
                {
                    MessageHelper.Show("No records selected");
                    return;
                }

                mlistlotwise = mlist.Where(p => p.nPassonlotwise.Equals(1)).ToList();

                // The message is shown when the filtered list is empty. This means there were
                // selected rows, but none of them is enabled for lot-wise brokerage.
                if (mlistlotwise.Count == 0)
                {
                    MessageHelper.Show("For selected records, Lot Wise Brokerage is not enabled in Client Master");
                    return;
                }
                dxZoom = new BaseDXWindow
                {
                    Top = 0,
                    Left = 0,
                    Height=500,
                    KeepPosition = false,
                    HorizontalAlignment = HorizontalAlignment.Left,
                    Title = "Lot-wise Brokerage",
                    AnimationType = WindowAnimationType.SlideUp,
                };
                // Unlike the bulk path, this passes tcOptionname unchanged, so the same control
                // runs in plain lot-wise mode.
                InstitutionalLotwisebrok loLotwise = new InstitutionalLotwisebrok(mlistlotwise, dtpTransactiondate.DisplayText, tcOptionname,dxZoom);
                dxZoom.Content = loLotwise;
                gcClose = false;
                tcChildform = "Institutional Lot-wise Brokerage";
                dxZoom.Show();
                dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ContractCancel
        /// <summary>
        /// Cancels contracts for the selected rows whose contract number is not "0". If there are
        /// none, it falls back to the row with grid focus. The fallback matches that row by trade
        /// number, entry sequence, row number and contract, and still requires RowState "U".
        /// </summary>
        private void ContractCancellation()
        {
            try
            {
                List<Institutionalsumm> mlist = null;
                mlist = loInstSumm.Where(p => p.RowState.Equals("U") && !p.icContract.Equals("0")).ToList();

                if (mlist.Count == 0)
                {
                    Institutionalsumm loRow = new Institutionalsumm();
                    loRow = grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                    mlist = loInstSumm.Where(p => p.RowState.Equals("U") && p.icTradeno.Equals(loRow.icTradeno) && p.icEntryseqno.Equals(loRow.icEntryseqno) && p.inRowno.Equals(loRow.inRowno) && p.icContract.Equals(loRow.icContract)).ToList();
                }

                // The loading panel is shown before the async call, and a new service client is
                // created on each call. The result comes back through
                // locontract_GetContractCancelledCompleted.
                StartLoadingPanel("Processing");
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.GetContractCancelledCompleted +=new EventHandler<GetContractCancelledCompletedEventArgs>(locontract_GetContractCancelledCompleted);
                // Any option name other than "britsmbreak1435" sends 1437, so "britsmbreak1437"
                // and unknown names are treated the same.
                locontract.GetContractCancelledAsync(mlist, tcOptionname=="britsmbreak1435"?1435:1437);
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Omgeo Africa & Middle East

        /// <summary>
        /// Works from the settlement entities ticked with NSelect, not from the grid selection. It
        /// opens OmgeoBreak for the parsed transaction date.
        /// </summary>
        private void OmgeoBreakload()
        {
            try
            {
                // ParseExact requires the picker text in day/month/year form. Any other text
                // throws a FormatException; the catch below logs it, and no window opens.
                tdTransactiondate = DateTime.ParseExact(dtpTransactiondate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                List<getSettlementMaster> mEntity = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

                dxZoom = new BaseDXWindow
                {
                    Top = 0,
                    Left = 0,
                    KeepPosition = false,
                    Height=500,
                    HorizontalAlignment = HorizontalAlignment.Left,
                    Title = "Omgeo Block Level Breakup",
                    AnimationType = WindowAnimationType.SlideUp,
                };
                OmgeoBreak loOmgeo = new OmgeoBreak(mEntity, tdTransactiondate,dxZoom);
                gcClose = false;

                dxZoom.Content = loOmgeo;
                tcChildform = "Omgeo Block Level Breakup";
                dxZoom.Show();
                dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// First checks Omgeo levels for every distinct row combination, then opens the export
        /// window for the selected rows. The level check is started before the selection test, so
        /// the service call goes out even when the export later stops with a message.
        /// </summary>
        private void OmgeoExport()
        {
            try
            {
                tdTransactiondate = DateTime.ParseExact(dtpTransactiondate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                List<getSettlementMaster> mEntity = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

                // Grouping on the anonymous key collapses duplicates across all rows, selected or
                // not. For example, a buy row and a sell row with the same exchange, book type,
                // vallan, client and scrip produce one entry.
                List<Institutionalsumm> mlistuniquecheck = loInstSumm.GroupBy(x => new { x.icExchCode, x.icBooktypecode, x.inVallan, x.icClientcode, x.icScripcode })
                             .Select(y => new Institutionalsumm
                             {
                                 icExchCode = y.Key.icExchCode,
                                 icBooktypecode = y.Key.icBooktypecode,
                                 inVallan = y.Key.inVallan,
                                 icClientcode = y.Key.icClientcode,
                                 icScripcode = y.Key.icScripcode
                             }).ToList();
                CheckOmgeoLevel(mlistuniquecheck);
                // The level check runs asynchronously, so the list is dropped as soon as the query
                // text has been built from it.
                mlistuniquecheck = null;

                dxZoom = new BaseDXWindow
                {
                    Top = 0,
                    Left = 0,
                    KeepPosition = false,
                    Height=500,
                    HorizontalAlignment = HorizontalAlignment.Left,
                    Title = "Omgeo File Export",
                    AnimationType = WindowAnimationType.SlideUp,
                };

                List<Institutionalsumm> mlist = new List<Institutionalsumm>();
                // RowState is trimmed here, so a padded value such as "U " also counts as
                // selected.
                mlist = loInstSumm.Where(p => p.RowState.Trim().Equals("U")).ToList();
                if (mlist == null || mlist.Count == 0)
                {
                    MessageHelper.Show("No Record with STP Provider is selected", "Institutional Summary");
                    return;
                }

                // The export receives the ticked entities, the Omgeo CTM and break flags, the 1435
                // or 1437 code, and only the selected rows.
                OmgeoFileExport loOmgeo = new OmgeoFileExport(mEntity, tdTransactiondate, tbOmgeoCTM, tbOmgeoBreak, "Institutional Summary",dxZoom, tcOptionname== "britsmbreak1435" ? 1435 : 1437,mlist);

                gcClose = false;
                dxZoom.Content = loOmgeo;
                tcChildform = "Omgeo File Export";
                dxZoom.Show();
                dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds one WHERE fragment on tblomgeo from the list. Each entry becomes a parenthesised
        /// AND group over exchange, vallan, client, scrip and book type. Every group except the
        /// last is followed by "or". With two entries the text becomes " (A) or (B) ", and the call
        /// wraps it in one more pair of parentheses.
        /// </summary>
        private void CheckOmgeoLevel(List<Institutionalsumm> mList)
        {
            try
            {
                string mcClause = string.Empty;
                for (int i = 0;i <= mList.Count - 1; i++)
                {
                    string mcMcclause = i != mList.Count - 1 ? "or" : string.Empty;
                    // Text fields are quoted and escaped, while inVallan is written as a bare
                    // number.
                    mcClause += " (tblomgeo.cExchcode='" + SqlQuote(mList[i].icExchCode) + "' " + " and tblomgeo.nVallan=" + mList[i].inVallan + " "
                    + " and tblomgeo.cClientcode='" + SqlQuote(mList[i].icClientcode) + "' "  +
                    " and tblomgeo.cScripcode='" + SqlQuote(mList[i].icScripcode) + "' " + " and tblomgeo.cbooktypecode='" + SqlQuote(mList[i].icBooktypecode) + "') " + mcMcclause;
                }

                // An empty list leaves the clause empty, so the method returns without calling the
                // service.
                if (string.IsNullOrWhiteSpace(mcClause))
                    return;
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.GetOmgeoLevelrecdetCompleted += new EventHandler<GetOmgeoLevelrecdetCompletedEventArgs>(locontract_GetOmgeoLevelrecdetCompleted);
                locontract.GetOmgeoLevelrecdetAsync("(" + mcClause + ")");
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Doubles each single quote so a value stays inside its SQL string literal; for example
        /// AB'C becomes AB''C. Null is turned into an empty string.
        /// </summary>
        private static string SqlQuote(string value)
        {
            return (value ?? string.Empty).Replace("'", "''");
        }
        #endregion

        #region Basket Report

        /// <summary>
        /// Opens the transaction book report under option "brMISReports791", preloaded with this
        /// screen's settlement list, exchange book type and transaction date. Both inputs and the
        /// institutional basket button are disabled in the report. This method has no try/catch, so
        /// its exceptions reach the caller.
        /// </summary>
        private void BasketReport(Institutionalsumm loGridrow)
        {
            FenraTo.MainReport.TransactionBook.TransactionBook transactionBook = new FenraTo.MainReport.TransactionBook.TransactionBook("brMISReports791",true);
            transactionBook.BtnBasic.EnableButton(ButtonType.InstitutionalBasket, false);
            transactionBook._listSettlementEntity = _listSettlementEntity;
            transactionBook.cboExchangeBooktype.Focus();
            transactionBook.dtTransaction.IsEnabled = false;
            transactionBook.cboExchangeBooktype.EditValue = cboExchangeBooktype.DisplayText;
            transactionBook.dtTransaction.DateTime = dtpTransactiondate.DateTime;
            transactionBook.cboExchangeBooktype.IsEnabled = false;
            // Refresh is called directly with null arguments after the inputs are copied. The
            // report therefore loads this screen's data before it is shown.
            transactionBook.BtnBasic_RefreshClick(null, null);
            dxZoom = new BaseDXWindow
            {
                AnimationType = WindowAnimationType.SlideUp,
                Title = "Basket Report",
                Content = transactionBook,
                Top=0,
                Left=0,
                 KeepPosition=false,
                HorizontalAlignment = HorizontalAlignment.Center,
                VerticalAlignment = VerticalAlignment.Center
            };
            gcClose = false;
            tcChildform = "Basket Report";
            // Here Closing is hooked before Show, unlike the other popups; either way, closing
            // refreshes the main screen.
            dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
            dxZoom.Show();

        }
        #endregion

        #region STP Export
        /// <summary>
        /// Runs two checks that give different messages. The first needs selected rows with a
        /// non-blank STP provider. The second also needs a contract number other than "0". For
        /// example, selected provider rows whose contracts are all "0" pass the first check and
        /// stop at the second.
        /// </summary>
        private void STPExport()
        {
            try
            {
                List<Institutionalsumm> mlist = new List<Institutionalsumm>();
                mlist = loInstSumm.Where(p => p.RowState.Trim().Equals("U") && !string.IsNullOrWhiteSpace(p.icProvider)).ToList();
                if (mlist.Count == 0)
                {
                    MessageHelper.Show("No Record with STP Provider is selected", "Institutional Summary");
                    return;
                }

                mlist = new List<Institutionalsumm>();
                mlist = loInstSumm.Where(p => p.RowState.Trim().Equals("U") && !string.IsNullOrWhiteSpace(p.icProvider) && !p.icContract.Equals("0")).ToList();

                if (mlist.Count == 0)
                {

                    MessageHelper.Show("Contract Number is not generated for the Selected Clients", "Institutional Summary");
                    return;
                }

                string tnTransdate = dtpTransactiondate.DisplayText;
                // The selected settlements are loaded only when the list is still empty.
                if (_listselectedSettle.Count == 0)
                {
                    GetSelectedSettle();
                }

                dxZoom = new BaseDXWindow
                {
                    AnimationType = WindowAnimationType.Flip,
                    Title = "STP Institutional File",
                    Top = 0,
                    Left = 0,
                    KeepPosition = false,
                    HorizontalAlignment = HorizontalAlignment.Center,
                    VerticalAlignment = VerticalAlignment.Center
                };
                // Only "britsmbreak1437" gets the Derivative label. Every other option name,
                // including "britsmbreak1435", is labelled Cash.
                STP mSTP = new STP(tnTransdate, _listselectedSettle, mlist, tcOptionname, tcOptionname.Equals("britsmbreak1437") ? "Institutional Summary-Derivative" : "Institutional Summary-Cash", dxZoom ,false);
                gcClose = false;
                dxZoom.Content = mSTP;
                tcChildform = "STP Institutional File";
                dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
                dxZoom.Show();
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ContractPrinting
        /// <summary>
        /// Prints contracts for the selected rows of loInstSumm. If any selected row has zero total
        /// brokerage, the user must confirm, and answering No ends the method without a message.
        /// Both branches build the same three condition strings and open the same printing control.
        /// An empty selection falls to the second branch, which shows the "No record is selected"
        /// message.
        /// </summary>
        private void ContractPrinting(List<Institutionalsumm> mlisttoprintcontract)
        {
            string mcCondition = string.Empty;
            string mcCondition1 = string.Empty;
            string mcCondition2 = string.Empty;
            List<Institutionalsumm> mlist;
            try
            {
                mlist = new List<Institutionalsumm>();
                mlist = loInstSumm.Where(p => p.RowState.Trim().Equals("U")).ToList();
                #region zerobrokerageclient 
                List<Institutionalsumm> mlistzerobrok = mlist.Where(p => p.inTotbrok == 0).ToList();
                if (mlistzerobrok.Count > 0)
                {
                    ErrorWindow.Result mResult = MessageHelper.Show("Zero Brokerage is given for any of selected record. Do you want to continue", "", MsgBoxBtnType.YesNo);
                    if (mResult == ErrorWindow.Result.Yes)
                    {

                        if (mlist.Count > 0)
                        {
                            for (int i = 0;i <= mlist.Count - 1; i++)
                            {
                                // "or" is prefixed to every group except the first; for example
                                // two rows give " (X) or (Y) ".
                                string lcConj = i != 0 ? "or" : string.Empty;
                                // mcCondition matches trades by client, scrip, buy/sell and an
                                // institutional marker above the row's inInstMark. mcCondition1
                                // matches by client only, and mcCondition2 by contract number.
                                // Duplicate clients or contracts are repeated, not merged.
                                mcCondition += lcConj + " (Sauda.Oowncode='" + SqlQuote(mlist[i].icClientcode) + "' and Sauda.Compcode='" + SqlQuote(mlist[i].icScripcode) + "' and Sauda.Buysell='" + SqlQuote(mlist[i].icBuysell) + "' and Sauda.nInstitutionalmarker>" + mlist[i].inInstMark + ") ";
                                mcCondition1 += lcConj + " (Sauda.Oowncode='" + SqlQuote(mlist[i].icClientcode) + "' ) ";
                                mcCondition2 += lcConj + " (Contract.Contract='" + SqlQuote(mlist[i].icContract) + "') ";
                            }
                        }

                        if (mlist.Count > 0)
                        {
                            dxZoom = new BaseDXWindow
                            {
                                AnimationType = WindowAnimationType.SlideUp,
                                Title = "Institutional Contract Printing",
                                Top = 0,
                                Left = 0,
                                KeepPosition = false,
                                HorizontalAlignment = HorizontalAlignment.Center,
                                VerticalAlignment = VerticalAlignment.Center
                            };
                            InstitutionalContractPrinting loContractPrinting = new InstitutionalContractPrinting(mlist, dtpTransactiondate.DisplayText, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcScripfilter, tnPrintbouncecontract, tcClientfilter, tnOnlyfailures, tnSortorder, tbContplusstp, mcCondition, mcCondition1,
                                mcCondition2, tcOptionname, tcBuySellllindicator,dxZoom);
                            gcClose = false;
                            dxZoom.Content = loContractPrinting;
                            tcChildform = "Institutional Contract Printing";
                            dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
                            dxZoom.Show();
                        }
                        else
                        {
                            MessageHelper.Show("No record is selected for Contract Printing ", "Contract Printing");
                        }
                    }
                }
                #endregion
                else //with brokerage client
                {
                    // This branch runs when no selected row has zero brokerage, which includes the
                    // case where nothing is selected.
                    if (mlist.Count > 0)
                    {
                        for (int i = 0;i <= mlist.Count - 1; i++)
                        {
                            string lcConj = i != 0 ? "or" : string.Empty;
                            mcCondition += lcConj + " (Sauda.Oowncode='" + SqlQuote(mlist[i].icClientcode) + "' and Sauda.Compcode='" + SqlQuote(mlist[i].icScripcode) + "' and Sauda.Buysell='" + SqlQuote(mlist[i].icBuysell) + "' and Sauda.nInstitutionalmarker>" + mlist[i].inInstMark + ") ";
                            mcCondition1 += lcConj + " (Sauda.Oowncode='" + SqlQuote(mlist[i].icClientcode) + "' ) ";
                            mcCondition2 += lcConj + " (Contract.Contract='" + SqlQuote(mlist[i].icContract) + "') ";
                        }
                    }

                    if (mlist.Count > 0)
                    {
                        dxZoom = new BaseDXWindow
                        {
                            AnimationType = WindowAnimationType.SlideUp,
                            Title = "Institutional Contract Printing",
                            Top = 0,
                            Left = 0,
                            KeepPosition = false,
                            HorizontalAlignment = HorizontalAlignment.Center,
                            VerticalAlignment = VerticalAlignment.Center
                        };
                        InstitutionalContractPrinting loContractPrinting = new InstitutionalContractPrinting(mlist, dtpTransactiondate.DisplayText, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcScripfilter, tnPrintbouncecontract, tcClientfilter, tnOnlyfailures, tnSortorder, tbContplusstp, mcCondition, mcCondition1,
                            mcCondition2, tcOptionname, tcBuySellllindicator,dxZoom);
                        gcClose = false;
                        dxZoom.Content = loContractPrinting;
                        tcChildform = "Institutional Contract Printing";
                        dxZoom.Closing += (src, e1) => { RefreshMainScreen(); };
                        dxZoom.Show();
                    }
                    else
                    {
                        MessageHelper.Show("No record is selected for Contract Printing ", "Contract Printing");
                    }
                }



            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }


        #endregion

        #region Trade Trasnfer

        /// <summary>
        /// Opens the trade transfer window directly rather than inside dxZoom, 1300 pixels wide and
        /// pinned to the left. The window receives the grid row, the date text, the row's family
        /// code (empty when the row is null) and two flags. tnRunTurnbrokonrefresh and
        /// tnTurnoverautorein are converted to booleans, where 1 means true.
        /// </summary>
        private void Instbrakupopen(Institutionalsumm loGridrow, string tdtrandate, int tnFamilySearch, string tcFamily)       
        {
            InstitutionalTradesTransfer loTradesbreak;
            try
            {

                loTradesbreak = new InstitutionalTradesTransfer(loGridrow, dtpTransactiondate.DisplayText, tnEntireFamily, loGridrow != null ? loGridrow.cFamilycode : "", tcOptionname, tnRunTurnbrokonrefresh == 1 ? true : false, tnTurnoverautorein == 1 ? true : false);
                gcClose = false;

                loTradesbreak.Top = 0;
                loTradesbreak.Left = 0;
                loTradesbreak.Width = 1300;
                loTradesbreak.HorizontalAlignment = HorizontalAlignment.Left;
                loTradesbreak.Title = "Institutional Trade Transfer";
                tcChildform = "Institutional Trade Transfer";
                loTradesbreak.Show();

                loTradesbreak.KeyDown += TradeBreakup_KeyDown;
                // The closing rule depends on two flags. If the window made no trade update,
                // closing is handed to _Closing. If it did, the window may close and the main
                // screen refreshes only once its async work has finished; until then the close is
                // cancelled and the window stays open.
                loTradesbreak.Closing += (src, e1) =>
                {
                    InstitutionalTradesTransfer loBk = (InstitutionalTradesTransfer)src;

                    if (!loBk.lbTradeUpdate)
                    {
                        _Closing(src, e1);

                    }
                    else
                    {
                        if (loBk.lbAsynchmethodfinish)
                        {
                            e1.Cancel = false;
                            RefreshMainScreen();

                        }
                        else
                        {
                            e1.Cancel = true;
                        }
                    }
                };

            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region BSE6a-7a

        /// <summary>
        /// Opens the BSE 6a-7a form only when two conditions hold: at least one ticked settlement
        /// entity is in group NM or C, and loInstSumm has at least one row with book type NM, C, TM
        /// or O. Otherwise it returns without a message.
        /// </summary>
        private void Bsea6a7aformopen()
        {
            try
            {
                tdTransactiondate = DateTime.ParseExact(dtpTransactiondate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                int countofnm = _listSettlementEntity.Where(p => (p.GROUPCODE.Equals("NM") || p.GROUPCODE.Equals("C")) && p.NSelect.Equals(true)).Count();

                if (countofnm != 0)
                {
                    countofnm = loInstSumm.Where(p => p.icBooktypecode.Equals("NM") || p.icBooktypecode.Equals("C") || p.icBooktypecode.Equals("TM") || p.icBooktypecode.Equals("O")).Count();

                    if (countofnm != 0)
                    {
                        // The form receives every settlement entity in groups NM, C, TM or O,
                        // whether ticked or not.
                        List<getSettlementMaster> mListselected = _listSettlementEntity.Where(p => p.GROUPCODE.Equals("NM") || p.GROUPCODE.Equals("C") || p.GROUPCODE.Equals("TM") || p.GROUPCODE.Equals("O")).ToList();
                        // The process code joins three parts with "~", for example
                        // "DayToDay~Institutional Trade Summary~1435". Any option other than
                        // "britsmbreak1435" gives "1437".
                        string mcprocesscode = "DayToDay~" + "Institutional Trade Summary" + "~" + (tcOptionname == "britsmbreak1435" ? "1435" : "1437");
                        Bse6a7a loBse6a7a = new Bse6a7a(mListselected, tdTransactiondate, "Institutional Summary",mcprocesscode);
                        dxZoom = new BaseDXWindow
                        {
                            Top = 0,
                            Left = 0,
                            KeepPosition = false,
                            Height=500,
                            HorizontalAlignment = HorizontalAlignment.Left,
                            Title = "BSE6a-7a",
                            Content = loBse6a7a,
                            AnimationType = WindowAnimationType.SlideUp,
                        };
                        gcClose = false;
                        tcChildform = "BSE6a-7a";
                        dxZoom.Show();
                        // This popup sends its close to _Closing rather than refreshing the main
                        // screen.
                        dxZoom.Closing += (src, e1) => { _Closing(src, e1); };
                    }
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion
    }
}
