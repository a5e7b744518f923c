/*
 * Builds the grid columns for an institutional trade summary screen, checks the settlement
 * selection, and handles replies from asynchronous service calls. Most reply handlers detach
 * themselves early from the shared locontract or objService client, so a client reused for later
 * calls runs each handler once per subscription. They then check or decompress the result and
 * update shared fields, grids, combos and text boxes. The settlement reply fills
 * _listSettlementEntity with preselected rows, and ValidateControls later checks that list. The
 * upload handler runs the procedure named by tcProcedurename, and its reply may chain into
 * Executeprocedure for the focused grid row before the screen is refreshed.
 */
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.DayToDayProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Collections.ObjectModel;
using System.Windows.Forms;
using DevExpress.Xpf.Grid;
using Model;
using DevExpress.Xpf.Grid.LookUp;
using System.Globalization;
using DevExpress.Xpf.Bars;
using System.ComponentModel;

namespace FenraTo.DayToDay.General_Deductions
{
    public partial class Institutionaltradesummary : BaseControl, IBaseControl
    {
        #region Function calls
        /// <summary>
        /// Returns an empty string when the input is acceptable, otherwise the message to show.
        /// With settlements loaded, at least one must have NSelect set. With none loaded, an error
        /// is raised only while lbtabkey is true, so an empty list with lbtabkey false passes.
        /// </summary>
        public string ValidateControls()
        {
            string ErrorMessage = string.Empty;
            if (_listSettlementEntity.Count > 0)
            {
                // Filters on the NSelect flag that objService_getSettlementDetailsCompleted sets
                // on the preselected rows.
                List<getSettlementMaster> loSettlement = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                if (loSettlement.Count == 0)
                {
                    ErrorMessage = "Select at least 1 Settlement.";
                }
            }
            else if (lbtabkey)
            {
                ErrorMessage = "Settlement Details does not exist for the Criteria Selected by You.";
            }

            return ErrorMessage;
        }

        /// <summary>
        /// Builds grid columns from parallel pipe-separated strings. The nth entry of the captions,
        /// widths, types, field names and both Y/N flag lists all describe the same column, so
        /// editing one list needs the matching edit at the same position in every other list. For
        /// example, in the else branch the 13th entries give caption Quantity, width 80, type NI
        /// and field inQuantity.
        /// </summary>
        private void GridColumnGenerator()
        {
            // Any exception here is shown to the user with the method name, rather than written to
            // the error log as the reply handlers below do.
            try
            {
                string tcColumns = string.Empty, tcWidth = string.Empty, tcType = string.Empty, tcFieldnames = string.Empty, tcAllows = string.Empty, tcHeaders = string.Empty;

                // The britsmbreak1435 option builds four grids. Any other option builds only the
                // main grid, with its own column set.
                if (tcOptionname.Equals("britsmbreak1435"))
                {
                    tcColumns = "Exch.|Book Type|Settle|Client Code|Client Name|Prov.|Contract No.|Tt|STP|CP Code|Scrip Code|Scrip name|IL|BD|Quantity|Market|Brokerage|Tot. Brok|Net Rate|ISIN Code |Symbol|Internal Book Code|BF|OC|BE|AE|Rowstate|Print Flag|Turn Flag|Ex Code|Family Code|B/S|Operation Code|Trade Breakup|FE|Terminalid|CTCLTerminalid|Productcode|TurnMarketvalue|Product";
                    tcWidth = "50|60|60|80|120|40|80|35|30|50|70|80|20|30|80|80|70|80|80|90|75|75|27|25|25|50|20|20|20|20|50|20|55|50|25|50|50|80|80|100";
                    tcType = "C|C|N|C|C|C|C|C|C|C|C|C|N|N|NI|N4|N4|N2|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N4|C";
                    tcFieldnames = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icProvider|icContract|icTrantype|icSTPstatus|icPartcode|icScripcode|icScripname|ininstlot|inBlockdeal|inQuantity|inMarketrat|inBrokpshar|inTotbrok|inFinalrate|icIsincode|icExcode|icInternalbookcode|icBlockfamily|icOmgeoctm|icBlockExport|icAllocationExport| |PrintFlag|icTurnbrok|icExcode|cFamilycode|icBuysell|icExchOperation|icTradebreakup|Finalexport|cTerminalid|cCTCLterminalid|inProductcode|nTurnMarketvalue|icProductname";
                    tcAllows = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|Y"; //Like "Y|Y|"
                    // The header flags are Y only for Client Code, Contract No. and Tt. The allow
                    // flags switch to N from the Rowstate column onward, except for the final
                    // Product column.
                    tcHeaders = "N|N|N|Y|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //Like "Y|Y|"

                    // setName is set to false only here, before the first Generate in this branch.
                    // The else branch leaves it at whatever value it already had.
                    grdColumnGenerate.setName = false;
                    grdColumnGenerate.Generate(tcColumns, tcFieldnames, tcAllows, tcWidth, tcType, tcHeaders, grConInstTradesummary);

                    // One 15-column layout, passed unchanged to both the FT and the NSEIT grids
                    // below.
                    tcColumns = "Exch.|Book Type|Settle|Client Code|Client Name|UCC Code|Contract No.|Sauda Type|Sebi Reg. No.|CP Code |Scrip Name|ISIN Code|Quantity|Market|Brokerage";
                    tcWidth = "50|60|60|80|120|80|80|60|90|60|90|70|60|80|80";
                    tcType = "C|C|N|C|C|C|C|C|C|C|C|C|NI|N4|N4";
                    tcFieldnames = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icTerminalcode|icContract|icTrantype|icSebno|icScripcode|icScripname|icIsincode|inQuantity|inMarketrat|inBrokpshar";
                    tcAllows = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //Like "Y|Y|"
                    tcHeaders = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //Like "Y|Y|"

                    grdColumnGenerate.Generate(tcColumns, tcFieldnames, tcAllows, tcWidth, tcType, tcHeaders, grConFTInstTradesummary);
                    grdColumnGenerate.Generate(tcColumns, tcFieldnames, tcAllows, tcWidth, tcType, tcHeaders, grConNSEITInstTradesummary);

                    // The NSDL grid gets the same layout reordered, with Contract No. and Sauda
                    // Type moved ahead of UCC Code, and with icStpcustodian in place of icSebno.
                    tcColumns = "Exch.|Book Type|Settle|Client Code|Client Name|Contract No.|Sauda Type|UCC Code|FM-Custodial ID|CP Code |Scrip Name|ISIN Code|Quantity|Market|Brokerage";
                    tcWidth = "50|60|60|80|120|80|80|70|95|60|90|70|60|80|80";
                    tcType = "C|C|N|C|C|C|C|C|C|C|C|C|NI|N4|N4";
                    tcFieldnames = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icContract|icTrantype|icTerminalcode|icStpcustodian|icScripcode|icScripname|icIsincode|inQuantity|inMarketrat|inBrokpshar";
                    tcAllows = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //Like "Y|Y|"
                    tcHeaders = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //Like "Y|Y|"

                    grdColumnGenerate.Generate(tcColumns, tcFieldnames, tcAllows, tcWidth, tcType, tcHeaders, grConNSDLInstTradesummary);
                }
                else
                {
                    tcColumns = "Exch.|Book Type|Settle|Client Code|Client Name|Prov.|STP|Contract No.|Scrip Code|Scrip name|/Price|Option Type|Quantity|Market|Brokerage|Tot. Brok|Net Rate|B/S|Isin|Symbol|Tt|CP Code|Lot Qty|Opt Brok|Fut. Brok|Productcode|Lot Quantity|Product";
                    tcWidth = "50|60|60|80|150|60|40|80|80|120|50|50|80|80|80|80|70|40|90|75|75|75|100|80|80|80|80|100";
                    tcType = "C|C|N|C|C|C|C|C|C|C|N4|C|NI|N4|N4|N2|N4|C|C|C|C|C|N2|C|C|N|N2|C";
                    tcFieldnames = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icProvider|icSTPstatus|icContract|icScripcode|icScripname|inStrikeprice|icOptiontype|inQuantity|inMarketrat|inBrokpshar|inTotbrok|inFinalrate|icBuysell|icIsincode|icExcode|icTrantype|icPartcode|nLotquantity|cOptcontractbroke|cFutcontractbrok|inProductcode|nExLotQuantity|icProductname";
                    // Tt and CP Code, and the columns from Opt Brok through Lot Quantity, carry N
                    // in the allow list. All other columns carry Y.
                    tcAllows = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|N|N|N|N|Y"; //Like "Y|Y|"
                    tcHeaders = "N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //Like "Y|Y|"

                    grdColumnGenerate.Generate(tcColumns, tcFieldnames, tcAllows, tcWidth, tcType, tcHeaders, grConInstTradesummary);
                }
            }
            catch (Exception ex)
            { MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Copies the contract settings of the first loInstSumm row whose icExchCode matches
        /// tcExhange into the twelve text boxes. When loInstSumm is empty or no row matches, the
        /// boxes keep their previous text; ClearExchparam is what blanks them.
        /// </summary>
        private void setcontractparam(string tcExhange)
        {
            List<Institutionalsumm> loRes;

            if (loInstSumm.Count != 0)
            {
                // The match uses string.Equals, so it is exact and case-sensitive.
                loRes = loInstSumm.Where(p => p.icExchCode.Equals(tcExhange)).ToList();

                if (loRes.Count != 0)
                {
                    ctxtscriptcontract.Text = loRes[0].icScripcont;
                    ctxtprintcontract.Text = loRes[0].icPrintcont;
                    ctxttradecontract.Text = loRes[0].icTrdcont;
                    ctxtinclstt.Text = loRes[0].icInclSTT;
                    ctxtinclst.Text = loRes[0].icInclST;
                    ctxtincltt.Text = loRes[0].icInclTurnover;
                    ctxtOrdercontract.Text = loRes[0].icOrdcont;
                    ctxtnet4digit.Text = loRes[0].icNet4;
                    ctxtmkt4digit.Text = loRes[0].icMarket4;
                    ctxtincrnet.Text = loRes[0].icNetincrement;
                    ctxtincrmrkt.Text = loRes[0].icMarketincrement;
                    ctxtbrokincdec.Text = loRes[0].icBrincdec;
                }
            }
        }

        /// <summary>
        /// Blanks the same twelve text boxes that setcontractparam fills, in one chained
        /// assignment.
        /// </summary>
        private void ClearExchparam()
        {
            ctxtscriptcontract.Text = ctxtprintcontract.Text = ctxttradecontract.Text = ctxtinclstt.Text = ctxtinclst.Text = ctxtincltt.Text = ctxtOrdercontract.Text = ctxtnet4digit.Text = ctxtmkt4digit.Text = ctxtincrnet.Text = ctxtincrmrkt.Text =
                ctxtbrokincdec.Text = string.Empty;
        }
        #endregion

        #region Events

        private void locontract_GetfirmBehaviourCompleted(object sender, GetfirmBehaviourCompletedEventArgs e)
        {
            try
            {
                // Detaching first means this handler runs once for this subscription, even if
                // locontract is reused for later calls.
                locontract.GetfirmBehaviourCompleted -= new EventHandler<GetfirmBehaviourCompletedEventArgs>(locontract_GetfirmBehaviourCompleted);

                List<FirmBehaviour> loFirmBehaviour = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<FirmBehaviour>>(e.Result, out loFirmBehaviour))
                {
                    // Only the first FirmBehaviour row is read. With an empty or null list, the
                    // three fields keep their earlier values, and the check below uses the earlier
                    // tnRunTurnbrokonrefresh.
                    if (loFirmBehaviour != null && loFirmBehaviour.Count > 0)
                    {
                        tnRunTurnbrokonrefresh = loFirmBehaviour[0].nRunTurnbrokonrefresh;
                        tnCclposting = loFirmBehaviour[0].nCclposting;
                        tnRunlotforinstitution = loFirmBehaviour[0].nRunlotforinstitution;
                    }

                    // Only a value of exactly 1 calls SelectedItem with this caption. Any other
                    // value does nothing further.
                    if (tnRunTurnbrokonrefresh == 1)
                    {
                        SelectedItem("Run TurnOver Brokerage on Refresh");
                    }
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        //------Trailing Methods
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // IsLoading is set before the call. It is cleared in the reply handler, or in the
                // catch block if starting the call throws.
                IsLoading = true;
                // The date text is cut to its first 10 characters and parsed as dd/MM/yyyy. This
                // needs the current culture to print the date with that leading pattern; otherwise
                // ParseExact throws, the error is logged and loading stops.
                DateTime ldttran = DateTime.ParseExact(Convert.ToString(dtpTransactiondate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // A fresh client is made for each upload, and the completion handler is attached
                // before the async call starts.
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.ExProcTurnbrokrestoremktprocCompleted += new EventHandler<ExProcTurnbrokrestoremktprocCompletedEventArgs>(locontract_ExProcTurnbrokrestoremktprocCompleted);
                locontract.ExProcTurnbrokrestoremktprocAsync(tcProcedurename, tcXmlfile, ldttran, tnOptionpremiumcheck, tnIgnorecustodiantrad, tnManualoverride, tnOnlyInst, tcOptionname);
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); IsLoading = false; }
        }

        /// <summary>
        /// Routes the reply by tcProcedurename. The name checks are exact, case-sensitive string
        /// comparisons.
        /// </summary>
        private void locontract_ExProcTurnbrokrestoremktprocCompleted(object sender, ExProcTurnbrokrestoremktprocCompletedEventArgs e)
        {
            try
            {
                // Cleared before anything else, so the busy state ends even when the reply carries
                // an error.
                IsLoading = false;
                locontract.ExProcTurnbrokrestoremktprocCompleted -= new EventHandler<ExProcTurnbrokrestoremktprocCompletedEventArgs>(locontract_ExProcTurnbrokrestoremktprocCompleted);

                if (e.Error == null)
                {
                    // Both turnover-brokerage procedures share one success message and a refresh.
                    if (tcProcedurename == "SP_CASHTURNBROK" || tcProcedurename == "SP_FOTURNBROK")
                    {
                        MessageHelper.Show("Turn Over Brokerage updated Successfully");
                        RefreshMainScreen();
                    }
                    else if (tcProcedurename == "SP_FOMINIMUM")
                    {
                        MessageHelper.Show("Lot Wise Minimum Brokerage updated Successfully");
                        RefreshMainScreen();
                    }
                    else if (tcProcedurename == "SP_CASHRESTOREMARKET")
                    {
                        // For cash restore-market, the reply chains into Sp_CashTurnbrok for the
                        // focused row when the zoom-in combo shows Turnover Brokerage or
                        // lbFunctionkey is set. Only otherwise is success reported and the screen
                        // refreshed. EditValue must not be null here, because Equals is called on
                        // it; a null goes to the catch block and is only logged.
                        if (!ccbozoomin.EditValue.Equals("Turnover Brokerage"))
                        {
                            if (lbFunctionkey)
                            {
                                Institutionalsumm loRow = new Institutionalsumm();
                                // The as cast yields null when the focused row is not an
                                // Institutionalsumm, and Executeprocedure then receives that null.
                                loRow = this.grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                                Executeprocedure("Sp_CashTurnbrok", loRow);
                            }
                            else
                            {
                                if (e.Error == null)
                                {
                                    MessageHelper.Show("Cash Restore Market Updated Successfully");
                                    RefreshMainScreen();
                                }
                                else
                                {
                                    MessageHelper.Show(e.Error.Message);
                                }
                            }
                        }
                        else
                        {
                            Institutionalsumm loRow = new Institutionalsumm();
                            loRow = this.grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                            Executeprocedure("Sp_CashTurnbrok", loRow);
                        }
                    }
                    else if (tcProcedurename == "SP_FORESTOREMARKET")
                    {
                        // Same routing as the cash case, but chaining into SP_FOTURNBROK instead.
                        if (!ccbozoomin.EditValue.Equals("Turnover Brokerage"))
                        {
                            if (!lbFunctionkey)
                            {
                                if (e.Error == null)
                                {
                                    MessageHelper.Show("Fo Restore Market Updated Successfully");
                                    RefreshMainScreen();
                                }
                                else
                                {
                                    MessageHelper.Show(e.Error.Message);
                                }
                            }
                            else
                            {
                                Institutionalsumm loRow = new Institutionalsumm();
                                loRow = this.grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                                Executeprocedure("SP_FOTURNBROK", loRow);
                            }
                        }
                        else
                        {
                            Institutionalsumm loRow = new Institutionalsumm();
                            loRow = this.grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                            Executeprocedure("SP_FOTURNBROK", loRow);
                        }
                    }
                    else
                    {
                        // Any procedure name not matched above ends with this message.
                        MessageHelper.Show("Custodian Unmarked Successfully");
                    }
                }
                else
                {
                    // A failed call of any procedure shows the server's error text and does not
                    // refresh.
                    MessageHelper.Show(e.Error.Message);
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Enables the buttons only when the first result entry is the exact string "true". Any
        /// other first entry disables them and warns the user. An error, a null result or an empty
        /// list changes nothing, and this handler stays attached.
        /// </summary>
        private void locontract_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        if (e.Result[0].Equals("true"))
                        {
                            EnableDisableButtons(true, false);
                        }
                        else
                        {
                            EnableDisableButtons(false, false);
                            System.Windows.MessageBox.Show("User has not rights to access this option");
                        }
                    }
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Sets tbOmgeoBreak from the Omgeo level rows. It is false for zero or one row; otherwise
        /// it is decided by grouping rows on exchange, book type code, vallan, client and scrip.
        /// When the reply has an error or cannot be decompressed, the flag keeps its earlier value.
        /// </summary>
        private void locontract_GetOmgeoLevelrecdetCompleted(object sender, GetOmgeoLevelrecdetCompletedEventArgs e)
        {
            try
            {
                locontract.GetOmgeoLevelrecdetCompleted -= new EventHandler<GetOmgeoLevelrecdetCompletedEventArgs>(locontract_GetOmgeoLevelrecdetCompleted);

                List<Institutionalsumm> loOmgeodist = new List<Institutionalsumm>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Institutionalsumm>>(e.Result, out loOmgeodist))
                {
                    if (loOmgeodist.Count.Equals(1) || loOmgeodist.Count.Equals(0)) { tbOmgeoBreak = false; }
                    else
                    {
                        List<Institutionalsumm> loFilter = new List<Institutionalsumm>();
                        // GroupBy keeps the order in which keys first appear. For example, rows
                        // keyed A, A, B give groups A then B, and the loop ends on B. B has one
                        // row, so the flag ends false even though A has two.
                        List<Institutionalsumm> loRes = loOmgeodist.GroupBy(x => new { x.icExchCode, x.icBooktypecode, x.inVallan, x.icClientcode, x.icScripcode })
                                                                 .Select(y => new Institutionalsumm()
                                                                 {
                                                                     icExchCode = y.Key.icExchCode,
                                                                     icBooktypecode = y.Key.icBooktypecode,
                                                                     inVallan = y.Key.inVallan,
                                                                     icClientcode = y.Key.icClientcode,
                                                                     icScripcode = y.Key.icScripcode
                                                                 }).ToList();
                       

                        foreach (Institutionalsumm loRow in loRes)
                        {
                            // loFilter is cleared for each group, so it holds only the matching rows
                            // of the group being visited.
                            loFilter.Clear();
                            loFilter.AddRange(loOmgeodist.Where(p => p.icExchCode.Equals(loRow.icExchCode) && p.icBooktypecode.Equals(loRow.icBooktypecode) && p.inVallan.Equals(loRow.inVallan) && p.icClientcode.Equals(loRow.icClientcode) &&
                                p.icScripcode.Equals(loRow.icScripcode)).ToList());

                            // The flag is reassigned on each pass, so it ends with the value
                            // computed for the last group. The count exceeds one only when that
                            // group has more than one row.
                            tbOmgeoBreak = (loFilter.Count > 1) ? true : false;
                        }

                        loFilter = null;
                        loRes = null;
                        loOmgeodist = null;
                    }
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Loads the settlement rows, preselects some of them and binds them to
        /// cboExchangeBooktype. On a failed reply it instead clears the combo, all four grids and
        /// loInstSumm.
        /// </summary>
        private void objService_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            try
            {
                objService.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);

                // Replaced before the reply is read, so settlements from an earlier query do not
                // carry over into this reply.
                _listSettlementEntity = new List<getSettlementMaster>();
                List<getSettlementMaster> loselectedsettl = new List<getSettlementMaster>();
                if (DeCompressor.ErrorHandle(e.Error, "", dtpTransactiondate) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity, true))
                {
                    if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                    {
                        if (tcOptionname.Equals("britsmbreak1435"))
                        {
                            // Under britsmbreak1435, only segment C rows, or segment D rows with
                            // operation MS, are kept. The single & gives the same result as &&,
                            // but OPERATION is also read on rows whose segment is not D.
                            _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("C") || (p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS"))).ToList();
                        }
                        if (_listSettlementEntity.Count > 0)
                        {
                            //--- Select only specified settlement, else all will be selected
                            getSettlementMaster loRow;
                            foreach (getSettlementMaster item in _listSettlementEntity)
                            {
                                loRow = item as getSettlementMaster;
                                // Rows with one of these group codes are marked NSelect and
                                // collected.
                                if ((loRow.GROUPCODE == "NN" || loRow.GROUPCODE == "RM" || loRow.GROUPCODE == "NW" || loRow.GROUPCODE == "NM" || loRow.GROUPCODE == "C" || loRow.GROUPCODE == "OU"
                                    || loRow.GROUPCODE == "FS" || loRow.GROUPCODE == "" || loRow.GROUPCODE == "FT" || loRow.GROUPCODE == "RN" || loRow.GROUPCODE == "TN" || loRow.GROUPCODE == "TW" || loRow.GROUPCODE == "TM" || loRow.GROUPCODE == "O"))
                                {
                                    loRow.NSelect = true;
                                    loselectedsettl.Add(loRow);
                                }
                            }
                            // --- If nothing is selected due to above reasons, then all will be selected
                            if (loselectedsettl.Count == 0)
                            {
                                // Under britsmbreak1435 there is no select-all fallback. When no
                                // row has a listed group code, nothing is selected, and
                                // ValidateControls then reports "Select at least 1 Settlement."
                                if (!tcOptionname.Equals("britsmbreak1435"))
                                {
                                    foreach (getSettlementMaster item1 in _listSettlementEntity)
                                    {
                                        loRow = item1 as getSettlementMaster;
                                        loRow.NSelect = true;
                                        loselectedsettl.Add(loRow);
                                    }
                                }
                            }
                            cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                            string lcBooktype, lcSetttlementno = string.Empty;
                            int lnSettlementno;
                            // The three out values go into locals that this method does not use
                            // afterwards.
                            Helper.ExchBookSettle(cboExchangeBooktype, out lcBooktype, out lcSetttlementno, out lnSettlementno);
                        }
                    }
                }
                else
                {
                    // This branch runs only when the reply has an error or cannot be decompressed.
                    // A successful but empty reply leaves the combo, grids and loInstSumm as they
                    // were.
                    cboExchangeBooktype.ItemsSource = null; 
                    cboExchangeBooktype.Text = string.Empty;
                    this.grConInstTradesummary.ItemsSource = this.grConFTInstTradesummary.ItemsSource = this.grConNSDLInstTradesummary.ItemsSource = this.grConNSEITInstTradesummary.ItemsSource = null;

                    loInstSumm = new ObservableCollection<Institutionalsumm>();

                    // Focus is queued on the dispatcher rather than set directly, so it runs after
                    // this handler returns.
                    Dispatcher.BeginInvoke(() =>
                    {
                        this.dtpTransactiondate.Focus();
                    });
                }
                loselectedsettl = null;
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        private void locontract_GetContractCancelledCompleted(object sender, GetContractCancelledCompletedEventArgs e)
        {
            try
            {
                // Cleared first, so the busy state ends whatever the outcome.
                IsLoading = false;
                locontract.GetContractCancelledCompleted -= new EventHandler<GetContractCancelledCompletedEventArgs>(locontract_GetContractCancelledCompleted);

                // Only a result of exactly 1 with no error counts as cancelled, and only then is
                // the screen refreshed.
                if (e.Error == null && e.Result == 1)
                {
                    MessageHelper.Show("Contract is Cancelled");
                    RefreshMainScreen();
                }
                else
                {
                    // The server's error text is shown whenever there is an error. Every other
                    // outcome shows the generic message.
                    if (e.Error != null)
                    {
                        MessageHelper.Show(e.Error.Message);
                    }
                    else
                    {
                        MessageHelper.Show("Contract Cannot be cancelled");
                    }
                }
            }
            catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        #endregion
    }
}
