/*
 * Supplies the button actions for a demat stock transfer screen that runs in one of several modes
 * chosen by FormType, which each action tests to pick its branch. Refresh checks the inputs, turns
 * the selected beneficiaries and settlements into filter fragments, stores them in param and asks
 * the day-to-day service for details, whose results arrive through the completion handlers it
 * subscribes. Save checks every visible grid row against its permissible quantity, then puts the
 * mode's list and param into a ListContainerObj, serializes and compresses it, and uploads it
 * under a generated file name. ClearData resets param and the shared lists, and the Excel and
 * Print actions log the click before exporting or opening an export tab.
 */
using System;
using System.Linq;
using System.Windows.Input;
using AppControls;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    using Model;

    public partial class NBFCtoPOA
    {
        #region Error_Check

        /// <summary>
        /// Initialization of Error Checking For ReadLine
        /// </summary>
        /// <param name="ReadLine"></param>
        /// <returns></returns>
        private string FileCheck(string ReadLine)
        {
            // Returns an empty string when the line is acceptable, or an error message otherwise.
            // A line with no pipe at all is rejected before it is split.
            if (ReadLine.IndexOf("|") < 0)
                return "Not a valid File";

            string[] Fields = ReadLine.Split(new[] { "|" }, StringSplitOptions.None);

            // The line must split into exactly eight fields, so it needs exactly seven pipes. Six
            // pipes give seven fields and the line is rejected.
            if (Fields.Length != 8)
                return "File is not in Correct Type";

            // All is well return Blank
            return "";
        }

        #endregion

        #region Clear_Data

        /// <summary>
        /// Clear the Data and Restore To Default
        /// </summary>
        private void ClearData()
        {
            if (FormType == "NBFC")
            {
                // The click is logged to option history only in NBFC mode; the other modes clear
                // without logging.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - NBFC Beneficiary to POA - ClearData Click", 1445);
            }
            // Nothing is reset unless the user answers Yes.
            clearmsg = MessageHelper.Show("Do you want to Clear all data?", "Clear", MsgBoxBtnType.YesNo);
            if (clearmsg == ErrorWindow.Result.Yes)
            {
                // The new param sets only these five dates to the current time. Every other member
                // of param takes its default value.
                param = new modNBFCtoPOAparam { Trasdt = DateTime.Now, Execdt = DateTime.Now, PoaHldgdt = DateTime.Now, Transferdt = DateTime.Now, Poadate = DateTime.Now };
                leDpdetails.Text = leBenSelctndetails.Text = leExchBookType.Text = leExchBookType2.Text = string.Empty;
                // Unticks every beneficiary, so the next Refresh in Beneficiary mode starts with
                // no From beneficiaries selected.
                _Benid.ForEach(x => x.NSelect = false);
                leExchBookType.ItemsSource = leExchBookType2.ItemsSource = null;
                // listBentoBen exists only in the modes that create it, so it is null-checked.
                // listnbfctopoa is created with the form and is cleared directly.
                if (listBentoBen != null)
                    listBentoBen.Clear();
                listnbfctopoa.Clear();

                if (FormType == "NBFC")
                    gridnbfctopoa.ItemsSource = null;
                // In modes other than NBFC the grid keeps its source, and RefreshData redraws it
                // after the lists above are cleared.
                gridnbfctopoa.RefreshData();
                cmbStatus.SelectedIndex = 0;

                // Controls are enabled again so a new selection can be made after the clear.
                EnableControls(true);
            }
        }

        #endregion

        #region Excel

        /// <summary>
        /// Creates MyExcel and render it
        /// </summary>
        /// <returns></returns>
        private void BtnBasic_ExcelClick()
        {
            // A grid with no source gets a message instead of an export.
            if (gridnbfctopoa.ItemsSource != null)
            {
                sRepHdr = lcStr = string.Empty;
                Cursor = Cursors.Wait;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The two margin modes log their own Excel click here and then also take the else
                // branch below, which logs and exports as BentoBen.
                if (FormType == "brDematStock2893") mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Margin Pledge to SEBI MTF - Excel Click", 2893);
                if (FormType == "brDematStock2889") mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Exchange Margin Pledge - Excel Click", 2889);
                if (FormType == "NBFC")
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - NBFC Beneficiary to POA - Print Click", 1445);
                    sRepHdr = "NBFC to POA Details for the Financial Year : " + CurrentCompany.FinancialYear;
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridnbfctopoa, "NBFCtoPOA", "NBFCtoPOA", sRepHdr, FenraTo.CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);
                }
                else
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Beneficiary to Beneficiary Transfer - Print Click", 1417);
                    sRepHdr = "Beneficiary to Beneficiary Details for the Financial Year : " + CurrentCompany.FinancialYear;
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridnbfctopoa, "BentoBen", "BentoBen", sRepHdr, FenraTo.CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion);
                }

                // The export call returns text to show the user; a blank result shows nothing.
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Excel");
                Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
                return;
            }
        }

        #endregion

        #region Myvalidation

        /// <summary>
        /// Providing mandatory controls in the tab
        /// </summary>
        /// <returns></returns>
        private bool myvalidation()
        {
            // The two margin modes pass this check without any of the tests below.
            if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
                return true;

            if (FormType == "NBFC")
            {
                if (string.IsNullOrWhiteSpace(param.FirmCode))
                {
                    MessageHelper.Show("User has to select at least 1 Company", "Comapany problem", leFirm);
                    return false;
                }
            }

            if (FormType == "Beneficiary")
            {
                if (string.IsNullOrWhiteSpace(leBenSelctndetails.Text))
                {
                    MessageHelper.Show("Select To Beneficiary Filter", "To Beneficiary Filter Problem", leBenSelctndetails);
                    return false;
                }
            }


            // Only these FormType values are checked against leDpdetails1; every other mode,
            // including NBFC and Beneficiary, is checked against leDpdetails.
            if (FormType == "exben" || FormType == "brDematStoif(ck2889")
            {
                if (string.IsNullOrWhiteSpace(leDpdetails1.Text))
                {
                    MessageHelper.Show("User has to select Dp Code/DPID", "Dp problem", leDpdetails1);
                    return false;
                }
            }
            else
            {
                if (string.IsNullOrWhiteSpace(leDpdetails.Text))
                {
                    MessageHelper.Show("User has to select Dp Code/DPID", "Dp problem", leDpdetails);
                    return false;
                }
            }
            // Both settlement lookups must hold text before the transfer date can be checked.
            if (string.IsNullOrWhiteSpace(leExchBookType.Text))
            {
                MessageHelper.Show("User has to select Settlement Details", "Settlement problem", leExchBookType);
                return false;
            }
            if (string.IsNullOrWhiteSpace(leExchBookType2.Text))
            {
                MessageHelper.Show("User has to select Settlement Details", "Settlement problem", leExchBookType2);
                return false;
            }
            
            // The range check runs only when a transfer date is set, the settlement master list is
            // not empty and a settlement is selected. For example, with an opening date on the
            // 10th and a payout date on the 14th, a transfer date on the 15th is rejected.
            if (param.Transferdt != null && lstStlemntMstr.Count > 0)
            {
                if (param.SelectedBseEXchItem != null)
                    if (param.Transferdt.Value.Date < param.SelectedBseEXchItem.OP_DATE
                        || param.Transferdt.Value.Date > param.SelectedBseEXchItem.PAYOUT_DATE_S)
                {
                    MessageHelper.Show("Transfer Date should fall between the Opening and Payout Date", "Transfer Date problem", dttrandt);
                    return false;
                }
            }

            return true;
        }

        #endregion

        #region Refresh & Retrieve

        /// <summary>
        /// Get the details of NBFC to POA/Beneficiary
        /// </summary>
        private void Refresh(string Option = "exben")
        {
            // The layout's own validation runs first. myvalidation shows its own message and stops
            // the refresh at the first failing rule.
            if (MyValidationHelper.IsValid(LayoutRoot) && myvalidation())
            {
                if (FormType == "exben")
                {
                    mTemp.Clear();
                    // mTemp is replaced with a new list holding every beneficiary, so the count
                    // check below is true whenever _Benid is not empty.
                    mTemp = _Benid.Select(p => p).ToList();
                    selectditem = leBenSelctndetails.SelectedItem as GetBenMaster;
                    if (selectditem != null)
                        if (mTemp != null)
                            if (mTemp.Count > 0)
                            {
                                // Builds the fragment that restricts the receiving beneficiary to
                                // the selected DP code and DP id, added to the query as "and ( (
                                // cldp.Dpcode='…' and cldp.Dpid='…' ) )".
                                lcBenificiaryFilter2 = string.Empty;
                                lcBenificiaryFilter2 = " and ( ";
                                lcBenificiaryFilter2 += " ( cldp.Dpcode='" + selectditem.CBENDPCODE + "' ";
                                lcBenificiaryFilter2 += " and cldp.Dpid='" + selectditem.CBENDPID + "' ) ";
                                lcBenificiaryFilter2 += " ) ";
                            }

                    // Nothing is sent to the service unless a From DP is selected.
                    if (leDpdetails1.SelectedItem == null)
                    {
                        MessageHelper.Show("Benificiary DP Code has not been selected");
                        return;
                    }

                    lcBenificiaryFilter = string.Empty;
                    lcBenificiaryFilter = " and ( ";
                    lcBenificiaryFilter += " ( Demat.Dpcode='" + (leDpdetails1.SelectedItem as GetBenMaster).CBENDPCODE + "' ";
                    lcBenificiaryFilter += " and Demat.Dpid='" + (leDpdetails1.SelectedItem as GetBenMaster).CBENDPID + "' ) ";
                    lcBenificiaryFilter += " ) ";

                    // tnNormalTransfer set to 1 makes Save compare the transfer quantity against
                    // the absolute value of short plus stock rather than short alone.
                    param.tnNormalTransfer = 1;
                    param.tcFromdpcode = (leDpdetails1.SelectedItem as GetBenMaster).CBENDPCODE;
                    param.tcFromdpid = (leDpdetails1.SelectedItem as GetBenMaster).CBENDPID;
                    param.tcPledgeecode = (cmbPledgeCode.SelectedItem as PledgeUnpledgeSC).CPLEDGEECODE;
                }
                else if (FormType == "Beneficiary")
                {
                    // Execution date must be on or after the transfer date; the same day passes.
                    if (dtexecdt.DateTime.Date < dttrandt.DateTime.Date)
                    {
                        MessageHelper.Show("Execution Date Should not less then Transfer Date");
                        return;
                    }

                    // mTemp here still holds whatever list an earlier step left in it. Any entry
                    // equal to the To beneficiary in all ten fields stops the refresh.
                    foreach (var item in mTemp)
                    {
                        if (selectditem.CBENDPCODE == item.CBENDPCODE && selectditem.CBENDPID == item.CBENDPID &&
                            selectditem.CDEPOSITORY == item.CDEPOSITORY && selectditem.CDESCRIPTION == item.CDESCRIPTION &&
                            selectditem.CFIRMNUMBER == item.CFIRMNUMBER && selectditem.CMARGINACCOUNT == item.CMARGINACCOUNT &&
                            selectditem.CMARGINEXCHANGE == item.CMARGINEXCHANGE && selectditem.CSEGMENT == item.CSEGMENT &&
                            selectditem.NNBFCAPPROVEDSCRIPS == item.NNBFCAPPROVEDSCRIPS && selectditem.NPRODUCTCODE == item.NPRODUCTCODE)
                        {
                            MessageHelper.Show("To Beneficiary cannot be same as From Beneficiary Filter", "To Beneficiary Filter problem", leBenSelctndetails);
                            return;
                        }
                    }

                    lcBenificiaryFilter2 = string.Empty;
                    lcBenificiaryFilter2 = " and ( ";
                    lcBenificiaryFilter2 += " ( cldp.Dpcode='" + selectditem.CBENDPCODE + "' ";
                    lcBenificiaryFilter2 += " and cldp.Dpid='" + selectditem.CBENDPID + "' ) ";
                    lcBenificiaryFilter2 += " ) ";
                    
                    // mTemp is now replaced by the ticked beneficiaries only.
                    mTemp.Clear();
                    mTemp = _Benid.Where(p => p.NSelect.Equals(true)).ToList();
                    if (mTemp.Count > 0)
                    {
                        lcBenificiaryFilter = string.Empty;
                        lcBenificiaryFilter = " and ( ";
                        // Joins one clause per ticked beneficiary with "or", with none after the
                        // last one. With two ticked rows A/1 and B/2 the result is " and (  (
                        // Demat.Dpcode='A'  and Demat.Dpid='1' ) or ( Demat.Dpcode='B'  and
                        // Demat.Dpid='2' )  ) ".
                        for (int i = 0; i <= mTemp.Count - 1; i++)
                        {
                            string lcAnd = (i == mTemp.Count - 1) ? string.Empty : "or";
                            lcBenificiaryFilter += " ( Demat.Dpcode='" + mTemp[i].CBENDPCODE + "' ";
                            lcBenificiaryFilter += " and Demat.Dpid='" + mTemp[i].CBENDPID + "' ) " + lcAnd;
                        }
                        lcBenificiaryFilter += " ) ";
                    }
                }

                // settle2 holds settlements separated by ';', each written as
                // exchange-booktype-number. All four filter strings are reset before they are
                // rebuilt.
                _Exchanges = param.settle2.Split(';');
                _Settlement = _Demat = _Physical = _Nodel = string.Empty;

                // Split always returns at least one element, so this block runs on every call that
                // gets this far.
                if (_Exchanges.Length > 0)
                {
                    foreach (string item in _Exchanges)
                    {
                        _Values = item.Split('-');
                        if (_Values.Length > 1)
                        {
                            // Each settlement adds one clause with a trailing "or" to each of the
                            // four filters. For "X-Y-12", _Demat gains " ( Demat.Exchcode = 'X'
                            // and Demat.Egroup = 'Y' and Demat.Vallan = 12 ) or". The number is
                            // inserted without quotes.
                            _Nodel += string.Format(" ( Nodeliv.Exchange = '{0}' and Nodeliv.Booktype = '{1}' and Nodeliv.Vallan = {2} ) or", _Values[0].Trim(), _Values[1].Trim(), _Values[2]);
                            _Physical += string.Format(" ( Shrinout.Exchcode = '{0}' and Shrinout.Egroup = '{1}' and Shrinout.Vallan = {2} ) or", _Values[0].Trim(), _Values[1].Trim(), _Values[2]);
                            _Demat += string.Format(" ( Demat.Exchcode = '{0}' and Demat.Egroup = '{1}' and Demat.Vallan = {2} ) or", _Values[0].Trim(), _Values[1].Trim(), _Values[2]);
                            _Settlement += string.Format("  ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _SettlementAlias, _Values[0].Trim(), _SettlementAlias, _Values[1].Trim(), _SettlementAlias, _Values[2]);
                        }
                    }

                    // Cutting the last two characters removes the final "or", and each filter is
                    // then wrapped as " and (…) ". When no settlement produced a clause, all four
                    // filters stay empty.
                    if (!string.IsNullOrWhiteSpace(_Nodel) && _Nodel.Length > 1)
                    {
                        _Nodel = string.Format(" and ({0}) ", _Nodel.Substring(0, _Nodel.Length - 2));
                        _Physical = string.Format(" and ({0}) ", _Physical.Substring(0, _Physical.Length - 2));
                        _Demat = string.Format(" and ({0}) ", _Demat.Substring(0, _Demat.Length - 2));
                        _Settlement = string.Format(" and ({0}) ", _Settlement.Substring(0, _Settlement.Length - 2));
                    }

                    param.tcNodelfilter = _Nodel;
                    param.tcPhysicalfilter = _Physical;
                    param.tcDematfilter = _Demat;
                    param.tcSettlementfilter = _Settlement;
                    param.tcBeneficiaryfilter = lcBenificiaryFilter;
                    param.tcBentransfertofilter = lcBenificiaryFilter2;

                    param.tnAdditionalpercentage = Convert.ToDouble(spnAddPerc.Text);

                    if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
                    {
                        param.tcoption = FormType;
                        param.tcFromdpcode = (leDpdetails1.SelectedItem as GetBenMaster).CBENDPCODE;
                        param.tcFromdpid = (leDpdetails1.SelectedItem as GetBenMaster).CBENDPID;

                        param.tnExchangepledge = (leDpdetails1.SelectedItem as GetBenMaster).nexchangemargin;
                        // The segment id is the combo index, so 0 means the first entry, All
                        // Segment. Both the From and To segment take it unless exchange pledge is
                        // 1.
                        param.tnSegmentid = param.tnToSegmentid = cmbMargin.SelectedIndex;
                        param.tdStartdate = dtStartdt.DateTime;
                        param.tdEnddate = dtVar.DateTime;
                        param.tdPayoutdate = dtPaydt.DateTime;
                        // Each flag is 1 when the multi-select combo's text contains that option's
                        // caption, and 0 otherwise.
                        param.tnTurnovermarkup = cmbmultislctn.Text.Contains("Transfer on Highest to Lowest Turnover") ? 1 : 0;
                        param.tnSpanmarkup = cmbmultislctn.Text.Contains("Span Markup") ? 1 : 0;
                        param.tnIgnoresebimtfclient = cmbmultislctn.Text.Contains("Ignore SEBI MTF Clients") ? 1 : 0;
                        param.tnApplyelmrate = cmbmultislctn.Text.Contains("Apply ELM Rate") ? 1 : 0;
                        param.tnReversemarkup = cmbmultislctn.Text.Contains("Reverse Credit") ? 1 : 0;
                        param.tnCompanyhaircut = cmbmultislctn.Text.Contains("Company Var") ? 1 : 0;
                        param.tnExcluderepledge = cmbmultislctn.Text.Contains("Exclude Repledge") ? 1 : 0;
                        param.tnAdditionalpercentage = Convert.ToDouble(nspAddMarg.Text);
                        param.tcToPledgeedpcode = (leBenSelctndetails.SelectedItem as GetBenMaster).CBENDPCODE;
                        param.tcToPledgeedpid = (leBenSelctndetails.SelectedItem as GetBenMaster).CBENDPID;
                        // Only an exchange-margin DP sends a To segment that differs from the From
                        // segment.
                        if (param.tnExchangepledge == 1)
                            param.tnToSegmentid = cmbToMargin.SelectedIndex;
                    }

                    // A new client is created on each refresh, and the completion handler is
                    // subscribed to that client before the call is made.
                    IsLoading = true;
                    _proxyday = FenraTo.ServiceFactory.CreateDayToDayClient();
                    if (FormType == "NBFC" || FormType == "brDematStock2889" || FormType == "brDematStock2893")
                    {
                        _proxyday.getNBFCtoPOAdetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.getNBFCtoPOAdetailsCompletedEventArgs>(_proxyday_getNBFCtoPOAdetailsCompleted);
                        _proxyday.getNBFCtoPOAdetailsAsync(param);
                    }
                    else
                    {
                        _proxyday.getBentoBendetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.getBentoBendetailsCompletedEventArgs>(_proxyday_getBentoBendetailsCompleted);

                        if (FormType == "exben")
                            param.tcoption = Option;
                        // Only branches whose nHold is 1 are sent, together with param. In exben
                        // mode the Option argument becomes tcoption.
                        _proxyday.getBentoBendetailsAsync(_Branchcode.Where(x => x.nHold == 1).ToList(), param);
                    }
                }
            }
        }

        #endregion

        #region Information_Shortcut_key

        /// <summary>
        /// To Provide the Short Cut keys of the Tab
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region Clicks
        private void PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == "NBFC") mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - NBFC Beneficiary to POA - Print Click", 1445);
            else mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Beneficiary to Beneficiary Transfer - Print Click", 1417);

            // Yes opens the normal instruction export, No opens the inter depository export, and
            // Cancel does nothing.
            msg = MessageHelper.Show("Yes for Normal Instruction, No for Inter Depository", "Export Selection", MsgBoxBtnType.YesNoCancel);
            if (msg == ErrorWindow.Result.Yes)
            {
                exporttab = new FenraTo.QuanevoData.DpPool_Details.POAtoNBFCBeneficiary("brBeneificia870");
                // An export tab with the same header is not added twice. The new exporttab object
                // is created even when the tab already exists.
                if (!ContainsTab("Export Normal Instruction"))
                    AddTabItem(exporttab, "Export Normal Instruction");
            }
            else if (msg == ErrorWindow.Result.No)
            {
                exporttab = new FenraTo.QuanevoData.DpPool_Details.POAtoNBFCBeneficiary("brBeneificia912");
                if (!ContainsTab("Export Inter Depository"))
                    AddTabItem(exporttab, "Export Inter Depository");
            }
        }

        #endregion

        #region Save

        /// <summary>
        /// Save the data that have been updated and selected
        /// </summary>
        private void Save()
        {
            // In NBFC mode the list must also hold rows. The margin modes test gridEx, and every
            // other mode tests gridnbfctopoa.
            if (FormType == "NBFC")
            {
                if (gridnbfctopoa.ItemsSource == null
                    || listnbfctopoa.Count == 0)
                {
                    MessageHelper.Show("No Record to Save");
                    return;
                }
            }
            else
            {
                if ((FormType == "brDematStock2889" || FormType == "brDematStock2893")
                    && gridEx.ItemsSource == null)
                {
                    MessageHelper.Show("No Record to Save");
                    return;
                }

                if (FormType != "brDematStock2889" && FormType != "brDematStock2893" && gridnbfctopoa.ItemsSource == null)
                {
                    MessageHelper.Show("No Record to Save");
                    return;
                }
            }

            // Every mode except the two margin modes needs a selected settlement before saving.
            if (FormType != "brDematStock2889" && FormType != "brDematStock2893" && param.SelectedBseEXchItem == null)
            {
                MessageHelper.Show("Select Settlement", "Settlement Problem", leExchBookType);
                return;
            }

            // Every visible row is checked before the user is asked to confirm. The first row that
            // exceeds its limit is focused through its Indexvalue, and saving stops there.
            for (int rowHandle = 0; rowHandle < gridnbfctopoa.VisibleRowCount; rowHandle++)
            {
                shortg = (double?)gridnbfctopoa.GetCellValue(rowHandle, "NMISMATCHQTY");
                stockg = (double?)gridnbfctopoa.GetCellValue(rowHandle, "NSTKAVAILABLE");
                permissble = (double?)gridnbfctopoa.GetCellValue(rowHandle, "NSTKPICKUP");
                rowhandle = (int)gridnbfctopoa.GetCellValue(rowHandle, "Indexvalue");
                if (FormType == "Beneficiary" || FormType == "exben")
                {
                    if (param.tnNormalTransfer == 1)
                    {
                        // For a normal transfer the limit is the absolute value of short plus
                        // stock. With short -30 and stock 10 the limit is 20, so a pickup of 25 is
                        // rejected.
                        if (permissble > Math.Abs((double)(shortg + stockg)) && permissble != null)
                        {
                            viewnbfctopoa.FocusedRowHandle = rowhandle;
                            MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridnbfctopoa, gridnbfctopoa.Columns["NSTKPICKUP"]);
                            return;
                        }
                    }
                    else
                    {
                        if (permissble > Math.Abs((double)(shortg)) && permissble != null)
                        {
                            viewnbfctopoa.FocusedRowHandle = rowhandle;
                            MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridnbfctopoa, gridnbfctopoa.Columns["NSTKPICKUP"]);
                            return;
                        }
                    }
                }
                else
                {
                    // The margin modes compare the entered quantity with the pledgeable quantity.
                    // NBFC compares the pickup with the absolute stock available.
                    if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
                    {
                        permissble = (double?)gridnbfctopoa.GetCellValue(rowHandle, "NENTEREDQTY");
                        stockg = (double?)gridnbfctopoa.GetCellValue(rowHandle, "NPLEDGEBLEQTY");
                    }
                    if (permissble > Math.Abs((double)stockg) && permissble != null)
                    {
                        viewnbfctopoa.FocusedRowHandle = rowhandle;
                        MessageHelper.Show("Transfer Quantity cannot be greater than Permissible Quantity", "Transfer Quantity Problem", gridnbfctopoa, gridnbfctopoa.Columns["NSTKPICKUP"]);
                        return;
                    }
                }
            }

            msg = MessageHelper.Show(string.Format("Would you like to Save {0} Details?", Title), "Save", MsgBoxBtnType.YesNo);
            if (msg == ErrorWindow.Result.Yes)
            {
                // A blank reason is sent as a single space.
                if (string.IsNullOrWhiteSpace(param.creason))
                    param.creason = " ";

                mListContainerobj = new Model.ListContainerObj();

                if (FormType == "NBFC")
                    mListContainerobj.AddCollection(listnbfctopoa, param);
                else if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
                {
                    param.tcMachinIP = CurrentUser.MyIpAddress;
                    param.tcEntryDoneAt = FenraTo.CurrentUser.OleClass ? "Branch" : "H.O.";
                    param.tcToPledgeedpcode = (leBenSelctndetails.SelectedItem as GetBenMaster).CBENDPCODE;
                    param.tcToPledgeedpid = (leBenSelctndetails.SelectedItem as GetBenMaster).CBENDPID;
                    param.tnReversemarkup = cmbmultislctn.Text.Contains("Reverse Credit") ? 1 : 0;
                    param.tnOnlyunpledge = cmbmultislctn.Text.Contains("Only Unpledge") ? 1 : 0;
                    // In Exchange Margin Transfer, pledgee and pledgor must differ unless Only
                    // Unpledge is chosen, and must be the same when it is.
                    if ((!cmbmultislctn.Text.Contains("Only Unpledge") && FormType == "brDematStock2889") && (param.tcFromdpid == param.tcToPledgeedpid && param.tcFromdpcode == param.tcToPledgeedpcode))
                    {
                        MessageHelper.Show("Pledgee & Pledgor details cannot be the same ID");
                        return;
                    }
                    if ((cmbmultislctn.Text.Contains("Only Unpledge") && FormType == "brDematStock2889") && (param.tcFromdpid != param.tcToPledgeedpid || param.tcFromdpcode != param.tcToPledgeedpcode))
                    {
                        MessageHelper.Show("Pledgee & Pledgor details should be the same ID");
                        return;
                    }
                    param.tnSegmentid = cmbMargin.SelectedIndex;
                    param.tnExchangepledge = (leDpdetails1.SelectedItem as GetBenMaster).nexchangemargin;
                    // Only rows with a non-zero entered quantity are saved. If none remain, the
                    // save stops with a message.
                    var loExchMargPl1 = loExchMargPl.Where(x => x.NENTEREDQTY != 0).ToList();
                    if (loExchMargPl1 == null || loExchMargPl1.Count == 0)
                    {
                        MessageHelper.Show("Details does not exist for save");
                        return;
                    }
                    mListContainerobj.AddCollection(loExchMargPl1, param);
                }
                else mListContainerobj.AddCollection(listBentoBen, param);

                IsLoading = true;
                // The container holding the mode's list and param is serialized first and then
                // compressed, and the compressed bytes are what is uploaded.
                byte[] GZippedBytes = ServerSerialization.Client.Serialize(mListContainerobj);
                byte[] myBytes = DeCompressor.GetCompressedByteArray(GZippedBytes);
                var rm = new Random();
                // The name is a random number from 1 to 999999 followed by the UTC time of day
                // with colons and dots removed. For example, 4821 at 10:30:15.1234567 gives
                // "48211030151234567.txt".
                string strFileName = String.Format("{0}{1}", rm.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

                // Both upload handlers are attached before StartUpload, so the upload's error and
                // completion are reported through them.
                objUploader = new Uploader(strFileName, myBytes);
                objUploader.UploadError += objUploader_UploadError;
                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                objUploader.StartUpload();

            }
        }

        #endregion
    }
}
