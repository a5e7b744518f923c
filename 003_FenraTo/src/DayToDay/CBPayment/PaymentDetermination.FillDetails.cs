/*
 * Sets up a payment screen: it builds the columns of three grids from pipe-delimited layout
 * strings, checks edits to the approved credit cell, connects the toolbar buttons to their
 * handlers, and loads lookup lists from the day-to-day service. FillDetails sets IsLoading,
 * subscribes its completion handler and only then starts the async call; the handler clears
 * IsLoading and reads the returned packet by fixed positions 0 to 6. The objService field is
 * replaced with a new client both in FillDetails and when the NEFT bank popup closes. The NEFT
 * bank list built during loading is the same list the popup handler later sends off to fetch last
 * cheque numbers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;

namespace FenraTo.DayToDay.CBPayment
{
    public partial class PaymentDetermination
    {
        /// <summary>
        /// Each grid's layout comes from six parallel strings split on "|", where entry i of every
        /// string describes column i. All six strings for one grid must have the same number of
        /// entries, or the captions, fields, widths and flags stop lining up. For example, the
        /// first entry of each string for grdRelRiskFact pairs "Client Code" with CCLIENTCODE,
        /// width 75, type C, shown Y and editable N.
        /// </summary>
        private void GridColumnGenerator()
        {
            string _strCaptions = string.Empty;
            string strFieldName = string.Empty;
            string strWidth = string.Empty;
            string strType = string.Empty;
            string strShowInGrid = string.Empty;
            string strAllowEditing = string.Empty;
            // All three grids are emptied first, so the columns Generate adds are the only ones
            // left on each grid.
            grdRelRiskFact.Columns.Clear();
            grdFundTrans.Columns.Clear();
            grdMarginFund.Columns.Clear();
            // One new SearchBox is created on every call and used for all three Generate calls
            // below.
            grdColumnGenerate = new SearchBox();
            _strCaptions = "Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader|Introducer|Relationship|Product|Net Margin|Gross Exposure|% Remisser|Amt Requested|Today DrCr|Forth DrCr|Accr Int|Credit Given|Pay-to-Stop|Appr Cr|Mode Of Transfer|Requested By|Requested Date|Aadhar #|Accept Mode|Cheque #|Gr Exp Calc String|IFSC Code|Indicator|Message|Mobile|Send SMS|SMS Message|Adhoc Charges|Adhoc Deposit|Cash Deposit|MISC Deposit|Notional Deposit|Pickup Net Margin|Pledge B Stock|Pledge Net Stock|Pledge Stock|Token #|Total Stk AF Hcut|Total Stock|Till Fin Amt|Approv Cr without Adhoc";
            strFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|NNETMARGIN|NGROSSEXPOSURE|NREMPER|NAMTREQUEST|NTODAYDRCR|NFORTHDRCR|NINTEREST|NLOWPOSSIBLE|NPAYTOSTOP|NCRAPPROVED|CMODEOFTRANSFER|cRequestedBy|dRequestedDate|CUNIQUEIDENTIFICATION|CACCEPTEDMODE|CCHEQUENUMBER|CGREXPCALCSTRING|CIFSCCODE|CINDICATOR|CMESSAGE|CMOBILE|CSENDSMS|CSMSMESSAGE|NADHOCCHARGES|NADHOCDEPOSIT|NCASHDEPOSIT|NMISCDEPOSIT|NNOTIONALDEPOSIT|NPICKUPNETMARGIN|NPLEDGEBSTOCKS|NPLEDGENETSTOCKSVALUE|NPLEDGESTOCKS|NTOKENNUMBER|NTOTALSTKAFHCUT|NTOTALSTOCK|nTillfinamt|NCRAPPROVEDWITHOUTADHOC";
            strWidth = "75|150|40|80|80|80|80|80|80|40|90|90|40|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            strType = "C|C|C|C|C|C|C|C|C|C|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|C|C|D|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            strShowInGrid = "Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            strAllowEditing = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            // In grdRelRiskFact only the ten numeric risk columns, from Net Margin to Appr Cr, are
            // editable; every other column is read-only.
            grdColumnGenerate.Generate(_strCaptions, strFieldName, strShowInGrid, strWidth, strType, strAllowEditing, grdRelRiskFact);

            // The fund-transfer grid has a single editable column, Transfer Amount. Its last three
            // columns are hidden.
            _strCaptions = "Client Code|Client Name|Transfer Amount|Transfer Bank|Transfer Mode|Accepted Mode|Voucher Series|Client Bank|Client Account No.|Cheque No.|Product Code|Token No|IFCI Code|Master IFCI|Import Bank Flag|Requested By|Requested Dt";
            strFieldName =
                    "CCLIENTCODE|CCLIENTNAME|NTRANSFERAMOUNT|CTRANSFERBANK|CTRANSFERMODE|CACCEPTEDMODE|CVOUCHERSERIES|CTRANSFERTOBANK|CACCOUNTNUMBER|CCHEQUENUMBER|NPRODUCTCODE|NTOKENNUMBER|CIFSCCODE|CMASTERIFSCCODE|NIMPORTBANK|CREQUESTEDBY|CREQUESTEDDT";
            strWidth = "80|250|100|100|100|100|100|100|100|100|100|100|80|80|60|100|100";
            strType = "C|C|NR|C|C|C|C|C|C|C|C|N2|C|C|NR|C|C";
            strShowInGrid = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N";
            strAllowEditing = "N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            // grdFundTrans gets its columns from the second set of strings, which reuse the
            // variables filled for the first grid.
            grdColumnGenerate.Generate(_strCaptions, strFieldName, strShowInGrid, strWidth, strType, strAllowEditing, grdFundTrans);

            // The margin-fund grid is the widest layout, and its strings are the longest to keep
            // in step. Adding or removing a caption means editing the field, width, type, show and
            // edit strings at the same position.
            _strCaptions =
                    "Client Code|Client Name|Branch Code|Family|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|CTCL Branch Code|CTCL IP Address|Product Code|Finance Dr/Cr|Today Dr/Cr|UnRealized Amt|MF Notional|Stock Position|Stk.-B-Hcut|Max Position Stock B HCut|Max Position Stock|POA Stocks|Free POA Stocks|POA-B-Hcut|Free POA-B-Hcut|MF Demat Stock|MF B:HCut|MF POA Stock|Free MF POA Stock|MF POA BHcut|Free MF POA BHcut|Collaterals|Collat:B-Hcut|Cash Margin|Min Date|Max Date|Total Days|Total Cheques|Span Margin|Total Span|F&O Notional|Net Margin|NM:B:HCut|Net Margin as per Max Stk Pos.|Net Margin as per Max Stk Pos. B HCut|F&O Exposure|O/S Sales|Gross Exposure|G.E-B Hair Cut|POA-B-Approved|Free POA-B-Approved|POA-B-Non-Approved|Free POA-B-Non Approved|POA-Approved|Free POA Approved|POA-Non Approved|Free POA-B-Non Approved|POA-B-Liquid|Free POA-B-Liquid|POA-B-Non Liquid|Free POA-B-Non Liquid|POA Liquid|Free POA Liquid|POA Non Liquid|Free POA-Non Liquid|Stk.-B-Approved|Stk.-B-Non Approved|Stk. Approved|Stk. Non Approved|Stk.B-Liquid|Stk.B-Non Liquid|Stk. Liquid|Stk. Non Liquid|Approved O/S Sales|Non Approved O/S Sales|Liquid O/S Sales|Non Liquid O/S Sales|Collat:B-Approved|Collat:B-Non Approved|Collat: Approved|Collat:Non Approved|Collat:B-Liquid|Collat:B-Non Liquid|Collat: Liquid|Collat:Non Liquid|Pay To Stop|Low Possible|Rem Percentage|Appreoved|Amount Request|Hair Cut Level-3|Mode of Transfer|% of Margin|% B:HCut|% of Margin as per Max Pos.|% of Margin as per Max Pos. B Cut|BH.Level|BHB Level|Till Date Finance|Till Date Margin|FD Exposure|Mode of Transfer|Demat Charges|NRI Client|Authorization Type|Ageing Client|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Accept Mode|Cheque #|Gr Exp Calc String|IFSC Code|Indicator|Message|Mobile|Send SMS|SMS Message|Adhoc Charges|Adhoc Deposit|Cash Deposit|MISC Deposit|Notional Deposit|Pickup Net Margin|Pledge B Stock|Pledge Net Stock|Pledge Stock|Token #|Total Stk AF Hcut|Total Stock|Approv Cr Without Adhoc|Age|Cusa Stocks|Cusa B Stocks|T+1 Balance|Cash Var Margin|Derivatives Span|Early Payin"; ;
            strFieldName =
                    "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CCTCLBRANCHCODE|CCTCLIPADDRESS|NPRODUCTCODE|NLEDBAL|NTODAYDRCR|NUNREALIZEDBAL|NMFNOTIONAL|NBENSTOCKS|NBENBSTOCKS|NMAXPOSBHCUTLIMIT|NMAXPOSSTOCKLIMIT|NPOASTOCKS|nFreePoavalue|NPOABSTOCKS|nFreePoabvalue|NMFSTOCKS|NMFBSTOCKS|NMFPOASTOCKS|nFreeMfpoastocks|NMFPOABSTOCKS|nFreeMfpoabstocks|NCOLLSTOCKS|NCOLLBSTOCKS|NCASHMARGIN|DMINDATE|DMAXDATE|NTOTALDAYS|NTOTALCHEQUES|NBILLMARGIN|NTOTALSPAN|NFONOTIONAL|NNETMARGIN|NNETBMARGIN|NNETMARGINSTOCKLIMIT|NNETMARGINSTOCKLIMITBHCUT|NFOEXPOSURE|NOSSALES|NGROSSEXPOSURE|NGEBHAIRCUT|NPOABAPPROVED|nFreePoabApproved|NPOABNONAPPROVED|nFreePoabnonApproved|NPOAAPPROVED|nFreePoaApproved|NPOANONAPPROVED|nFreePoaNonApproved|NPOABLIQUID|nFreePoabLiquid|NPOABNONLIQUID|nFreePoabnonLiquid|NPOALIQUID|nFreePoaLiquid|NPOANONLIQUID|nFreePoanonliquid|NBENBAPPROVED|NBENBNONAPPROVED|NBENAPPROVED|NBENNONAPPROVED|NBENBLIQUID|NBENBNONLIQUID|NBENLIQUID|NBENNONLIQUID|NAPPROVEDOSSALES|NNONAPPROVEDOSSALES|NLIQUIDOSSALES|NNONLIQUIDOSSALES|NCOLLBAPPROVED|NCOLLBNONAPPROVED|NCOLLAPPROVED|NCOLLNONAPPROVED|NCOLLBLIQUID|NCOLLBNONLIQUID|NCOLLLIQUID|NCOLLNONLIQUID|NPAYTOSTOP|NLOWPOSSIBLE|NREMPER|NCRAPPROVED|NAMTREQUEST|NAHAIRCUTLEVEL3|CBANKMODEOFTRANSFER|NPERMARGIN|NPERBMARGIN|NMAXSTOCKPER|NMAXSTOCKBHCUTPER|NBHLEVEL|NBHBLEVEL|NTILLDATEBAL|NTILLMARBAL|NFDEXPOSURE|CMODEOFTRANSFER|NDEMATCHARGES|NNRICLIENT|CAUTHORIZATIONTYPE|NAGEINGCLIENT|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CRocode|CRoname|CZocode|CZoname|CBrname|CACCEPTEDMODE|CCHEQUENUMBER|CGREXPCALCSTRING|CIFSCCODE|CINDICATOR|CMESSAGE|CMOBILE|CSENDSMS|CSMSMESSAGE|NADHOCCHARGES|NADHOCDEPOSIT|NCASHDEPOSIT|NMISCDEPOSIT|NNOTIONALDEPOSIT|NPICKUPNETMARGIN|NPLEDGEBSTOCKS|NPLEDGENETSTOCKSVALUE|NPLEDGESTOCKS|NTOKENNUMBER|NTOTALSTKAFHCUT|NTOTALSTOCK|NCRAPPROVEDWITHOUTADHOC|NAGE|NCUSASTOCKS|NCUSABSTOCKS|NTDAYLEDBAL|NCASHVARMARGIN|NFOMARGIN|NEARLYCREDIT";
            ;
            strWidth =
                "90|150|50|50|50|50|50|50|50|50|50|50|50|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|50|80|60|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|45|90|90|90|90|90|90";
            strType =
                "C|C|C|C|C|C|C|C|C|C|C|C|C|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|D|D|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|C|NR|NR|C|NR|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|N2|N2|N2|N2|N2|N2";
            strShowInGrid =
                "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|D|D|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            strAllowEditing =
                "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|D|D|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
            // grdMarginFund is built from the third set of strings, after the first two grids are
            // done.
            grdColumnGenerate.Generate(_strCaptions, strFieldName, strShowInGrid, strWidth, strType, strAllowEditing, grdMarginFund);
        }

        /// <summary>
        /// Only edits to the approved credit column (NCRAPPROVED) are checked, and only when the
        /// text of the value actually changed. A null old or new value makes ToString throw; the
        /// catch below logs the exception and the edit is left as it is.
        /// </summary>
        private void grvwRelRiskFact_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column.FieldName == "NCRAPPROVED" && e.OldValue.ToString() != e.Value.ToString())
                {
                    // The requested amount and the low-possible amount are read from the same row
                    // as the edited cell.
                    var amtRequest = bllBase.Double(grdRelRiskFact.GetCellValue(e.RowHandle, grdRelRiskFact.Columns["NAMTREQUEST"]));
                    var aHairCut = bllBase.Double(grdRelRiskFact.GetCellValue(e.RowHandle, grdRelRiskFact.Columns["NLOWPOSSIBLE"]));
                    // The minus sign is removed before conversion, so a negative entry is compared
                    // by its size. Entering -5000 gives 5000.
                    var low = Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));
                    // The entry is rejected only when it is above both limits. With a request of
                    // 3000 and a low-possible of 4000, 3500 is kept, while 5000 is replaced by
                    // 3000. The replacement is always the requested amount, even when the
                    // low-possible amount is larger.
                    if (low > amtRequest && low > aHairCut)
                    {
                        grdRelRiskFact.SetCellValue(e.RowHandle, grdRelRiskFact.Columns["NCRAPPROVED"], amtRequest);
                        var result = MessageHelper.Show("Approval Amount cannot be Greater than Available Balance");
                        // Once the message is acknowledged, focus goes back to the same row and to
                        // the approved column, so the user can enter the value again.
                        if (result == ErrorWindow.Result.OK)
                        {
                            grvwRelRiskFact.FocusedRowHandle = e.RowHandle;
                            grdRelRiskFact.CurrentColumn = grdRelRiskFact.Columns["NCRAPPROVED"];
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are only logged, with the method name; the user gets no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Connects the toolbar callbacks. Every callback returns true whatever its action does.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                // The refresh is passed the "Screen" argument.
                RefreshClick("Screen");
                return true;
            };
            navCrud.ExportToExcelFunc = () =>
            {
                ExcelClick();
                return true;
            };
            navCrud.SaveFunc = () =>
            {
                // Saving is skipped when the risk grid shows no rows, but true is still returned.
                if (grdRelRiskFact.VisibleRowCount > 0)
                {
                    SaveClick();
                }
                return true;
            };

            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud.SettingsFunc = () =>
            {
                CommandSaveSetting();
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row holds the action name, its key combination and a description, in that order.
        /// Only the Save row also carries a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            var vLstinsertsecdtls = new List<tbllds>();
            vLstinsertsecdtls.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            vLstinsertsecdtls.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "PAYMENTDETERMINATION" });
            vLstinsertsecdtls.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            vLstinsertsecdtls.Add(new tbllds { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export to Database" });
            ShortcutKeyInfo.FillGrid(vLstinsertsecdtls, true);

        }

        /// <summary>
        /// The selection criteria list is built locally. Its order matters because the default
        /// choice is picked by index.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                // The loading flag is cleared in the completion handler, or in the catch if
                // setting up the call throws.
                IsLoading = true;
                var listSelection = new List<GetMarRiskMonitor>();
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Clear Stocks" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Product Group" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Categorized Clients" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore Span" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Clear Financial Balance" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Balance Margin" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Include Margin" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Demat Charges" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Generate Cheque No for RTGS" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Login Firm Setting" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore Max Position Limit Logic" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Include Margin in Forth Dr/Cr" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Only Intraday" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Master Span Pickup" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Future Receipt" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Exclude Suspended Scrip" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore POA Margin Benefit" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Use Common Sequence" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Transfer Mode Clearance" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore Adhoc Amount" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Pre Adhoc Logic" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore CUSA Account" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore NRI Clients" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore POA Valuation" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Deduct Today VAR" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore Cash Var Margin" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore Funded Stocks" });
                listSelection.Add(new GetMarRiskMonitor { Criteria = "Ignore SEBI MTF Ledger Credit" });
                
                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ValueMember = "Criteria";
                cboSelectionCriteria.ItemsSource = listSelection;
                // Index 10 is "Ignore Max Position Limit Logic", so it is the only criterion
                // selected at start. Inserting or reordering entries above it changes which
                // criterion is preselected.
                cboSelectionCriteria.SelectedItems.Add(listSelection[10]);
                objService = ServiceFactory.CreateDayToDayClient();
                // The handler is attached before the async call is made. Because a new client is
                // created on each call, handlers do not pile up on one client.
                objService.PaymentDeterminationDetailsCompleted += (src, e) =>
                {
                    // The loading flag is cleared first, so it is reset even when the result holds
                    // an error or fails to decompress.
                    IsLoading = false;
                    List<ListContainer> packet;
                    // The lists are filled only when the error check passes and the packet
                    // decompresses. Otherwise every lookup stays as it was.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out packet))
                    {
                        // The packet is read by position: 0 series, 1 exchanges, 2 firms, 3
                        // narrations, 4 default banks, 5 purpose codes, 6 optional settings. If
                        // the server changes this order, each list binds to the wrong type.
                        var SeriesDet = DeCompressor.Execute<List<getSeriesmaster>>(packet[0].ListItem);
                        leSeries.ItemsSource = SeriesDet;
                        leSeries.SelectedIndex = 0;
                        // The same series list feeds the series editor, the RTGS series editor and
                        // the CollSeries resource.
                        leSeriesRTGS.ItemsSource = SeriesDet;
                        (Resources["CollSeries"] as CollectionViewSource).Source = SeriesDet;

                        ccboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(packet[1].ListItem); ;
                        ccboExchange.ValueMember = "CODE";
                        ccboExchange.DisplayMember = "CODE";
                        ccboExchange.SelectedIndex = 0;

                        var _lstFirmnumber = DeCompressor.Execute<List<GetFirmMaster>>(packet[2].ListItem);
                        ccboFirmnumber.ItemsSource = _lstFirmnumber;
                        ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                        ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                        // The firm whose trimmed code equals the current company's firm number is
                        // selected. If several match, the last one wins; if none match, the
                        // selected index is not set here.
                        for (int i = 0; i <= _lstFirmnumber.Count - 1; i++)
                        {
                            if (_lstFirmnumber[i].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                                ccboFirmnumber.SelectedIndex = i;
                        }

                        leNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(packet[3].ListItem);
                        leNarration.SelectedIndex = 0;
                        
                        leBank.ItemsSource = DeCompressor.Execute<List<DefaultBankDetails>>(packet[4].ListItem);
                        leBank.SelectedIndex = 0;

                        // The NEFT bank editor gets two fixed entries that carry only a bank name.
                        // The popup handler later filters these same objects by cheque number,
                        // bank code and series code.
                        List<DefaultBankDetails> listNeffBank = new List<DefaultBankDetails>();
                        listNeffBank.Add(new DefaultBankDetails { BankName = "NEFT/RTGS Bank" });
                        listNeffBank.Add(new DefaultBankDetails { BankName = "Cheque Bank" });
                        leBankNEFT.ItemsSource = listNeffBank;

                        lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(packet[5].ListItem);
                        lePurpose.SelectedIndex = 0;

                        // The settings packet is optional. AssignSetting runs only when its bytes
                        // are present and not empty, and only after the stored settings object has
                        // been replaced.
                        if (packet[6].ListItem != null && packet[6].ListItem.Length > 0)
                        {
                            _benoperation = ServerSerialization.Client.Deserialize(packet[6].ListItem) as benoperation;
                            AssignSetting();
                        }
                    }
                };
                // A null argument is passed to the async call; the data arrives through the
                // handler subscribed above.
                objService.PaymentDeterminationDetailsAsync(null);
            }
            catch (Exception ex)
            {
                // If setting up the call throws, the flag is cleared here because the completion
                // handler will never run.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void leBankNEFT_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // The check is a substring test on the combo's text. Last cheque numbers are fetched
            // only when "Generate Cheque No for RTGS" is not among the selected criteria.
            if (!cboSelectionCriteria.Text.Contains("Generate Cheque No for RTGS"))
            {
                var lstBankCode = ((List<DefaultBankDetails>)leBankNEFT.ItemsSource);
                // A request is made only if at least one bank entry has a cheque number of 0 and
                // non-blank bank and series codes. The whole list is sent, not just the entries
                // that matched.
                if (lstBankCode != null && lstBankCode.Where(x => x.chequeno == 0 && !string.IsNullOrWhiteSpace(x.Bankcode) && !string.IsNullOrWhiteSpace(x.SERIESCODE)).ToList().Count > 0)
                {
                    // The loading flag is set before the request starts.
                    IsLoading = true;
                    objService = ServiceFactory.CreateDayToDayClient();
                    // A fresh client is created for each popup close, and the completion handler
                    // is attached to it before the async request.
                    objService.getLastChqNoCompleted += objService_getLastChqNoCompleted;
                    objService.getLastChqNoAsync(lstBankCode);
                }
            }
        }
    }
}
