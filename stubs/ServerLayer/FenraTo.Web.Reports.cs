// Stand-in, not the report server: the report classes the Master, MainReport and MainReports screens print through (callers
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

    public class Master : DevExpress.XtraReports.UI.XtraReport
    {
        public Master() { throw new System.NotSupportedException(BLL.StandIn.Message); }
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
