/*
 * Opens a screen chosen by a menu id. GenerateMenuForm runs one switch on MenuId. Each matching
 * case builds a single BaseControl subclass and may replace captionName, which starts as
 * MenuPrompt. Many cases pass the id on, either whole or without its first two characters, so that
 * one screen type can serve several menu entries. A few cases attach handlers that call
 * GenerateMenuForm again with a "Zoom" id to open a voucher print screen, or that turn page
 * controls back on. When a screen was built, the id is stored on it and the screen is handed to
 * GenerateForm. An unmatched id, or the one case that returns early after a message, opens
 * nothing.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.Windows.Controls;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for MenuPage.xaml
    /// </summary>
    public partial class MenuPage : UserControl
    {
        #region "Generate Form Other Than Ribbon Pages"
        /// <summary>
        /// MenuId is compared with ordinal, case-sensitive string equality, so an id that differs
        /// from a label only in letter case matches nothing. Some cases reassign MenuId before
        /// building the screen, and the reassigned value is the one that reaches _MenuName and
        /// GenerateForm at the end. VoucherNo is read only by the three "Zoom" cases. When the
        /// print handlers call in, MenuPrompt carries the first saved voucher number and VoucherNo
        /// the last, instead of a prompt text.
        /// </summary>
        private void GenerateMenuForm(string MenuId, string MenuPrompt, string VoucherNo = "")
        {

            // Stays null when MenuId matches no case. The null check after the switch then skips
            // _MenuName and GenerateForm, so an unknown id simply does nothing and raises no
            // error.
            BaseControl childForm = null;
            // The default caption. Only cases that assign captionName replace it, so every case
            // without a caption line keeps the text passed in as MenuPrompt. For the print handler
            // calls, that text is the first saved voucher number.
            string captionName = MenuPrompt;

            // A new GlobalFactory replaces whatever Globalobj held from the previous call. It is
            // created before the switch, so it is replaced even when the id matches nothing or the
            // call returns early in the brAddonUtili2428 case.
            Globalobj = new GlobalFactory();
            // C# accepts no duplicate case labels, so each id string reaches exactly one case.
            // Several labels stacked over one body share that body, and the body then usually
            // tells the ids apart by passing MenuId on or by comparing it again.
            switch (MenuId)
            {
                case "brJournalDrC1824":    // Partly Contra
                    // Both journal entry ids open JVManualEntry with the full id. Only
                    // brJournalDrC1824 gets the print hookup below.
                    childForm = new DayToDay.JVManualEntry(MenuId);
                    // The as-cast cannot give null here, because childForm was just assigned a new
                    // JVManualEntry. It only recovers the concrete type so that its
                    // OpenPrintWindow event can be reached.
                    DayToDay.JVManualEntry FormJour = childForm as DayToDay.JVManualEntry;
                    // When the entry screen raises OpenPrintWindow, the sender is cast back to
                    // JVManualEntry. Its FirstSavedVoucher and LastSavedVoucher become MenuPrompt
                    // and VoucherNo of a new call with the id "VoucherPri494Zoom", and that call
                    // reaches the Zoom case further down, which passes both values to
                    // DebitCreditNote. The sender must really be a JVManualEntry, or the explicit
                    // cast throws InvalidCastException.
                    FormJour.OpenPrintWindow += (s1, e1) =>
                    {
                        GenerateMenuForm("VoucherPri494Zoom", ((FenraTo.DayToDay.JVManualEntry)s1).FirstSavedVoucher, ((FenraTo.DayToDay.JVManualEntry)s1).LastSavedVoucher);
                    };
                    break;
                case "brJournalDrC2765":
                    // Same screen type and the same full-id argument as brJournalDrC1824, but no
                    // OpenPrintWindow handler is attached. A save on this screen therefore does
                    // not route into the voucher print case through this method.
                    childForm = new DayToDay.JVManualEntry(MenuId);
                    break;
                case "brJournalDrC1826":
                    // Opens MakerCheckerClearance with no arguments. The menu id is never given to
                    // the screen itself, though it is still stored in _MenuName at the end.
                    childForm = new DayToDay.JVEntry.MakerCheckerClearance();
                    break;

                case "brVallanWise1695":    // Bene. to POA Stock & Setoff Alloc Pop
                    childForm = new QueryData.SettlementwiseDetails.BenefetPOAStocksPopup();
                    break;
                case "brVallanWise1718":    // Scripwise Exposure
                    // The case replaces the caption with a fixed text. The sibling cases above and
                    // below keep MenuPrompt.
                    childForm = new FenraTo.QueryData.SettlementwiseDetails.StockLimitViolation();
                    captionName = "Scripwise Exposure";
                    break;
                case "brClientWise1256":    // Control Statment
                    childForm = new FenraTo.QueryData.ClientwiseDetails.ControlStatement();
                    break;

                case "brFirmIncorp1658":    // SoftwareBehaviour
                    childForm = new FenraTo.Master.FirmIncorporation.SoftwareBehaviour();
                    break;
                case "brFirmIncorp2646":    // BSE & NSE Transaction Charges
                    childForm = new FenraTo.Master.FirmIncorporation.BSETransactionChgs();
                    break;

                // START - Bank Master
                case "brBankMaster1593":    //Bank Master
                    // Each bank master id opens its own screen type and sets a fixed caption, so
                    // MenuPrompt is not used for any of the three.
                    childForm = new Master.GeneralMaster.Bank_Master.MainMaster();
                    captionName = "Main Master";
                    break;
                case "brBankMaster1595":    //BankMaster-RTGSMaster
                    childForm = new Master.GeneralMaster.Bank_Master.RTGSMaster();
                    captionName = "RTGS Master";
                    break;
                case "brBankMaster1603":    //BankMaster-Payment Details
                    childForm = new Master.GeneralMaster.Bank_Master.PaymentDetermination();
                    captionName = "Payment Determination Bank Master";
                    break;
                // END - Bank Master

                // START - General Master
                case "brGeneralMas1347":    // ChequeBook Master
                    childForm = new Master.GeneralMaster.ChequeBookMaster();
                    break;
                case "brGeneralMas2109":    // Investor Group Master
                    // Sets a fixed caption. Most other general master screens nearby keep
                    // MenuPrompt because they assign no caption.
                    childForm = new FenraTo.Master.GeneralMaster.InvestorGroupMaster();
                    captionName = "Investor Group Master";
                    break;
                case "brGeneralMas2120":   // Exceptional Dealer - Branch Matching Master
                    childForm = new FenraTo.Master.GeneralMaster.ExceptionalDealerBranch();
                    break;
                case "brGeneralMas2121": // CorporateCTCL Dealer ID Exception  Master
                    childForm = new FenraTo.Master.GeneralMaster.CorporateCTCLDealerIDMaster();
                    break;
                case "brGeneralMas61":
                    childForm = new FenraTo.Master.GeneralMaster.OpeningBalances();
                    break;
                case "brGeneralMas1191":
                    childForm = new FenraTo.Master.GeneralMaster.BenMaster();
                    break;
                case "brGeneralMas1619":
                    // Here captionName is assigned before childForm, unlike most cases. The order
                    // does not matter, because neither statement reads the other's value.
                    captionName = "FII : IC-XLS Field Master";
                    childForm = new FenraTo.Master.GeneralMaster.QueryFiiConfDetails();
                    break;
                case "brGeneralMas2290":
                    childForm = new FenraTo.Master.GeneralMaster.SpanPickupMaster();
                    break;
                // END - General Master

                // START - Company Master
                case "brCompanyMas29":
                    // The two company master ids open different screen types, each with its own
                    // caption text.
                    childForm = new FenraTo.Master.CompanyMaster.CashCompanyMaster();
                    captionName = "Cash Market";
                    break;
                case "brCompanyMas31":
                    childForm = new FenraTo.Master.CompanyMaster.DerivativesMarket();
                    captionName = "Derivatives Market";
                    break;
                case "brCompanyGro33":
                case "brDayToDay1547":
                    // Two ids from different menu groups share CompBookTypCreation. Passing the
                    // full id is the only thing that differs between the two openings.
                    childForm = new FenraTo.Master.CompanyGroupMaster.CompBookTypCreation(MenuId);
                    break;
                case "brHOBranchMa1844":
                    childForm = new FenraTo.Master.BranchMaster.BranchMaster();
                    break;
                // END - Company Master

                case "brDelBrokChe550":
                    childForm = new FenraTo.MISReports.Delchk();
                    captionName = "Delivery Brokerage Checklist $";
                    break;


                // START - Day To Day

                case "brDailyPurch83": // Equate - Manual Transaction Entry
                case "brDailyPurch84": // 2F Trading - Manual Transaction Entry
                    // Both ids open ManualTransEntryMTC with the full id and get the same caption,
                    // so the caption alone does not show which of the two entries was used.
                    childForm = new FenraTo.DayToDay.DailyPurchaseSale.ManualTransEntryMTC(MenuId);
                    captionName = "Manual Transaction Entry (MTC)";
                    break;
                case "brDailyPurch89": // Daily Purchase/Sales Trasction Deletion
                    childForm = new FenraTo.DayToDay.DailyPurchaseSale.TransactionDeletion();
                    captionName = "Daily Purchase/Sales Trades Deletion";
                    break;
                case "brDailyPurch830":
                case "brDailyPurch2714":
                case "brDailyPurch87":
                    // Three ids share AutoBrTransTransfer. Each passes the id unchanged, prefix
                    // included, and none sets a caption.
                    childForm = new FenraTo.DayToDay.AutoBrTransTransfer(MenuId);
                    break;
                case "brStockExcha181": // Stock Exchange Wise Net Position
                case "brClientWise226": // Client Wise Net Position
                case "brglnocade235": // Client Wise Stock Position
                case "brglnocade237": // Stock Wise Stock Position
                case "brscnofo281": // Client Wise Cash NetPos
                case "brscnofo283": // Scrip Wise Cash NetPos
                case "brCglobal229": //NSE-CGlobalTroll
                case "brGlobalRepo184": // Security Wise Repo + Reverse Repo Details
                case "brScgcade276": // Repo + Reverse Repo Due On Pos
                case "brglnocade239":
                case "brscnofo285":
                case "brSubBrokerW431": // SubBroker Ranking Call Upcoming Trading Maturity Reminder
                case "brstglnopos2463":
                case "brstglnopos2465":
                case "brstglnopos2467":
                case "brglnocade1315":
                case "brCglobal255":
                case "brglnocade1338":
                case "bralcader251":
                case "bralcader1375":
                case "bralcader253":
                case "brSglobal290":
                case "brgltrcader1334":
                case "brgltrcader1336":
                case "brscnofo2485":
                case "brscnofo2483":
                case "brglnocade1453":
                case "brglnocade1498":
                case "brArbitrageO1251":
                case "brArbitrageO1253":
                case "brArbitrageO1672":
                case "brglnocade241":
                case "brscnofo287":
                case "brShortTermL2561":
                case "brPersonalAd2566":
                case "brglnocade2594":
                case "brFamgobnet383":
                case "brFamgobnet2742":
                case "brFamgobnet385":
                case "brPersonalAd2764":
                case "brPersonalAd2770":
                case "brglnocade1575":
                case "brglnocade1577":
                case "brPersonalAd2879":
                case "brglnocade2936":
                    // Every label stacked above opens CashSegCumulative with the id minus its
                    // first two characters and false. For example, "brglnocade235" becomes
                    // "glnocade235" and "brSubBrokerW431" becomes "SubBrokerW431". No caption is
                    // set, so each keeps MenuPrompt. The cases brSglobal1006 and brShortTermL2559
                    // further down build the same screen in the same way from separate cases.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition.CashSegCumulative(MenuId.Substring(2), false);
                    break;

                case "brPersonalAd2585":
                    // The construction here is the only step in the case. No id or caption is
                    // passed, so each screen in this small group opens the same way whatever other
                    // state the page holds.
                    childForm = new FenraTo.PersonalAddonII.AutoMultiScheduler();
                    break;
                case "brPersonalAd2586":
                    // ClientSnapShot gets a fixed false and no menu id.
                    childForm = new FenraTo.Rakshak.ClientSnapShot(false);
                    break;
                case "brCglobal2775":
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.DashBorad();
                    break;
                case "brSubBrokerW433":
                    childForm = new FenraTo.QuanevoData.SubBrokerWiseDetails.SubBrokPosting();
                    break;

                // START - AUTOMATE
                case "brPaymentReq2376":
                    // The AUTOMATE group mostly builds screens with no arguments. Only the
                    // Ageingacrossyear and AutoScheduler cases below pass the id on.
                    childForm = new PaymentRequest();
                    break;
                case "brPaymentReq2375":
                    childForm = new ABMSClPayReq();
                    break;
                case "brPSGLInterf2208":
                    childForm = new PSGLInterface();
                    break;
                case "brPersonalAd2022":
                    childForm = new AutoCshBnk();
                    break;
                case "brPersonalAd2023":
                    childForm = new KycSearch();
                    break;
                case "brPSGLInterf2209":
                    childForm = new FenraTo.MISReports.AutoPSGLInterface();
                    break;
                case "brPersonalAd2024":
                    childForm = new OnlineOfflineBrokerage();
                    break;
                case "brPersonalAd2025":
                    childForm = new ServiceTaxPayable();
                    break;
                case "brPersonalAd2026":
                    childForm = new NRIFileExport();
                    break;
                case "brPersonalAd2027":
                    childForm = new FenraTo.MISReports.DalvezoInterface();
                    break;
                case "brPersonalAd2028":
                    childForm = new NorkomClMaster();
                    break;
                case "brBrokerageD1688":
                    childForm = new AccuredBrok();
                    break;
                case "brPersonalAd2029":
                case "brHRTBlockDe2584":
                    // The caption joins the label text with the current value of app.gcTelnofen at
                    // the moment of opening. The text is not updated if that value changes later.
                    // Both ids reach AutoScheduler with the full id. ToString on a string returns
                    // the same string.
                    captionName = "Auto Scheduler  -  " + app.gcTelnofen;
                    childForm = new AutoScheduler(MenuId.ToString());
                    break;
                case "brClientMast1396":
                    childForm = new Master.ClientMaster.ClientQuery();
                    break;
                case "brDebtorsCre2125":
                    childForm = new DebtCredtAgeing();
                    break;
                case "brDebtorsCre1837":
                case "brDebtorsCre1834":
                case "brNOWFrontEn2573":
                case "brclistats2968":
                    // Four ids from different menus share Ageingacrossyear with the full id, and
                    // none sets a caption.
                    childForm = new Ageingacrossyear(MenuId);
                    break;
                // END AUTOMATE

                // START - Day To Day - CST Colletral Register
                case "brCollateral142":  // Cash  
                case "brCollateral144":  // Equivalents
                    // This CashEquivalents is in DayToDay.CollateralDetails and takes the full id.
                    // A different CashEquivalents class in MainReport.CollateralRegister is used
                    // further down for brcoleqca526 and brcoleqca528, and that one receives the id
                    // without its prefix.
                    childForm = new DayToDay.CollateralDetails.CashEquivalents(MenuId);
                    break;
                // END - Day To Day - CST Colletral Register

                // START - DP POOL DETAILS
                case "brDpPoolDeta789":
                case "brDeliveryOu326":
                    // Two ids from different menu groups share BenificiaryToPool with the full id.
                    childForm = new QuanevoData.DpPool_Details.BenificiaryToPool(MenuId);
                    break;
                case "brDeliveryOu1118":
                    childForm = new QuanevoData.DpPool_Details.Delivery_Out_Instruction.EarlyPayIn();
                    break;
                case "brDeliveryOu324":
                    childForm = new FenraTo.QuanevoData.DpPool_Details.Delivery_Out_Instruction.ActualDataDemat();
                    break;
                case "brDpPoolDeta1440":
                case "brBeneificia870":
                case "brBeneificia912":
                    // Three ids share POAtoNBFCBeneficiary with the full id.
                    childForm = new QuanevoData.DpPool_Details.POAtoNBFCBeneficiary(MenuId);
                    break;
                case "brDpPoolDeta1573":
                case "brDpPoolDeta1571":
                case "brDpPoolDeta322":
                    // MenuId.ToString() on a string yields the same string, so
                    // InterSettlementTransfer receives the full id exactly as matched.
                    childForm = new FenraTo.QuanevoData.DpPool_Details.InterSettlementTransfer(MenuId.ToString());
                    break;
                case "brPooltoPool1448":
                case "brPooltoPool1446":
                    // Both pool-to-pool ids reach ActualTransfer with the full id.
                    childForm = new FenraTo.QuanevoData.DpPool_Details.PoolToPoolTransfer.ActualTransfer(MenuId.ToString());
                    break;
                case "brDpPoolDeta328":
                    childForm = new FenraTo.QuanevoData.DpPool_Details.PayoutDeliveryInstruction();
                    break;

                case "brTransactio863":
                    // The three transaction statement ids do not pass the menu id. Each maps to a
                    // fixed mode string: "PoolDetails" here, then "BenDetails" and
                    // "BenDetailsPOA". Renaming one of these ids therefore does not change what
                    // the screen is told.
                    childForm = new QuanevoData.DpPool_Details.Transaction_Statement.BeneficiaryTransactionstmt("PoolDetails");
                    break;
                case "brTransactio865":
                    childForm = new QuanevoData.DpPool_Details.Transaction_Statement.BeneficiaryTransactionstmt("BenDetails");
                    break;
                case "brTransactio1962":
                    childForm = new QuanevoData.DpPool_Details.Transaction_Statement.BeneficiaryTransactionstmt("BenDetailsPOA");
                    break;
                // END - DP POOL DETAILS

                // START - ShareIODemat
                case "brDematStock827":
                case "brDematStock2713":
                case "brDematStock2890":
                    // Three ids share BenToClient with the full id. The caption is then chosen by
                    // comparing the id once more.
                    childForm = new DayToDay.ShareIODemat.BenToClient(MenuId.ToString());
                    // Only brDematStock827 gets the transfer caption. brDematStock2713 and
                    // brDematStock2890 both fall to the else branch and get the participation
                    // caption.
                    if (MenuId.ToString() == "brDematStock827") //Bene. To Client Transfer  // OFS -> OFS Benificiary to Client Transfer
                        captionName = "Beneficiary To Client Transfer";
                    else
                        captionName = "Beneficiary to OFS Participation";
                    break;
                case "brDematStock818": // Insert Stock Transfer
                    childForm = new DayToDay.Demat_Stock_Transfer.InsertStockTransfer();
                    break;
                case "brDematStock822": // Delete Stock Transfer
                    // This entry reuses the TransactionBook screen, the same type opened by the
                    // large transaction book group below, with the full id and false. The fixed
                    // caption sets it apart from that group.
                    childForm = new FenraTo.MainReport.TransactionBook.TransactionBook(MenuId.ToString(), false);
                    captionName = "Delete Stock Transfer";
                    break;
                case "brDematStock1116": // Auto Book Type Stock Transfer
                    // BrokerageTally takes a number instead of the id. It is 4 here, 2 for
                    // brVallanWise306, 1 for brBrokerageD347 and 3 for brImpindfile2336, so the
                    // number alone selects its behaviour.
                    childForm = new QuanevoData.BrokerageDetails.BrokerageTally(4);
                    captionName = "Auto Booktype Transfer";
                    break;
                case "brDematStock1417": // NBFC to POA
                    // NBFCtoPOA takes a mode string. brDematStock1417 passes "Beneficiary" and
                    // brDematStock2774 passes "exben". brDematStock2889 and brDematStock2893 pass
                    // their full ids, and brDematStock1445 further down passes "NBFC".
                    childForm = new DayToDay.Demat_Stock_Transfer.NBFCtoPOA("Beneficiary");
                    break;
                case "brDematStock2774": // NBFC to Exchange Benificiary
                    childForm = new DayToDay.Demat_Stock_Transfer.NBFCtoPOA("exben");
                    break;
                case "brDematStock2889": // OFS Blocking
                case "brDematStock2893": // Margin Pledge Offmkt
                    childForm = new DayToDay.Demat_Stock_Transfer.NBFCtoPOA(MenuId);
                    break;
                case "brDematStock854": // set off allocation
                    childForm = new  DayToDay.ShareIODemat.AutoBeneficiary();
                    break;
                case "brDematStock2883": // POA Margin Pledge Offmkt Transfer Request
                    childForm = new DayToDay.Demat_Stock_Transfer.PoaMarginPledgeRequest();
                    break;
                case "brPowerofAtt1458":
                case "brPowerofAtt1460":
                    // Both power of attorney pay-in ids share POAPayin with the full id.
                    childForm = new FenraTo.DayToDay.ShareIODemat.POAPayin(MenuId);
                    break;
                // END - ShareIODemat

                // START - Vallan Wise Details
                case "brVallanWise295":
                    // ShortageDeliveryScreen takes a mode string. This id passes
                    // "DeliveryShortage" with a fixed caption, while brVallanWise1234 passes
                    // "ProbableShortage" and keeps MenuPrompt.
                    childForm = new QueryData.SettlementwiseDetails.ShortageDeliveryScreen("DeliveryShortage");
                    captionName = "Delivery Shortage / Mismatch Report";
                    break;
                case "brVallanWise1234": // Probable Delivery Shortage
                    childForm = new QueryData.SettlementwiseDetails.ShortageDeliveryScreen("ProbableShortage");
                    break;
                case "brVallanWise306": // Exchange Details
                    childForm = new QuanevoData.BrokerageDetails.BrokerageTally(2);
                    captionName = "Exchange Obligation";
                    break;
                case "brVallanWise1691":
                case "brStockValua1879":
                case "brStockValua1882":
                    // Three ids share StockReconciliation with the full id and keep MenuPrompt.
                    childForm = new FenraTo.QuanevoData.StockReconciliation(MenuId.ToString());
                    break;
                //END - Vallan Wise Details

                // Bill Summary
                case "brQuanevoData160":
                case "brGeneralDed1457":
                    // Both ids open BillSummaryComb with the full id and share one fixed caption.
                    childForm = new QuanevoData.BillSummary.BillSummaryComb(MenuId);
                    captionName = "Bill Summary Details";
                    break;

                case "brFinancialD1510":
                case "brPersonalAd2612":
                case "brClientBrok2810":
                case "brClientBrok2812":
                    // Four ids open BranchwiseDetails with the full id and all get the same
                    // caption text.
                    childForm = new QuanevoData.FinancialDetails.BranchwiseDetails(MenuId);
                    captionName = "Branch Expenses Bifurcation";
                    break;

                case "brClientMast1779":
                    // Two different ClientContainer types, one in ClientMasterInst and one in
                    // ClientMaster, share the caption "Client Master". The case label decides
                    // which type is built.
                    childForm = new FenraTo.ClientMasterInst.ClientContainer();
                    captionName = "Client Master";
                    break;
                case "brClientMast37":
                    childForm = new FenraTo.ClientMaster.ClientContainer();
                    captionName = "Client Master";
                    break;
                case "brClientMast41":
                case "brClientMast1964":
                case "brClientMast1258":
                case "brCompanyMas1558":
                    // Only brClientMast41 disables Masters2 and brMasters36 before the screen is
                    // built. They stay disabled until the CodeChange screen raises _CodeChange,
                    // and the handler attached below turns both back on. The other three ids in
                    // this group never touch either control.
                    if (MenuId == "brClientMast41")
                    {
                        Masters2.IsEnabled = false;
                        brMasters36.IsEnabled = false;
                    }
                    // All four ids open CodeChange with the full id. The screen is built between
                    // the disable step and the handler hookup.
                    childForm = new Master.ClientMaster.CodeChange(MenuId);

                    if (MenuId == "brClientMast41")
                    {
                        // The as-cast cannot give null, because childForm was just assigned a
                        // CodeChange. It only exposes the _CodeChange event.
                        Master.ClientMaster.CodeChange FormCodeChange = childForm as FenraTo.Master.ClientMaster.CodeChange;
                        // The handler is attached after construction, so it only responds to
                        // _CodeChange raised later. It captures this page, so the screen's event
                        // keeps a reference to the page for as long as the handler stays attached.
                        FormCodeChange._CodeChange += (s1, e1) =>
                        {
                            Masters2.IsEnabled = true;
                            brMasters36.IsEnabled = true;
                        };
                    }
                    captionName = "Branch Expenses Bifurcation";
                    break;
                case "brClientMast39":
                    // BrokerageVariation takes a mode string: "BrokerageVar" for brClientMast39
                    // and "ExtraVar" for brClientMast1201.
                    childForm = new FenraTo.Master.ClientMaster.BrokerageVariation("BrokerageVar");
                    break;
                case "brClientMast1201":
                    childForm = new FenraTo.Master.ClientMaster.BrokerageVariation("ExtraVar");
                    break;
                case "brClientMast2844":
                    // ProductwiseLedgerBal is given "AgeAbove" here. brExportUtil2373 further down
                    // passes null to the same type.
                    childForm = new FenraTo.GeneralUtilities.Export.ProductwiseLedgerBal("AgeAbove");
                    break;
                case "brClientMast1379":
                    childForm = new FenraTo.Master.ClientMaster.MasterDetSynchronization();
                    captionName = "Client Master Synchronization";
                    break;
                case "brClientMast1759":
                case "brClientMast1776":
                    // Both slab change ids share BrokerageSlabChange with the full id.
                    childForm = new FenraTo.Master.ClientMaster.BrokerageSlabChange(MenuId);
                    break;
                case "brClientMast1240":
                    childForm = new FenraTo.Master.SubBrokVariation();
                    break;
                case "brClientMast2567":
                    childForm = new FenraTo.Master.ClientMaster.ScanUploadImage();
                    break;
                case "brClientMast2900":
                    childForm = new FenraTo.Master.ClientMaster.R_Ekyc.REkycMain();
                    break;
                case "brMainReport538":
                case "brMainReport1787":
                case "brFinancialS200":
                case "brSubBrokerW438":
                case "brAccountGro441":
                case "brFinancialS202":
                case "brCashBankDe946":
                case "brStockExcha169":
                case "brFinancialS1203":
                case "brMultiFirmC1136":
                case "brTrialBalan1914":
                case "brTrialBalan1916":
                case "brBranchWise391":
                case "brBranchWise395":
                case "brFamilyWise374":
                case "brPersonalAd2670":
                    // Every id here opens TrialBalance with the first two characters removed. For
                    // example, "brTrialBalan1914" becomes "TrialBalan1914". The default caption
                    // appends CurrentCompany.FinancialYear as it reads at this moment.
                    childForm = new FenraTo.MainReports.TrialBalance(MenuId.Substring(2));
                    captionName = "Trial Balance for the F.Y. " + CurrentCompany.FinancialYear;

                    // The chain overwrites the caption for eleven ids. The other five in this
                    // group, brMainReport538, brSubBrokerW438, brTrialBalan1914, brTrialBalan1916
                    // and brPersonalAd2670, keep the trial balance caption. brFinancialS1203 is
                    // the only override without the financial year.
                    if (MenuId == "brFinancialS200") captionName = "Current Financial Status of all Client for F.Y. " + CurrentCompany.FinancialYear;
                    else if (MenuId == "brAccountGro441") captionName = "Current Financial Status of all Client for F.Y. " + CurrentCompany.FinancialYear;
                    else if (MenuId == "brFinancialS202") captionName = "Current + Forthcoming Dr/Cr of all Clients for F.Y. " + CurrentCompany.FinancialYear;
                    else if (MenuId == "brCashBankDe946") captionName = "Current + Forthcoming Dr/Cr of all Bank A/c for F.Y. " + CurrentCompany.FinancialYear;
                    else if (MenuId == "brStockExcha169") captionName = "Current Financial Status of Exchanges for F.Y. " + CurrentCompany.FinancialYear;
                    else if (MenuId == "brFinancialS1203") captionName = "Client Financial Balances Exchangewise";
                    else if (MenuId == "brMultiFirmC1136") captionName = "Multi Firm Trial Balance for the F.Y." + CurrentCompany.FinancialYear;
                    else if (MenuId == "brMainReport1787") captionName = "Finance Bill Status for the F.Y." + CurrentCompany.FinancialYear;
                    else if (MenuId == "brBranchWise391") captionName = "Branch Financial Status of all Client For F.Y." + CurrentCompany.FinancialYear;
                    else if (MenuId == "brBranchWise395") captionName = "Date Wise Financial Balances for the F.Y." + CurrentCompany.FinancialYear;
                    else if (MenuId == "brFamilyWise374") captionName = "Family Wise Financial Summary for F.Y. " + CurrentCompany.FinancialYear;
                    break;
                case "brBrokerageD340":
                case "brBrokerageD341":
                case "brBrokerageD343":
                case "brBrokerageD346":
                case "brBrokerageD339":
                case "brSubBrokerW1284":
                case "brSubBrokerW939":
                case "brSubBrokerW1542":
                case "brPersonalAd2588":
                    // Nine ids share ClientWiseBrokerage with the id minus "br" and false. For
                    // example, "brSubBrokerW939" becomes "SubBrokerW939". None sets a caption.
                    childForm = new QueryData.BrokerageDetails.ClientWiseBrokerage(MenuId.Substring(2), false);
                    break;
                case "brBrokerageD347":
                    // Uses selector 1 of BrokerageTally. See the brDematStock1116 case for the
                    // other values.
                    childForm = new FenraTo.QuanevoData.BrokerageDetails.BrokerageTally(1);
                    break;

                #region "PersonalAddon II"
                case "brsubcharge2590":
                    // Opens SubscriptionDebitChg with no arguments and keeps MenuPrompt as the
                    // caption.
                    childForm = new FenraTo.PersonalAddonII.SubscriptionDebitChg();
                    break;
                case "brHeirarchyM2851":
                    // The hierarchy ids do not pass the menu id. Each gives Hirerchymaster a fixed
                    // level name, and that name is the only difference between the seven cases.
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("National Head");
                    break;
                case "brHeirarchyM2852":
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("Regional Head");
                    break;
                case "brHeirarchyM2853":
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("Regional Manager");
                    break;
                case "brHeirarchyM2854":
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("Area Manager");
                    break;
                case "brHeirarchyM2855":
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("Branch Manager");
                    break;
                case "brHeirarchyM2856":
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("Cluster Head");
                    break;
                case "brHeirarchyM2857":
                    childForm = new FenraTo.PersonalAddonII.Hirerchymaster("Team Manager");
                    break;
                case "brPersonalAd2400":
                    // Both of the last two cases in this region build screens with no arguments
                    // and keep MenuPrompt.
                    childForm = new FenraTo.PersonalAddonII.IVRMasterDetails();
                    break;
                case "brLdEquateOp2642":
                    childForm = new FenraTo.PersonalAddonII.FrontEndPrefTempSetting();
                    break;
                #endregion

                // START - CASH BANK - TRIAL BALANCE FOR THE F.Y.
                case "brcashbkreg1160":
                case "brCashBankDe942":
                case "brCashBankDe944":
                    // Three ids share InCashBank_Op_Sel with the full id and an empty second
                    // argument.
                    childForm = new MainReports.InCashBank_Op_Sel(MenuId,"");
                    break;
                // END - CASH BANK - TRIAL BALANCE FOR THE F.Y.
                case "brVallanWise1857":
                    // Builds Nbfcscrexpo with no arguments and sets no caption.
                    childForm = new QueryData.SettlementwiseDetails.Nbfcscrexpo();
                    break;

                // START - Master - Terminal Master - Terminal Parameters
                case "brTerminalMa1218":
                    // Builds Terminal with no arguments. The fixed caption replaces MenuPrompt.
                    childForm = new Master.Terminal();
                    captionName = "Terminal Parameters";
                    break;
                // END - Master - Terminal Master - Terminal Parameters

                // START - NBFC Funds
                case "brnbfcfunds1513":
                    // NBFCtoSecurity takes a direction string. "NBFC" and "SECURITY" pick the two
                    // directions, and each case sets the matching caption.
                    childForm = new DayToDay.CBPayment.NBFCFundTransfer.NBFCtoSecurity("NBFC");
                    captionName = "NBFC to Securities";
                    break;
                case "brnbfcfunds1515":
                    childForm = new DayToDay.CBPayment.NBFCFundTransfer.NBFCtoSecurity("SECURITY");
                    captionName = "Securities to NBFC";
                    break;
                // END NBFC Funds
                // START - Master - Company Master - CTCL Terminal
                case "brTerminalMa1220":
                    // Builds CTCLTerminal with no arguments and keeps MenuPrompt.
                    childForm = new Master.TerminalMaster.CTCLTerminal();
                    break;
                // END - Master - CTCL Terminal
                // START - Bank Reconciliation Statement
                case "brbankreco1673":
                    childForm = new MainReports.BankRecoStatement();
                    // The caption appends CurrentCompany.FinancialYear as it reads when the screen
                    // is opened.
                    captionName = "Bank Reconciliation Statement for F.Y. " + CurrentCompany.FinancialYear;
                    break;
                //  END - Bank Reconciliation Statement
                // Statistical Information
                // Client Opening Date
                case "brclistats996":
                case "brMISReports564":
                case "brPersonalAd2637":
                case "brexpindfl2914":
                case "brPersonalAd2917":
                case "brShareRegis2985":
                    // Six ids share ClientOpeningDate with the full id. All of them get the same
                    // fixed caption, whichever menu they come from.
                    childForm = new FenraTo.MISReports.StatisticalInformation.ClientOpeningDate(MenuId);
                    captionName = "Client Opening Date";

                    break;
                // Cheques Dishonour Details
                case "brclistats1195":
                case "brMISReports577":
                case "braddonpart22619":
                case "brSEBIInspec2628":
                case "brSEBIInspec2777":
                case "brSEBIInspec2798":
                case "brSEBIInspec2874":
                case "braddon32942":
                case "braddon32983":
                    // Nine ids share ChequeDishonourDetails with the full id and one fixed
                    // caption.
                    childForm = new FenraTo.MISReports.StatisticalInformation.ChequeDishonourDetails(MenuId);
                    captionName = "Cheques Dishonour Details";
                    break;
                // Duplicate Id Across Clients
                case "brclistats1356":
                    // Both statistical screens here take no arguments and set fixed captions.
                    childForm = new FenraTo.MISReports.StatisticalInformation.DuplicateID();
                    captionName = "Duplicate ID Across Clients";
                    break;
                case "brclistats1812":
                    childForm = new FenraTo.MISReports.StatisticalInformation.CliNonUsingSw();
                    captionName = "Client Non-Using Client Level Software";
                    break;

                case "brScripWiseD292":
                    // Passes the IsVisible state of six page items as plain booleans. These are
                    // copies of the values at the moment of opening, so later visibility changes
                    // on the page do not reach the screen.
                    childForm = new FenraTo.QueryData.ScripwiseDetails.BillDataGenerationScreen(brBrokerageD347.IsVisible,
                                                        brSystemSupp2402.IsVisible, brVallanWise306.IsVisible, brSystemSupp2859.IsVisible,
                                                        brSystemSupp2427.IsVisible, brDelBrokChe550.IsVisible);
                    break;

                case "brPledgeUnPl1476":
                    // Builds SecuritiesFirm with no arguments and keeps MenuPrompt.
                    childForm = new QuanevoData.Settlement_Wise_Details.PledgeUnpledge.SecuritiesFirm();
                    break;

                case "brGeneralMas1565":    // Pledgee Master
                case "brGeneralMas2285":    // POA ID Master
                case "brSegmentPro1878":    // Product Master
                case "brGeneralMas2954":    // Exchange Setup Code Mapping Master
                    // Four ids share PledgeeMaster with the full id. The chain below gives each of
                    // the four its own caption, so none of them keeps MenuPrompt.
                    childForm = new Master.GeneralMaster.PledgeeMaster(MenuId.ToString());

                    if (MenuId == "brGeneralMas1565")
                        captionName = "Pledgee Master";
                    else if (MenuId == "brGeneralMas2285")
                        captionName = "POA ID Master";
                    else if (MenuId == "brSegmentPro1878")
                        captionName = "Sub Product Master";
                    else if (MenuId == "brGeneralMas2954")
                        captionName = "Exchange Setup Code Mapping Master";
                    break;
                case "brGeneralMas2286":    // Request Process Master
                    // Builds RequestProcessMaster, from the General_Master namespace, with no
                    // arguments.
                    childForm = new Master.General_Master.RequestProcessMaster();
                    break;
                case "brGeneralMas1471":    // AML Profile Master
                    // AMLProfileMaster is built with no arguments and a fixed caption.
                    childForm = new Master.GeneralMaster.AMLProfileMaster();
                    captionName = "AML Master Profile";
                    break;
                case "brGeneralMas2315":
                case "brGeneralMas1009":
                    childForm = new Master.GeneralMaster.DerivativeMVMMarginDetails(MenuId);
                    // Equals on a string is the same ordinal comparison as ==. Every id other than
                    // 1009 in this group gets the CALTATRA caption.
                    if (MenuId.Equals("brGeneralMas1009"))
                        captionName = "Derivatives MVM Margin %";
                    else
                        captionName = "CALTATRA Derivatives MVM Margin %";
                    break;
                case "brClientMast1153":    // Account Opening Letter
                    // AccountOpeningLetter takes no arguments and gets a fixed caption.
                    childForm = new Master.ClientMaster.AccountOpeningLetter();
                    captionName = "Account Opening Letter";
                    break;
                case "brClientMast1451":    // Client Account Password Generator
                case "brAccountClo1898":    // NSE Cash Segment
                case "brAccountClo1900":    // BSE Cash Segment
                case "brClientMast2415":    // NSE F&O Segment
                    // Four ids share SegmentClosure with the full id.
                    childForm = new Master.ClientMaster.AccountClosureLetter.SegmentClosure(MenuId);
                    // brClientMast1451 gets the password generator caption. The three segment ids
                    // get the closure letter caption.
                    if (MenuId.Equals("brClientMast1451"))
                        captionName = "Client Account Password Generator";
                    else
                        captionName = "Client Closure Confirmation Letter";
                    break;
                case "brGeneralMas2287":    // Holiday Master - NSE
                case "brGeneralMas1450":    // Holiday Master - BSE
                    // Both holiday ids pass the full id to HolidayMaster and share one caption.
                    childForm = new Master.GeneralMaster.HolidayMaster(MenuId);
                    captionName = "Holiday Master";
                    break;
                case "brdelaypay2099":      // Import
                case "brftmenu2771":        // Import
                    // Both import ids reach ImportDPCDetails with the full id.
                    childForm = new MainReport.DelayedPaymentCharges.ImportDPCDetails(MenuId);
                    break;
                case "brdelaypay2101":
                    // Builds NCDClientBen with no arguments.
                    childForm = new FenraTo.MainReport.DelayedPaymentCharges.NCDClientBen();
                    break;
                case "brPersonalAd2183":    // Import Margin Statement
                case "braddonpart22066":    // Import Margin Statement
                case "braddonpart21873":    // Import Margin Statement
                case "braddonpart22014":    // Import Margin Statement
                case "braddonpart22006":    // Import Margin Statement
                case "brImpindfile2340":    // Import Margin Statement
                case "braddonpart22002":    // Import Margin Statement
                case "braddonpart21947":    // Import Margin Statement
                case "braddonpart21754":    // Import Margin Statement
                case "braddonpart21815":    // Import Margin Statement
                case "braddonpart21757":    // Import Margin Statement
                case "brImpindfile2422":    // Import Margin Statement
                case "brImpindfile2425":    // Import Margin Statement
                case "braddonpart22507":    // Import Margin Statement
                case "braddonpart22611":    // Import Margin Statement
                case "brImpindfile2944":    // Import Margin Statement
                case "brperadd22971":
                    // braddonpart22611 is rewritten to braddonpart22508 before the screen is
                    // built. MenuId is the method's own parameter, so the rewritten id is also
                    // what _MenuName and GenerateForm receive after the switch. Every other id
                    // here reaches ImportMarginStatement unchanged.
                    if (MenuId == "braddonpart22611") MenuId = "braddonpart22508";
                    childForm = new MainReport.ImportMarginStatement(MenuId);
                    break;
                case "braddonpart21908":    // Basket Division
                case "brexpindfl2358":      // Basket Division
                case "brImpindfile2407":    // Basket Division
                case "brImpindfile2406":    // Basket Division
                case "brexpindfl2473":      // Basket Division
                case "braddonpart22430":    // Basket Division
                case "brImpindfile2424":    // Basket Division
                case "braddonpart22432":    // Basket Division
                case "brperadd22946":       // Basket Division
                    // Nine ids share BasketBreakup with the full id.
                    childForm = new FenraTo.GeneralUtilities.BasketBreakup(MenuId);
                    break;


                case "braddonpart21766":    // Unmark Bank Reco
                case "braddonpart21907":    // Unmark Bank Reco
                case "brAddonUtili1506":    // Unmark Bank Reco
                    // Three ids share UnMarkBankRecon with the full id.
                    childForm = new FenraTo.GeneralUtilities.UnMarkBankRecon(MenuId);
                    break;

                // START - GENERAL MASTER
                case "brGeneralMas2647":    // CTCL Terminal Mapping
                    // CtclTerminalMaster is used in two ways: with the id for brGeneralMas2647,
                    // and with no argument for brGeneralMas49 below. Each of the two cases sets
                    // its own caption.
                    childForm = new FenraTo.Master.GeneralMaster.CtclTerminalMaster(MenuId);
                    captionName = "CTCL Terminal Mapping";
                    break;
                case "brGeneralMas49":  // CTCL Terminal Master
                    childForm = new FenraTo.Master.GeneralMaster.CtclTerminalMaster();
                    captionName = "CTCL Terminal Master";
                    break;
                case "brGeneralMas62":  // Notes Prefix No Master
                    // NotesPrefixMaster and RiskProfileMaster below both take no arguments and set
                    // fixed captions.
                    childForm = new FenraTo.Master.GeneralMaster.NotesPrefixMaster();
                    captionName = "Prefix Number Master";
                    break;
                case "brGeneralMas1467":    // Risk Profile Mast
                    childForm = new Master.GeneralMaster.RiskProfileMaster();
                    captionName = "Risk Profile Master";
                    break;
                // END - GENERAL MASTER
                case "brMasters42":     // DP Master - (NSDL)
                case "brMasters45":     // DP Master - (CDSL)
                    // Both depository master ids share DpMaster with the full id.
                    childForm = new FenraTo.Master.DpMaster(MenuId);
                    break;
                case "brclisplit1387":
                    // The next two cases build screens with no arguments and keep MenuPrompt.
                    childForm = new FenraTo.Master.ClientBankAccounts();
                    break;
                case "brMasters1358":
                    childForm = new FenraTo.Master.DebarredEntityMaster();
                    break;

                // START - Master - General Master - ISIN MAster
                case "brGeneralMas53":  // ISIN Master
                    // ISINMaster takes no arguments.
                    childForm = new FenraTo.Master.GeneralMaster.ISINMaster();
                    break;
                // END - Master - General Master - ISIN MAster

                case "brAddonUtili2429": // Offset
                case "brAddonUtili1239": // Offset
                case "braddonpart21935": // Offset
                case "brAddonUtili1486": // Offset
                    // Four ids share offset with the full id.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilitiesI.offset(MenuId);
                    break;
                case "brAddonUtili2439": //Bulk Interest Rate Update
                    // BulkInterestRate comes from the AddonUtilities_I namespace, which is
                    // separate from the AddonUtilitiesI namespace used for offset above.
                    childForm = new GeneralUtilities.AddonUtilities_I.BulkInterestRate();
                    break;
                case "braddonpart21819": //Write Off Balance 50
                    // writoffBalan50 takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilitiesII.writoffBalan50();
                    break;
                case "braddonpart22018":
                case "brftmenu2715":
                case "brftmenu2873":
                    // Three ids share MaxposLimit with the full id.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilitiesII.MaxposLimit(MenuId);
                    break;
                case "brDeleteUtil799": //Delete Bill Generated Data
                case "brSystemSupp634": //Delete Bill + Financial Impact
                case "brDeleteUtil691": // Bill Generated Data
                case "brDeleteUtil701": // Excise Tax
                case "brDeleteUtil2001": // Excise Tax
                    // Five delete ids share DeleteDematEntry with the full id. The screen receives
                    // the id as its only distinguishing input.
                    childForm = new GeneralUtilities.DeleteUtilities.DeleteDematEntry(MenuId);
                    break;
                case "brDeleteUtil797":
                    // DeleteDayToDay and DeleteBankRecoDet below take no arguments.
                    childForm = new FenraTo.GeneralUtilities.DeleteUtilities.DeleteDayToDay();
                    break;
                case "brDeleteUtil1187":
                    childForm = new FenraTo.GeneralUtilities.DeleteUtilities.DeleteBankRecoDet();
                    break;

                case "brGeneralMas57": // Slip Book Master
                    // SlipBookMaster and VoucherSeriesMaster below take no arguments.
                    childForm = new FenraTo.Master.GeneralMaster.SlipBookMaster();
                    break;
                case "brGeneralMas59": // Voucher Series Master
                    childForm = new FenraTo.Master.GeneralMaster.VoucherSeriesMaster();
                    break;

                // START - HO/BRANCH MASTER - HEAD OFFICE
                case "brHOBranchMa1846": //Branch CTCL Limit Details
                    // BranchCTCLlimit takes no arguments.
                    childForm = new FenraTo.Master.BranchMaster.BranchCTCLlimit();
                    break;

                case "brHOBranchMa1955":  // BranchGroupMaster
                    // BranchGrpMaster and CTCLIPMaster receive a literal instead of MenuId. Each
                    // literal equals its own case label, so the result is the same as passing
                    // MenuId.
                    childForm = new FenraTo.Master.BranchMaster.BranchGrpMaster("brHOBranchMa1955");
                    break;

                case "brHOBranchMa1954":  // CTCLIPMaster
                    childForm = new FenraTo.Master.BranchMaster.CTCLIPMaster("brHOBranchMa1954");
                    break;

                case "brHOBranchMa1958":  // CTCLIPMaster
                    childForm = new FenraTo.Master.BranchMaster.CTCLIPMaster("brHOBranchMa1958");
                    break;

                case "brGeneralMas2314":  // BranchGroupMaster
                    childForm = new FenraTo.Master.BranchMaster.BranchGrpMaster("brGeneralMas2314");
                    break;
                // END - HO/BRANCH MASTER - HEAD OFFICE

                // START - GENERAL MASTER
                case "brGeneralMas1438":    // POA Client Slip Bifurcation
                    // NBFCPoaClientSlipBMast and TradingMemberMaster below take no arguments.
                    childForm = new FenraTo.Master.GeneralMaster.NBFCPoaClientSlipBMast();
                    break;
                case "brGeneralMas1538":    // Trading Member
                    childForm = new FenraTo.Master.GeneralMaster.TradingMemberMaster();
                    break;
                case "brGeneralMas1551":    // SMS Configuration
                case "brExtraCharg2474":    // Trading Member Report
                    // Two ids from different menus share SMSuseddefinedmessage with the full id.
                    childForm = new FenraTo.Master.GeneralMaster.SMSuseddefinedmessage(MenuId);
                    break;
                case "brGeneralMas1896":    // Employer Master
                case "brGeneralMas2787":    // Employer Master
                    // Both employer master ids pass the full id.
                    childForm = new FenraTo.Master.GeneralMaster.EmployerMaster(MenuId);
                    break;
                case "brGeneralMas51":   // Instrument Master
                case "brGeneralMas2312":
                case "brGeneralMas2661":  //CALTATRA Old Instrument Master
                    // Three ids share InstrumentMaster with the full id.
                    childForm = new FenraTo.Master.GeneralMaster.InstrumentMaster(MenuId);
                    break;
                case "brGeneralMas2288":    // Narration Master - BSE
                case "brGeneralMas58":      // Narration Master - NSE
                    // Both narration master ids share NarrationMaster with the full id.
                    childForm = new FenraTo.Master.GeneralMaster.NarrationMaster(MenuId);
                    break;
                case "brGeneralMas65":      // Email/Fax
                    // The next two cases build screens with no arguments.
                    childForm = new FenraTo.Master.GeneralMaster.EmailFaxAutomate();
                    break;
                case "brGeneralMas1552":    // Custodian Information
                    childForm = new FenraTo.Master.GeneralMaster.CustodianInformation();
                    break;
                case "brcashrecadd1263": // Receipt Maker Checker Verification
                case "brCashBankPa1265": // Payment Maker Checker Verification
                    // A receipt id and a payment id share PaymentMakerCheckerVerification. The
                    // full id is the only input that separates receipt from payment.
                    childForm = new DayToDay.CBPayment.PaymentMakerCheckerVerification(MenuId);
                    break;
                case "brCashBankPa1505":
                    // PaymentDetermination here is the type in DayToDay.CBPayment. A different
                    // PaymentDetermination in the bank master namespace is used for
                    // brBankMaster1603.
                    childForm = new FenraTo.DayToDay.CBPayment.PaymentDetermination();
                    break;
                case "brCashBankPa153":
                    // AutoPayVoucher takes no arguments.
                    childForm = new FenraTo.DayToDay.CBPayment.AutoPayVoucher();
                    break;
                case "brGeneralMas1859":    // POA Category Master
                case "brGeneralMas2739":    // POA Category Master
                    // Both category ids share PoacategoryMaster with the full id.
                    childForm = new FenraTo.Master.GeneralMaster.PoacategoryMaster(MenuId);
                    break;
                case "brGeneralMas1906":
                    // ProspectiveClientMast takes no arguments.
                    childForm = new FenraTo.Master.GeneralMaster.ProspectiveClientMast();
                    break;
                case "brGeneralMas1934":    // CALTATRA Category Master
                case "brGeneralMas2292":    // Section Category Master
                case "brGeneralMas2295":    // Segment Category Master
                    // Three ids share CategoryMaster with the full id.
                    childForm = new Master.GeneralMaster.CategoryMaster(MenuId);
                    break;
                case "brGeneralMas50": //NEAT term Registration Master
                    // NEATtearmreg and ReciptExsiting below take no arguments.
                    childForm = new Master.GeneralMaster.NEATtearmreg();
                    break;
                case "brGeneralMas2291":
                    childForm = new FenraTo.Master.General_Master.ReciptExsiting();
                    break;
                case "brGeneralMas2313":
                case "brGeneralMas2921":
                case "brGeneralMas2931":
                case "brGeneralMas2932":
                case "brperadd22947":
                    // Five ids share CmsBank with the full id.
                    childForm = new FenraTo.Master.General_Master.CmsBank(MenuId);
                    break;
                case "brGeneralMas2666":
                    // SpanShortFallMasterDetail takes no arguments.
                    childForm = new FenraTo.Master.General_Master.SpanShortFallMasterDetail();
                    break;
                case "brGeneralMas2698":
                case "brGeneralMas2702":
                case "brPersonalAd2754":
                case "brPersonalAd2755":
                case "brGeneralMas2841":
                case "brGeneralMas2872":
                case "brGeneralMas2881":
                case "brGeneralMas2913":
                    // Eight ids share TradeExceptionalClients with the full id.
                    childForm = new FenraTo.Master.TradeExceptionalClients(MenuId);
                    break;
                case "brGeneralMas2864":
                case "brGeneralMas2988":
                    // Both ids share Atompaymentgatewaydetails with the full id.
                    childForm = new FenraTo.Master.General_Master.Atompaymentgatewaydetails(MenuId);
                    break;
                case "brGeneralMas2720":
                case "brGeneralMas2816":
                    // Both ids share StateGstAcc with the full id.
                    childForm = new FenraTo.Master.General_Master.StateGstAcc(MenuId);
                    break;
                // END - GENERAL MASTER

                // START - Master - Exchange Master - Exchange Master
                case "brMasters11":
                case "brGeneralMas2671": // BSE Old Instrument Master
                case "brCompanyMas2695": // NCDEX Old Instrument Master
                    // Three ids share ExchangeMaster with the full id.
                    childForm = new FenraTo.Master.ExchangeMaster(MenuId);
                    break;
                // END - Master - Exchange Master - Exchange Master

                // START - Master - Exchange Master -BookType Creation
                case "brMasters12":
                    // BookTypeCreation takes no arguments and keeps MenuPrompt.
                    childForm = new FenraTo.Master.BookTypeCreation();
                    break;
                // END - Master - Exchange Master -BookType Creation

                // START - Day to Day
                case "britsmbreak1435":
                case "britsmbreak1437":
                    // Both ids share Institutionaltradesummary with the full id.
                    childForm = new DayToDay.General_Deductions.Institutionaltradesummary(MenuId);
                    break;
                // END - Day to Day

                // START - Master - Account Master - Cash Bank Log Entry
                case "brcashbkreg1162":
                    // The caption appends CurrentCompany.FinancialYear as it reads at opening.
                    // Here it is set before the screen is built, which has no effect on either
                    // value.
                    captionName = "Cash / Bank Log Register for F.Y. " + CurrentCompany.FinancialYear;
                    childForm = new FenraTo.MainReport.CashBankLOGreg();
                    break;

                // END - Master - Account Master - Cash Bank Log Entry

                // START - Master - Masters - Setup Account
                case "brMasters10":
                    // SetupAccounts takes no arguments and gets a fixed caption.
                    childForm = new FenraTo.Master.SetupAccounts();
                    captionName = "Setup Accounts";
                    break;
                // END - Master - Masters - Setup Account

                #region GENERAL MASTER - CASH BANK "SETTLEMENT NUMBER PATTERN"
                case "brcashbkreg1193":
                    // CashBankStatement takes no arguments. The caption appends the financial
                    // year.
                    childForm = new FenraTo.MainReport.CashBankStatement();
                    captionName = "Bank Statement For F.Y. " + CurrentCompany.FinancialYear;
                    break;
                #endregion

                #region  FIRM INCORPORATION - SETUP PARAMETERS - COMPANY WISE SETUP PARAMETERS
                case "brparaset2046":   //NSE SetUp Parameters
                case "brFirmIncorp6":   //BSE SetUp Parameters
                    // Both setup parameter ids share SetupParameter with the full id.
                    childForm = new FenraTo.Master.FirmIncorporation.SetupParameter(MenuId);
                    break;
                #endregion

                #region EXCHANGE WISE SETUP PARAMETERS WINDOW OPEN 
                case "brparaset2048":   // Currency Derivatives SetUp Parameters
                case "brFirmIncorp8":   // Cash & Derivatives SetUp Parameters
                    // Both ids share ExchangeParameter with the full id and one caption.
                    // brparaset2047 and brparaset2049 further down reach the separate
                    // ExchangeParameterCkrMkr type.
                    childForm = new ExchangeParameter(MenuId);
                    captionName = "Exchange Wise Setup Parameter";
                    break;
                #endregion EXCHANGE WISE SETUP PARAMETERS WINDOW OPEN

                case "brVyajBadlaS1929":  // FrontEnd Import
                    // NotionalProfitLossClientFile gets the full id.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss.NotionalProfitLossClientFile(MenuId);
                    break;
                case "brVyajBadlaS859":
                    // IntialMarginStatement takes no arguments.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.BrokingStatement.IntialMarginStatement();
                    break;

                #region STAMP DUTY BRANCH DATA INPUT SCREEN
                case "brFirmIncorp1482":
                case "brExtraCharg2614":
                case "brBrokerageD2663":
                    // Three ids share StateWiseStamp with the full id.
                    childForm = new Master.FirmIncorporation.StateWiseStamp(MenuId);
                    break;
                #endregion STAMP DUTY BRANCH DATA INPUT SCREEN

                case "brExtraCharg2417":
                    // IntrumentCharges takes no arguments.
                    childForm = new FenraTo.Master.ExtraChargesMaster.IntrumentCharges();
                    break;

                #region NRI CREDIT DETAILS
                case "brAsianCERCF1811":
                case "brAsianCERCF2005":
                    // The two NRI case groups build the same NRICreditDetails with the full id.
                    // They differ only in which ids they list.
                    childForm = new FenraTo.GeneralUtilities.NRICreditDetails(MenuId);
                    break;

                case "brAsianCERCF1798":
                case "brAsianCERCF2004":
                    childForm = new FenraTo.GeneralUtilities.NRICreditDetails(MenuId);
                    break;
                #endregion NRI CREDIT DETAILS
                #region PRE PRINTED CHEQUE SETUP
                case "brppcheque2494":
                    // PrePrintedChequeSetupWindow takes no arguments. brppcheque2493 further down
                    // opens the separate PrePrintChequeSetup type.
                    childForm = new GeneralUtilities.PrePrintedChequeSetupWindow();
                    break;
                #endregion

                #region HOLDING TRANSACTION OF ZUPS LDS
                case "brHoldingTra1629":
                case "brPersonalAd2185":
                case "brGeneralDed2662":
                case "brPersonalAd2676":
                case "brGeneralDed2719":
                    // Only brPersonalAd2185 and brHoldingTra1629 set a caption. brGeneralDed2662,
                    // brPersonalAd2676 and brGeneralDed2719 keep MenuPrompt.
                    if (MenuId.ToString() == "brPersonalAd2185")
                        captionName = "TurnOver Reversal Brokerage";
                    else if (MenuId.ToString() == "brHoldingTra1629")
                        captionName = "DP Charges";

                    // The flag is cleared before the screen is built, so BeneficaryCharges starts
                    // with LDDalvezo set to false whichever id opened it.
                    AppResources.LDDalvezo = false;
                    // BeneficaryCharges gets the id without its first two characters. For example,
                    // "brHoldingTra1629" becomes "HoldingTra1629".
                    childForm = new DayToDay.HoldingTransactionCharges.BeneficaryCharges(MenuId.ToString().Substring(2));
                    break;
                case "brHoldingTra1631":
                    // PledgeCharges takes no arguments.
                    childForm = new DayToDay.General_Deductions.HoldingTransaction.PledgeCharges();
                    break;
                case "brBrokerageV1851":
                case "brHoldingTra2476":
                case "brHoldingTra2529":
                case "brGeneralDed2708":
                case "brBrokerageV92":
                case "brperadd22999":
                    // Six ids share HoldingTra2476 with the id minus "br" and null. For example,
                    // "brperadd22999" becomes "peradd22999".
                    childForm = new DayToDay.HoldingTransactionCharges.HoldingTra2476(MenuId.ToString().Substring(2), null);
                    break;
                case "brPersonalAd2843":
                    // A typed local holding null is passed instead of a bare null literal. C#
                    // overload resolution then sees an argument of static type
                    // List<MarginFunding>.
                    List<MarginFunding> marginFundings = null;
                    // brPersonalAd2843 does not pass its id. It uses the fixed mode
                    // "DpChargesZoom2", two nulls, the null list and the number 2.
                    childForm = new DayToDay.HoldingTransactionCharges.HoldingTra2476("DpChargesZoom2", null, null, marginFundings, 2);
                    break;

                case "brGeneralDed2709":
                    // PrintingCharges is given "GeneralDed2709" here, with the prefix removed.
                    // brPersonalAd2645 below passes its full id to the same type.
                    childForm = new MainReport.PrintingCharges(MenuId.ToString().Substring(2));
                    captionName = "Block Reversal JV";
                    break;
                case "brPersonalAd2645":
                    childForm = new FenraTo.MainReport.PrintingCharges(MenuId);
                    captionName = "Phyisical Printing Charges JV";
                    break;

                #endregion

                #region FINACLE CREDIT DETAILS
                case "brgenclass1363":
                    // ExpiredLoginWindow takes no arguments and keeps MenuPrompt.
                    childForm = new SelveRa.ExpiredLoginWindow();
                    break;
                #endregion Finacle CREDIT DETAILS
                #region general master

                #region CTCL TERMINAL MASTER
                case "brReliClientMast":
                    // DalvezoClientMaster takes no arguments.
                    childForm = new FenraTo.Master.ClientMaster.DalvezoClientMasterView.DalvezoClientMaster();
                    break;

                case "brDalvezoRe2215":
                case "brDalvezoRe2216":
                case "brDalvezoRe2219":
                case "brAuditUserC1902":
                case "brAuditUserC1758":
                case "brAuditUserC1862":
                case "brAuditUserC1888":
                case "brAuditUserC1823":
                case "brAuditUserC1785":
                case "brAuditJourn1659":
                case "brAuditJourn1661":
                case "brAuditJourn1668":
                case "brAuditCashB1714":
                case "brAuditCashB1716":
                case "brAuditCashB1729":
                case "brAuditUserC1302":
                case "brauddemat1664":
                case "brauddemat1666":
                case "brAuditUserC1773":
                case "brAuditUserC1791":
                case "brAuditUserC2419":
                case "brAuditUserC2420":
                case "brAuditUserC2492":
                case "brAuditBroke2534":
                case "brAuditUserC2435":
                case "brAuditBroke2597":
                case "brAuditBroke2595":
                case "brAuditBroke2598":
                case "brAuditUserC2600":
                case "brAuditUserC2601":
                case "brAuditUserC2602":
                case "brAuditUserC2603":
                case "brAuditUserC2605":
                case "brAuditUserC2606":
                case "brAuditUserC2607":
                case "brAuditUserC2617":
                case "brAuditUserC2618":
                case "brAuditBroke2673":
                    // Only brDalvezoRe2215 and brDalvezoRe2216 open ReceiptRequest, with the modes
                    // "RecReq" and "ImgReq". brDalvezoRe2219 and every audit id in this list open
                    // AuditBranchMaster with the full id. brAuditUserC595 and brPersonalAd2061
                    // further down also reach AuditBranchMaster with their ids.
                    if (MenuId == "brDalvezoRe2215")
                        childForm = new DayToDay.ReceiptRequest("RecReq");
                    else if (MenuId == "brDalvezoRe2216")
                        childForm = new DayToDay.ReceiptRequest("ImgReq");
                    else if (MenuId == "brDalvezoRe2219")
                        childForm = new AuditReport.AuditBranchMaster(MenuId);
                    else
                        childForm = new AuditReport.AuditBranchMaster(MenuId);
                    break;
                #endregion CTCL TERMINAL MASTER
                #endregion GENERAL MASTER

                #region FRONT END PREFERENCE
                case "brClientMast2115":
                    // FrontEndPreference and FTFrontEndPreference below are separate types, and
                    // both take no arguments.
                    childForm = new FenraTo.Master.ClientMaster.FrontEndPreference();
                    break;

                case "brClientMast1461":
                    childForm = new FenraTo.Master.ClientMaster.FTFrontEndPreference();
                    break;

                #region "SCRIP WISE VALUATION"
                case "brClientMast1426":
                    // ScripSpecificValuation and TurnoverBrokStartDate below take no arguments.
                    childForm = new Master.ClientMaster.ScripSpecificValuation();
                    break;
                #endregion SCRIP WISE VALUATION
                #region BROKERAGE ROUND TURNOVER START DATE
                case "brClientMast1694":
                    childForm = new FenraTo.Master.ClientMaster.TurnoverBrokStartDate();
                    break;
                #endregion BROKERAGE ROUND TURNOVER START DATE
                #endregion FRONT END PREFERENCE

                #region REGIONAL MASTER
                case "brMasters1318":
                    // RegionMaster takes no arguments and gets a fixed caption.
                    childForm = new FenraTo.Master.RegionMaster();
                    captionName = "Regional Master";
                    break;
                #endregion REGIONAL MASTER

                #region FRANCHISE
                case "brBranchHOBr1122":
                case "brfamcomp1378":
                case "brfamcomp991":
                case "brClientBrok1120":
                case "brDealerBrok1369":
                case "brDealerBrok1371":
                case "brIntroducer1986":
                case "brIntroducer1988":
                case "brTeambrok1990":
                case "brFirmBroker555":
                case "brTeambrok1992":
                case "brRegionalBr1326":
                case "brzonebrok1346":
                case "brClientBrok1646":
                case "brClientBrok1706":
                case "brClientBrok913":
                case "brBranchHOBr927":
                case "brClientBrok915":
                case "brClientBrok1274":
                case "brPersonalAd2565":
                case "brRegionalBr1320":
                case "brRegionalBr1322":
                case "brzonebrok1332":
                case "brzonebrok1342":
                case "brBranchHOBr929":
                case "brClientTurn580":
                case "brClientTurn582":
                case "brClientTurn1654":
                case "brFamilyWise377":
                case "brSubGroupWi930":
                case "brBranchHOBr1004":
                case "brRegionalBr1324":
                case "brzonebrok1344":
                case "brFirmBroker557":
                case "brFirmBroker922":
                case "brfamcomp993":
                case "brClientBrok2688":
                case "brDealerBrok2845":
                case "brRegionalBr2847":
                case "brDealerBrok2924":
                    // brDealerBrok2924 is the one id not passed through Substring(2). It gets the
                    // literal "ClientBrok2924", so CrossMonthCompare receives that value instead
                    // of "DealerBrok2924". Every other id arrives without its first two
                    // characters: for example, "brfamcomp1378" becomes "famcomp1378".
                    if (MenuId == "brDealerBrok2924")
                        childForm = new FenraTo.MISReports.Branch_H.OBrokerageCompare.CrossMonthCompare("ClientBrok2924");
                    else
                        childForm = new FenraTo.MISReports.Branch_H.OBrokerageCompare.CrossMonthCompare(MenuId.Substring(2));

                    // Ids with no matching branch keep MenuPrompt. These include brIntroducer1986,
                    // brTeambrok1990, brClientBrok2688 and brDealerBrok2924. brClientBrok1706 sets
                    // captionName to MenuPrompt explicitly, which gives the same value as the
                    // default.
                    if (MenuId == "brBranchHOBr1122")
                        captionName = "Branch Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brfamcomp1378")
                        captionName = "Family Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brClientBrok1120")
                        captionName = "Client Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brDealerBrok1369")
                        captionName = "Dealer Turnover + Brokerage Comparison";
                    else if (MenuId == "brDealerBrok1371")
                        captionName = "Dealer Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brIntroducer1409")
                        captionName = "Introducer Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brTeambrok1414")
                        captionName = "Team Leader Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brRegionalBr1326")
                        captionName = "Region Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brzonebrok1346")
                        captionName = "Zonal Wise Cross Month Turnover Comparison";
                    else if (MenuId == "brClientBrok1646")
                        captionName = "Client's/Scrip Wise Turnover + Brokerage Comparison";
                    else if (MenuId == "brClientBrok1706")
                        captionName = MenuPrompt;
                    else if (MenuId == "brClientBrok913")
                        captionName = "Client's Turnover + Brokerage Comparison";
                    else if (MenuId == "brClientBrok915")
                        captionName = "Segment Wise Client's Turnover + Brokerage Comparison";
                    else if (MenuId == "brfamcomp991")
                        captionName = "Family Turnover + Brokerage Comparison";
                    else if (MenuId == "brBranchHOBr927")
                        captionName = "Branch Turnover + Brokerage Comparison";
                    else if (MenuId == "brClientBrok1274")
                        captionName = "Client's Extra Charges Bifurcation";
                    else if (MenuId == "brPersonalAd2565")
                        captionName = "Client's Extra Charges : Brokerage";
                    else if (MenuId == "brRegionalBr1320")
                        captionName = "Regional Turnover + Brokerage Comparison";
                    else if (MenuId == "brRegionalBr1322")
                        captionName = "Segment Wise Region Turnover + Brokerage Comparison";
                    else if (MenuId == "brzonebrok1332")
                        captionName = "Zonal Turnover + Brokerage Comparison";
                    else if (MenuId == "brBranchHOBr929")
                        captionName = "Segment Wise Branch Turnover + Brokerage Comparison";
                    else if (MenuId == "brClientTurn580")
                        captionName = "Client Wise Bifurcation Turnover Comparison";
                    else if (MenuId == "brClientTurn582")
                        captionName = "Scrip Wise Bifurcation Turnover Comparison";
                    else if (MenuId == "brClientTurn1654")
                        captionName = "Client's Turnover Bifurcation";
                    else if (MenuId == "brFamilyWise377")
                        captionName = "Family Wise Bifurcation Turnover Comparison";
                    else if (MenuId == "brSubGroupWi930")
                        captionName = "Sub-Group Turnover Bifurcation";
                    else if (MenuId == "brzonebrok1342")
                        captionName = "Segment Wise Zonal Turnover + Brokerage Comparison";
                    else if (MenuId == "brFirmBroker555")
                        captionName = "Firm's Turnover + Brokerage Comparison";
                    else if (MenuId == "brFirmBroker557")
                        captionName = "Datewise Client's Turnover + Brokerage Comparison";
                    else if (MenuId == "brFirmBroker922")
                        captionName = "Date Wise Segment Wise Turnover + Brokerage Comparison";
                    else if (MenuId == "brDealerBrok2845")
                        captionName = "Dealer National Ranking";
                    else if (MenuId == "brRegionalBr2847")
                        captionName = "Region National Ranking";

                    break;

                case "brClientWise211": // NotionalProfit/Loss - Client Wise
                case "brStockExcha165": // NotionalProfit/Loss - Stock Exchange Wise
                case "brScripWiseD264": // NotionalProfit/Loss - Scrip Wise
                case "brClientWise218": // ShareI/O (Demat) - Client Wise
                case "brScripWiseD273": // ShareI/O (Demat) - Scrip Wise
                    // Five ids share NotionalProfitLossDerScreen with the full id.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss.NotionalProfitLossDerScreen(MenuId);

                    // These are separate ifs, not an else-if chain. Each compares with a different
                    // literal, though, so at most one of them assigns. brClientWise218 and
                    // brScripWiseD273 share the Share I/O caption.
                    if (MenuId == "brClientWise211")
                        captionName = "Notional Profit / Loss (Client Wise)";
                    if (MenuId == "brStockExcha165")
                        captionName = "Notional Profit / Loss (Stock Exchange Wise)";
                    if (MenuId == "brScripWiseD264")
                        captionName = "Notional Profit / Loss (Scrip Wise)";
                    if (MenuId == "brClientWise218" || MenuId == "brScripWiseD273")
                        captionName = "Share I/O (Demat)";
                    break;
                case "brPersonalAd2184":
                    // NotionalProfitLossSummary takes no arguments.
                    childForm = new FenraTo.MainReport.NotionalProfitLossSummary();
                    break;
                #endregion

                #region Client Wise Details For Transactions
                case "brClientWise203":
                case "brScripWiseD266":
                case "brStockExcha170":
                case "brAgeingAnal224":
                case "brPersonalAd2643":
                case "brPersonalAd2644":
                    // Six ids share TransactionsScreen with the full id. Each id has exactly one
                    // matching caption line, so none of them keeps MenuPrompt.
                    childForm = new QuanevoData.ClientwiseDetails.Transactions.TransactionsScreen(MenuId);
                    if (MenuId == "brClientWise203") captionName = "Transaction Details (Client Wise)";
                    if (MenuId == "brStockExcha170") captionName = "Transaction Details (Stock Exchange Wise)";
                    if (MenuId == "brScripWiseD266") captionName = "Transaction Details (Scrip Wise)";
                    if (MenuId == "brAgeingAnal224") captionName = "Running Balance";
                    if (MenuId == "brPersonalAd2643") captionName = "Family wise Interest Calculation";
                    if (MenuId == "brPersonalAd2644") captionName = "Branch wise Interest Calculation";

                    break;
                #endregion

                #region Delivery Position / Shares Comparision
                case "brStockExcha176":
                case "brScripWiseD262":
                case "brClientWise210":
                case "brClientWise216":
                case "brStockExcha179":
                case "brScripWiseD271":
                    // Six ids share DelSharesDematScr with the full id. Each of the six has its
                    // own caption line.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat.DelSharesDematScr(MenuId);
                    if (MenuId == "brStockExcha176") captionName = "Stock Exchange Wise Delivery Position";
                    if (MenuId == "brClientWise210") captionName = "Client Wise Delivery Position";
                    if (MenuId == "brScripWiseD262") captionName = "Scrip Wise Delivery Position";
                    if (MenuId == "brClientWise216") captionName = "Client Wise Delivery + Shares Comparision";
                    if (MenuId == "brStockExcha179") captionName = "Stock Exchange Wise Delivery + Shares Comparision";
                    if (MenuId == "brScripWiseD271") captionName = "Scrip Wise Delivery + Shares Comparision";
                    break;
                #endregion

                case "brImpindfile2321":
                case "brImpindfile2322":
                case "brImpindfile2323":
                case "brPersonalAd2399":
                    // brImpindfile2321 is rewritten to "brMarketRate". Remove(0, 2) then strips
                    // the first two characters, so clMktRateImp receives "MarketRate", while
                    // "brImpindfile2322" becomes "Impindfile2322". The rewritten "brMarketRate" is
                    // also what _MenuName and GenerateForm receive.
                    if (MenuId == "brImpindfile2321") MenuId = "brMarketRate";
                    childForm = new SystemSupport.ClosingMarketRateImport.clMktRateImp(MenuId.Remove(0, 2),"","");
                    break;

                #region BUISNESS INTELLENCE
                case "brclistats2615":
                case "brSEBIInspec2625":
                case "brSEBIInspec2772":
                case "brSEBIInspec2799":
                    // brSEBIInspec2772 is rewritten to brSEBIInspec2803 before
                    // BuisnessIntelligence is built. That rewritten id also reaches _MenuName and
                    // GenerateForm.
                    if (MenuId == "brSEBIInspec2772") MenuId = "brSEBIInspec2803";

                    childForm = new FenraTo.MISReports.StatisticalInformation.BuisnessIntelligence(MenuId);
                    break;

                #endregion

                #region SCRIP CHARGES WISEMASTER
                case "brExtraCharg1641": // Scrip Wise TurnOver Charges
                case "brCompanyMas2712": // NCDEX - OFS Participation Master
                case "brExtraCharg2958": // CALTATRA - Scrip Wise TurnOver Charges

                    // Three ids share ScripChargesException with the full id.
                    childForm = new Master.ExtraChargesMaster.ScripChargesException(MenuId);

                    // brExtraCharg2958 gets its own caption. For the others, the conditional
                    // expression picks the participation caption for brCompanyMas2712 and the
                    // exception caption for brExtraCharg1641.
                    if (MenuId == "brExtraCharg2958")
                        captionName = "Scrip Wise TurnOver Charges";
                    else
                        captionName = MenuId == "brCompanyMas2712" ? " OFS Participation Master " : " Scrip Charges Exception";

                    break;
                #endregion SCRIP CHARGES WISEMASTER

                #region "BSE - FastTrade Front End Position Export"
                case "brftmenu1126":  // BSE - v3.22.R20.2
                case "brValteToFro2177":
                case "brOmnesys1849":
                case "brNOWFrontEn2451":
                case "brAsianCERCF1283":
                case "brAsianCERCF2684":
                case "brOmnesys2690":
                case "brftmenu2706":
                case "br_4qt12dtru2912":
                case "brexrupee2925":
                    // Ten ids share FTPositionExport with the full id and keep MenuPrompt.
                    childForm = new GeneralUtilities.Export.FTPositionExport(MenuId);
                    break;

                case "brValteToFro2179":
                case "brOmnesys2176":
                case "brftmenu1586":
                case "brAsianCERCF1275":
                case "brNOWFrontEn2371":
                case "brMoneyMaker2524":
                case "brBOLTWebFro2499":
                case "br_4qt12dtru2581":
                case "brOmnesys1852":
                case "brftmenu1125":
                case "brOmnesys2727":
                case "brFastrade1871":
                case "brexrupee2825":
                case "brNOWFrontEn2814":
                case "brTradeLABSF2967":
                    // The default is 2, which is the ValteTo export type. Ids missing from the
                    // chain below, such as brValteToFro2179's siblings, keep it. The numbers are
                    // export modes known to FTPositionFileExport.
                    short intExportType = 2;
                    if (MenuId == "brValteToFro2179") intExportType = 9; //9 - Equate (Single)
                    else if (MenuId == "brOmnesys2176") intExportType = 5; // 5-FT Exports
                    else if (MenuId == "brftmenu1586") intExportType = 2; // 2-ValteTo Exports
                    else if (MenuId == "brNOWFrontEn2371") intExportType = 7; //7 - NOW FrontEnd Export
                    else if (MenuId == "brNOWFrontEn2814") intExportType = 17; //17 - NOW Filed FrontEnd Export
                    else if (MenuId == "brAsianCERCF1275") intExportType = 3; //3 - AsianCITC Exports
                    else if (MenuId == "brMoneyMaker2524") intExportType = 11; //11 - MoneyMaker FrontEnd Export[ MONEYMAKER POSITION (.txt) ]
                    else if (MenuId == "brBOLTWebFro2499") intExportType = 12; //12 - BOLT Web FrontEnd Export for BOLTWEB POSITION FILE (.TXT)
                    else if (MenuId == "br_4qt12dtru2581") intExportType = 13; //13 - Old IT_NET FTHON Deal Export (FTHON Deal Export (CSV))
                    else if (MenuId == "brOmnesys1852") intExportType = 14; // FT Exports (FT FILE POSITION(.FTP))
                    else if (MenuId == "brftmenu1125") intExportType = 15; // FT Exports Old (FtPosition file export.ftp)
                    else if (MenuId == "brOmnesys2727") intExportType = 16; // FT EXPORT (FT FILE POSITION(.FTP))
                    else if (MenuId == "brFastrade1871") intExportType = 6;
                    else if (MenuId == "brexrupee2825") intExportType = 8; // exrupee export
                    else if (MenuId == "brTradeLABSF2967") intExportType = 18; //FastTrackTrade Lab - T+1

                    // Only the number chosen above reaches FTPositionFileExport, not the id. For
                    // example, brNOWFrontEn2814 passes 17 and brOmnesys2176 passes 5. Two ids that
                    // map to the same number open identical screens.
                    childForm = new FTPositionFileExport(intExportType);
                    break;

                #endregion

                #region VALTETO SCHEDULER
                case "brPersonalAd2031":
                case "brLdEquateOp2087":
                    // Both ids go to ValtetoScheduler with their own caption.
                    if (MenuId == "brPersonalAd2031") captionName = "Auto Scheduler";
                    if (MenuId == "brLdEquateOp2087") captionName = "Valteto Scheduler";

                    childForm = new FenraTo.MISReports.ValtetoScheduler(MenuId);
                    break;
                case "brLdEquateOp2088":
                    // CTCLTemplateMaster takes no arguments and gets a fixed caption.
                    childForm = new FenraTo.DraleVik.CTCLTemplateMaster();
                    captionName = "Instrument Template Setting";
                    break;
                #endregion


                #region TRANSACTION BOOK
                case "brMainReport485":
                case "brBrokerageD344":
                case "brShareRegis1441":
                case "brShareRegis1443":
                case "brShareRegis1488":
                case "brShareRegis1581":
                case "brShareRegis2198":
                case "brMISReports583":
                case "brMISReports791":
                case "brMISReports559":
                case "brSpanMargin1154":
                case "brSpanMargin1156":
                case "brSystemSupp2402":
                case "brSystemSupp2403":
                case "brSystemSupp2427":
                case "brMISReports1489":
                case "brSEBIQtrlyR2490":
                case "brAddonUtili1304":
                case "brAddonUtili1415":
                case "brDematStock829":
                case "brVallanWise294":
                case "brDematStock824":
                case "brGeneralDed1746":
                case "brsubcharge2591":
                case "brSEBIInspec2620":
                case "brSEBIInspec2871":
                case "brSEBIInspec2621":
                case "brMISReports2648":
                case "brFirmIncorp2651":
                case "brFirmIncorp2652":
                case "brCorporateB2678":
                case "brMISReports576":
                case "brBrokerageD2788":
                case "brSystemSupp2859":
                case "braddon32808":
                case "brMarginPled2885":
                case "brMarginPled2886":
                case "brMarginPled2888":
                case "brMarginPled2892":
                case "brMarginPled2898":
                case "brMarginPled2899":
                case "brclistats2894":
                case "brGeneralDed2895":
                case "brSystemSupp2922":
                case "brSystemSupp2933":
                case "brSystemSupp2934":
                case "brMarginPled2937":
                case "brclistats2952":
                    // Two ids are rewritten before construction: brSEBIQtrlyR2490 to
                    // brMainReport2317, and brMarginPled2892 to brAddonUtili2892. TransactionBook,
                    // _MenuName and GenerateForm all see the rewritten ids. The caption chain
                    // tests the rewritten value, and neither new id appears in it, so both keep
                    // MenuPrompt.
                    if (MenuId == "brSEBIQtrlyR2490") MenuId = "brMainReport2317"; //Ownership details
                    if (MenuId == "brMarginPled2892") MenuId = "brAddonUtili2892"; //Margin Pledge Ack file 
                    // Every id in this large group reaches TransactionBook with the full, possibly
                    // rewritten, id and false.
                    childForm = new MainReport.TransactionBook.TransactionBook(MenuId.ToString(), false);
                    // Ten ids get fixed captions. All the other ids in the group, such as
                    // brDematStock829 and brSystemSupp2402, keep MenuPrompt.
                    if (MenuId == "brMainReport485") captionName = "Transaction Book";
                    else if (MenuId == "brBrokerageD344") captionName = "Transaction wise Brokerage";
                    else if (MenuId == "brShareRegis1441") captionName = "Share Inward/ Outward Book(Demat Shares)";
                    else if (MenuId == "brShareRegis1443") captionName = "POA To NBFC Beneficiary Transfer";
                    else if (MenuId == "brShareRegis1488") captionName = "Notional Pool to Pool Transfer Details"; 
                    else if (MenuId == "brShareRegis1581") captionName = "Pledge Transfer";
                    else if (MenuId == "brShareRegis2198") captionName = "Demat Transfer";
                    else if (MenuId == "brMISReports583") captionName = "Daily Transaction Summary";
                    else if (MenuId == "brMISReports1489") captionName = "Anti-Money Laundering";
                    else if (MenuId == "brMISReports2648") captionName = "Detail Transaction Summary";
                    break;
                #endregion
                #region ACCOUNTS GENERAL MASTERS & CLIENT MASTER - FRONT END PREFERENCE - CLIENT WISE PREFERENCE
                case "brPersonalAd2071":
                case "brImportUtil742":
                case "brImportUtil744":
                case "brImportUtil746":
                case "brDalvezoRe2220":
                    // PaymentImport gets the id without the "br" prefix. The one exception is
                    // brDalvezoRe2220, which is replaced by the mode name "RecReqMIS".
                    string mainmenuid = MenuId.Substring(2);
                    if (MenuId == "brDalvezoRe2220") mainmenuid = "RecReqMIS";
                    childForm = new FenraTo.Import.PaymentImport(mainmenuid);
                    // Each of the four import ids gets its own caption. brDalvezoRe2220 has no
                    // caption branch and keeps MenuPrompt.
                    if (MenuId == "brPersonalAd2071")
                    {
                        captionName = "Payment Import";
                    }
                    else if (MenuId == "brImportUtil742")
                    {
                        captionName = "Import of JV Entries";
                    }
                    else if (MenuId == "brImportUtil744")
                    {
                        captionName = "Import of Receipt Entries";
                    }
                    else if (MenuId == "brImportUtil746")
                    {
                        captionName = "Import of Payment Entries";
                    }
                    break;
                #endregion ACCOUNTS GENERAL MASTERS & CLIENT MASTER - FRONT END PREFERENCE - CLIENT WISE PREFERENCE

                #region FT Margin 
                case "brftmenu1169":
                    // FTOdinMarginUpload takes a front-end mode string: "FT" here and "Equate" for
                    // brValteToFro2098.
                    childForm = new FenraTo.GeneralUtilities.Export.FTFrontEndFiles.FTOdinMarginUpload("FT");
                    break;
                case "brValteToFro2098":
                    childForm = new FenraTo.GeneralUtilities.Export.FTFrontEndFiles.FTOdinMarginUpload("Equate");
                    break;
                #endregion

                #region "Margin Reports - Common Checker Maker"
                case "brDayToDay71":
                case "brDayToDay72":
                case "brDayToDay75":
                case "brDayToDay77":
                    // Each of the four ids sets its own caption. NoDeliveryMarking then receives
                    // the id without "br": for example, "brDayToDay71" becomes "DayToDay71".
                    if (MenuId == "brDayToDay71") captionName = "No Delivery Marking";
                    else if (MenuId == "brDayToDay72") captionName = "Daily Margin Details";
                    else if (MenuId == "brDayToDay75") captionName = "Havala Rates Details";
                    else if (MenuId == "brDayToDay77") captionName = "Volatility Margin Slabs";

                    childForm = new DayToDay.NoDelivery.NoDeliveryMarking(MenuId.Substring(2));
                    break;
                #endregion

                #region OPENINGSTOCK
                case "brOpeningSto80":
                    // OpeningStock is built with no argument for brOpeningSto80 and with the full
                    // id for the three ids in the next case.
                    childForm = new DayToDay.OpeningStock();
                    break;
                case "brPersonalAd2707":
                case "brPersonalAd2738":
                case "brDividendAl2766":
                    childForm = new DayToDay.OpeningStock(MenuId);
                    break;

                case "brCglobal1913":
                    // CashDerFinPortfolio gets a fixed false and no menu id.
                    childForm = new QuanevoData.ClientwiseDetails.GlobalReports.CashDerFinPortfolio(false);
                    break;

                case "brDayToDay69":
                    // SettalmentMaster takes no arguments and gets a fixed caption.
                    childForm = new FenraTo.DayToDay.SettalmentMaster();
                    captionName = "Settlement Master";
                    break;
                #endregion

                #region CALTATRA OFFLINE ORDER ENTRY
                case "brDayToDay81":
                    // OfflineOrderEntry takes no arguments and gets a fixed caption.
                    childForm = new DayToDay.OfflineOrderEntry();
                    captionName = "Offline Order Entry";
                    break;
                #endregion CALTATRA OFFLINE ORDER ENTRY

                #region FIRM INCORPORATION - COMPANY NAME AND SERREITELE
                case "brFirmIncorp3":
                case "brgenclass720":
                    // Both ids share AppendInformation with the full id.
                    childForm = new Master.Firm_Incorporation.AppendInformation(MenuId.ToString());
                    break;
                #endregion

                #region OPEN BALANCE SHEET
                case "brCglobal245":
                case "brMainReport513":
                    // ClientBill gets the id minus "br". For example, "brMainReport513" becomes
                    // "MainReport513".
                    childForm = new MainReport.ClientBill(MenuId.Substring(2));
                    break;
                #endregion
                #region Brokerage - Normal/Device Brokerage Slap  
                case "brBrokerageM15":
                    // NormalBrokerage takes a mode string: "NORMAL" here and "NORMALDEVICE" for
                    // brBrokerageM2412.
                    childForm = new FenraTo.Master.BrokerageMaster.NormalBrokerage("NORMAL");
                    break;
                case "brBrokerageM2412":
                    childForm = new FenraTo.Master.BrokerageMaster.NormalBrokerage("NORMALDEVICE");
                    break;
                #endregion Brokerage - Normal/Device Brokerage Slap

                #region Brokerage - ClientScrip Brokerage
                case "brBrokerageM17":
                    // ClientScripBrokerage and ConsolidatedScripBrokerage below take no arguments.
                    childForm = new FenraTo.Master.BrokerageMaster.ClientScripBrokerage();
                    break;
                #endregion Brokerage - ClientScrip Brokerage

                #region Brokerage - Consolidated Scrip Brokerage
                case "brBrokerageM19":
                    childForm = new FenraTo.Master.BrokerageMaster.ConsolidatedScripBrokerage();
                    break;
                #endregion Brokerage - Consolidated Scrip Brokerage

                #region Brokerage - Special Terms and Condition
                case "brBrokerageM1550":
                    captionName = "Special Terms and Brokerage";
                    // The caption is set before the screen is built. Neither statement depends on
                    // the other.
                    childForm = new FenraTo.Master.BrokerageMaster.SpecialTermsConditionBrokerage();
                    break;
                #endregion Brokerage - Special Terms and Condition

                #region Brokerage - Delivery Brokerage
                case "brBrokerageM21":
                    // DeliveryBrokerage takes a mode string: "NORMAL", "NORMALDEVICE" for
                    // brBrokerageM2416 and "intype" for brGeneralMas2861.
                    childForm = new FenraTo.Master.BrokerageMaster.DeliveryBrokerage("NORMAL");
                    break;

                case "brBrokerageM2416":
                    childForm = new FenraTo.Master.BrokerageMaster.DeliveryBrokerage("NORMALDEVICE");
                    break;

                case "brGeneralMas2861":
                    childForm = new FenraTo.Master.BrokerageMaster.DeliveryBrokerage("intype");
                    break;
                #endregion Brokerage - Delivery Brokerage

                #region Brokerage - Carry Forward Brokerage
                case "brBrokerageM23":
                    // The brokerage master screens in this stretch take no arguments and keep
                    // MenuPrompt.
                    childForm = new FenraTo.Master.BrokerageMaster.CarryForwardBrokerage();
                    break;
                #endregion Brokerage - Carry forward Brokerage

                #region Brokerage - Turn Over Brokerage
                case "brBrokerageM25":
                    childForm = new FenraTo.Master.BrokerageMaster.TurnOverBrokerage();
                    break;

                case "brBrokerageM2558":
                    // TurnOverDeviceBrokerage is a separate type from TurnOverBrokerage above, not
                    // a mode of it.
                    childForm = new FenraTo.Master.BrokerageMaster.TurnOverDeviceBrokerage();
                    break;
                #endregion Brokerage - Turn Over Brokerage
                #region Brokerage - Brokerage Sharing
                case "brBrokerageM1831":
                    childForm = new FenraTo.Master.BrokerageMaster.BrokerageSharing();
                    break;
                #endregion Brokerage - Brokerage Sharing

                #region Brokerage - Terminal Brokerage
                case "brBrokerageM1843":
                    childForm = new FenraTo.Master.BrokerageMaster.TerminalBrokerage();
                    break;
                #endregion Brokerage - Brokerage Sharing

                #region Brokerage - Option Writer Brokerage
                case "brBrokerageM1211":
                    childForm = new FenraTo.Master.BrokerageMaster.OptionWriterBrokerage();
                    break;
                #endregion Brokerage - Option Writer Brokerage

                #region GENERAL MASTERS
                case "brFamilyGrou2010":    // Family Code
                case "brGeneralMas2897":    // Family Code
                    // Both family code ids share FamilyMaster with the full id.
                    childForm = new FenraTo.Master.GeneralMaster.FamilyMaster(MenuId);
                    break;

                case "brGeneralMas1750":    // Analyst Master
                    // AnalystMaster takes a mode string: an empty one here and "ScripAnalyst" for
                    // brgenmast22783.
                    childForm = new FenraTo.Master.GeneralMaster.AnalystMaster("");
                    break;

                case "brgenmast22783":    // Scrip Analyst Master
                    childForm = new FenraTo.Master.GeneralMaster.AnalystMaster("ScripAnalyst");
                    break;
                #endregion GENERAL MASTERS

                #region Courier Master
                case "brGeneralMas1546":
                    // CourierMaster and SubGroupMaster below take no arguments.
                    childForm = new Master.GeneralMaster.CourierMaster();
                    break;
                #endregion Courier Master

                #region Sub Group Master
                case "brGeneralMas875":
                    childForm = new Master.GeneralMaster.SubGroupMaster();
                    break;
                #endregion Sub Group Master

                #region CrossMonthCompare

                case "brMISReports547":
                case "brMISReports1002":
                    // These two ids reach CrossMonthCompare the same way as the large group above,
                    // with the id minus "br", but they set no caption.
                    childForm = new FenraTo.MISReports.Branch_H.OBrokerageCompare.CrossMonthCompare(MenuId.Substring(2));
                    break;

                #endregion

                #region GRAPHICAL REPRESENTATION
                case "brMISReports558":
                    // GraphicalRepresentation gets the id minus "br", giving "MISReports558".
                    childForm = new MISReports.GraphicalRepresentation(MenuId.Substring(2));
                    break;
                #endregion GRAPHICAL REPRESENTATION

                #region PLANNED
                case "brzonebrok1927":
                    // NetIncome takes no arguments.
                    childForm = new MISReports.Zonal_Brokerage_Comparision.NetIncome();
                    break;
                #endregion PLANNED

                #region CUSTODIAL MARK UNMARK
                case "brGeneralDed116":
                case "brGeneralDed1952":
                    // Both ids share CustodialMarkUnmark with the full id.
                    childForm = new FenraTo.DayToDay.General_Deductions.CustodialMarkUnmark(MenuId);
                    break;
                #endregion CUSTODIAL MARK UNMARK

                case "brJournalDrC2792":
                case "brCashBankPa2796":
                case "brcashrecadd2794":
                    // Three ids reach PaymentImport with the prefix removed. For example,
                    // "brJournalDrC2792" becomes "JournalDrC2792". This is the same screen type as
                    // the payment import group above, but with no caption and no id rewrite.
                    childForm = new FenraTo.Import.PaymentImport(MenuId.Substring(2));
                    break;
                #region CASH BANK PAYMENT
                case "brCashBankPa151":
                    // Cash bank payment entry follows the same pattern as the journal entry at the
                    // top, but routes its print window to "VoucherPri492Zoom".
                    childForm = new DayToDay.CBPayment.CBPayManualEntry();
                    DayToDay.CBPayment.CBPayManualEntry Form1 = childForm as DayToDay.CBPayment.CBPayManualEntry;
                    // The handler casts the sender to CBPayManualEntry and reopens this method
                    // with its first and last saved voucher numbers. The explicit cast throws if
                    // any other type raises the event.
                    Form1.OpenPrintWindow += (s1, e1) =>
                    {
                        GenerateMenuForm("VoucherPri492Zoom", ((FenraTo.DayToDay.CBPayment.CBPayManualEntry)s1).FirstSavedVoucher, ((FenraTo.DayToDay.CBPayment.CBPayManualEntry)s1).LastSavedVoucher);
                    };
                    break;
                #endregion

                #region CASH BANK RECEIPT
                case "brcashrecadd147":
                    // Cash bank receipt entry routes its print window to "VoucherPri490Zoom". The
                    // saved voucher range travels in MenuPrompt and VoucherNo, as with the journal
                    // and payment entries.
                    childForm = new DayToDay.CBReceipt.CBManualEntry();
                    DayToDay.CBReceipt.CBManualEntry Form = childForm as DayToDay.CBReceipt.CBManualEntry;
                    // The as-cast above cannot give null, because the object was just created as
                    // CBManualEntry. The lambda captures nothing but this page.
                    Form.OpenPrintWindow += (s1, e1) =>
                    {
                        GenerateMenuForm("VoucherPri490Zoom", ((FenraTo.DayToDay.CBReceipt.CBManualEntry)s1).FirstSavedVoucher, ((FenraTo.DayToDay.CBReceipt.CBManualEntry)s1).LastSavedVoucher);
                    };
                    break;
                #endregion RECEIPT CASH BANK

                #region VOUCHER PRINTING
                case "brVoucherPri490":
                case "brVoucherPri492":
                case "brVoucherPri494":
                case "brMainReport495":
                case "brSEBIInspec2675":
                case "brChequePrin533":
                case "brChequePrin535":
                case "brPersonalAd2737":
                    // Eight ids share DebitCreditNote with the id minus "br" and five empty
                    // strings. For example, "brVoucherPri490" becomes "VoucherPri490".
                    childForm = new FenraTo.MainReport.DebitCreditNote.DebitCreditNote(MenuId.Substring(2), "", "", "", "", "");
                    break;
                case "VoucherPri490Zoom":
                case "VoucherPri492Zoom":
                case "VoucherPri494Zoom":
                    // The print handlers call in with these ids. The Zoom ids carry no "br"
                    // prefix, so MenuId is passed whole, and MenuPrompt and VoucherNo carry the
                    // first and last saved voucher numbers. These calls also run the final block,
                    // so _MenuName becomes the Zoom id.
                    childForm = new FenraTo.MainReport.DebitCreditNote.DebitCreditNote(MenuId, MenuPrompt, VoucherNo, "", "", "");
                    break;
                case "brvoureinit772":
                case "brvoureinit774":
                case "brvoureinit776":
                    // Three ids share JournalVoucher with the full id.
                    childForm = new FenraTo.GeneralUtilities.Export.VoucherReinitilization.JournalVoucher(MenuId);
                    break;
                case "brMainReport539":
                case "brDayToDay1940":
                    // Both ids share JournalRegister with the full id.
                    childForm = new FenraTo.MainReport.JournalRegister(MenuId);
                    break;
                #endregion VOUCHER PRINTING

                case "brAddonUtili1479": //Unregistered Sub-Broker
                    // UnRegisteredSubBroker comes from the AddonUtilities_I_ namespace, which has
                    // a trailing underscore and is distinct from AddonUtilities_I.
                    childForm = new GeneralUtilities.AddonUtilities_I_.UnRegisteredSubBroker();
                    break;

                #region CLIENT BIFURCATION DAILY REPORT
                case "brClientLeve676":
                case "brClientLeve678":
                    // OperatorWiseSecurity gets the id minus "br". For example, "brClientLeve676"
                    // becomes "ClientLeve676".
                    childForm = new SystemSupport.ClientLevelSecurity.OperatorWiseSecurity(MenuId.Substring(2));
                    break;
                #endregion CLIENT BIFURCATION DAILY REPORT

                #region FIRM LEVEL SECURITY
                case "brSystemSupp672":
                case "brSystemSupp835":
                    // Both ids share FirmLevelSecurity with the full id.
                    childForm = new FenraTo.SystemSupport.FirmLevelSecurity.FirmLevelSecurity(MenuId.ToString());
                    break;
                #endregion FIRM LEVEL SECURITY

                #region COMMON CONTRACT EXPORT

                case "brcommenu1188":
                    // Each common contract id opens its own type with no arguments.
                    childForm = new GeneralUtilities.AdjustPrePrintedContract.CommonContractNCDX();
                    break;
                case "brcommenu1190":
                    childForm = new GeneralUtilities.AdjustPrePrintedContract.CommonContractCALTATRA();
                    break;

                #endregion COMMON CONTRACT EXPORT

                #region TILES MENU SETTINGS
                case "brSystemSupp2562":
                    // TilesMenuSettings takes no arguments.
                    childForm = new FenraTo.SystemSupport.TilesMenuSettings();
                    break;
                #endregion

                case "brMainReport523":
                    // ShareRegPhy takes no arguments.
                    childForm = new MainReport.ShareRegPhy();
                    break;

                #region AUTO CONTRACT PRINTING
                case "brContractNo1708":
                case "brzonebrok1931":
                case "brVallanWise1780":
                case "brInternalMa1272":
                case "brInternalMa1148":
                case "brContractNo1732":
                case "brVallanWise2656":
                    // Seven ids share ContractRegister with the full id.
                    childForm = new FenraTo.MainReport.ContractNote.ContractRegister(MenuId.ToString());
                    break;


                #endregion
                #region IMPORT EXPORT DATA
                case "brImpindfile2328":
                case "braddonpart21999":
                case "braddonpart21839":
                    // All three branches pass MenuId unchanged to AutoTransUpload, so each id
                    // reaches the screen as itself. brAutoTradeUploadSri below instead passes the
                    // literal "AutoTradeUploadSri", without the prefix.
                    if (MenuId == "brImpindfile2328")
                    {
                        childForm = new SystemSupport.TransactionUpload.AutoTransUpload(MenuId);
                    }
                    else if (MenuId == "braddonpart21839")
                    {
                        childForm = new SystemSupport.TransactionUpload.AutoTransUpload(MenuId);
                    }
                    else
                    {
                        childForm = new SystemSupport.TransactionUpload.AutoTransUpload(MenuId);
                    }
                    break;

                case "brAutoTradeUploadSri":
                    childForm = new SystemSupport.TransactionUpload.AutoTransUpload("AutoTradeUploadSri");
                    break;

                case "brImpindfile2324":
                    // BankRecoImport takes no arguments.
                    childForm = new FenraTo.SystemSupport.ImportDataFile.BankRecoImport();
                    break;

                case "brImpindfile2325":
                case "braddonpart21950":
                case "brAddonUtili1400":
                    // Three ids share POABeneficiaryStock with the full id.
                    childForm = new FenraTo.SystemSupport.ImportDataFile.POABeneficiaryStock(MenuId);
                    break;

                case "brImpindfile2329":
                    // BeneficiaryUpload takes no arguments and gets a fixed caption.
                    childForm = new FenraTo.SystemSupport.BeneficiaryUpload();
                    captionName = "Beneficiary Upload";
                    break;

                #endregion
                #region Cash Bank LOG
                case "brcashbkreg1725":
                    childForm = new FenraTo.MainReport.CashBankChkrMaker();
                    // The caption appends CurrentCompany.FinancialYear directly after the label.
                    captionName = "Cash Bank Maker Checker Details" + CurrentCompany.FinancialYear;
                    break;
                #endregion Cash Bank LOG

                #region BRANCH SECURITY SUPPORT

                // I-EQUATE INTERNATION MARGIN
                case "brPersonalAd2659":
                case "brPersonalAd2070":
                case "brftmenu2170":  //International Haircut Upload
                case "brClientMast1817":
                case "brClientMast1841":
                case "brdemflconv997":
                case "brdemflconv1960":
                case "brdemflconv1151":
                case "brAddonUtili1271":
                case "brAddonUtili1410":
                case "braddonpart22505":

                case "brAsianCERCF1281":
                case "brps03gen1614":
                case "brps03gen1616":
                case "brftmenu2563":
                case "brNOWFrontEn2571":
                case "brOmnesys2570":
                case "brDalvezoRe2636":
                case "brClientMast2875":
                case "brClientMast2876":
                case "brClientMast2880":
                case "brImpindfile2920":
                    // ImportHairCut is reached in two ways. brftmenu2170 and brImpindfile2920 pass
                    // FormTypeName values instead of an id. Every other id passes its full id
                    // string, and the argument type decides which constructor runs.
                    if (MenuId == "brftmenu2170")
                    {
                        childForm = new FenraTo.Import.ImportHairCut(Model.FormTypeName.InternationalHaircut);
                    }
                    else if (MenuId == "brImpindfile2920")
                    {
                        childForm = new FenraTo.Import.ImportHairCut(Model.FormTypeName.HaircutUpload);
                    }
                    else
                        childForm = new FenraTo.Import.ImportHairCut(MenuId);
                    break;
                case "brPersonalAd2072":
                case "brPersonalAd2093":
                case "brITTurnover1761":
                case "brITTurnover1763":
                case "brPersonalAd2564":
                    // Only brPersonalAd2072 and brPersonalAd2093 set a caption. The other three
                    // ids keep MenuPrompt. All five pass the full id to CTCLTerminalBrok.
                    if (MenuId == "brPersonalAd2072")
                        captionName = "CTCL Terminal Brokerage";
                    else if (MenuId == "brPersonalAd2093")
                        captionName = "Institution Turnover Brokerage";
                    childForm = new MISReports.CTCLTerminalBrok(MenuId);

                    break;
                #endregion BRANCH SECURITY SUPPORT

                #region STATISTICAL INFORMATION
                case "brPersonalAd2075":
                    // IntroducerMISReport takes no arguments.
                    childForm = new FenraTo.MISReports.IntroducerMISReport();
                    break;
                #endregion

                case "brPersonalAd2094":
                case "brHRTBlockDe2583":
                    // Both ids share Globaloffset with the full id.
                    childForm = new GeneralUtilities.Globaloffset(MenuId);
                    break;

                case "brPersonalAd2076":
                    // OutSourceStatic is given an empty string, not the menu id.
                    childForm = new FenraTo.MISReports.OutSourceStatic("");
                    break;

                case "brPersonalAd2077":
                case "brftmenu2171":
                case "brftmenu2172":
                case "brftmenu2302":
                case "brHRTBlockDe2550":
                case "brHRTBlockDe2551":
                case "brexrupee2831":
                    // Seven ids share ImportPhysicalClient with the full id.
                    childForm = new FenraTo.Import.ImportPhysicalClient(MenuId);
                    break;

                case "brdemflconv999":
                    // Dpc9Conversion takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilitiesI.ConvertDematFiles.Dpc9Conversion();
                    break;

                #region BRANCH SECURITY SUPPORT - BRANCH OPERATION UTILLITIES

                case "brSystemSupp849": // Branch OP utilities - Operator Securites
                    // The caption is set before the screen is built. BranchOpSecurity takes no
                    // arguments.
                    captionName = "User : Branch Securities";
                    childForm = new FenraTo.SystemSupport.BranchOpSecurity();
                    break;
                #endregion BRANCH SECURITY SUPPORT - BRANCH OPERATION UTILLITIES

                case "brDuplicateE2079":
                case "brHRTBlockDe2548":
                case "brHRTBlockDe2554":
                case "brPersonalAd2669":
                case "brPersonalAd2685":
                case "brOmnesys2743":
                    // Six ids share DuplicateMobileEntry with the full id. The email counterpart
                    // below takes no arguments.
                    childForm = new FenraTo.MISReports.DuplicateMobileEntry(MenuId);
                    break;

                case "brDuplicateE2080":
                    childForm = new FenraTo.MISReports.DuplicateEmailEntry();
                    break;

                case "brPersonalAd2081":
                    // OutSourceStaticSummary takes no arguments.
                    childForm = new FenraTo.MISReports.OutSourceStaticSummary();
                    break;

                case "brdelaypay2083":
                case "brdelaypay2084":
                case "brPersonalAd2092":
                    {
                        // The braces scope spanForm to this case. Without them it would share the
                        // switch block's scope with every other case's locals. Each of the three
                        // labels reaches one of the assignments below, so the value from new
                        // SpanInterest() is replaced on every path into this case.
                        SpanInterest spanForm = new SpanInterest();
                        if (MenuId == "brdelaypay2083")
                            spanForm = SpanInterest.SpanInterest;
                        else if (MenuId == "brdelaypay2084")
                            spanForm = SpanInterest.ArbitrageInterest;
                        else if (MenuId == "brPersonalAd2092")
                            spanForm = SpanInterest.FundsInterest;

                        // All three ids get this same caption. Only the SpanInterest value passed
                        // to SpanInterestCalculation separates them.
                        captionName = "Arbitrage Interest Calculation";
                        childForm = new FenraTo.MISReports.SpanInterestCalculation(spanForm);
                    }
                    break;

                #region MIS REPORTS - FRONTEND LOGS
                case "brOmnesys1890":
                case "brNOWFrontEn2456":
                case "brOmnesys1894":
                case "brNOWFrontEn2457":
                case "brOmnesys1606":
                case "brNOWFrontEn2450":
                case "brOmnesys1895":
                case "brNOWFrontEn2471":
                case "brOmnesys1596":
                case "brOmnesys1998":
                case "brNOWFrontEn2472":
                case "brftmenu1170":
                case "braddon32891":
                case "brNOWFrontEn2446":
                    // Fourteen ids share FTClientMasterExport with the full id.
                    childForm = new FenraTo.GeneralUtilities.Export.FTClientMasterExport(MenuId);
                    break;
                #endregion

                case "brLdEquateOp2090":
                    // ClientScripAddtionalMargin takes no arguments.
                    childForm = new FenraTo.iTrade.ClientScripAddtionalMargin();
                    break;
                #region BANK SETTINGS
                case "brPersonalAd2091":
                    // ImportBankMICR takes no arguments.
                    childForm = new FenraTo.Import.ImportBankMICR();
                    break;
                #endregion

                #region MARGIN STATUS DECLARATION
                case "brMainReport1541":
                    // MarginStatusDeclaration and FinanceDematConfirmation below take no
                    // arguments.
                    childForm = new MarginStatusDeclaration();
                    break;
                case "brMainReport1635":
                    childForm = new FenraTo.MainReport.FinanceDematConfirmation();
                    break;
                #endregion

                #region DPC - UPDATE DPC MASTER TABLE FOR NCD
                case "brdelaypay2085":
                    // OrderAssistCharges takes no arguments.
                    childForm = new FenraTo.MISReports.OrderAssistCharges();
                    break;
                #endregion

                #region TURNOVER DETAILS TAX
                case "brAsianCERCF1413":
                case "brHRTBlockDe2552":
                    // Both ids share LienPayinPayout with the full id.
                    childForm = new FenraTo.GeneralUtilities.Export.AsianCERC.LienPayinPayout(MenuId);
                    break;

                case "brAsianCERCF1611":
                case "brAsianCERCF2545":
                case "brOmnesys2732":
                    // Three ids share EffectiveLedgerBal with the full id.
                    childForm = new FenraTo.GeneralUtilities.Export.AsianCERC.EffectiveLedgerBal(MenuId);
                    break;
                #endregion

                #region PORTFOLIO EXPORT
                case "brPortfolioE1747":
                case "brPortfolioE1749":
                    // Both ids share MilesSoftwareExport with the full id.
                    childForm = new FenraTo.GeneralUtilities.Export.PortfolioExport.MilesSoftwareExport(MenuId);
                    break;
                case "brPersonalAd2649":
                    // ExportToDORLELIO takes a mode string: "Finacle", "Finacleresponce" and
                    // "UpdateBorrowedFund" here, and an empty string for brExportUtil2181.
                    childForm = new FenraTo.GeneralUtilities.Export.ExportToDORLELIO("Finacle");
                    break;
                case "brPersonalAd2650":
                    childForm = new FenraTo.GeneralUtilities.Export.ExportToDORLELIO("Finacleresponce");
                    break;
                case "brSEBIInspec2784":
                    childForm = new FenraTo.GeneralUtilities.Export.ExportToDORLELIO("UpdateBorrowedFund");
                    break;
                case "brExportUtil2181":
                    childForm = new FenraTo.GeneralUtilities.Export.ExportToDORLELIO("");
                    break;
                case "brExportUtil2373":
                    // ProductwiseLedgerBal is given null here and "AgeAbove" for brClientMast2844.
                    childForm = new FenraTo.GeneralUtilities.Export.ProductwiseLedgerBal(null);
                    break;
                case "brExportUtil1419":
                    // BankRecFile takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.Export.BankRecFile();
                    break;
                #endregion PORTFOLIO EXPORT

                #region CREATE DIRECTORY FOR AUTO SCHEDULER
                case "brPersonalAd2210":
                    // PersonalAd2210 takes no arguments.
                    childForm = new DayToDay.PersonalAd2210();
                    break;
                #endregion

                #region MENU LEVEL SECURITY - CREATE OPERATOR- SECURITY
                case "brMenuLevelS2146":
                case "brMenuLevelS2781":
                case "brMenuLevelS2840":
                    // Three ids share MenuLvlSecurity with the full id and one fixed caption.
                    childForm = new SystemSupport.MenuLevelSecurity.MenuLvlSecurity(MenuId);
                    captionName = "Operator Menu Level Security System";
                    break;

                case "brMenuLevelS2469":
                    // DalvezoMenuLevelSecurity takes no arguments and gets a fixed caption.
                    childForm = new SystemSupport.DalvezoMenuLevelSecurity();
                    captionName = "Operator Dalvezo Menu Level Security System";
                    break;

                case "brMenuLevelS2147":
                    // GroupMenuRoleUserCreate is given null and a fixed caption.
                    childForm = new FenraTo.SystemSupport.MenuLevelSecurity.GroupMenuRoleUserCreate(null);
                    captionName = "Group Master";
                    break;
                case "brMenuLevelS2148":
                    // UserCrationGroupWise and ProfileCreate below take no arguments.
                    childForm = new FenraTo.SystemSupport.MenuLevelSecurity.UserCrationGroupWise();
                    captionName = "User Menu Level Security";
                    break;
                case "brMenuLevelS2150":
                    childForm = new FenraTo.SystemSupport.MenuLevelSecurity.ProfileCreate();
                    break;
                case "brMenuLevelS2151":
                case "brMenuLevelS2152":
                case "brMenuLevelS2154":
                    // Three ids share UserApproveal with the full id.
                    childForm = new FenraTo.SystemSupport.MenuLevelSecurity.UserApproveal(MenuId);
                    break;

                case "brusreport2156":
                case "brusreport2157":
                case "brusreport2158":
                case "brusreport2160":
                case "brusreport2162":
                case "brusreport2161":
                case "brusreport2164":
                case "brclistats1699":
                    // Eight ids share ReportUserGroupAudit with the full id.
                    childForm = new FenraTo.SystemSupport.MenuLevelSecurity.ReportUserGroupAudit(MenuId);
                    break;
                #endregion MENU LEVEL SECURITY - CREATE OPERATOR- SECURITY
                #region POSITION LIMIT - COMPANY MASTER

                case "brCompanyMas965":
                    // PositionLimit and DistinctValuation below take no arguments and set fixed
                    // captions.
                    childForm = new FenraTo.Master.Company_Master.PositionLimit();
                    captionName = "Position Limit";
                    break;

                case "brCompanyMas2017":
                    childForm = new FenraTo.Master.Company_Master.DistinctValuation();
                    captionName = "Distinct Valuation";
                    break;

                #endregion POSITION LIMIT - COMPANY MASTER

                #region SPANPARAMETER SCRIPWISE MARGIN DETAILS 

                case "brDematStock2710": //Custodial Demat Margin - Span Params
                case "brDematStock2726":
                case "brPowerofAtt2751": //  Right Shares Margin
                case "brDematStock2752": //Shares RX Span Parameters
                    // ClientSpanMargin takes a FormTypeName and an id. These four ids pass
                    // FormTypeName.BSE with the full id, brClientWise228 passes FormTypeName.NSE
                    // with its id, and brScripWiseD1778 passes FormTypeName.BSE with null.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.ClientSpanMargin(Model.FormTypeName.BSE, MenuId);
                    break;

                case "brClientWise228":      //SPAN parameter Client Wise report
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.ClientSpanMargin(Model.FormTypeName.NSE, MenuId);
                    break;

                case "brScripWiseD1778":
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.ClientSpanMargin(Model.FormTypeName.BSE, null);
                    break;
                #endregion SPANPARAMETER SCRIPWISE MARGIN DETAILS

                #region OTR COMPARISION
                case "braddonpart21704":
                    // OTRComparision gets the full id.
                    childForm = new FenraTo.GeneralUtilities.OTRComparision(MenuId);
                    break;
                #endregion

                #region KEYSTONE CONTRACT - DIGITALY SIGNED
                case "brPersonalAd2187":
                    // DigitalContractView takes no arguments.
                    childForm = new FenraTo.DraleVik.DigitalContractView();
                    break;
                #endregion KEYSTONE CONTRACT - DIGITALY SIGNED

                #region Currency Funds

                case "brOmnesys1892":
                case "brOmnesys1617":
                case "brOmnesys1751":
                case "brftmenu1414":
                case "brOmnesys1861":
                case "brNOWFrontEn2452":
                case "brOmnesys1863":
                case "brNOWFrontEn2454":
                case "brOmnesys1865":
                case "brNOWFrontEn2455":
                case "brOmnesys1591":
                case "brNOWFrontEn2445":
                case "brOmnesys1599":
                case "brNOWFrontEn2447":
                case "brOmnesys1601":
                case "brNOWFrontEn2449":
                case "brAsianCERCF1277":
                case "brAsianCERCF1279":
                case "brAsianCERCF1423":
                case "brAsianCERCF1408":
                case "brAsianCERCF1475":
                case "brAsianCERCF1537":
                case "brAsianCERCF1579":
                case "brAsianCERCF2003":
                case "brAsianCERCF1771":
                case "brAsianCERCF1684":
                case "brAsianCERCF1697":
                case "brMoneyMaker2522":
                case "brMoneyMaker2523":
                case "brMoneyMaker2527":
                case "brMoneyMaker2526":
                case "brBOLTWebFro2496":
                case "brBOLTWebFro2497":
                case "brBOLTWebFro2502":
                case "brOmnesys1598":
                case "brNOWFrontEn2547":
                case "brOmnesys2546":
                case "br_4qt12dtru2576":
                case "br_4qt12dtru2580":
                case "br_4qt12dtru2577":
                case "br_4qt12dtru2578":
                case "brNOWFrontEn2610":
                case "brOmnesys2730":
                case "brOmnesys2746":
                case "brOmnesys2747":
                case "brOmnesys2748":
                case "brOmnesys2749":
                case "brexrupee2824":
                case "brexrupee2826":
                case "brexrupee2830":
                case "brTradeLABSF2966":
                case "br_4qt12dtru2992":
                    // Every label in this long list opens FTDealerMasterExport with the full id
                    // and keeps MenuPrompt.
                    childForm = new FenraTo.GeneralUtilities.Export.FTFrontEndFiles.FTDealerMasterExport(MenuId);
                    break;

                case "brftmenu2168":
                case "br_4qt12dtru2582":
                    // Both ids share RelFTDealMastExp with the full id.
                    childForm = new FenraTo.GeneralUtilities.Export.FTFrontEndFiles.RelFTDealMastExp(MenuId);
                    break;

                #endregion

                #region STOCK REGISTER
                case "brSEBIInspec1702":
                    // StockReg takes no arguments.
                    childForm = new FenraTo.MainReport.StockReg();
                    break;
                #endregion STOCK REGISTER

                #region GENERAL MASTER - ODIN VARIABLE MARGIN MASTER

                case "brGeneralMas2118":    // ODIN variable margin master
                    // OdinVarMargin takes no arguments.
                    childForm = new Master.GeneralMaster.OdinVarMargin();
                    break;
                #endregion GENERAL MASTER - ODIN VARIABLE MARGIN MASTER

                #region GENERAL MASTER - SQUAREUP CTCL TERMINAL MASTER

                case "brGeneralMas2122":  // Square Off CTCL Terminal Master
                case "brExtraCharg2462":  // Square Off CTCL Firm Wise Symbol Rate Master
                case "brExtraCharg2638":  // Square Off CTCL Firm Wise Underlying Value Master
                case "brExtraCharg2654":  // Square Off CTCL Firm Wise Underlying Value Master
                    // Four ids share SqOffCtclTerminal with the full id.
                    childForm = new Master.General_Master.SqOffCtclTerminal(MenuId);
                    break;


                #endregion

                #region GENERAL MASTER - FTTEMPLATE PREFERENCE MASTER

                case "brGeneralMas2123":
                    // FTPrefrenceRiskTempMaster takes no arguments.
                    childForm = new Master.GeneralMaster.FTPrefrenceRiskTempMaster();
                    break;
                #endregion GENERAL MASTER - FTTEMPLATE PREFERENCE MASTER

                #region SYSTEM SUPPORT - MASTER FILE TRANSMISSION FOR YEAR END

                case "bryearend1416a":
                    // The year-end screens here take no arguments. DematBalances further down is
                    // the only year-end screen given its id.
                    childForm = new FenraTo.SystemSupport.YearEndFiles.PortfolioPosition();
                    break;

                case "bryearend1481":
                    childForm = new SystemSupport.YearEndFiles.MasterFileTransmission();
                    break;
                #endregion SYSTEM SUPPORT - MASTER FILE TRANSMISSION FOR YEAR END

                #region SYSTEM SUPPORT - ADD NEW FINANCIAL YEAR

                case "brSystemSupp623":
                    // CreateNewFinancialYear and SystemConfig below take no arguments.
                    childForm = new SystemSupport.MenuLevelSecurity.CreateNewFinancialYear();
                    break;

                case "brSystemSupp2543":
                    childForm = new SystemSupport.MenuLevelSecurity.SystemConfig();
                    break;
                #endregion SYSTEM SUPPORT - ADD NEW FINANCIAL YEAR

                #region SYSTEM SUPPORT - UTILITIES
                case "brSystemSupp2674":
                    // The system support utilities in this region all take no arguments.
                    childForm = new FenraTo.SystemSupport.ResetSession();
                    break;
                case "brSystemSupp2686":
                    childForm = new FenraTo.SystemSupport.CheckingDependencies();
                    break;
                case "braddon32817":
                    childForm = new FenraTo.SystemSupport.EncryptionUtility();
                    break;
                case "brSystemSupp9999":
                    childForm = new FenraTo.SystemSupport.AppWebConfig();
                    break;
                #endregion SYSTEM SUPPORT - UTILITIES

                #region AUDIT - REPORTS - AUDIT DIALY HITS, AUDIT BRANCH TRANSACTIONS
                //Branch master
                //User creation/updation
                //Branch Level Employee attendance

                case "brAuditUserC1292":
                    // AuditDailyHit and the other audit screens here take no arguments, except
                    // AuditBranchMaster, which gets the full id.
                    childForm = new MISReports.AuditDailyHit();
                    break;
                case "brAuditUserC1775":
                    childForm = new FenraTo.AuditReport.AuditDatabaseReport();
                    break;
                case "brAuditUserC593":
                    childForm = new FenraTo.MISReports.AuditAcGeneralDtls();
                    break;
                case "brAuditUserC595":
                    childForm = new AuditReport.AuditBranchMaster(MenuId);
                    break;
                case "brAuditUserC2299":
                    childForm = new MISReports.Audit.AuditBranchMismatch();
                    break;
                case "brAuditUserC591":
                    childForm = new MISReports.Audit.AuditClientBrokerage();
                    break;
                #endregion AUDIT - REPORTS - AUDIT DIALY HITS, AUDIT BRANCH TRANSACTIONS
                case "brMISReports1367":
                case "brHoldingDet334":
                case "brHoldingDet1625":
                case "brInspection2757":
                case "brHoldingDet2909":
                    // Five ids share BeneficiaryAccounts with the full id.
                    childForm = new FenraTo.QuanevoData.DpPool_Details.HoldingDetails.BeneficiaryAccounts(MenuId);
                    break;

                case "brDividendAl1429":
                case "brDividendAl1431":
                    // Both ids share BeneficiaryDivAllocation with the full id.
                    childForm = new FenraTo.DayToDay.General_Deductions.Corporate_Benefits.Dividend_Allocation.BeneficiaryDivAllocation(MenuId);
                    break;
                    
                #region CORPORATE BENEFIT

                case "brDividendAl2785":
                    // POADivAllocation takes no arguments.
                    childForm = new FenraTo.DayToDay.General_Deductions.Corporate_Benefits.POADivAllocation();
                    break;
                    
                case "brCorporateB1306":
                case "brCorporateB1308":
                case "brCorporateB1310":
                case "brCorporateB1560":
                case "brCorporateB2519":
                    // Five ids share BonusAllocation with the full id.
                    childForm = new DayToDay.General_Deductions.CorporateBenefits.BonusAllocation(MenuId);
                    break;
                #endregion CORPORATE BENEFIT

                #region COLLETERAL DEPOSIT SEARCH

                case "brGeneralDed1562":
                    // CustodialDVPTradeBreakup takes no arguments.
                    childForm = new FenraTo.DayToDay.General_Deductions.CustodialDVPTradeBreakup();
                    break;
                #endregion COLLETERAL DEPOSIT SEARCH

                #region GENERAL DEDUCTIONS
                case "brGeneralDed1875":
                case "brAddonUtili1225":
                case "brGeneralDed114":
                case "brSEBIQtrlyR2491":
                case "brSEBIQtrlyR2667":
                case "brexpindfl2541":
                case "brSEBIQtrlyR2693":
                case "brSEBIQtrlyR2819":
                    // Eight ids share NBFCValuation with the full id.
                    childForm = new FenraTo.DayToDay.General_Deductions.NBFCValuation(MenuId);
                    break;
                case "brGeneralDed1967":
                    // The general deduction screens after NBFCValuation take no arguments.
                    childForm = new FenraTo.DayToDay.General_Deductions.SmsCharges();
                    break;
                case "brGeneralDed2869":
                    childForm = new FenraTo.DayToDay.General_Deductions.frmIpvDetails();
                    break;
                case "brGeneralDed2773":
                    childForm = new FenraTo.GeneralUtilities.WhatsupUtility();
                    break;
                #endregion GENERAL DEDUCTIONS

                case "brbankreco1675":
                case "brSEBIInspec2624":
                case "brSEBIInspec2623":
                case "brSEBIInspec2627":
                case "brSEBIInspec2632":
                case "brSEBIInspec2633":
                case "brSEBIInspec2634":
                case "brSEBIInspec2665":
                case "brSEBIInspec2692":
                case "brfamcomp2724":
                case "brBranchHOBr2722":
                case "brFirmBroker2729":
                case "brBranchHOBr2734":
                case "brSEBIInspec2753":
                case "brSEBIInspec2870":
                case "brInspection2970":
                case "brSegregatio2974":
                case "brSegregatio2975":
                case "brSegregatio2976":
                case "brSegregatio2977":
                case "brSegregatio2978":
                case "brSegregatio2980":
                case "brSegregatio2981":
                case "brSegregatio2991":
                case "brSegregatio2996":
                    // Every label in this list opens BankRecoSummary with the full id.
                    childForm = new MainReport.BankRecoSummary(MenuId);
                    break;

                case "brSEBIInspec2629":
                    // BankPledgeMaster takes no arguments.
                    childForm = new Master.GeneralMaster.BankPledgeMaster();
                    break;
                case "brSEBIInspec2631":
                case "brGeneralMas2882":
                    // Both ids share BankPledgeScrip with the full id.
                    childForm = new Master.GeneralMaster.BankPledgeScrip(MenuId.ToString());
                    break;
                case "brSEBIInspec2736":
                    // UnMrkPledgetStk takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.UnMrkPledgetStk();
                    break;
                case "brInspection2758":
                case "brInspection2943":
                    // Both ids share SubFinStatement with the full id.
                    childForm = new FenraTo.MainReport.SubFinStatement(MenuId);
                    break;
                case "brSEBIQtrlyR2699":
                case "brAsianCERCF1403":
                case "brOmnesys2744":
                case "brPersonalAd2761":
                case "brInspection2760":
                case "brMISReports2780":
                case "brPersonalAd2850":
                case "brDpPoolDeta2910":
                case "brclistats2918":
                case "brPersonalAd2923":
                case "brperadd22948":
                case "brInspection2962":
                case "brInspection2963":
                case "brInspection2964":
                case "brInspection2969":
                case "brperadd22972":
                case "brexpindfl2982":
                case "brperadd22984":
                    // Every label in this list opens MTFStockMovement with the full id.
                    childForm = new FenraTo.MainReport.MTFStockMovement(MenuId);
                    break;
                #region GENERAL MASTER DEALER MASTER

                case "brGeneralMas1362":
                    // DealerMaster takes no arguments.
                    childForm = new Master.GeneralMaster.DealerMaster();
                    break;
                #endregion DEALER MASTER

                #region Zonal Master

                case "brMasters1330":
                    // ZonalMaster takes no arguments and gets a fixed caption.
                    childForm = new FenraTo.Master.ZonalMaster();
                    captionName = "Zonal Master";
                    break;

                #endregion Zonal Master
                #region Introducer Master

                case "brGeneralMas1539":
                    // The master screens in this stretch set their caption before construction and
                    // take no arguments.
                    captionName = "Introducer Master";
                    childForm = new Master.GeneralMaster.IntroducerMaster();

                    break;

                #endregion Introducer Master

                #region Team Leader Master
                case "brGeneralMas1540":  //Team Leader Master
                    captionName = "Team Leader Master";
                    childForm = new Master.GeneralMaster.TeamLeaderMaster();
                    break;

                #endregion Team Leader Master

                #region Relationship Master
                case "brGeneralMas1821": //Relationship Master
                    captionName = "Relationship Master";
                    childForm = new Master.GeneralMaster.RelationshipMaster();
                    break;
                #endregion Relationship Master

                #region GENERAL MASTER REFERENCE MASTER
                case "brGeneralMas1650":
                    captionName = "Reference Master";
                    childForm = new Master.GeneralMaster.ReferenceMaster();
                    break;
                #endregion GENERAL MASTER REFERENCE MASTER

                #region PRODUCT MASTER
                case "brSegmentPro1876":
                    captionName = "Product Master";
                    childForm = new Master.GeneralMaster.ProductMaster();
                    break;
                #endregion PRODUCT MASTER

                #region Client delayed payment charges
                case "brdelaypay2100":
                    // ClientWiseDPCSummary takes no arguments.
                    childForm = new MainReport.DelayedPaymentCharges.ClientWiseDPCSummary();
                    break;
                #endregion

                #region SETUP MAIL COMPRESSION SOFTWARE
                case "brparaset2050":
                    // JobMaster takes no arguments.
                    childForm = new FenraTo.Mail.JobMaster();
                    break;

                case "brparaset2051":
                    break;

                case "brparaset2052":
                    break;

                case "brparaset2053":
                    break;

                case "brparaset2055":
                    break;

                case "brparaset2056":
                    // BounceMailHandling takes no arguments.
                    childForm = new FenraTo.Mail.BounceMailHandling();
                    break;
                #endregion SETUP MAIL COMPRESSION SOFTWARE

                #region MULTI FIRM RISK REPORTS
                case "brMultiFirmC2015":
                    // RelRiskFact takes no arguments.
                    childForm = new FenraTo.QuanevoData.MultiCombineFirmDetails.RelRiskFact();
                    break;

                case "brMultiFirmC1134":
                case "brMultiFirmC453":
                    // Both ids share MarRiskMonitor with the full id.
                    childForm = new MarRiskMonitor(MenuId);
                    break;
                #endregion MULTI FIRM RISK REPORTS

                #region MULTI CLIENT COMBINE - STOCK LIMIT EXPOSURE REPORT
                case "brMultiFirmC2418":
                case "brInspection2759":
                    // Both ids share StockLimitRisk with the full id.
                    childForm = new FenraTo.QuanevoData.MultiCombineFirmDetails.StockLimitRisk(MenuId);
                    break;
                #endregion

                case "brFirmsProfi299":
                    // FirmIntialMarginExposureCalculation is given a string holding one space, not
                    // the menu id.
                    childForm = new FenraTo.QuanevoData.FirmIntialMarginExposureCalculation(" ");
                    break;


                case "brQuanevoFinde597":
                    // SettlementDetailsPage takes no arguments.
                    childForm = new FenraTo.MISReports.QuanevoFinder.SettlementDetailsPage();
                    break;

                #region Franchisee MIS report
                case "brPersonalAd2069":
                    // FranchiseeMISReport takes no arguments.
                    childForm = new FenraTo.MISReports.FranchiseeMISReport();
                    break;
                #endregion Franchisee MIS report

                #region LIQUIDATION LETTERS
                case "brNBFCLetter2037":
                    // LiquidationLetters and LetterLayoutSave below take no arguments.
                    childForm = new LiquidationLetters();
                    break;
                case "brNBFCLetter2038":
                    childForm = new LetterLayoutSave();
                    break;
                #endregion

                #region AUDIT
                case "braudtrep2041":
                    // Same AuditDatabaseReport type as brAuditUserC1775 above, also built with no
                    // arguments.
                    childForm = new AuditReport.AuditDatabaseReport();
                    break;
                case "braudtrep2040":
                    childForm = new AuditReport.AuditTransactionDetails();
                    break;
                case "brPersonalAd2061":
                    // MenuId.ToString() gives the same string, so AuditBranchMaster receives the
                    // full id.
                    childForm = new AuditReport.AuditBranchMaster(MenuId.ToString());
                    break;
                case "brparaset2054":
                    break;
                case "brPersonalAd2063":
                    // SettlemenCloseReport takes no arguments.
                    childForm = new SettlemenCloseReport();
                    break;
                case "braudtrep2042":
                    // The remaining audit screens in this region take no arguments.
                    childForm = new FenraTo.AuditReport.AuditDomicileCountry();
                    break;
                case "braudtrep2043":
                    childForm = new FenraTo.AuditReport.AuditJobSettings();
                    break;
                case "braudtrep2044":
                    childForm = new FenraTo.AuditReport.AuditRulesToDeliver();
                    break;
                #endregion

                #region TAX/CHARGE DETAILS FOR FRANCHISEE
                case "brPersonalAd2381":
                    // FTBrokExport takes no arguments.
                    childForm = new FenraTo.Export.FTBrokExport();
                    break;
                #endregion TAX/CHARGE DETAILS FOR FRANCHISEE

                #region FIRM INCORPORATION - EXCHANGE PARAMETER (CHECKER AND MAKER)

                case "brparaset2049":
                case "brparaset2047":
                    // Both ids share ExchangeParameterCkrMkr with the full id.
                    childForm = new ExchangeParameterCkrMkr(MenuId);
                    break;
                #endregion

                #region SPAN REPORT
                case "brMainReport1519":
                    // DigitallySignedReports takes no arguments.
                    childForm = new MainReport.DigitallySignedReports();
                    break;
                #endregion

                #region CONTRACT PRINTOUT
                case "brContractNo2111":
                case "brFamilyWise363":

                    // ContractPrintout gets the id minus "br". For example, "brFamilyWise363"
                    // becomes "FamilyWise363".
                    childForm = new ContractPrintout(MenuId.Substring(2));
                    break;
                #endregion CONTRACT PRINTOUT

                #region STTPRINTOUT
                case "brConsentNot1206":
                case "brConsentNot1245":
                case "brConsentNot1261":
                case "brBrokerageD2664":
                    // Four ids share STTAnnexurePrintOut with the id minus "br".
                    childForm = new MainReport.StatutoryReports.STTAnnexurePrintOut(MenuId.Substring(2));
                    break;
                #endregion STTPRINTOUT

                #region OPERATOR WISE PROFILE SETTING
                case "brSystemSupp673":
                    // OperatorWiseProfileSetting takes no arguments.
                    childForm = new FenraTo.SystemSupport.OperatorWiseProfileSetting();
                    break;
                #endregion OPERATOR WISE PROFILE SETTING

                #region BRANCH OPERATION TEMPLATE
                case "brSystemSupp916":
                    // BranchOperatorProfile takes no arguments.
                    childForm = new FenraTo.SystemSupport.BranchOperatorProfile();
                    break;
                #endregion BRANCH OPERATION TEMPLATE

                #region TRANSACTION BOOK - YEARLY
                case "brPersonalAd2392":
                    // TransBookForYear gets "PersonalAd2392" and a fixed caption.
                    childForm = new TransBookForYear(MenuId.Substring(2));
                    captionName = "Transaction Book for the Year";
                    break;
                #endregion

                #region ACTUAL SETTLEMENT
                case "brPersonalAd2393":
                    // ActualsettlementReport takes no arguments.
                    childForm = new ActualsettlementReport();
                    break;
                #endregion

                #region ClientMaster
                case "brImportUtil1690":
                    // ClientMasterUpdation takes no arguments.
                    childForm = new FenraTo.Import.ClientMasterUpdation();
                    break;

                #endregion

                #region STATISTICAL INFORMATION - Percentage Of Exchange Turnover
                case "brclistats981":
                    // PercOfExchTurn receives a literal equal to the case label. This has the same
                    // effect as passing MenuId.
                    childForm = new FenraTo.MISReports.StatisticalInformation.PercOfExchTurn("brclistats981");
                    break;

                case "brclistats984":
                    childForm = new FenraTo.MISReports.StatisticalInformation.PercOfExchTurn("brclistats984");
                    break;
                #endregion

                #region STATISTICAL INFORMATION - PercOfBrInRs
                case "brclistats986": // Branch wise Percentage of turnover
                case "brSEBIQtrlyR2800":
                    // Both ids share PercOfBrInRs with the full id.
                    childForm = new MISReports.StatisticalInformation.PercOfBrInRs(MenuId);
                    break;
                #endregion

                #region CHECKING BANKRECO VOUCHER DATE
                case "braddonpart21951":
                    // BankRecoVoucherDate takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.BankRecoVoucherDate();
                    break;

                #endregion BANKRECO VOUCHER DATE

                #region SPAN PENALTY JV
                case "braddonpart21937":
                case "braddonpart21814":
                case "braddonpart21760":
                case "braddonpart21802":
                    // Four ids share SpanPenaltyJV with the full id.
                    childForm = new FenraTo.GeneralUtilities.SpanPenaltyJV(MenuId);
                    break;
                #endregion SPAN PENALTY JV

                #region FORM 10DB VERIFICATION
                case "brAddonUtili1485":
                case "brAddonUtili1449":
                case "braddonpart21884":
                case "brAddonUtili1254":
                    // Four ids share Form10DBVerification with the full id.
                    childForm = new FenraTo.GeneralUtilities.Form10DBVerification(MenuId);
                    break;
                #endregion FORM 10DB VERIFICATION

                case "bryearend650":
                case "brImpindfile2331":
                case "brImpindfile2332":
                case "brexpindfl2367":
                case "brImpindfile2735":
                case "brImpindfile2337":
                case "brImpindfile2333":
                case "brImpindfile2338":
                case "brImpindfile2442":
                case "braddonpart21786":
                case "bryearend644":
                case "brexpindfl2346":
                case "brAddonUtili1401":
                case "brexpindfl2361":
                case "brImportUtil2370":
                case "braddonpart21637":
                case "brImpindfile2341":
                case "brImpindfile2342":
                case "brAddonUtili1428":
                case "braddonpart22504":
                case "brImpindfile2538":
                case "brImpindfile2539":
                case "brImpindfile2668":
                case "brImpindfile2858":
                case "brImpindfile2866":
                case "brexpindfl2884":
                case "brImpindfile2945":
                    // Every label in this list opens ImportExchange with the full id.
                    childForm = new SystemSupport.ImportDataFile.ImportExchange(MenuId);
                    break;

                #region BANK RECONSILIATION
                case "brBankReconc1185":
                    // AutoReconcilation and MannualReconcilation below take no arguments.
                    childForm = new FenraTo.DayToDay.BankReconcilationDetails.AutoReconcilation();//Auto
                    break;
                case "brBankReconc1183":
                    childForm = new FenraTo.DayToDay.BankReconcilationDetails.MannualReconcilation();//Maunual
                    break;
                #endregion

                #region MAIL
                case "brSystemSupp618":
                case "brSystemSupp619":
                    // Both ids share SendEmailMain with the full id.
                    childForm = new SystemSupport.SendEmailMain(MenuId.ToString());

                    break;
                #endregion MAIL

                #region IMPORT  MARGIN
                case "brImpindfile2327":
                    // ImportPcMargin and ExchFinEntry below take no arguments.
                    childForm = new FenraTo.Import.ImportPcMargin();
                    break;
                case "brImpindfile2956":
                    childForm = new FenraTo.Import.ExchFinEntry();
                    break;
                #endregion

                #region FT TEMPLATE IMPORT
                case "brftmenu2174":
                    // FTFrontEndPrefExport takes no arguments.
                    childForm = new FenraTo.Master.ClientMaster.FTFrontEndPrefExport();
                    break;
                #endregion FT TEMPLATE IMPORT

                case "brexpindfl2347":
                    // The export screens in this stretch take no arguments, up to the STP case.
                    childForm = new FenraTo.SystemSupport.ExportData.DirectPayout();
                    break;

                case "brexpindfl2408":
                    childForm = new FenraTo.SystemSupport.ExportData.DirectPayoutExport();
                    break;

                case "brexpindfl2368":
                    childForm = new FenraTo.SystemSupport.ExportData.MarginMoney();
                    break;

                case "brexpindfl2348":
                case "brexpStpFile":
                    // Both ids share STP with the full id. brexpStpFile has no trailing number.
                    childForm = new DayToDay.General_Deductions.STP(MenuId);
                    break;

                case "brexpindfl2362":
                    // Bse6a7a gets the full id.
                    childForm = new DayToDay.General_Deductions.Bse6a7a(MenuId);
                    break;
                case "brexpindfl2364":
                    // OmgeoFileExport gets the full id and two flags: true, false here and false,
                    // true for brexpindfl2365. The flag pair is the only difference between the
                    // two cases besides the id.
                    childForm = new DayToDay.General_Deductions.OmgeoFileExport(MenuId, true, false);
                    break;
                case "brexpindfl2365":
                    childForm = new DayToDay.General_Deductions.OmgeoFileExport(MenuId, false, true);
                    break;
                case "brexpindfl2349":
                    // ExportUccDetails is given a literal equal to the case label in each of the
                    // three cases.
                    childForm = new FenraTo.SystemSupport.ExportData.ExportUccDetails("brexpindfl2349");
                    break;

                case "brexpindfl2351":
                    childForm = new FenraTo.SystemSupport.ExportData.ExportUccDetails("brexpindfl2351");
                    break;

                case "brexpindfl2426":
                    childForm = new FenraTo.SystemSupport.ExportData.ExportUccDetails("brexpindfl2426");
                    break;
                case "brexpindfl2468":
                case "brexpindfl2542":
                case "brSystemSupp2700":
                    // Three ids share NotionalDematFile with the full id.
                    childForm = new FenraTo.SystemSupport.ExportData.NotionalDematFile(MenuId);
                    break;
                case "brexpindfl2352":
                    // InterestCalc takes no arguments.
                    childForm = new FenraTo.SystemSupport.ExportData.InterestCalc();
                    break;

                case "brCglobal785":
                    // GlobalDeliveryShares takes a FormTypeName and an empty string:
                    // FormTypeName.NSE here and FormTypeName.BSE for brSglobal786.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.GlobalDeliveryShares(Model.FormTypeName.NSE, "");
                    break;

                case "brSglobal786":
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.GlobalDeliveryShares(Model.FormTypeName.BSE, "");
                    break;
                case "brSglobal1006":
                    // Built the same way as the large CashSegCumulative group near the top, giving
                    // "Sglobal1006" and false.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition.CashSegCumulative(MenuId.Substring(2),false);
                    break;
                case "brCglobal1007":
                    // UltimateDeliveryStatus takes only a FormTypeName: NSE here and BSE for
                    // brSglobal1008.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.UltimateDeliveryStatus(Model.FormTypeName.NSE);
                    break;
                case "brSglobal1008":
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.UltimateDeliveryStatus(Model.FormTypeName.BSE);
                    break;
                #region INTER DEPOSTORY INSTRUCTION
                case "brInterDepos862":
                case "brInterDepos860":
                case "brDpPoolDeta792":
                    // Three ids share NormalInterDepository with the full id.
                    childForm = new QuanevoData.DpPool_Details.InterDepositoryInstruction.NormalInterDepository(MenuId);
                    break;
                #endregion INTER DEPOSTORY INSTRUCTION

                case "brSystemSupp2401":
                    break;

                case "bryearend646":
                    // DematBalances is the only year-end screen here that receives the id.
                    childForm = new SystemSupport.YearEndFiles.DematBalances(MenuId);
                    break;
                case "bryearend648":
                    // FinBalances and the following year-end screens take no arguments.
                    childForm = new SystemSupport.YearEndFiles.FinBalances();
                    break;
                case "bryearend845":
                    childForm = new SystemSupport.YearEndFiles.UnRecoEntries();
                    break;
                case "bryearend1556":
                    childForm = new SystemSupport.YearEndFiles.SEBIMTFPos();
                    break;
                case "bryearend924":
                    childForm = new SystemSupport.YearEndFiles.CollateralDet();
                    break;

                #region EXCHANGE SETTLEMENT WISE - BILLS
                case "brAddonUtili1348":
                    // ImportExchTurnover takes no arguments.
                    childForm = new GeneralUtilities.AddonUtilities_I_.ImportExchTurnover();
                    break;
                #endregion EXCHANGE SETTLEMENT WISE - BILLS

                #region CMS
                case "brPersonalAd2390":
                    // The CMS screens here take no arguments.
                    childForm = new DayToDay.BankReconcilationDetails.CMSReceiptRequest();
                    break;
                case "brDalvezoRe2385":
                    childForm = new DayToDay.DefaulterTag();
                    break;
                case "brImpindfile2335":
                    childForm = new Import.PaymentReqImport();
                    break;
                #endregion CMS

                case "brDalvezoRe2386":
                    // ShortMarginClient takes no arguments.
                    childForm = new DayToDay.ShortMarginClient();
                    break;

                #region EXCISE TAX PAYABLE
                case "brBrokerageD348":
                case "brPersonalAd2555":
                case "brBrokerageD2655":
                    // Three ids share ExciseTaxPayable with the full id.
                    childForm = new FenraTo.QuanevoData.BrokerageDetails.ExciseTaxPayable(MenuId);
                    break;
                #endregion EXCISE TAX PAYABLE

                #region DP BLOCK REVERSAL
                case "brAddonUtili1398":
                case "brbulkdel1632":
                case "brbulkdel1634":
                case "braddon32717":
                case "brPersonalAd2822":
                case "braddon32995":
                    // Six ids share BlkJonRecPayVouDel with the full id.
                    childForm = new FenraTo.GeneralUtilities.BlkJonRecPayVouDel(MenuId);
                    break;
                #endregion

                #region CHEQUE PRINTOUT
                case "brChequePrin531":
                    // PaymentDetails is built with no arguments here. brPersonalAd2849 uses the
                    // overload taking 0, the full id and an empty string.
                    childForm = new MainReport.ChequePrintout.PaymentDetails();
                    break;
                case "brPersonalAd2849":
                    childForm = new MainReport.ChequePrintout.PaymentDetails(0, MenuId, "");
                    break;
                #endregion CHEQUE PRINTOUT

                #region PREPRINTED CHEQUE MASTER
                case "brppcheque2493":
                    // PrePrintChequeSetup takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.Export.PrePrintChequeSetup();
                    break;
                #endregion PREPRINTED CHEQUE MASTER

                #region Rakshak activation
                case "brgenclass1800":
                    // RakshakActivation takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.RakshakActivation();
                    break;
                #endregion

                #region NSE BOOKTYPE TRANSFER
                case "brAddonUtili2438":
                case "brAddonUtili1507":
                case "brAddonUtili2503":
                case "braddonpart21783":
                case "brAddonUtili1544":
                case "brAddonUtili1139":
                case "brSystemSupp2608":
                case "brSEBIInspec2641":
                case "braddon32740":
                case "brPersonalAd2778":
                case "braddon32807":
                case "brImpindfile2818":
                case "brPersonalAd2877":
                case "brImpindfile2878":
                case "brImpindfile2901":
                case "brImpindfile2902":
                case "brImpindfile2916":
                case "brImpindfile2926":
                case "brImpindfile2949":
                case "braddon32950":
                case "braddon32951":
                case "brImpindfile2961":
                case "braddon32986":
                case "braddon32987":
                case "braddon33000":
                case "braddon33002":
                    // Every label in this list opens NSEBooktypetransfer with the full id. Six
                    // more ids reach the same type from a separate case further down.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilities_I.NSEBooktypetransfer(MenuId);
                    break;
                #endregion
                case "brDematRecon499":
                case "brDematRecon1296":
                case "brperadd22940":
                case "brperadd22997":
                    // Four ids share HoldingStatement with the id minus "br". brMainReport1548,
                    // brShareRegis2832 and brMISReports588 reach the same type the same way.
                    childForm = new FenraTo.MainReport.DematReconcilation.HoldingStatement(MenuId.Substring(2));
                    break;

                case "brAdjustPrep725":
                    // CommonContract takes no arguments.
                    childForm = new GeneralUtilities.AdjustPrePrintedContract.CommonContract();
                    break;

                #region BRANCH SECURITY SUPPORT

                case "brppbilset735":
                    // PrePrintedBillSetup and PrePrintedBillSetupCash below take no arguments.
                    childForm = new FenraTo.GeneralUtilities.AdjustPrePrintedBills.PrePrintedBillSetup();
                    break;

                case "brppbilset733":
                    childForm = new FenraTo.GeneralUtilities.AdjustPrePrintedBills.PrePrintedBillSetupCash();
                    break;
                #endregion BRANCH SECURITY SUPPORT

                case "brMainReport481":

                    // ConfirmationStatement takes no arguments.
                    childForm = new MainReport.ConfirmationStatement();
                    break;

                case "brMainReport1548":
                case "brShareRegis2832":
                    childForm = new MainReport.DematReconcilation.HoldingStatement(MenuId.Substring(2));
                    break;
                case "brClientWise208":
                case "brStockExcha175":
                case "brScripWiseD265":
                case "brCglobal1469":
                case "brVyajBadlaS2680":
                    // Five ids share Turnoverdetails with the full id.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.Turnoverdetails(MenuId);
                    break;

                case "brShortTermL2559":
                    // Same construction as the CashSegCumulative group near the top, giving
                    // "ShortTermL2559" and false.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition.CashSegCumulative(MenuId.Substring(2), false);
                    break;

                case "brMISReports1349":
                    // ExchOurComparision and UsedUnusedChequeDetails below take no arguments.
                    childForm = new FenraTo.MISReports.ExchOurComparision();
                    break;

                case "brMISReports1520":
                    childForm = new FenraTo.MISReports.UsedUnusedChequeDetails();
                    break;

                #region ACTUAL PROFIT LOSS
                case "brBranchHOBr1164":
                case "brMISReports548":
                case "brMISReports584":
                case "brSEBIInspec1709":
                case "brAddonUtili1483":
                    // Five ids share ActualProLoss with the id minus "br". The caption chain ends
                    // in an else, so every id here gets a caption. brMISReports548 and
                    // brSEBIInspec1709 take the branches shown.
                    childForm = new FenraTo.MISReports.ActualProfitLoss.ActualProLoss(MenuId.Substring(2));
                    if (MenuId == "brBranchHOBr1164") captionName = "Branch Wise Jobbing + Delivery Turnover Details";
                    else if (MenuId == "brMISReports584") captionName = "Jobbing + Delivery Turnover Details";
                    else if (MenuId == "brAddonUtili1483") captionName = "Institutional Market Difference";
                    else if (MenuId == "brSEBIInspec1709") captionName = "Business Volume handled as Broker";
                    else captionName = "Client's Actual Profit Loss";
                    break;
                #endregion ACTUAL PROFIT LOSS

                case "brMainReport1644":
                    // SMSDetailReport is built with no arguments here. brclistats2683 uses the
                    // overload that takes the full id.
                    childForm = new MainReport.SMSDetailReport();
                    break;


                case "brclistats2683":
                    childForm = new MainReport.SMSDetailReport(MenuId);
                    break;

                case "brPOAtoNBFCB1464":
                    // POAtoNBFC receives a literal equal to its case label in both cases.
                    childForm = new FenraTo.DayToDay.ShareIODemat.POAtoNBFC("brPOAtoNBFCB1464");
                    break;
                case "brPOAtoNBFCB1466":
                    childForm = new FenraTo.DayToDay.ShareIODemat.POAtoNBFC("brPOAtoNBFCB1466");
                    break;

                case "brInspection2756":
                    // InspectionOfBooks and ClientBrokerageSlabDetail below take no arguments.
                    childForm = new FenraTo.MISReports.InspectionOfBooks();
                    break;
                case "brMISReports588":
                    // Another HoldingStatement entry, giving "MISReports588".
                    childForm = new MainReport.DematReconcilation.HoldingStatement(MenuId.Substring(2));
                    break;
                case "brClientBrok1756":
                    childForm = new MISReports.ClientBrokerageSlabDetail();
                    break;
                case "brRelIntra2388":
                    // IntraDayPayout and IntraDayVerification below take no arguments.
                    childForm = new DraleVik.IntraDayPayout();
                    break;
                case "brRelIntra2389":
                    childForm = new DraleVik.IntraDayVerification();
                    break;

                #region CLIENT MASTER - SPLIT MODIFICATION - CLIENT ADDRESS UPDATION
                case "brclisplit1381":
                    // CliAddressModification is given an empty string, not the menu id.
                    childForm = new Master.ClientMaster.SplitDetailsModification.CliAddressModification("");
                    break;
                #endregion CLIENT MASTER - SPLIT MODIFICATION - CLIENT ADDRESS UPDATION

                #region CLIENT MASTER - SPLIT MODIFICATION - CLIENT UCC CODE UPDATION

                case "brclisplit1382":
                    // The split modification screens in this stretch take no arguments, except
                    // RemisserUpdate, which takes a fixed mode string.
                    childForm = new Master.ClientMaster.SplitDetailsModification.cliUccDetails();
                    break;
                #endregion CLIENT MASTER - SPLIT MODIFICATION - CLIENT UCC CODE UPDATION

                #region CLIENT NOMINEE DETAILS UPDATION
                case "brclisplit2979":
                    childForm = new Master.ClientMaster.SplitDetailsModification.CliNomineeDetails();
                    break;
                #endregion CLIENT NOMINEE DETAILS UPDATION

                #region CLIENT MASTER - SPLIT MODIFICATION - REMISSIOR UPDATION
                case "brclisplit2791":
                    childForm = new Master.ClientMaster.SplitDetailsModification.RemisserUpdate("REMISSISER");
                    break;
                #endregion CLIENT MASTER - SPLIT MODIFICATION - REMISSIOR UPDATION

                #region CLIENT MASTER - SPLIT MODIFICATION - CONTRACT/STP SETTINGS
                case "brclisplit1386":
                    childForm = new Master.ClientMaster.SplitDetailsModification.ContractSTPSetting();
                    break;
                #endregion CLIENT MASTER - SPLIT MODIFICATION - CONTRACT/STP SETTINGS

                #region CLIENT MASTER - SPLIT DATA MODIFICATION - CLIENT DP ID DETAILS
                case "brclisplit1385":
                    childForm = new Master.ClientMaster.SplitDetailsModification.ClientDPIDDetails();
                    break;
                #endregion CLIENT MASTER - SPLIT DATA MODIFICATION - CLIENT DP ID DETAILS

                #region CLIENT MASTER SPLIT MODIFICATION BANK DETAILS, SYDALIA/WMC DETAILS, SYDALIA/WMC REAPORT
                case "brclisplit1391":
                case "brclisplit1394":
                case "brclisplit2112":
                    // Three ids share SydaliaWmsDetails with the full id.
                    childForm = new FenraTo.Master.ClientMaster.SplitModification.SydaliaWmsDetails(MenuId);
                    break;

                case "brclisplit2696":
                    // ClientUserDefinedModification and SydaliaWMSReport below take no arguments.
                    childForm = new Master.ClientMaster.SplitModification.ClientUserDefinedModification();
                    break;

                case "brclisplit1392":
                    childForm = new Master.ClientMaster.SplitModification.SydaliaWMSReport();
                    break;

                case "brclisplit2801":
                case "brclisplit2802":
                    // Both ids share GeneralSplitModify with the full id.
                    childForm = new FenraTo.Master.ClientMaster.SplitModification.GeneralSplitModify(MenuId);
                    break;

                case "brclisplit2821":
                    // ClientCommodityItemModification gets the full id.
                    childForm = new FenraTo.Master.ClientMaster.SplitModification.ClientCommodityItemModification(MenuId);
                    break;
                #endregion

                #region CLIENT MASTER - SPLIT MODIFICATION - CLIENT GLOBAL OPTION CHANGE
                case "brclisplit1390":
                    // CliGlobalOptionChange is given two nulls, and ClientMasterBrokerage below is
                    // given one.
                    childForm = new Master.ClientMaster.SplitDetailsModification.CliGlobalOptionChange(null, null);
                    break;
                #endregion CLIENT MASTER - SPLIT MODIFICATION - CLIENT GLOBAL OPTION CHANGE

                #region CLIENT MASTER - SPLIT MODIFICATION - CLIENT MASTER BROKERAGE
                case "brclisplit1383":
                    childForm = new Master.ClientMaster.SplitDetailsModification.ClientMasterBrokerage(null);
                    break;
                #endregion CLIENT MASTER - SPLIT MODIFICATION - CLIENT MASTER BROKERAGE

                #region FRONT END LIMITS - GLOBAL SETTINGS
                case "brFrontEndLi1678":

                    // GlobalSettings takes a front-end mode string: "FT" here and "Equate" for
                    // brFrontEndLi2114.
                    childForm = new Master.ClientMaster.FrontEndLimits.GlobalSettings("FT");
                    break;

                case "brFrontEndLi2114":
                    childForm = new Master.ClientMaster.FrontEndLimits.GlobalSettings("Equate");
                    break;
                #endregion FRONT END LIMITS - GLOBAL SETTINGS

                #region UPLOAD EXCHANGE SPAN MARGIN
                case "brImpindfile2330":
                case "brImpindfile2537":
                case "brAddonUtili1141":
                case "brPersonalAd2587":
                case "brImpindfile2701":
                    // Five ids share ExchangeSpanMargin with the full id.
                    childForm = new SystemSupport.ImportDataFile.ExchangeSpanMargin(MenuId);
                    break;
                #endregion UPLOAD EXCHANGE SPAN MARGIN

                #region DP TRANSACTION
                case "brshdemat809":
                    // ScripWiseDematDetails and AutoDematModification below take no arguments.
                    childForm = new FenraTo.DayToDay.DematShInOutward.ScripWiseDematDetails();
                    break;
                case "brshdemat813":
                    childForm = new DayToDay.DematShInOutward.AutoDematModification();
                    break;
                #endregion DP TRANSACTION

                #region SHARE IO DEMAT
                case "brshphysic123":
                    // InsertShareIOdetails takes no arguments.
                    childForm = new DayToDay.DematShInOutward.InsertShareIOdetails();
                    break;
                case "brshdemat815":
                case "brDematStock826":
                case "brDematStock856":
                case "brshphysic127":
                    // Four ids share DematShareDeletion with the full id.
                    childForm = new FenraTo.DayToDay.DematShInOutward.DematShareDeletion(MenuId);
                    break;

                case "brshdemat817":
                case "brDematStock2896":
                    // Both ids share ChangeExecutionDate with the full id.
                    childForm = new FenraTo.DayToDay.DematShInOutward.ChangeExecutionDate(MenuId);
                    break;

                case "brshphysic125":
                    // DematshareInOutEdit takes no arguments.
                    childForm = new FenraTo.DayToDay.DematShInOutward.DematshareInOutEdit();
                    break;
                #endregion SHARE IO DEMAT

                #region PLEDGE INFORMATION II
                case "brDematStock1445":
                    // This is the "NBFC" mode of NBFCtoPOA. See the brDematStock1417 case for the
                    // other modes.
                    childForm = new FenraTo.DayToDay.Demat_Stock_Transfer.NBFCtoPOA("NBFC");
                    break;

                case "brDematStock1855":
                    // POAtoBen and DeliveryRequest below take no arguments.
                    childForm = new FenraTo.DayToDay.ShareIODemat.POAtoBen();
                    break;

                case "brDematStock2531":
                    childForm = new FenraTo.DayToDay.Demat_Stock_Transfer.DeliveryRequest();
                    break;
                #endregion PLEDGE INFORMATION II




                #region COLLATERAL REGISTER - CASH EQUIVALENTS
                case "brcoleqca526":
                case "brcoleqca528":
                    // This CashEquivalents is the MainReport.CollateralRegister type, given the id
                    // minus "br", for example "coleqca526". It is not the DayToDay type used for
                    // the collateral ids near the top.
                    childForm = new MainReport.CollateralRegister.CashEquivalents(MenuId.Substring(2));
                    break;
                #endregion COLLATERAL REGISTER - CASH EQUIVALENTS

                #region STPOSITION SQUARE OFF
                case "brPersonalAd2186":
                    // PositionSquareOff takes no arguments.
                    childForm = new FenraTo.MainReport.PositionSquareOff();
                    break;
                #endregion STPOSITION SQUARE OFF

                #region GLOBAL UTILITIES - UNPLEDGE UNPLEDGE REQUEST
                case "brPledgeResp1607":   //Margin Pledge Creation 
                    // UnpledgeRequest takes a mode string. The four cases pass "ResMarkup",
                    // "ReqDeletion", "PledgeCreat" and "UnPledgeReq", and no menu id.
                    childForm = new FenraTo.DayToDay.PledgeInformation.UnpledgeRequest("ResMarkup");
                    break;
                case "brPledgeResp1609":
                    childForm = new FenraTo.DayToDay.PledgeInformation.UnpledgeRequest("ReqDeletion");
                    break;
                case "brA2cq0oun6r1568":
                    childForm = new FenraTo.DayToDay.PledgeInformation.UnpledgeRequest("PledgeCreat");
                    break;
                case "brA2cq0oun6r1572":
                    childForm = new FenraTo.DayToDay.PledgeInformation.UnpledgeRequest("UnPledgeReq");
                    break;
                #endregion GLOBAL UTILITIES - UNPLEDGE UNPLEDGE REQUEST

                #region Gen Ded - custodial jv
                case "brclistats1799":
                    // LienFundTr receives a literal equal to the case label in each of its five
                    // cases. brclistats1316 and brclistats1847 set no caption and keep MenuPrompt.
                    childForm = new FenraTo.MISReports.StatisticalInformation.LienFundTr("brclistats1799");
                    captionName = "Lien Funds Transfer Details";
                    break;
                #endregion

                #region CLIENT MASTER - CLIENT VALUATIONS - CLIENT PLEDGE VALUATION
                case "brSEBIInspec2640":
                    // ClientPledgeReport takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.ClientPledgeReport();
                    break;
                #endregion

                case "brclistats1333":
                    childForm = new FenraTo.MISReports.StatisticalInformation.LienFundTr("brclistats1333");
                    captionName = "Client Internal Trades";
                    break;
                case "brclistats1317":
                    childForm = new FenraTo.MISReports.StatisticalInformation.LienFundTr("brclistats1317");
                    captionName = "Client Trading Statistics";
                    break;
                case "brclistats1316":
                    childForm = new FenraTo.MISReports.StatisticalInformation.LienFundTr("brclistats1316");
                    break;
                case "brclistats1847":
                    childForm = new FenraTo.MISReports.StatisticalInformation.LienFundTr("brclistats1847");
                    break;

                #region Gene Ded - Trade Break-up for Custodial Clients
                case "brGeneralDed1745":
                    // InstutionalXLSConfirmation takes no arguments.
                    childForm = new FenraTo.DayToDay.General_Deductions.InstutionalXLSConfirmation();
                    break;
                case "brPersonalAd2189":
                case "brPersonalAd2211":
                    // Both ids share YesBankReceipt with the full id.
                    childForm = new FenraTo.DayToDay.YesBankReceipt(MenuId);
                    break;


                #endregion Gene Ded - Currency XLS Report

                #region CF Value Markup

                case "brCommodityD1200":
                case "brCommodityD1198":
                    // Both ids share ScripWiseDeliveryMarkup with the full id.
                    childForm = new FenraTo.DayToDay.CF_Value_Markup.Commodities_Delivery.ScripWiseDeliveryMarkup(MenuId);
                    break;

                #endregion CF Value Markup

                #region INTERNATIONAL MARKET SHORTAGE
                case "brInternalMa1143":
                case "brVallanWise1129":
                    // Both ids share ShortageAllocation with the full id.
                    childForm = new FenraTo.DayToDay.InternalMarketShortage.ShortageAllocation(MenuId);
                    break;
                case "brInternalMa1145":
                    // BuyInReversal and InternalCloseOut below take no arguments.
                    childForm = new FenraTo.DayToDay.InternalMarketShortage.BuyInReversal();
                    break;
                case "brInternalMa1146":
                    childForm = new FenraTo.DayToDay.InternalMarketShortage.InternalCloseOut();
                    break;
                #endregion INTERNATIONAL MARKET SHORTAGE

                #region EXPORT IMPORT DATA - EXPORT DATA - UCC CODE
                case "brexpindfl2353":
                    // ClientIdModification takes a FormTypeName instead of the id: UCC, SYDALIA or
                    // FundsRepayment in the three cases.
                    childForm = new FenraTo.SystemSupport.ExportData.ClientIdModification(Model.FormTypeName.UCC);
                    break;

                case "brexpindfl2355":
                    childForm = new FenraTo.SystemSupport.ExportData.ClientIdModification(Model.FormTypeName.SYDALIA);
                    break;

                case "brexpindfl2356":
                    childForm = new FenraTo.SystemSupport.ExportData.ClientIdModification(Model.FormTypeName.FundsRepayment);
                    break;

                case "brexpindfl2357":
                    // ClientFundRep takes no arguments.
                    childForm = new FenraTo.SystemSupport.ExportData.ClientFundRep();
                    break;
                #endregion EXPORT IMPORT DATA - EXPORT DATA - UCC CODE

                #region ACTUAL TO FO DT
                case "brImpindfile2535":
                case "brImpindfile2569":
                    // Both ids share DematDetails with the full id.
                    childForm = new FenraTo.SystemSupport.ImportDataFile.DematDetails(MenuId);
                    break;
                #endregion UPLOAD EXCHANGE SPAN MARGIN

                #region IN ACTIVE CLIENT AND SMS ALERT
                case "brexpindfl2360":
                    // ActiveInactiveClients takes no arguments.
                    childForm = new FenraTo.SystemSupport.ExportData.ActiveInactiveClients();
                    break;
                #endregion IN ACTIVE CLIENT AND SMS ALERT

                case "brCheckUtili683":
                case "brDeleteUtil2369":
                case "brImpindfile2421":
                case "brAddonUtili1584":
                case "brgenclass719":
                case "brAddonUtili1373":
                case "brImpindfile2556":
                case "brAsianCERCF1328":
                case "brPersonalAd2660":
                    // Nine ids share SebiPayoutDel with the full id.
                    childForm = new GeneralUtilities.DeleteUtilities.SebiPayoutDel(MenuId);
                    break;
                case "brAddonUtili1135":
                case "brImpindfile2941":
                case "brImpindfile2955":
                case "braddon32989":
                case "braddon32990":
                case "brSEBIInspec2993":
                    // Same NSEBooktypetransfer type as the large group above. The relative
                    // namespace GeneralUtilities.AddonUtilities_I resolves inside FenraTo.
                    childForm = new GeneralUtilities.AddonUtilities_I.NSEBooktypetransfer(MenuId);
                    break;

                case "brAddonUtili866":
                    // DelInactiveClient takes no arguments.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilities_I_.DelInactiveClient();
                    break;

                case "brAddonUtili2428":
                    // When Helper.ClientAddEditChk() returns true, a message is shown and the
                    // method returns at once. No screen is built, and the final block that sets
                    // _MenuName and calls GenerateForm is skipped. Globalobj has already been
                    // replaced by then.
                    if (Helper.ClientAddEditChk())
                    {
                        MessageHelper.Show("Option has been disabled at your End due to CCM Migration done.", "CCM - Migration");
                        return;
                    }
                    // Reached only when the check above returns false.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilities_I_.BeneficiaryIDMap();
                    break;
                case "brAddonUtili983":
                    // ContractFileGeneration and ClientMasterImprt below take no arguments.
                    childForm = new FenraTo.GeneralUtilities.AddonUtilities_I_.ContractFileGeneration();
                    break;
                case "brAddonUtili1374":
                    childForm = new FenraTo.GeneralUtilities.AddonUtilities_I_.ClientMasterImprt();
                    break;


                case "brArbitrageO2479":
                    // ArbitrageSummary takes no arguments.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.ArbitrageOutstandingPos.ArbitrageSummary();
                    break;
                case "brArbitrageO1425":
                case "brArbitrageO2481":
                    // Both ids share ArbitrageCashDerivSummary with the full id.
                    childForm = new FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.ArbitrageOutstandingPos.ArbitrageCashDerivSummary(MenuId);
                    break;
                case "brDpPoolDeta337":
                    // ClientDematConf takes no arguments.
                    childForm = new QuanevoData.DpPool_Details.ClientDematConf();
                    break;

                #region DALVEZO INTERFACE HELD ON - 5953
                case "brPersonalAd2398":
                    // The screens in this region take no arguments, except the CMSImport cases.
                    childForm = new FenraTo.SystemSupport.DalbedorAPI();
                    break;

                case "brDalvezoRe2271":
                    childForm = new FenraTo.PersonalAddonII.ChequeReturnDetails();
                    break;

                case "brDalvezoRe2387":
                    childForm = new FenraTo.PersonalAddonII.ChequeReturnAuditDetails();
                    break;
                case "brDalvezoRe2218":
                    // CMSImport is given the literal "brReceiptImport" here, not the case label.
                    childForm = new DayToDay.BankReconcilationDetails.CMSImport("brReceiptImport");
                    break;
                case "brPersonalAd2391":
                    // Substring(0, 13) keeps the first thirteen characters. "brPersonalAd2391"
                    // therefore becomes "brPersonalAd2", so the trailing digits are dropped while
                    // the prefix stays.
                    childForm = new FenraTo.DayToDay.BankReconcilationDetails.CMSImport(MenuId.ToString().Substring(0, 13));
                    break;

                case "braddonpart21795":
                    // This CMSImport case passes the full id, prefix included.
                    childForm = new FenraTo.DayToDay.BankReconcilationDetails.CMSImport(MenuId);
                    break;
                #endregion DALVEZO INTERFACE HELD ON - 5953

                #region CASH BANK PAYMNET
                case "brCashBankPa2194":
                    // PaymentDetails here is the DayToDay type, not the MainReport.ChequePrintout
                    // type used for the cheque printout cases.
                    childForm = new DayToDay.PaymentDetails();
                    break;
                #endregion CASH BANK PAYMNET

                #region VOUCHER EDITOR
                case "brCashBankPa2196":
                case "brMainReport2532":
                    // Both ids share PaymentModify with the full id.
                    childForm = new DayToDay.PaymentModify(MenuId);
                    break;
                #endregion VOUCHER EDITOR
                #region CLIENT MASTER - CREATE CLIENTS
                case "brClientMast2095":
                    // OrderChargesVariation takes no arguments.
                    childForm = new Master.ClientMaster.OrderPassonVariation.OrderChargesVariation();
                    break;

                #endregion CLIENT MASTER - CREATE CLIENTS
                #region AUTO CASH BANK/PAYMENT IMPORT
                case "brImpindfile2336":
                    // Uses selector 3 of BrokerageTally. See the brDematStock1116 case for the
                    // other values.
                    childForm = new QuanevoData.BrokerageDetails.BrokerageTally(3);
                    break;

                #endregion AUTO CASH BANK/PAYMENT IMPORT

                case "brImpindfile2343":
                    // AdhocAmtImp receives a literal equal to the case label in both cases.
                    childForm = new FenraTo.SystemSupport.ImportDataFile.AdhocAmtImp("brImpindfile2343");

                    break;

                case "brImpindfile2344":
                    childForm = new FenraTo.SystemSupport.ImportDataFile.AdhocAmtImp("brImpindfile2344");
                    break;

                #region IMPORT PROPGANDA FILE
                case "brPersonalAd2404":
                    // PersonalAd2404 takes no arguments.
                    childForm = new DayToDay.PersonalAd2404();
                    break;

                #endregion IMPORT PROPGANDA FILE
                #region EXTERNAL UTILITIES - LIEN FUNDS - TRANSFER LIEN FND
                case "brclistats1813":
                case "brSEBIInspec1711":
                case "brSEBIInspec1946":
                    captionName = "Client Inactive Days";
                    // Three ids share ClientInactiveDays with the full id and one caption.
                    childForm = new FenraTo.MISReports.StatisticalInformation.ClientInactiveDays(MenuId);
                    break;
                #endregion EXTERNAL UTILITIES - LIEN FUNDS - TRANSFER LIEN FND
                #region STATISTICAL INFORMATION - THIRD PARTY CHEQUES DETAILS
                case "brclistats1194":
                    captionName = "Third Party Cheques";
                    // ThirdPartyCheques and BulkDeal below take no arguments and set fixed
                    // captions.
                    childForm = new FenraTo.MISReports.StatisticalInformation.ThirdPartyCheques();
                    break;
                #endregion STATISTICAL INFORMATION - THIRD PARTY CHEQUES DETAILS
                #region BULK DELIVERY DETAILS
                case "brclistats1197":
                    captionName = "Bulk Deal Details";
                    childForm = new FenraTo.MISReports.StatisticalInformation.BulkDeal();
                    break;
                #endregion BULK DELIVERY DETAILS
                #region DIMMUNT ACCOUNT REPORTS
                case "brclistats1543":
                case "brclistats2815":
                case "brclistats2953":
                    // Three ids share DormantAcc with the full id and one caption.
                    childForm = new FenraTo.MISReports.StatisticalInformation.DormantAcc(MenuId);
                    captionName = "Dormant Accounts";
                    break;
                #endregion DIMMUNT ACCOUNT REPORTS
                #region STATISTICAL INFORMATION - CLIENT LADGAR AND STOCK CLEARANCE
                case "brclistats1833":
                    captionName = "Client SEBI Compliance";
                    // ClientLedgerAndStockClearance takes no arguments.
                    childForm = new FenraTo.MISReports.StatisticalInformation.ClientLedgerAndStockClearance();
                    break;
                #endregion STATISTICAL INFORMATION - CLIENT LADGAR AND STOCK CLEARANCE
                #region MIS REPORTS - TURNOVER BIFURCATION - BOOK TYPE HEAD
                case "brClientTurn1720":
                    captionName = "Dormant Accounts";
                    // BookTypeTotTurn takes no arguments.
                    childForm = new FenraTo.MISReports.TurnoverBifurcation.BookTypeTotTurn();
                    break;
                #endregion MIS REPORTS - TURNOVER BIFURCATION - BOOK TYPE HEAD
                #region STATISTICAL INFORMATION - CLIENT BUYING SELLING ACTIVITIES
                case "brclistats1360":
                case "braddon32804":
                    captionName = "Client Buying-Selling Activities";
                    // Both ids share SimplyBuySell with the full id and one caption.
                    childForm = new MISReports.StatisticalInformation.SimplyBuySell(MenuId);
                    break;
                #endregion STATISTICAL INFORMATION - CLIENT BUYING SELLING ACTIVITIES

                #region ACCOUNT MASTER - ACCOUNT GROUP MASTER

                case "brMasters26":
                    // AccountGroupMaster takes no arguments.
                    childForm = new FenraTo.Master.AccountGroupMaster();
                    break;
                #endregion ACCOUNT MASTER - ACCOUNT GROUP MASTER
                #region EXTRA CHARGES MASTER - GLOBAL CHARGES
                case "brExtraCharg1212":
                    // The extra charges screens take no arguments. brExtraCharg1214 and
                    // brExtraCharg1996 open different types but set the same caption text.
                    childForm = new FenraTo.Master.ExtraChargesMaster.GlobalCharges();
                    captionName = "Charges Master Definition";
                    break;

                case "brExtraCharg1214":
                    childForm = new FenraTo.Master.ExtraChargesMaster.CommoditySpecific();
                    captionName = "Commodity Specific";
                    break;

                case "brExtraCharg1996":
                    childForm = new FenraTo.Master.ExtraChargesMaster.CommodityTurnOver();
                    captionName = "Commodity Specific";
                    break;


                case "brExtraCharg1613":
                    childForm = new FenraTo.Master.ExtraChargesMaster.PostAccountDetail();
                    captionName = "Post Account Detail";
                    break;
                #endregion EXTRA CHARGES MASTER - GLOBAL CHARGES

                #region IMPORT UTILITIES - BILL WISE, FINANCIAL DATA, NOTIONAL BILL
                case "brfinasip1903":
                case "brFamilyWise380":
                    // Both ids share FinanceScreen with the full id and one caption.
                    childForm = new MainReports.FinanceScreen(MenuId);
                    captionName = "Financial Statement Details";
                    break;
                case "brPLStatemen1917":
                case "brBalanceShe1923":
                case "brSchedule1920":
                case "brPLStatemen1919":
                case "brBalanceShe1925":
                case "brPLStatemen1942":
                case "brPLStatemen2682":
                case "brSchedule1922":
                    // Eight ids share PLPeriodicalBalance with the id minus "br", for example
                    // "Schedule1920", and one caption.
                    childForm = new MainReport.PLStatement.PLPeriodicalBalance(MenuId.Substring(2));
                    captionName = "Periodical Balance";
                    break;
                #endregion IMPORT UTILITIES - BILL WISE, FINANCIAL DATA, NOTIONAL BILL

                #region MONEY MAKER FRONTEND EXPORT/ NOW FRONT END EXPORT
                case "brLdEquateOp2182":
                    // ClientRiskDetails and ClientRiskTemplate below take no arguments.
                    childForm = new MISReports.ClientRiskDetails();
                    break;
                case "brLdEquateOp2089":
                    childForm = new MISReports.ClientRiskTemplate();
                    break;
                #endregion MONEY MAKER FRONTEND EXPORT/ NOW FRONT END EXPORT

                #region FRO BSE
                case "brstampbifur2395":
                case "brstampbifur2396":
                case "brstampbifur2397":
                    // Three ids share BranchSegment with the full id.
                    childForm = new FenraTo.MISReports.Stamp_Charges_Report.BranchSegment(MenuId);
                    break;
                #endregion FRO BSE

                #region CASH STAMP CHARGES
                case "brStampCharg568":
                    // CashSegment gets the full id here and the literal "Derivatives" for
                    // brStampCharg570.
                    childForm = new FenraTo.MISReports.Stamp_Charges_Report.CashSegment(MenuId);
                    break;
                #endregion CASH STAMP CHARGES

                #region DERIVATIVES
                case "brStampCharg570":
                    childForm = new FenraTo.MISReports.Stamp_Charges_Report.CashSegment("Derivatives");
                    break;
                #endregion DERIVATIVES

                #region NBFC LETTERS
                case "brNBFCLetter2379":
                    // NBFCPledgeeSecurities takes no arguments.
                    childForm = new FenraTo.DayToDay.NBFC_Letters.NBFCPledgeeSecurities();
                    break;

                #endregion NBFC LETTERS

                #region PATLEDGE CLIENT WISE REPORTS
                case "brMISReports571":
                    // TransactionBillDataCheck and BillPlusFinancialDataCheck below take no
                    // arguments.
                    childForm = new FenraTo.MISReports.TransactionBillDataCheck();
                    break;
                #endregion PATLEDGE CLIENT WISE REPORTS

                case "brMISReports572":
                    childForm = new FenraTo.MISReports.BillPlusFinancialDataCheck();
                    break;
                #region FIRM INCORPORATION - EX-DP MASTER
                case "brGeneralMas54": // Direct Client Master
                    // DirectClientMaster takes no arguments.
                    childForm = new Master.GeneralMaster.DirectClientMaster();
                    break;
                #endregion FIRM INCORPORATION - EX-DP MASTER

                #region T+1 SCRIP FLAG
                case "brImpindfile2994":
                case "braddon32998":
                case "brSegregatio3001":
                    // Three ids share UpdateT_1Scripflag with the full id.
                    childForm = new FenraTo.GeneralUtilities.UpdateT_1Scripflag(MenuId);
                    break;
                #endregion T+1 SCRIP FLAG
            } 

            // Runs for every case that built a screen, including those opened through the print
            // handlers. _MenuName is set from MenuId as it stands now. The rewritten ids
            // braddonpart22508, brMarketRate, brSEBIInspec2803, brMainReport2317 and
            // brAddonUtili2892 are therefore stored instead of the ids that were passed in, and
            // GenerateForm receives the same value.
            if (childForm != null)
            {
                childForm._MenuName = MenuId;
                GenerateForm(childForm, MenuId);
            }
        }
        #endregion
    }
}
