/*
 * Handles row selection, bulk upload and data loading for the institutional trade summary grid,
 * whose rows are held in loInstSumm. Contractselection flips the RowState of one or more rows
 * between "U" and "A", based on the option flags and the zoom choice. Executeprocedure later
 * gathers the "U" rows, or a copy of the current grid row when none are marked, then serializes,
 * compresses and uploads them as a zip file. Loading starts in Createfilter, which splits the
 * exchange/book-type combo text and calls Refreshdata once per entry; Refreshdata binds a fresh
 * collection to the grid and starts the asynchronous GetInstitutionalsummary request. FillCombo
 * fills the option combos and the selection-criteria list that SelectedItem reads, while
 * ClearDetails, the enable/disable helpers and setRecordcount reset and report the screen state.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Diagnostics;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Windows.Controls;
using AppControls;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Core;

using System.ServiceModel;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Printing;
using System.Reflection;
using System.Windows;
using System.Xml.Serialization;
using System.IO;

namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for Institutionaltradesummary.xaml
    /// </summary>
    public partial class Institutionaltradesummary : BaseControl, IBaseControl
    {


        /// <summary>
        /// Marks or unmarks rows for later processing by flipping RowState between "U" and "A";
        /// Executeprocedure picks up every row left at "U". Which rows flip depends on the
        /// select-all flag, the multiple-scrip flag, lcoption and the zoom combo, and the clicked
        /// row loGridrow supplies the keys. Each matched row is flipped on its own, so a group that
        /// starts with mixed states stays mixed after the flip.
        /// </summary>
        private void Contractselection(string lcClientcode, string lcoption, Model.Institutionalsumm loGridrow)
        {
            List<Model.Institutionalsumm> loTobechanged = new List<Model.Institutionalsumm>();
            int lngroup;
            Model.Institutionalsumm loRow;

            try
            {
                // Keys of the clicked row, used to find its companion rows in loInstSumm; the
                // client code comes from the lcClientcode argument and is trimmed in each
                // comparison, while the row fields are compared as they stand.
                string lcContractno = loGridrow.icContract;
                string lcSripcode = loGridrow.icScripcode;
                string lcExch = loGridrow.icExchCode;
                string lcBuysell = loGridrow.icBuysell;
                string lcTerminalno = loGridrow.cTerminalid;
                string lcCTCLterminalid = loGridrow.cCTCLterminalid;

                // lngroup is the value SelectedItem returns for the CTCL Terminalwise Break-up
                // criterion; when it is 1 the terminal match is left out of the filters below,
                // otherwise rows must also share the terminal id or the CTCL terminal id.
                lngroup = SelectedItem("CTCL Terminalwise Break-up");

                // Select-all mode acts only for the Contract option under Contract Printing, and
                // then flips every row in the grid whatever its client.
                if (tnseldeselallclientsforcontprint == 1)
                {
                    if (lcoption.Equals("Contract"))
                    {
                        if (ccbozoomin.EditValue.Equals("Contract Printing"))
                        {
                            loTobechanged = loInstSumm.Select(p => p).ToList();

                            if (loTobechanged.Count > 0)
                            {
                                foreach (Model.Institutionalsumm lo in loTobechanged)
                                {
                                    loRow = lo;

                                    // Toggle: a "U" row becomes "A", and any other state,
                                    // including "A", becomes "U".
                                    loRow.RowState = loRow.RowState.Equals("U") ? "A" : "U";
                                }
                            }
                        }
                    }
                }
                else if (tnmultiplescripsele == 1)
                {
                    // Multiple-scrip mode widens the selection from the clicked row to all rows
                    // sharing its keys, with the rule chosen by lcoption.
                    if (lcoption.Equals("Contract"))
                    {
                        if (ccbozoomin.EditValue.Equals("Contract Printing"))
                        {
                            if (lngroup == 1)
                            {
                                // Buy/sell test: when the clicked row is "B" or "S" the second and
                                // third terms are true for every row, so both sides of the
                                // contract match; only another indicator value requires an exact
                                // icBuysell match. For example, a clicked row with "B" selects
                                // both the B and S rows of that client, contract, scrip and
                                // exchange.
                                loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icContract.Equals(lcContractno) && p.icScripcode.Equals(lcSripcode) && p.icExchCode.Equals(lcExch) && (p.icBuysell.Equals(lcBuysell) || lcBuysell.Equals("B") || lcBuysell.Equals("S"))).ToList();
                            }
                            else
                            {
                                // Same filters as the grouped case, plus the row must share either
                                // the plain terminal id or the CTCL terminal id with the clicked
                                // row.
                                loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icContract.Equals(lcContractno) && p.icScripcode.Equals(lcSripcode) && p.icExchCode.Equals(lcExch) && (p.cTerminalid.Equals(lcTerminalno) || p.cCTCLterminalid.Equals(lcCTCLterminalid)) && (p.icBuysell.Equals(lcBuysell) || lcBuysell.Equals("B") || lcBuysell.Equals("S"))).ToList();
                            }

                            if (loTobechanged.Count > 0)
                            {
                                // The clicked row's buy/sell value is kept in tcBuySellllindicator
                                // only when at least one row matched.
                                tcBuySellllindicator = lcBuysell;

                                foreach (Model.Institutionalsumm lo in loTobechanged)
                                {
                                    loRow = lo;

                                    loRow.RowState = loRow.RowState.Equals("U") ? "A" : "U";
                                }
                            }
                        }
                        else
                        {
                            // For any other zoom choice the same client, contract, scrip,
                            // exchange, terminal and buy/sell rules apply as under Contract
                            // Printing.
                            if (lngroup == 1)
                            {
                                loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icContract.Equals(lcContractno) && p.icScripcode.Equals(lcSripcode) && p.icExchCode.Equals(lcExch) && (p.icBuysell.Equals(lcBuysell) || lcBuysell.Equals("B") || lcBuysell.Equals("S"))).ToList();
                            }
                            else
                            {
                                loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icContract.Equals(lcContractno) && p.icScripcode.Equals(lcSripcode) && p.icExchCode.Equals(lcExch) && (p.cTerminalid.Equals(lcTerminalno) || p.cCTCLterminalid.Equals(lcCTCLterminalid)) && (p.icBuysell.Equals(lcBuysell) || lcBuysell.Equals("B") || lcBuysell.Equals("S"))).ToList();
                            }

                            if (loTobechanged.Count > 0)
                            {
                                tcBuySellllindicator = lcBuysell;

                                foreach (Model.Institutionalsumm lo in loTobechanged)
                                {
                                    loRow = lo;

                                    loRow.RowState = loRow.RowState.Equals("U") ? "A" : "U";
                                }
                            }
                        }
                    }
                    else if (lcoption.Equals("LotWise"))
                    {
                        // An empty or blank option type becomes two spaces, whose trim is empty,
                        // so the test below is true exactly when the clicked row has no option
                        // type.
                        string lcOption = loGridrow.icOptiontype.Trim() == "" ? "  " : loGridrow.icOptiontype.Trim();

                        if (string.IsNullOrEmpty(lcOption.Trim()))
                        {
                            // Clicked row without an option type: only the client's rows with STP
                            // status "N" and a blank option type flip.
                            loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icSTPstatus.Equals("N") && (p.icOptiontype.Trim().Equals(lcOption.Trim()))).ToList();
                        }
                        else
                        {
                            // Clicked row with an option type, for example "CE": every row of the
                            // client flips, whatever its option type or STP status.
                            loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim())).ToList();
                        }

                        if (loTobechanged.Count > 0)
                        {
                            foreach (Model.Institutionalsumm lo in loTobechanged)
                            {
                                loRow = lo;

                                loRow.RowState = loRow.RowState.Equals("U") ? "A" : "U";
                            }
                        }
                    }
                    else if (lcoption.Equals("Direct STP"))
                    {
                        // Direct STP never changes RowState here; when the clicked row has
                        // cStpexport "N", it only warns if rows share its client, contract, scrip
                        // and exchange.
                        if (loGridrow.cStpexport == "N")
                        {
                            loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icContract.Equals(lcContractno) && p.icScripcode.Equals(lcSripcode) && p.icExchCode.Equals(lcExch)).ToList();

                            if (loTobechanged.Count > 0)
                            {
                                MessageHelper.Show("Stp Export for Multiple Basket Trades is not possible", "Basket Trade Problem");
                            }
                        }
                    }
                    else
                    {
                        // Any other option flips the client's rows that carry the clicked row's
                        // trade number.
                        loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icTradenumber.Equals(loGridrow.icTradenumber)).ToList();

                        foreach (Model.Institutionalsumm lo in loTobechanged)
                        {
                            loRow = lo;

                            loRow.RowState = loRow.RowState.Equals("U") ? "A" : "U";
                        }
                    }
                }
                else
                {
                    // Default mode flips only the clicked row; when its cContpagebreak is "N" and
                    // same-contract rows with "N" exist, a warning is shown first, but the flip
                    // below still happens.
                    if (loGridrow.cContpagebreak == "N")
                    {
                        loTobechanged = loInstSumm.Where(p => p.icClientcode.Equals(lcClientcode.Trim()) && p.icContract.Equals(lcContractno) && p.icScripcode.Equals(lcSripcode) && p.icExchCode.Equals(lcExch) && p.cContpagebreak.Equals("N")).ToList();

                        if (loTobechanged.Count > 0)
                        {
                            MessageHelper.Show("Contract Printing for Multiple Basket Trades is not possible", "Basket Trade Problem");
                        }
                    }

                    loGridrow.RowState = loGridrow.RowState.Equals("U") ? "A" : "U";
                }

                loTobechanged = null;

                lcContractno = null;
                lcSripcode = null;
                lcExch = null;
            }
            catch (Exception e)
            {
                // Exceptions, such as a null field met during a comparison, are logged, and rows
                // already flipped before the failure keep their new state.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends the marked rows to the server. It records the upper-cased procedure name and a zip
        /// file name in fields, collects every row with RowState "U", serializes and compresses
        /// them and starts an Uploader. The upload runs asynchronously, and its outcome arrives in
        /// objUploader_FileUploadCompleted or objUploader_UploadError.
        /// </summary>
        private void Executeprocedure(string lcProcedurename, Model.Institutionalsumm loGridrow)
        {
            try
            {
                tcProcedurename = lcProcedurename.ToUpper();
                // The file name joins a fixed prefix with the value from bllBase.getFileName();
                // for example, a returned "123" gives "InstSumm123.zip".
                tcXmlfile = "InstSumm" + bllBase.getFileName() + ".zip";

                List<Model.Institutionalsumm> loTobechanged = null;

                loTobechanged = loInstSumm.Where(p => p.RowState.Equals("U")).ToList();

                Model.Institutionalsumm loRow;

                // With nothing marked, a copy of the grid's current row is sent instead, so the
                // upload always carries at least one row; there must be a current item, otherwise
                // the copy throws and the catch below logs it and clears IsLoading.
                if (loTobechanged.Count == 0)
                {
                    loRow = grConInstTradesummary.CurrentItem as Model.Institutionalsumm;

                    // A new object is built field by field, so the sent list holds its own
                    // instance rather than the grid's current item.
                    loTobechanged.Add(new Model.Institutionalsumm()
                    {
                        icClientcode = loRow.icClientcode,
                        icClientname = loRow.icClientname,

                        icExchCode = loRow.icExchCode,
                        icBooktype = loRow.icBooktype,
                        icBooktypecode = loRow.icBooktypecode,
                        inVallan = loRow.inVallan,

                        inInternalcode = loRow.inInternalcode,
                        icFii = loRow.icFii,
                        icWarehouse = loRow.icWarehouse,
                        icInstitute = loRow.icInstitute,
                        icRoundoff = loRow.icRoundoff,
                        icDerbroktype = loRow.icDerbroktype,
                        icDersbroktype = loRow.icDersbroktype,
                        icActive = loRow.icActive,
                        icContractbrokerage = loRow.icContractbrokerage,
                        icChargestt = loRow.icChargestt,
                        icTradebreakup = loRow.icTradebreakup,
                        icTurnbrok = loRow.icTurnbrok,
                        icContract = loRow.icContract,
                        icScripcont = loRow.icScripcont,
                        icOrdcont = loRow.icOrdcont,
                        icTrdcont = loRow.icTrdcont,
                        icMarket4 = loRow.icMarket4,
                        icNet4 = loRow.icNet4,
                        icInclSTT = loRow.icInclSTT,
                        icBrincdec = loRow.icBrincdec,
                        icMarketincrement = loRow.icMarketincrement,
                        icNetincrement = loRow.icNetincrement,
                        icScripcode = loRow.icScripcode,
                        icScripname = loRow.icScripname,
                        icInScrcode = loRow.icInScrcode,
                        icBuysell = loRow.icBuysell,
                        Ordertime = loRow.Ordertime,
                        icOptiontype = loRow.icOptiontype,
                        icProductseperatebrokerage = loRow.icProductseperatebrokerage,
                        icCliexcode = loRow.icCliexcode,
                        icCscsacct = loRow.icCscsacct,
                        icSpecialind = loRow.icSpecialind,
                        icTrantype = loRow.icTrantype,
                        icSebno = loRow.icSebno,
                        icPartcode = loRow.icPartcode,
                        icIsincode = loRow.icIsincode,
                        icProvider = loRow.icProvider,
                        icSTPstatus = loRow.icSTPstatus,
                        icExcode = loRow.icExcode,
                        icBlockfamily = loRow.icBlockfamily,
                        icOmgeoctm = loRow.icOmgeoctm,
                        icAllocationExport = loRow.icAllocationExport,
                        icPrintcont = loRow.icPrintcont,
                        icInclTurnover = loRow.icInclTurnover,
                        icInclST = loRow.icInclST,
                        PrintFlag = loRow.PrintFlag,
                        cStpexport = loRow.cStpexport,
                        cTurnFlag = loRow.cTurnFlag,
                        cFamilycode = loRow.cFamilycode,
                        cContpagebreak = loRow.cContpagebreak,

                        icBillprefix = loRow.icBillprefix,
                        icBankcode = loRow.icBankcode,
                        icScripdownloadcode = loRow.icScripdownloadcode,
                        icDelmethod = loRow.icDelmethod,
                        icTradenumber = loRow.icTradenumber,
                        Tradedatetime = loRow.Tradedatetime,
                        cAddress3 = loRow.cAddress3,
                        cAddress2 = loRow.cAddress2,
                        cAddress1 = loRow.cAddress1,
                        ExchSebiregnnumber = loRow.ExchSebiregnnumber,
                        cCustodiansebiregno = loRow.cCustodiansebiregno,
                        icBSE6a7aexpstatus = loRow.icBSE6a7aexpstatus,
                        icTerminalcode = loRow.icTerminalcode,
                        icStpcustodian = loRow.icStpcustodian,
                        icExchOperation = loRow.icExchOperation,
                        Ordernumber = loRow.Ordernumber,
                        Finalexport = loRow.Finalexport,
                        icBlockExport = loRow.icBlockExport,
                        icBrok2dig = loRow.icBrok2dig,
                        icInternalbookcode = loRow.icInternalbookcode,
                        inRoundamt = loRow.inRoundamt,
                        inProductcode = loRow.inProductcode,
                        inMarket = loRow.inMarket,
                        inFinalrat1 = loRow.inFinalrat1,
                        inBrokCont = loRow.inBrokCont,
                        inStrikeprice = loRow.inStrikeprice,
                        nTotalcontract = loRow.nTotalcontract,
                        inInstMark = loRow.inInstMark,
                        inMarkupQty = loRow.inMarkupQty,
                        idtrandate = loRow.idtrandate,
                        PayoutDate = loRow.PayoutDate,
                        inQuantity = loRow.inQuantity,
                        inMarketTotal = loRow.inMarketTotal,
                        inNetamount = loRow.inNetamount,
                        inBrokpercontract = loRow.inBrokpercontract,
                        inInstitutionlot = loRow.inInstitutionlot,
                        inMarketrat = loRow.inMarketrat,
                        inBrokpshar = loRow.inBrokpshar,
                        inTotalvalue = loRow.inTotalvalue,
                        nBrokpshar = loRow.nBrokpshar,
                        nMarketValue = loRow.nMarketValue,
                        nTotalBrkg = loRow.nTotalBrkg,
                        nSttAmount = loRow.nSttAmount,
                        nServiceTax = loRow.nServiceTax,
                        nTurnOverTax = loRow.nTurnOverTax,
                        nStampCharge = loRow.nStampCharge,
                        nNetValue = loRow.nNetValue,
                        inFinalrate = loRow.inFinalrate,
                        inTotbrok = loRow.inTotbrok,
                        inBlockdeal = loRow.inBlockdeal,
                        ininstlot = loRow.ininstlot,
                        inInclServTax = loRow.inInclServTax,
                        inInclTurnTax = loRow.inInclTurnTax,
                        inInclSTT = loRow.inInclSTT,
                        inInclStamp = loRow.inInclStamp,
                        nCGSTpercent = loRow.nCGSTpercent,
                        nSGSTpercent = loRow.nSGSTpercent,
                        nIGSTpercent = loRow.nIGSTpercent,
                        nUGSTpercent = loRow.nUGSTpercent
                    });
                }
                else
                {
                    foreach (Model.Institutionalsumm toUpdatedCol in loTobechanged)
                    {

                        toUpdatedCol.icExchCode = toUpdatedCol.icExchCode;
                        toUpdatedCol.icBooktype = toUpdatedCol.icBooktype;
                        toUpdatedCol.icBooktypecode = toUpdatedCol.icBooktypecode;
                        toUpdatedCol.inVallan = toUpdatedCol.inVallan;
                    }

                }


                // The list is serialized through ServerSerialization.Client and the resulting
                // bytes are compressed before being handed to the uploader.
                byte[] byteTmpCol = ServerSerialization.Client.Serialize(loTobechanged);

                // Compress the file
                byte[] byteCol = DeCompressor.GetCompressedByteArray(byteTmpCol);

                // A new Uploader replaces any previous one in objUploader, and its handlers are
                // attached before StartUpload so events raised during the upload reach them.
                objUploader = new Uploader(tcXmlfile, byteCol);

                objUploader.UploadError += objUploader_UploadError;
                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                objUploader.StartUpload();

                
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                // Clearing IsLoading here keeps the screen from staying in the loading state when
                // the upload could not be started.
                base.IsLoading = false;
            }
        }

        /// <summary>
        /// Shows the uploader's error text to the user; it changes neither IsLoading nor the row
        /// states.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Resets filters and the grid to an empty state: the whole-client, whole-family and
        /// whole-scrip flags go back to 1 and the text filters to empty. When called with
        /// "FormKeydown" it reloads at once through Createfilter; for any other caller the grid
        /// stays empty, with Refresh enabled and Excel disabled.
        /// </summary>
        private void ClearDetails(string lcCalledfrom)
        {
            try
            {
                lbFunctionkey = false;
                tnEntireclient = 1;
                tnEntireFamily = 1;
                tnEntirescrip = 1;
                tcClientfilter = string.Empty;
                tcFamily = string.Empty;
                tcScripfilter = string.Empty;
                // A new empty collection replaces loInstSumm, so no old row can still be found as
                // "U" by Executeprocedure or counted by setRecordcount.
                loInstSumm = new ObservableCollection<Model.Institutionalsumm>();
                EnableDisableButtons(true, false);
                grConInstTradesummary.ItemsSource = null;
                if (lcCalledfrom == "FormKeydown")
                {
                    Createfilter();
                }
                else
                {
                    EnableDisableButtons(true, false);
                }
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the Excel and Refresh toolbar buttons independently; for example, (true, false)
        /// enables Refresh and disables Excel, the state used after a reset.
        /// </summary>
        private void EnableDisableButtons(Boolean lbRefresh, Boolean lbExcel)
        {
            btnBasic.EnableButton(ButtonType.Excel, lbExcel);
            btnBasic.EnableButton(ButtonType.Refresh, lbRefresh);
        }

        /// <summary>
        /// Re-enables the filter controls and resets lbtabkey to false; DisableControls locks the
        /// same six controls but leaves lbtabkey unchanged.
        /// </summary>
        private void EnableControls()
        {
            dtpTransactiondate.IsEnabled = true;
            ccbodisplayfiltercrit.IsEnabled = true;
            ccboTransactiontype.IsEnabled = true;
            cboExchangeBooktype.IsEnabled = true;
            ccbozoomin.IsEnabled = true;
            ccboSTPcriterai.IsEnabled = true;
            lbtabkey = false;
        }

        private void DisableControls()
        {
            dtpTransactiondate.IsEnabled = false;
            ccbodisplayfiltercrit.IsEnabled = false;
            ccboTransactiontype.IsEnabled = false;
            cboExchangeBooktype.IsEnabled = false;
            ccbozoomin.IsEnabled = false;
            ccboSTPcriterai.IsEnabled = false;
        }

        /// <summary>
        /// Builds the option lists for the zoom, display-filter, transaction-type and
        /// selection-criteria combos. The zoom list depends on tcOptionname and on app.lcLicVal, so
        /// both must be set before this runs. tnTurnoverautorein is read at the end, after
        /// cboSelectionCriteria has its items.
        /// </summary>
        private void FillCombo()
        {
            try
            {
                // Initial indices are set here and again below, after each list is assigned.
                ccboTransactiontype.SelectedIndex = 2;
                ccbodisplayfiltercrit.SelectedIndex = 0;
                ccboSTPcriterai.SelectedIndex = 1;

                _listzoomingopt = new List<Model.Zoomingoption>();

                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Trade Breakup" });
                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Contract Printing" });
                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Restore Market" });
                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Contract Cancellation" });
                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Contract+STP" });
                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Direct STP" });

                // Option name "britsmbreak1435" adds eight export and custodial entries between
                // Direct STP and Turnover Brokerage, so the positions of later entries differ
                // between option names.
                if (tcOptionname.Equals("britsmbreak1435"))
                {
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Omgeo File Export" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Bse 6a-7a" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Basket Report" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Stp Export" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Custodial Markup" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Custodial Unmark" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Omgeo CTM Export" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Omgeo Block Breakup" });
                }

                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Turnover Brokerage" });
                _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Bulk Brokerage" });

                // Only option name "britsmbreak1437" gets the two lotwise entries, placed after
                // Bulk Brokerage.
                if (tcOptionname == "britsmbreak1437")
                {
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Lotwise Brokerage" });
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Run Lotwise Brokerage" });
                }

                // Total Brokerage Truncation is offered for every licence value except the one
                // compared here.
                if (app.lcLicVal != "CSL-000001")
                {
                    _listzoomingopt.Add(new Model.Zoomingoption() { Zoomingopt = "Total Brokerage Truncation" });
                }

                // Value and display both use Zoomingopt, so EditValue holds the shown text, which
                // is what Contractselection compares against "Contract Printing".
                ccbozoomin.ValueMember = "Zoomingopt";
                ccbozoomin.DisplayMember = "Zoomingopt";
                ccbozoomin.SelectedIndex = 0;
                ccbozoomin.ItemsSource = _listzoomingopt;

                List<Model.Zoomingoption> lodisplayfilter = new List<Model.Zoomingoption>();

                lodisplayfilter.Add(new Model.Zoomingoption() { Zoomingopt = "Entire Contracts" });
                lodisplayfilter.Add(new Model.Zoomingoption() { Zoomingopt = "Prepaired Contracts" });
                lodisplayfilter.Add(new Model.Zoomingoption() { Zoomingopt = "Un-prepaired Contracts" });

                ccbodisplayfiltercrit.ValueMember = "Zoomingopt";
                ccbodisplayfiltercrit.DisplayMember = "Zoomingopt";
                ccbodisplayfiltercrit.SelectedIndex = 0;
                ccbodisplayfiltercrit.ItemsSource = lodisplayfilter;

                List<Model.Zoomingoption> lotrantype = new List<Model.Zoomingoption>();
                lotrantype.Add(new Model.Zoomingoption() { Zoomingopt = "Hand Delivery" });
                lotrantype.Add(new Model.Zoomingoption() { Zoomingopt = "Custodian Trades" });
                lotrantype.Add(new Model.Zoomingoption() { Zoomingopt = "All Transactions" });

                ccboTransactiontype.ValueMember = "Zoomingopt";
                ccboTransactiontype.DisplayMember = "Zoomingopt";
                ccboTransactiontype.SelectedIndex = 2;
                ccboTransactiontype.ItemsSource = lotrantype;

                // Criteria are identified by their Str1 text, which SelectedItem is called with
                // (for example "CTCL Terminalwise Break-up"), so renaming an entry changes what
                // those calls find. Only Turnover Auto-Reinitialize starts with NINT16 set to 1.
                List<Model.tblld> lolddetails = new List<Model.tblld>();

                lolddetails.Add(new Model.tblld() { NINT16 = 1, Str1 = "Turnover Auto-Reinitialize" });
                lolddetails.Add(new Model.tblld() { Str1 = "Multiple Scrip Selection" });
                lolddetails.Add(new Model.tblld() { Str1 = "Select-Deselect all Clients for Contract Printing" });
                lolddetails.Add(new Model.tblld() { Str1 = "Run TurnOver Brokerage on Refresh" });
                lolddetails.Add(new Model.tblld() { Str1 = "Manual Turnover Value Brokerage Ignore" });
                lolddetails.Add(new Model.tblld() { Str1 = "Brokerage Reduction by 0.01 Paisa" });
                lolddetails.Add(new Model.tblld() { Str1 = "Hot Key Manual Turnover Value Brokerage Ignore" });
                lolddetails.Add(new Model.tblld() { Str1 = "Select-Deselect all Clients for Direct STP" });
                lolddetails.Add(new Model.tblld() { Str1 = "Display Clients with Participant Code only" });
                lolddetails.Add(new Model.tblld() { Str1 = "CTCL Terminalwise Break-up" });

                cboSelectionCriteria.DisplayMember = "Str1";
                cboSelectionCriteria.ValueMember = "Str1";
                cboSelectionCriteria.ItemsSource = lolddetails;

                // Read after the list is bound, so the lookup sees the new entries.
                tnTurnoverautorein = SelectedItem("Turnover Auto-Reinitialize");
            }
            catch (Exception gexp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(gexp.Message, gexp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests settlement details for the chosen transaction date from the query service; the
        /// result arrives in objService_getSettlementDetailsCompleted. The settlement identifier
        /// passed is 9 for option name "britsmbreak1435" and 8 otherwise.
        /// </summary>
        private void FillDetails()
        {
            try
            {
                ClearExchparam();

                int lnsetieidentifier;

                if (tcOptionname.Equals("britsmbreak1435"))
                {
                    lnsetieidentifier = 9;
                }
                else
                {
                    lnsetieidentifier = 8;
                }

                // A new client is created on each call and the handler is attached before the
                // asynchronous call, so each request reports through its own subscription.
                objService = ServiceFactory.CreateQuanevoDataClient();
                objService.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                objService.getSettlementDetailsAsync(0, lnsetieidentifier, "", "", 0, dtpTransactiondate.DateTime, "", null);
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts a reload for each exchange/book-type/settlement entry in the combo text. Entries
        /// are separated by ';' and each is read as exchange-booktype-settlement; for example,
        /// "NSE-CM-123;BSE-EQ-45" sets the fields twice and calls Refreshdata twice, adding one to
        /// LnReccount per call.
        /// </summary>
        private void Createfilter()
        {
            try
            {
                // Loading is switched on once for the whole batch; in this method it is cleared
                // only when an exception stops the loop.
                base.IsLoading = true;
                tcUseraction = "R";
                myFlipper.StartTimer();
                tcExchangecode = string.Empty;
                tcBooktype = string.Empty;
                tnSettlement = 0;
                string lcReccheck = cboExchangeBooktype.Text;
                string[] lcReccheckRows = lcReccheck.Split(';');
                if (lcReccheckRows.Length > 0)
                {
                    foreach (string lcReccheckRecord in lcReccheckRows)
                    {
                        string lcTextvalues = lcReccheckRecord;
                        string[] lcSpecialCharrequied = lcTextvalues.Split('-');
                        // Entries without a '-' are skipped; an accepted entry needs a third part
                        // that parses as an integer, otherwise the exception ends the loop and the
                        // remaining entries are not loaded.
                        if (lcSpecialCharrequied.Length > 1)
                        {
                            // The exchange code is stored untrimmed, and Refreshdata trims it only
                            // for the settlement lookup.
                            tcExchangecode = lcSpecialCharrequied[0];
                            tcBooktype = lcSpecialCharrequied[1].Trim();
                            tnSettlement = System.Convert.ToInt32(lcSpecialCharrequied[2].Trim());
                            LnReccount = LnReccount + 1;
                            // Refreshdata passes the current field values into its asynchronous
                            // request at call time, so overwriting them for the next entry does
                            // not alter a request already sent.
                            Refreshdata();
                        }
                    }
                }
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }

        /// <summary>
        /// Updates the three counters from loInstSumm: total rows, rows whose contract number is
        /// "0" as pending contracts, and rows with STP status "N" as pending STP. For example, 10
        /// rows with 3 at contract "0" and 4 at STP "N" show 10, 3 and 4; a row can count in both.
        /// </summary>
        private void setRecordcount()
        {
            int rowcount = loInstSumm.Select(p => p).Count();

            int pendingcontracts = loInstSumm.Where(p => p.icContract.Equals("0")).Count();
            int pendingstp = loInstSumm.Where(p => p.icSTPstatus.Equals("N")).Count();

            ntxtpendingcontracts.Text = System.Convert.ToString(pendingcontracts);
            ntxtpendingSTP.Text = System.Convert.ToString(pendingstp);

            ntxttotalrecs.Text = System.Convert.ToString(rowcount);
        }

        /// <summary>
        /// Clears the grid, binds a new empty collection and asks the DayToDay service for the
        /// institutional summary of the current exchange, book type and settlement; the reply is
        /// handled by locontract_GetInstitutionalsummaryCompleted. Bounce contracts, failures only,
        /// the contract range and sub-brokerage are fixed to 0 and sort order to 1, while the other
        /// arguments come from fields set elsewhere.
        /// </summary>
        private void Refreshdata()
        {
            List<Model.getSettlementMaster> _lstmasters1;
            try
            {
                grConInstTradesummary.ItemsSource = null;
                loInstSumm = new ObservableCollection<Model.Institutionalsumm>();
                // The grid is bound to the new empty collection at once, so old rows disappear
                // before the reply arrives.
                grConInstTradesummary.ItemsSource = loInstSumm;
                tcDisplayfilter = ccbodisplayfiltercrit.Text;
                tcTranstype = ccboTransactiontype.Text;
                tnPrintbouncecontract = 0;
                tnOnlyfailures = 0;
                tnSortorder = 1;
                tnstartcontractno = 0;
                tnendcontractno = 0;
                tnIgnoresubbrok = 0;
                // Needs a settlement master with the trimmed exchange code and the exact book
                // type; with none, indexing [0] throws and the catch clears IsLoading, and with
                // several, the first group name is used.
                _lstmasters1 = _listSettlementEntity.Where(p => p.EXCHCODE.Equals(tcExchangecode.Trim()) && p.GROUPCODE.Equals(tcBooktype)).ToList();
                tcBooktypename = _lstmasters1[0].GROUPNAME;
                        
                // The date picker's display text must be in dd/MM/yyyy form, read day first under
                // en-GB; any other format throws and ends the refresh in the catch.
                tdTransactiondate = System.DateTime.ParseExact(dtpTransactiondate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // A new client is made per refresh, since Createfilter can start several requests
                // in a row, each with its own completion subscription.
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.GetInstitutionalsummaryCompleted += new EventHandler<FenraTo.DayToDayProxy.GetInstitutionalsummaryCompletedEventArgs>(locontract_GetInstitutionalsummaryCompleted);
                locontract.GetInstitutionalsummaryAsync(tcExchangecode, tcBooktype, tnSettlement, tcClientfilter, tdTransactiondate, tnPrintbouncecontract, tnOnlyfailures, tlContbillcombile, tcExchoperation, tcScripfilter, tnSortorder, tnEntirecontract, tnstartcontractno, tnendcontractno, tnIgnoresubbrok, tnIgnoreeconfirmation, tnIgnorefamily, tcTranstype, tcOptionname, tnTurnoverautorein, tnRunTurnbrokonrefresh, tcBooktypename, tnManualoverride, null);
                _lstmasters1 = null;
            }
            catch (Exception exp)
            {
                // Clearing IsLoading here ends the loading state that Createfilter switched on,
                // since no reply will follow for this entry.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }
    }
}
