// Stand-in, not the report server: the report classes the screens print through (callers
// set their Parameters and hand them to ReportModel), and the report resources they read. Their layouts belong to
// the report server, which is not part of this repository and is not rebuilt; creating one throws
// NotSupportedException.
namespace FenraTo.Web.Reports
{
    public class BasketTradeRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public BasketTradeRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CBankSmaryDaily : DevExpress.XtraReports.UI.XtraReport
    {
        public CBankSmaryDaily() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CBankSummaryRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public CBankSummaryRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientATGSDerRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientATGSDerRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientATGSRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientATGSRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CourierRegister : DevExpress.XtraReports.UI.XtraReport
    {
        public CourierRegister() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class EmailLogRegister : DevExpress.XtraReports.UI.XtraReport
    {
        public EmailLogRegister() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class MonthBreakupBalance : DevExpress.XtraReports.UI.XtraReport
    {
        public MonthBreakupBalance() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NBFCControlSheetRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public NBFCControlSheetRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NBFCReg : DevExpress.XtraReports.UI.XtraReport
    {
        public NBFCReg() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NotionalReg : DevExpress.XtraReports.UI.XtraReport
    {
        public NotionalReg() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PeriodicalPL : DevExpress.XtraReports.UI.XtraReport
    {
        public PeriodicalPL() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PledgeReg : DevExpress.XtraReports.UI.XtraReport
    {
        public PledgeReg() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PreviousTodayComparisionRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public PreviousTodayComparisionRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptFinLedger : DevExpress.XtraReports.UI.XtraReport
    {
        public RptFinLedger() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptFinLedger_Galvinia : DevExpress.XtraReports.UI.XtraReport
    {
        public RptFinLedger_Galvinia() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptStockReg : DevExpress.XtraReports.UI.XtraReport
    {
        public RptStockReg() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class STTClientSummary : DevExpress.XtraReports.UI.XtraReport
    {
        public STTClientSummary() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ShareRegNormalWRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ShareRegNormalWRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SmsLogRegister : DevExpress.XtraReports.UI.XtraReport
    {
        public SmsLogRegister() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SpanMarginClientRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public SpanMarginClientRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.MainReport
{
    public class CBCheckerMakerReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CBCheckerMakerReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CBankStatementReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CBankStatementReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashBankLogWReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CashBankLogWReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class JournalRegReport : DevExpress.XtraReports.UI.XtraReport
    {
        public JournalRegReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.Dp_Pool_Details
{
    public class CashEquivalentsRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public CashEquivalentsRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DematSharesRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public DematSharesRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web
{
    public class CurrForthcoming : DevExpress.XtraReports.UI.XtraReport
    {
        public CurrForthcoming() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ExchBreakup : DevExpress.XtraReports.UI.XtraReport
    {
        public ExchBreakup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RepContractReg : DevExpress.XtraReports.UI.XtraReport
    {
        public RepContractReg() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TrialBalance : DevExpress.XtraReports.UI.XtraReport
    {
        public TrialBalance() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TrialBalance2 : DevExpress.XtraReports.UI.XtraReport
    {
        public TrialBalance2() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports
{
    public static class Resource
    {
        /// <summary>
        /// Reading this property throws NotSupportedException in this stub, before any text comes
        /// back, whereas the real resource class returns the stored string, so any screen that
        /// reads it fails here even if it never creates a report.
        /// </summary>
        public static string STTSearchClient { get { throw new System.NotSupportedException(BLL.StandIn.Message); } }
    }
}

// Master screens
namespace FenraTo.Web.Reports
{
    public class AMLProfileMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public AMLProfileMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BankMasterReport : DevExpress.XtraReports.UI.XtraReport
    {
        public BankMasterReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BrokerageSharingReport : DevExpress.XtraReports.UI.XtraReport
    {
        public BrokerageSharingReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CTCLTerminalActiveReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CTCLTerminalActiveReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CTCLTerminalMasterReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CTCLTerminalMasterReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CarryForwardBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CarryForwardBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashCompanyMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public CashCompanyMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ChequeBookReport : DevExpress.XtraReports.UI.XtraReport
    {
        public ChequeBookReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientScripBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientScripBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CommoditySpecific : DevExpress.XtraReports.UI.XtraReport
    {
        public CommoditySpecific() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ConsolidatedScripBrokerage : DevExpress.XtraReports.UI.XtraReport
    {
        public ConsolidatedScripBrokerage() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DeliveryBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public DeliveryBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DirectClientMReport : DevExpress.XtraReports.UI.XtraReport
    {
        public DirectClientMReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DirectClientMasterReport : DevExpress.XtraReports.UI.XtraReport
    {
        public DirectClientMasterReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class EmailFaxReport : DevExpress.XtraReports.UI.XtraReport
    {
        public EmailFaxReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class FamilyMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public FamilyMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ISINReport : DevExpress.XtraReports.UI.XtraReport
    {
        public ISINReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class InstrumentMatReport : DevExpress.XtraReports.UI.XtraReport
    {
        public InstrumentMatReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NarrationMastReport : DevExpress.XtraReports.UI.XtraReport
    {
        public NarrationMastReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NormalBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public NormalBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class OpeningBalReport : DevExpress.XtraReports.UI.XtraReport
    {
        public OpeningBalReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class OptionWriterBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public OptionWriterBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class POAIDMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public POAIDMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PledgeeMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public PledgeeMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SetupAccountsReport : DevExpress.XtraReports.UI.XtraReport
    {
        public SetupAccountsReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SlipBookReport : DevExpress.XtraReports.UI.XtraReport
    {
        public SlipBookReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TerminalBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public TerminalBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TerminalMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public TerminalMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TurnOverBrokerageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public TurnOverBrokerageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports
{
    public class ACECommodity : DevExpress.XtraReports.UI.XtraReport
    {
        public ACECommodity() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ActualDematDataRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ActualDematDataRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ActualProLossRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public ActualProLossRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ArbitrageSumm : DevExpress.XtraReports.UI.XtraReport
    {
        public ArbitrageSumm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BeneficiaryDetails : DevExpress.XtraReports.UI.XtraReport
    {
        public BeneficiaryDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BeneficiaryHolding : DevExpress.XtraReports.UI.XtraReport
    {
        public BeneficiaryHolding() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BeneficiaryPOAStocksReport : DevExpress.XtraReports.UI.XtraReport
    {
        public BeneficiaryPOAStocksReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BillLedgerRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public BillLedgerRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BillSummary : DevExpress.XtraReports.UI.XtraReport
    {
        public BillSummary() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BSECashContract : DevExpress.XtraReports.UI.XtraReport
    {
        public BSECashContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BSEFutureContract : DevExpress.XtraReports.UI.XtraReport
    {
        public BSEFutureContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BSEM_MutualContract : DevExpress.XtraReports.UI.XtraReport
    {
        public BSEM_MutualContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BusinessVolumeRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public BusinessVolumeRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CALTATRAContract : DevExpress.XtraReports.UI.XtraReport
    {
        public CALTATRAContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CALTATRACurrencyContractNew : DevExpress.XtraReports.UI.XtraReport
    {
        public CALTATRACurrencyContractNew() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CALTATRADerivativesContract : DevExpress.XtraReports.UI.XtraReport
    {
        public CALTATRADerivativesContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashB : DevExpress.XtraReports.UI.XtraReport
    {
        public CashB() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientDeliSpecValCashHIFI : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientDeliSpecValCashHIFI() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientDeliSpecValCashSegRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientDeliSpecValCashSegRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ConsolidatedContract : DevExpress.XtraReports.UI.XtraReport
    {
        public ConsolidatedContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ControlStatementReport : DevExpress.XtraReports.UI.XtraReport
    {
        public ControlStatementReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ControlStatementReportDetl : DevExpress.XtraReports.UI.XtraReport
    {
        public ControlStatementReportDetl() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CrossMonth : DevExpress.XtraReports.UI.XtraReport
    {
        public CrossMonth() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DailyCumulCompairRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public DailyCumulCompairRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DailyTransactionSumm : DevExpress.XtraReports.UI.XtraReport
    {
        public DailyTransactionSumm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DELBROK : DevExpress.XtraReports.UI.XtraReport
    {
        public DELBROK() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DematStockAgeing : DevExpress.XtraReports.UI.XtraReport
    {
        public DematStockAgeing() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DervSegCostBase : DevExpress.XtraReports.UI.XtraReport
    {
        public DervSegCostBase() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DevWiseTurn : DevExpress.XtraReports.UI.XtraReport
    {
        public DevWiseTurn() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DrCrNoteVoucher : DevExpress.XtraReports.UI.XtraReport
    {
        public DrCrNoteVoucher() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DuplicateID : DevExpress.XtraReports.UI.XtraReport
    {
        public DuplicateID() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class EarlyPayInLetterRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public EarlyPayInLetterRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class EarlyPayInRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public EarlyPayInRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ExchangeWiseObligation : DevExpress.XtraReports.UI.XtraReport
    {
        public ExchangeWiseObligation() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ExciseTaxPayRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public ExciseTaxPayRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ExtraChargesLevies : DevExpress.XtraReports.UI.XtraReport
    {
        public ExtraChargesLevies() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class FinanceBill : DevExpress.XtraReports.UI.XtraReport
    {
        public FinanceBill() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class FONOPL : DevExpress.XtraReports.UI.XtraReport
    {
        public FONOPL() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class Form10DB : DevExpress.XtraReports.UI.XtraReport
    {
        public Form10DB() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class GroupAuditRep : DevExpress.XtraReports.UI.XtraReport
    {
        public GroupAuditRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class GroupProfileRept : DevExpress.XtraReports.UI.XtraReport
    {
        public GroupProfileRept() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class HighChequeDep : DevExpress.XtraReports.UI.XtraReport
    {
        public HighChequeDep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ICEXContract : DevExpress.XtraReports.UI.XtraReport
    {
        public ICEXContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class InstrumentTurn : DevExpress.XtraReports.UI.XtraReport
    {
        public InstrumentTurn() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class InvoiceGST : DevExpress.XtraReports.UI.XtraReport
    {
        public InvoiceGST() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ITDetlRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ITDetlRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ITSummRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ITSummRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class JournalPrint : DevExpress.XtraReports.UI.XtraReport
    {
        public JournalPrint() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class MarginDeclStatus : DevExpress.XtraReports.UI.XtraReport
    {
        public MarginDeclStatus() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class MarginDeclStatus_GALVINIA : DevExpress.XtraReports.UI.XtraReport
    {
        public MarginDeclStatus_GALVINIA() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class MarginMoneyRep : DevExpress.XtraReports.UI.XtraReport
    {
        public MarginMoneyRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class MultiFirmTrial : DevExpress.XtraReports.UI.XtraReport
    {
        public MultiFirmTrial() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NBCStockStmt : DevExpress.XtraReports.UI.XtraReport
    {
        public NBCStockStmt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NbfcReport : DevExpress.XtraReports.UI.XtraReport
    {
        public NbfcReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NCDXCommodities : DevExpress.XtraReports.UI.XtraReport
    {
        public NCDXCommodities() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NCDXContract_Britevan : DevExpress.XtraReports.UI.XtraReport
    {
        public NCDXContract_Britevan() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NMCEContract : DevExpress.XtraReports.UI.XtraReport
    {
        public NMCEContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NormalInsClient : DevExpress.XtraReports.UI.XtraReport
    {
        public NormalInsClient() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NormalInstRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public NormalInstRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NormalInterDeporitoryRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public NormalInterDeporitoryRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NSECashContract : DevExpress.XtraReports.UI.XtraReport
    {
        public NSECashContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NSECurrencyContract : DevExpress.XtraReports.UI.XtraReport
    {
        public NSECurrencyContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NSEFutureContract : DevExpress.XtraReports.UI.XtraReport
    {
        public NSEFutureContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NSELSPOTContract : DevExpress.XtraReports.UI.XtraReport
    {
        public NSELSPOTContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NSEM_MutualContract : DevExpress.XtraReports.UI.XtraReport
    {
        public NSEM_MutualContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class OraProfileRep : DevExpress.XtraReports.UI.XtraReport
    {
        public OraProfileRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PayoutDeliveryInstructionRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public PayoutDeliveryInstructionRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PayoutWrongInstruction : DevExpress.XtraReports.UI.XtraReport
    {
        public PayoutWrongInstruction() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PoolDematConf : DevExpress.XtraReports.UI.XtraReport
    {
        public PoolDematConf() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PoolDematConf_Galvinia : DevExpress.XtraReports.UI.XtraReport
    {
        public PoolDematConf_Galvinia() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PoolToPrincRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public PoolToPrincRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ProbableShortageReport : DevExpress.XtraReports.UI.XtraReport
    {
        public ProbableShortageReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ProfileAuditRept : DevExpress.XtraReports.UI.XtraReport
    {
        public ProfileAuditRept() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ProLossTransSegmentRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ProLossTransSegmentRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RestrictedPayoutInstructionRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public RestrictedPayoutInstructionRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTBulkDeal : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTBulkDeal() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptClientBrokerageSlabDetail_old : DevExpress.XtraReports.UI.XtraReport
    {
        public RptClientBrokerageSlabDetail_old() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTClientIDCreate : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTClientIDCreate() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTDormantAccount : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTDormantAccount() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTMissingPANDetails : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTMissingPANDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTSecuritiesFirm : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTSecuritiesFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptServicetaxPayble : DevExpress.XtraReports.UI.XtraReport
    {
        public RptServicetaxPayble() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptSubFinLedger : DevExpress.XtraReports.UI.XtraReport
    {
        public RptSubFinLedger() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTTradingStatistics : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTTradingStatistics() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptWeeklyLedgerEntire : DevExpress.XtraReports.UI.XtraReport
    {
        public RptWeeklyLedgerEntire() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptWeeklyLedgerEntire_GALVINIA : DevExpress.XtraReports.UI.XtraReport
    {
        public RptWeeklyLedgerEntire_GALVINIA() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SebiMTFRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public SebiMTFRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ShortageDeliveryReport : DevExpress.XtraReports.UI.XtraReport
    {
        public ShortageDeliveryReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ShortLongTermCapitalGains : DevExpress.XtraReports.UI.XtraReport
    {
        public ShortLongTermCapitalGains() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ShortLongTermSummRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ShortLongTermSummRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SLBM_BSE_Contract : DevExpress.XtraReports.UI.XtraReport
    {
        public SLBM_BSE_Contract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SLBMContract : DevExpress.XtraReports.UI.XtraReport
    {
        public SLBMContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class StocklimitviolationReport : DevExpress.XtraReports.UI.XtraReport
    {
        public StocklimitviolationReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class StockValuationRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public StockValuationRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class STTClientBreakUp : DevExpress.XtraReports.UI.XtraReport
    {
        public STTClientBreakUp() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class STTClientBreakUpDerv : DevExpress.XtraReports.UI.XtraReport
    {
        public STTClientBreakUpDerv() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class STTClientSummaryDerv : DevExpress.XtraReports.UI.XtraReport
    {
        public STTClientSummaryDerv() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TransactionBookWinRep : DevExpress.XtraReports.UI.XtraReport
    {
        public TransactionBookWinRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TransWiseBrokRep : DevExpress.XtraReports.UI.XtraReport
    {
        public TransWiseBrokRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TurnoverdetailsRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public TurnoverdetailsRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class UpFrontMargin : DevExpress.XtraReports.UI.XtraReport
    {
        public UpFrontMargin() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class USEContract : DevExpress.XtraReports.UI.XtraReport
    {
        public USEContract() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class UserDetailAuditRep : DevExpress.XtraReports.UI.XtraReport
    {
        public UserDetailAuditRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class UserDetailRep : DevExpress.XtraReports.UI.XtraReport
    {
        public UserDetailRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class UserLogOnRep : DevExpress.XtraReports.UI.XtraReport
    {
        public UserLogOnRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class VoucherPrint : DevExpress.XtraReports.UI.XtraReport
    {
        public VoucherPrint() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.Master
{
    public class DealerMasterReport : DevExpress.XtraReports.UI.XtraReport
    {
        public DealerMasterReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DPMASTER : DevExpress.XtraReports.UI.XtraReport
    {
        public DPMASTER() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.Master.CompanyMaster
{
    public class ArbitrageCashDerivRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public ArbitrageCashDerivRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DerivativeMarket : DevExpress.XtraReports.UI.XtraReport
    {
        public DerivativeMarket() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTFundsDeployment : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTFundsDeployment() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.Master.GeneralMaster
{
    public class HolidayMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public HolidayMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class InvestorGroupMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public InvestorGroupMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class NotesPrefixMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public NotesPrefixMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RiskProfileMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public RiskProfileMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.Master.GeneralMaster.BankMaster
{
    public class PaymentDetermination : DevExpress.XtraReports.UI.XtraReport
    {
        public PaymentDetermination() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RTGSBankMaster : DevExpress.XtraReports.UI.XtraReport
    {
        public RTGSBankMaster() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails
{
    public class RPTBillSummary : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTBillSummary() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTDeliveryPosition : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTDeliveryPosition() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RunningBalanceRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public RunningBalanceRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SpanMarginReport : DevExpress.XtraReports.UI.XtraReport
    {
        public SpanMarginReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports
{
    public class CashDerFinPortfolioRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public CashDerFinPortfolioRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class GlobalDeliverySharesRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public GlobalDeliverySharesRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class UltimateStatusDeliveryRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public UltimateStatusDeliveryRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition
{
    public class ArbitrageCashDerivesSeg : DevExpress.XtraReports.UI.XtraReport
    {
        public ArbitrageCashDerivesSeg() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashSegCumReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CashSegCumReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashSegGlobalReport : DevExpress.XtraReports.UI.XtraReport
    {
        public CashSegGlobalReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashSegmentCostBasis : DevExpress.XtraReports.UI.XtraReport
    {
        public CashSegmentCostBasis() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class CashSegmentDetail : DevExpress.XtraReports.UI.XtraReport
    {
        public CashSegmentDetail() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DerivativeSegGlobalRep : DevExpress.XtraReports.UI.XtraReport
    {
        public DerivativeSegGlobalRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class GlobalTransaction : DevExpress.XtraReports.UI.XtraReport
    {
        public GlobalTransaction() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PortfolioPositionRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public PortfolioPositionRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.DelSharesDemat
{
    public class RptDelShareDetails : DevExpress.XtraReports.UI.XtraReport
    {
        public RptDelShareDetails() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptDelSharesDemat : DevExpress.XtraReports.UI.XtraReport
    {
        public RptDelSharesDemat() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.Transactions
{
    public class TransactionReport : DevExpress.XtraReports.UI.XtraReport
    {
        public TransactionReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.ShareIODemat
{
    public class ShareIODematRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ShareIODematRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.NotionalProfitLoss
{
    public class NotionalProfitLossReport : DevExpress.XtraReports.UI.XtraReport
    {
        public NotionalProfitLossReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.ClientwiseDetails.BrokingStatement
{
    public class CollateralStatementRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public CollateralStatementRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.BrokingStatement
{
    public class initialMarginRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public initialMarginRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.Dp_Pool_Details
{
    public class BeneficiaryToPool : DevExpress.XtraReports.UI.XtraReport
    {
        public BeneficiaryToPool() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class BenToPoolBreakup : DevExpress.XtraReports.UI.XtraReport
    {
        public BenToPoolBreakup() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class InterSettlementTransferRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public InterSettlementTransferRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTPledgeInstructionsPrintout : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTPledgeInstructionsPrintout() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RptPOAtoNBFCBeneficiary : DevExpress.XtraReports.UI.XtraReport
    {
        public RptPOAtoNBFCBeneficiary() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RPTUnPledgeInstructionsPrintout : DevExpress.XtraReports.UI.XtraReport
    {
        public RPTUnPledgeInstructionsPrintout() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.QueryData.BrokerageDetails
{
    public class BrokTallyReport : DevExpress.XtraReports.UI.XtraReport
    {
        public BrokTallyReport() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web
{
    public class Brok : DevExpress.XtraReports.UI.XtraReport
    {
        public Brok() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class GrossRefundComparision : DevExpress.XtraReports.UI.XtraReport
    {
        public GrossRefundComparision() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class LevelBrok : DevExpress.XtraReports.UI.XtraReport
    {
        public LevelBrok() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class RefundBrokerage : DevExpress.XtraReports.UI.XtraReport
    {
        public RefundBrokerage() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class SettlementwiseBrok : DevExpress.XtraReports.UI.XtraReport
    {
        public SettlementwiseBrok() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TerminalwiseBrok : DevExpress.XtraReports.UI.XtraReport
    {
        public TerminalwiseBrok() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace FenraTo.Web.Reports.MainReport
{
    public class BankrecoRep : DevExpress.XtraReports.UI.XtraReport
    {
        public BankrecoRep() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}
