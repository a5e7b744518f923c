/*
 * Sends the BenToClient screen's grids to the DayToDay service and loads the computed rows back.
 * AutoHoldFormula compresses the main grid and the branch grid into one byte body and uploads it
 * under a unique file name. It also records in the OptionName field which job to run.
 * objUploader_FileUploadCompleted then reads OptionName and calls the margin formula, the hold or
 * pledge formula, the insert or the Excel export, passing each the uploaded file name. The margin
 * formula, hold formula and details replies are lists of compressed containers that are read by
 * position into grids and lookups. FillDetails seeds the dates, boxes and DP, branch, settlement
 * and firm lists that the later calls read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Globalization;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using AppControls;
using DevExpress.Xpf.Controls;
using System.Windows.Interactivity;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.PdfViewer;



namespace FenraTo.DayToDay.ShareIODemat
{
    /// <summary>
    /// Interaction logic for BenToClient.xaml
    /// </summary>
    public partial class BenToClient : BaseControl
    {
        #region POA Related
        /// <summary>
        /// Unpacks the _value settings array by position and sends it, with the uploaded file name
        /// and a few screen values, to the margin formula service, whose reply lands in
        /// loWebSrv_bentoclimarginformulaCompleted. Nothing is sent when _value is null or empty. A
        /// non-empty array must reach index 65, or an IndexOutOfRangeException reaches the try in
        /// objUploader_FileUploadCompleted, which logs it and clears the busy state.
        /// </summary>
        private void AutoMarginFormula(UploadItemEventArgs e)
        {
            if (_value != null && _value.Length > 0)
            {
                string TranMode = _value[0].ToString();
                // Convert.ToInt16 throws OverflowException for a value outside -32768..32767, and
                // turns a null element into 0.
                int Type = Convert.ToInt16(_value[1]);
                string Segment = _value[2].ToString();
                // Convert.ToInt32 rounds a fractional numeric value to the nearest whole number,
                // with ties to even (2.5 becomes 2), before it is widened to double.
                double IgAmt = Convert.ToInt32(_value[3]);               
                // Convert.ToDateTime turns a null element into DateTime.MinValue instead of
                // throwing.
                DateTime HoldUpto = Convert.ToDateTime(_value[4]);
                double HairCut = Convert.ToDouble(_value[5]);
                double StartFrom = Convert.ToDouble(_value[6]);
                int ExclDP = Convert.ToInt16(_value[7]);
                int InclDP = Convert.ToInt16(_value[8]);
                DateTime DisLedBal = Convert.ToDateTime(_value[9]);
                DateTime ClBal = Convert.ToDateTime(_value[10]);                
                // ToString is called directly, so a null element in a string slot throws
                // NullReferenceException.
                string KawRefNo = _value[11].ToString();
                string Remarks = _value[12].ToString();
                bool NtoZCategory = Convert.ToBoolean(_value[13]);
                int TransferType = Convert.ToInt16(_value[14]);
                int InclDispLedBal = Convert.ToInt16(_value[15]);
                double StkHoldLedDr = Convert.ToDouble(_value[16]);
                int Statuss = Convert.ToInt16(_value[17]);
                string CompFirmCode = _value[18].ToString();
                string CompUserCode = _value[19].ToString();
                string CompBranchCode = _value[20].ToString();
                string BenUid = _value[21].ToString();
                int InclFOBal = Convert.ToInt16(_value[22]);
                int ExclBKPur = Convert.ToInt16(_value[23]);
                // Slot 56 is read here, out of sequence with its neighbours; slots 40 and 41 are
                // likewise read further down.
                int ExcludeColGrp = Convert.ToInt16(_value[56]);
                // The DP filter is sent empty on this path, whereas bentocliformula builds one
                // from the ticked DPs.
                string DayToDayFilter = string.Empty;
                int InclSecGreater = Convert.ToInt16(_value[24]);
                int ExclTBKGreater = Convert.ToInt16(_value[25]);
                int ExclShrt = Convert.ToInt16(_value[26]);
                int PurDrFinDrgr = Convert.ToInt16(_value[27]);
                int IncludeAgedPOA = Convert.ToInt16(_value[28]);
                int InclDel = Convert.ToInt16(_value[29]);
                DateTime POADt = Convert.ToDateTime(_value[30]);
                DateTime ExclTrnLedg = Convert.ToDateTime(_value[31]);
                int InclToClRelease = Convert.ToInt16(_value[32]);
                int IncOpBackORpur = Convert.ToInt16(_value[33]);
                string ExTrnTyp = _value[34].ToString();
                double StkHoldLedDrVal = Convert.ToDouble(_value[35]);
                int StkHoldLedDrFil = Convert.ToInt16(_value[36]);
                DateTime ExCallBkSince = Convert.ToDateTime(_value[37]);
                string ProcTrnTyp = _value[38].ToString();
                double AddHoldValue = Convert.ToDouble(_value[39]);
                int ExOpBKPur = Convert.ToInt16(_value[41]);
                int IgnoreSpan = Convert.ToInt16(_value[42]);
                DateTime CallExcStatus = Convert.ToDateTime(_value[43]);
                DateTime POATranStatus = Convert.ToDateTime(_value[44]);
                double IgnoreStkVal = Convert.ToDouble(_value[45]);
                double PlDrAdhoc = Convert.ToDouble(_value[46]);
                double DayTransCutOff = Convert.ToDouble(_value[47]);
                DateTime BalConSin = Convert.ToDateTime(_value[48]);
                int ComPOACheck = Convert.ToInt16(_value[49]);
                int AddPOAPrDr = Convert.ToInt16(_value[50]);
                int ExpCallBackStyl = Convert.ToInt16(_value[51]);
                string FinDrCr = _value[52].ToString();
                int Spanwise = Convert.ToInt16(_value[40]);
                int ExcludeSettNotAlloted = Convert.ToInt16(_value[53]);
                string fileName = e.ItemInfo.Name;
                string COBFDealing = string.Empty;
                int ExcludeDPHolding = Convert.ToInt16(_value[57]);
                int ExcludeDPCement = Convert.ToInt16(_value[58]);
                int ExcludeOvrLmtCln = Convert.ToInt16(_value[59]);
                int IncSaleFinCd = Convert.ToInt16(_value[60]);
                bool ProcReqQty = (bool)chkProcReqQty.IsChecked;
                // This flag and the SEBI MTF ledger flag below come from the screen's check boxes,
                // not from _value.
                int TrnModeClr = (bool)chkTrnModeClr.IsChecked ? 1 : 0;
                int ExclStkValFence = Convert.ToInt16(_value[61]);
                int ExcOpBackWrdFnc = Convert.ToInt16(_value[62]);
                int ExclHigHLD = Convert.ToInt16(_value[63]);
                int OpSalGr = Convert.ToInt16(_value[64]);
                int ExcludeFabricatedSEBIMTF = Convert.ToInt16(_value[65]);
                int ExcludeSEBIMTF = (chkExcludeSEBIMTFLedger.IsChecked == true) ? 1 : 0;

                // A client is created for the call, and the completed handler is attached before
                // the async call starts.
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.bentoclimarginformulaCompleted += new EventHandler<bentoclimarginformulaCompletedEventArgs>(loWebSrv_bentoclimarginformulaCompleted);
                // The span date and POA date pickers are sent in addition to the POA date from
                // slot 30; the trailing null is the async user state.
                loWebSrv.bentoclimarginformulaAsync(TranMode, Type, Segment, IgAmt, 
                    HoldUpto, HairCut, StartFrom, ExclDP, InclDP, DisLedBal, ClBal, KawRefNo, 
                    Remarks, NtoZCategory, TransferType, InclDispLedBal, StkHoldLedDr, Statuss, 
                    CompFirmCode, CompUserCode, CompBranchCode, BenUid, InclFOBal, ExclBKPur, 
                    ExcludeColGrp, DayToDayFilter, InclSecGreater, ExclTBKGreater, ExclShrt, PurDrFinDrgr, 
                    IncludeAgedPOA, InclDel, POADt, ExclTrnLedg, InclToClRelease, IncOpBackORpur, ExTrnTyp, StkHoldLedDrVal, 
                    StkHoldLedDrFil, ExCallBkSince, ProcTrnTyp, AddHoldValue, ExOpBKPur, IgnoreSpan, CallExcStatus, POATranStatus,
                    IgnoreStkVal, PlDrAdhoc, DayTransCutOff, BalConSin, ComPOACheck, AddPOAPrDr, ExpCallBackStyl, FinDrCr, Spanwise, ExcludeSettNotAlloted,
                    fileName, COBFDealing, (bool)chkProcReqQty.IsChecked, ExcelFileName, ExcludeDPHolding, ExcludeDPCement, 
                    ExcludeOvrLmtCln, dtxtSpandate.DateTime, IncSaleFinCd, TrnModeClr, ExclStkValFence, ExcOpBackWrdFnc, ExclHigHLD,
                    OpSalGr, dtpPOADt.DateTime, ExcludeFabricatedSEBIMTF, ExcludeSEBIMTF, null);
            }
        }

       

        /// <summary>
        /// Takes the margin formula reply. Containers 0, 1 and 2 fill the main, branch and formula
        /// grids with BenToClientSC, modDematdelReq and MarginFunding rows.
        /// </summary>
        void loWebSrv_bentoclimarginformulaCompleted(object sender, bentoclimarginformulaCompletedEventArgs e)
        {
            // The handler removes itself so that it runs once per request.
            loWebSrv.bentoclimarginformulaCompleted -= new EventHandler<bentoclimarginformulaCompletedEventArgs>(loWebSrv_bentoclimarginformulaCompleted);

            try
            {
                // The busy state is cleared before decoding, so the screen is released even when
                // the reply carries an error.
                IsLoading = false;
                myFlipper.StopTimer();
                List<ListContainer> oList = null;
                // Because && short-circuits, the result is decoded only after ErrorHandle reports
                // no error.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out oList))
                {
                    grBenToClient.ItemsSource = DeCompressor.Execute<List<BenToClientSC>>(oList[0].ListItem, String.Empty);
                    grBenToClientBranch.ItemsSource = DeCompressor.Execute<List<modDematdelReq>>(oList[1].ListItem, String.Empty);
                    grBenToClientFormula.ItemsSource = DeCompressor.Execute<List<MarginFunding>>(oList[2].ListItem, String.Empty);

                    // With both formula and requested-quantity processing on, each main row takes
                    // the token number of the branch row with the same transaction number. For
                    // example, a branch row with NTRANNUM 5 and NTOKENNUMBER 12 sets 12 on every
                    // main row whose NTRANNUM is 5. If several branch rows share a number, the
                    // last one wins. Rows are edited in place, in the list already bound to the
                    // grid.
                    if (chkFormula.IsChecked.Value && chkProcReqQty.IsChecked.Value)
                    {
                        foreach (var b in (List<modDematdelReq>)grBenToClientBranch.ItemsSource)
                        {
                            foreach (var a in ((List<BenToClientSC>)grBenToClient.ItemsSource).Where(x => x.NTRANNUM == b.NTRANNUM))
                                a.NTOKENNUMBER = b.NTOKENNUMBER;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // A failure while binding also releases the busy state, and it is written to the
                // error log rather than shown.
                IsLoading = false;
                myFlipper.StopTimer();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion         


        /// <summary>
        /// Starts each upload-based job. It packs the grids, uploads them and leaves the service
        /// call to objUploader_FileUploadCompleted through OptionName. Only "PledgeAdd" passes
        /// through as Operation; anything else, including the empty default, means AutoHold.
        /// </summary>
        private void AutoHoldFormula(string Operation = "")
        {
            IsLoading = true;
            myFlipper.StartTimer();
            LoadingText = "Preparing Data";
            List<ListContainer> oListContainer = new List<ListContainer>();
            // Container 0 is always the main grid. Container 1 is the branch grid, cast to
            // modDematdelReq rows when the formula box is checked and to GrossNotionalDel rows
            // otherwise; a grid holding the other type throws InvalidCastException.
            oListContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte<List<BenToClientSC>>((List<BenToClientSC>)grBenToClient.ItemsSource)});
            if (Helper.CheckBoxValue(chkFormula) == 1)
                oListContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte<List<modDematdelReq>>((List<modDematdelReq>)grBenToClientBranch.ItemsSource) });
            else
                oListContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte<List<GrossNotionalDel>>((List<GrossNotionalDel>)grBenToClientBranch.ItemsSource) });

            // Each list is compressed on its own, and the container list is then compressed again
            // as a whole into the upload body.
            byte[] oBody = DeCompressor.ExecuteCompressInByte<List<ListContainer>>(oListContainer);

            // OptionName must be set before the upload starts, because the completed handler reads
            // it. Under brDematStock2890 an AutoHold run is renamed to that option, so it goes to
            // bentocliformula even with the formula box checked, since AutoMarginFormula is chosen
            // only for AutoHold.
            OptionName = Operation == "PledgeAdd" ? Operation : "AutoHold";

            if (lcOption == "brDematStock2890" && OptionName == "AutoHold")
                OptionName = lcOption;


            // The GUID keeps repeated uploads apart; the service calls later receive this name
            // back as e.ItemInfo.Name.
            string filename = "AutoHoldFormula_" + Guid.NewGuid().ToString() + ".txt";
            objUploader = new Uploader(filename, oBody);
            // Both outcome handlers are attached before StartUpload so that neither event is
            // missed.
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            LoadingText = "Data Uploading Started";

            objUploader.StartUpload();
        }

        /// <summary>
        /// Runs when the upload finishes. It detaches itself and routes on OptionName, and each
        /// branch hands the uploaded file name to the service.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);

            try
            {
                // The state is compared by its name, so only Uploaded continues; any other state
                // releases the busy state and tells the user.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    LoadingText = "Data Processing Started";
                    // Order matters: an AutoHold run with the formula box checked goes to the
                    // margin formula, and only otherwise reaches bentocliformula.
                    if (Helper.CheckBoxValue(chkFormula) == 1 && OptionName == "AutoHold")
                        AutoMarginFormula(e);
                    else if (OptionName == "AutoHold" || OptionName == "PledgeAdd" || OptionName =="brDematStock2890")
                        bentocliformula(e, OptionName);
                    else if (OptionName == "AddBen")
                        bentocliinsert(e);
                    else if (OptionName == "ExportToExcel")
                    {
                        // The export sends the uploaded file name and ExcelFileName;
                        // loWebSrv_BentoClExpExclCompleted handles its reply.
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.BentoClExpExclCompleted += new EventHandler<BentoClExpExclCompletedEventArgs>(loWebSrv_BentoClExpExclCompleted);
                        loWebSrv.BentoClExpExclAsync(e.ItemInfo.Name, ExcelFileName, null);
                    }
                }
                else
                {
                    IsLoading = false;
                    myFlipper.StopTimer();
                    MessageHelper.Show("File has not been uploaded");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                myFlipper.StopTimer();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Releases the busy state and, when the export reported no error, finishes through
        /// ExcelCompl.
        /// </summary>
        void loWebSrv_BentoClExpExclCompleted(object sender, BentoClExpExclCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                ExcelCompl();
            }
        }

        /// <summary>
        /// Saves the uploaded rows through the insert service. It sends the selected settlement's
        /// exchange code, group code and settlement number, or empty strings and 0 when nothing is
        /// selected.
        /// </summary>
        private void bentocliinsert(UploadItemEventArgs e)
        {
            string ExchangeName = leExchBookType.SelectedIndex >= 0 ? (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE : "";
            string Segment = leExchBookType.SelectedIndex >= 0 ? (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE : "";
            int SetNo = leExchBookType.SelectedIndex >= 0 ? (leExchBookType.SelectedItem as getSettlementMaster).VALLAN : 0;
            DateTime ExecutionDate = (DateTime)dtpExecDate.DateTime;
            // This is the client clock at the moment of sending, kept separate from the execution
            // date the user picked.
            DateTime ActualExecdt = DateTime.Now;
            string Reason = txtReason.Text;
            DateTime TransferDate = (DateTime)dtpTransferDt.DateTime;
            string fileName = e.ItemInfo.Name;
            int chkFormulaCheck = Helper.CheckBoxValue(chkFormula);

            loWebSrv = ServiceFactory.CreateDayToDayClient();
            // The reply is handled inline: it releases the busy state and then either opens a
            // report or resets the screen.
            loWebSrv.bentocliinsertCompleted += (s, e1) =>
            {
                IsLoading = false;
                myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e1.Error, string.Empty))
                {

                    // Under brDematStock2713 the grids are kept. The current main rows feed a JV
                    // for Block Finance report opened in a new tab, dated from the transaction
                    // date picker with lygDate hidden, and no message is shown.
                    if (lcOption == "brDematStock2713")
                    {
                        if (grBenToClient.ItemsSource != null)
                        {
                            List<BenToClientSC> JVLedger = grBenToClient.ItemsSource as List<BenToClientSC>;
                            FenraTo.MainReport.PrintingCharges x = new FenraTo.MainReport.PrintingCharges("jvforblockfinanceofBen", JVLedger);
                            x.dtJVdate.DateTime = dtpTranDate.DateTime;
                            x.lygDate.Visibility = Visibility.Collapsed;
                            x.TabHeader = "JV for Block Finance";
                            AddTabItem(x, "JV for Block Finance");
                        }
                    }
                    else
                    {
                        // For every other option, one chained assignment clears the main, branch
                        // and import grids, and the server's result text is shown.
                        grBenToClient.ItemsSource = grBenToClientBranch.ItemsSource = grBenToClientImport.ItemsSource = null;

                        MessageHelper.Show(e1.Result);
                    }
                }
            };
            loWebSrv.bentocliinsertAsync(ExchangeName, Segment, SetNo, ExecutionDate, Reason, TransferDate, fileName, chkFormulaCheck
              , lcOption, ActualExecdt, (bool)chkGenePled.IsChecked, (bool)chkGeneOTP.IsChecked, null);
        }

        /// <summary>
        /// Runs the hold formula, or the pledge formula when lcOptionName is PledgeAdd, sending
        /// screen settings, a DP filter and a firm list with the uploaded file name. It returns
        /// early with a message when no DP or no firm is selected. lcOptionName is also the async
        /// user state, which loWebSrv_bentocliformulaCompleted reads to choose which grids to fill.
        /// </summary>
        private void bentocliformula(UploadItemEventArgs e, string lcOptionName)
        {
            DateTime DIS_LEDBAL_DT = (DateTime)dtpEffLedBalDt.DateTime;
            DateTime FIN_DRCR_DT = (DateTime)dtpFinDrCr.DateTime;
            // The ignore-amount box is parsed as a whole number and the haircut box as a decimal.
            // Text that is empty or not a valid number throws here, and FillDetails seeds both boxes with "0".
            int IG_PLEDGE_AMT = Convert.ToInt32(txtIgAmt.Text);
            double HAIRCUT = Convert.ToDouble(txtHairCut.Text);
            DateTime TRFER_REQDT = (DateTime)dtpTransferDt.DateTime;
            DateTime LAST_PAYDT = (DateTime)dtpLastPayDt.DateTime;
            DateTime ActualExecdt = DateTime.Now;
            DateTime HOLDUPTO = (DateTime)dtpHoldUpto.DateTime;
            DateTime EXEC_DATE = (DateTime)dtpExecDate.DateTime;
            DateTime POADT = (DateTime)dtpPOADt.DateTime;
            short DIS_LEDBAL = Helper.CheckBoxValue(chkDisLedBal);
            short INCL_CLBAL = Helper.CheckBoxValue(chkClBal);
            // The negative-limit exclusion is always sent as 0.
            short EXCL_NEGLMT = 0;
            short INCL_FOBAL = Helper.CheckBoxValue(chkInclFOBal);
            string Status = cboStatus.DisplayText;


            bool ProcReqQty = (bool)chkProcReqQty.IsChecked;



            string DayToDayFilter = string.Empty;

            // Only DPs ticked through NSelect in the leBenDp list count, not merely the
            // highlighted one.
            List<GetBenMaster> ls = ((List<GetBenMaster>)leBenDp.ItemsSource).Where(Obj => Obj.NSelect == true).ToList();
            if (ls.Count < 1)
            {
                IsLoading = false;
                MessageHelper.Show("DP detail has not been selected");
                return;
            }
            foreach (var l in ls)
            {
                // Each ticked DP adds an Or clause that matches its code and id. Single quotes are
                // doubled so that a quote stays inside the SQL string literal, and a null value
                // becomes an empty string.
                DayToDayFilter += "Or (tblBenmaster.cBenDPCode='" + (l.CBENDPCODE ?? string.Empty).Replace("'", "''") + "' And tblBenmaster.cBenDPId = '" + (l.CBENDPID ?? string.Empty).Replace("'", "''") + "') ";
            }

            // The leading "Or " (three characters) is cut and the rest is wrapped in And ( ). DPs
            // A/1 and B/2 give " And ((tblBenmaster.cBenDPCode='A' And tblBenmaster.cBenDPId =
            // '1') Or (tblBenmaster.cBenDPCode='B' And tblBenmaster.cBenDPId = '2') )".
            if (!string.IsNullOrWhiteSpace(DayToDayFilter) && DayToDayFilter.Length > 3)
                DayToDayFilter = " And (" + DayToDayFilter.Substring(3) + ")";

            // The service receives only this rewritten copy, whose column names point at
            // Demat.Dpcode and Demat.Dpid.
            string DpFilter = DayToDayFilter.Replace("tblBenmaster.cBenDPCode", "Demat.Dpcode").Replace("tblBenmaster.cBenDPId", "Demat.Dpid");

            string BenUId = (leBenDp.SelectedItem as GetBenMaster).CBENDPID;
            // Type is 1 for the product formula and 0 otherwise; Segment and Exchange are always
            // sent as 0 and empty.
            int Type = (chkProdFormula.IsChecked == true) ? 1 : 0;
            int Segment = 0;
            string fileName = e.ItemInfo.Name;

            string Exchange = "";
            int IgMutual = ((bool)chkIgMutual.IsChecked) ? 1 : 0;
            int ExclSpanTimes = chkExclSpanTimes.IsChecked.Value ? 1 : 0;

            List<GetFirmMaster> oFirmList = ccboFirm.ItemsSource as List<GetFirmMaster>;
            // The firm codes of the ticked combo items are joined with commas and the trailing
            // comma is dropped, so F1 and F2 give "F1,F2".
            System.Collections.IList selectedItems = (System.Collections.ObjectModel.ObservableCollection<object>)ccboFirm.SelectedItems;
            string Firm = string.Empty;
            foreach (GetFirmMaster x in selectedItems)
                Firm += x.CUSERFIRMCODE + ",";
            if (Firm != "")
                Firm = Firm.Substring(0, Firm.Length - 1);
            // Without a firm the run stops with a message, although the upload has already
            // completed.
            if (string.IsNullOrWhiteSpace(Firm))
            {
                IsLoading = false;
                MessageHelper.Show("Firm Filter cannot left empty");
                return;
            }

            int IgStkValFac = Helper.CheckBoxValue(chkIgStkValFac);
            // Each (bool) cast needs the box to be checked or unchecked; an indeterminate (null)
            // box throws InvalidOperationException.
            int POAEffBal = (bool)chkPOAEffBal.IsChecked ? 1 : 0;
            int InclColl = (bool)chkInclColl.IsChecked ? 1 : 0;            
            // A blank box means 0; any other text that is not a number throws FormatException.
            double StkHoldLedDr = string.IsNullOrWhiteSpace(txtStkHoldLedDr.Text) ? 0 : Convert.ToDouble(txtStkHoldLedDr.Text);
            int InSpanMrg = Helper.CheckBoxValue(chkInSpanMrg);            
            int AddPurchasehaircut = (bool)chkAddPurchasehaircut.IsChecked ? 1 : 0;
            int StkHoldDrFin = (bool)chkStkHoldDrFin.IsChecked ? 1 : 0;
            int IgPurSale = (bool)chkIgPurSale.IsChecked ? 1 : 0;
            int HighValFirst = (bool)chkHighValFirst.IsChecked ? 1 : 0;
            int TrnModeClr = Helper.CheckBoxValue(chkTrnModeClr);
            int AsndOrd = (bool)chkAsendOrd.IsChecked ? 1 : 0;
            int ExcludeSEBIMTFLedger = ((bool)chkExcludeSEBIMTFLedger.IsChecked == true) ? 1 : 0;
            int IncludeCashingVariance = (bool)chkInclCashVar.IsChecked == true ? 1 : 0;

            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.bentocliformulaCompleted += new EventHandler<bentocliformulaCompletedEventArgs>(loWebSrv_bentocliformulaCompleted);
            // Besides the locals, the call reads the POA effective balance and span date pickers,
            // lbCMAccount and ExcelFileName directly.
            loWebSrv.bentocliformulaAsync(FIN_DRCR_DT, INCL_FOBAL, DIS_LEDBAL_DT, EXCL_NEGLMT

                , Type, Segment, INCL_CLBAL, HOLDUPTO, HAIRCUT, POADT, LAST_PAYDT, fileName, Exchange, DpFilter, IgStkValFac, IG_PLEDGE_AMT, StkHoldLedDr, Firm, ProcReqQty, ExcelFileName, IgMutual,
                 POAEffBal, dtpPOAEffBal.DateTime, InSpanMrg, InclColl, AddPurchasehaircut, ExclSpanTimes, StkHoldDrFin, IgPurSale, HighValFirst, TrnModeClr,
                 (DateTime)dtxtSpandate.DateTime, lbCMAccount, lcOptionName, AsndOrd, ExcludeSEBIMTFLedger, IncludeCashingVariance, lcOptionName);
        }

        /// <summary>
        /// Takes the formula reply. For PledgeAdd, containers 0 and 1 are PledgeTocCli rows for the
        /// two pledge grids. Otherwise they are the main rows and the BenToClientRelformula rows
        /// for the formula grid.
        /// </summary>
        void loWebSrv_bentocliformulaCompleted(object sender, bentocliformulaCompletedEventArgs e)
        {
            loWebSrv.bentocliformulaCompleted -= new EventHandler<bentocliformulaCompletedEventArgs>(loWebSrv_bentocliformulaCompleted);

            try
            {
                IsLoading = false;
                myFlipper.StopTimer();
                List<ListContainer> oList = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out oList))
                {
                    // The user state is the option name given as the last argument of
                    // bentocliformulaAsync.
                    if (e.UserState == "PledgeAdd")
                    {
                        grPlDet1.ItemsSource = DeCompressor.Execute<List<PledgeTocCli>>(oList[0].ListItem, String.Empty);
                        grPlDet2.ItemsSource = DeCompressor.Execute<List<PledgeTocCli>>(oList[1].ListItem, String.Empty);
                    }
                    else
                    {
                        grBenToClient.ItemsSource = DeCompressor.Execute<List<BenToClientSC>>(oList[0].ListItem, String.Empty);
                        grBenToClientFormula.ItemsSource = DeCompressor.Execute<List<BenToClientRelformula>>(oList[1].ListItem, String.Empty);
                        // Under brDematStock2890, Print and Save are enabled only once formula
                        // rows have loaded.
                        if (lcOption == "brDematStock2890")
                        {
                            crud1.SetEnable(ButtonType.Print, true);
                            crud1.SetEnable(ButtonType.Save, true);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// An upload failure releases the busy state, detaches this handler and shows the
        /// uploader's message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Resets every date picker to now and the three numeric boxes to "0". It then asks the
        /// service for the screen's lookup lists, sending the transaction date and "BenToClient",
        /// or "brDematStock2890" under that option.
        /// </summary>
        private void FillDetails()
        {
            try
            {
                IsLoading = true;
                dtpHoldUpto.DateTime = DateTime.Now;
                dtpLastPayDt.DateTime = DateTime.Now;
                dtpTransferDt.DateTime = DateTime.Now;
                dtpExecDate.DateTime = DateTime.Now;
                dtpTranDate.DateTime = DateTime.Now;
                dtpEffLedBalDt.DateTime = dtpEffLedBalDtMarg.DateTime = DateTime.Now;
                dtpFinDrCr.DateTime = DateTime.Now;
                dtpFinDrCrMarg.DateTime = DateTime.Now;
                dtpPOADt.DateTime = DateTime.Now;
                dtpPOAEffBal.DateTime = DateTime.Now;
                dtxtSpandate.DateTime = DateTime.Now;
                dtpPledgeDt.DateTime = DateTime.Now;


                txtIgAmt.Text = "0";
                txtHairCut.Text = "0";
                txtStkHoldLedDr.Text = "0";

                loWebSrv = ServiceFactory.CreateDayToDayClient();
                // This lambda runs after FillDetails has returned, so the surrounding try does not
                // cover it.
                loWebSrv.bentoclientDetailsCompleted += (s, e) =>
                    {
                        IsLoading = false;

                        List<ListContainer> oList = null;
                        if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out oList))
                        {
                            // Containers arrive by position: 0 DPs, 1 branches, 2 settlements, 3
                            // firms and 4 an optional serialized benoperation settings record.
                            List<GetBenMaster> oGetBenMaster = DeCompressor.Execute<List<GetBenMaster>>(oList[0].ListItem, String.Empty);
                            // The first DP is preselected when the server returns any DP.
                            if (oGetBenMaster != null && oGetBenMaster.Count > 0)
                                oGetBenMaster[0].NSelect = true;
                            leBenDp.ItemsSource = oGetBenMaster;
                            leBenDp.ValueMember = "CBENDPCODE";
                            leBenDp.DisplayMember = "CBENDPCODE";
                            leBrHold.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(oList[1].ListItem, String.Empty);
                            // Index 0 is selected after binding; bentocliformula later reads that
                            // entry through SelectedItem.
                            leBenDp.SelectedIndex = 0;

                            // Under brDematStock2890 the POA date keeps the now set above;
                            // otherwise it comes from the server. Both server dates must be
                            // dd/MM/yyyy text, parsed with en-GB culture, or ParseExact throws
                            // FormatException.
                            if (lcOption != "brDematStock2890")
                                dtpPOADt.DateTime = DateTime.ParseExact(e.POADate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                            dtpFinDrCr.DateTime = DateTime.ParseExact(e.FinDrCr, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            dtpFinDrCrMarg.DateTime = DateTime.ParseExact(e.FinDrCr, "dd/MM/yyyy", new CultureInfo("en-GB"));
                            getSettlement(DeCompressor.Execute<List<getSettlementMaster>>(oList[2].ListItem, String.Empty));
                            List<GetFirmMaster> erdetails = DeCompressor.Execute<List<GetFirmMaster>>(oList[3].ListItem, String.Empty);
                            ccboFirm.ItemsSource = erdetails;
                            ccboFirm.ValueMember = "CUSERFIRMCODE";
                            ccboFirm.DisplayMember = "CUSERFIRMCODE";
                            // The firm whose trimmed code equals the current company's firm number
                            // is selected. If several match, the last stays selected, and with no
                            // match the selection is left unchanged.
                            for (int x = 0; x <= erdetails.Count - 1; x++)
                            {
                                if (erdetails[x].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                                    ccboFirm.SelectedIndex = x;
                            }

                            // Settings are applied only when container 4 has bytes. The as cast
                            // leaves _benoperation null for a payload of another type before
                            // AssignSetting runs.
                            if (oList[4].ListItem != null && oList[4].ListItem.Length > 0)
                            {
                                _benoperation = ServerSerialization.Client.Deserialize(oList[4].ListItem) as benoperation;
                                AssignSetting();
                            }
                        }
                    };

                loWebSrv.bentoclientDetailsAsync(
                    dtpTranDate.DateTime,
                    lcOption == "brDematStock2890" ? "brDematStock2890" : "BenToClient",
                    null);
            }
            catch (Exception ex)
            {
                // Only failures while seeding the controls or starting the call reach this
                // handler.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
