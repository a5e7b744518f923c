// Stand-in, not the report server: the report classes the MainReport/MainReports screens print through (callers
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
