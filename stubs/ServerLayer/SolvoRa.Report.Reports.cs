// Stand-in, not the report server: the report classes the screens print through (callers set their
// Parameters and hand them to ReportModel). Their layouts belong to the report server, which is not part of
// this repository and is not rebuilt; creating one throws NotSupportedException.
namespace SolvoRa.Report.Report.Master.ClientMaster.AccountClosureLetter
{
    /// <summary>
    /// Each constructor in this file throws NotSupportedException, so a screen that creates any of
    /// these reports stops there, before it sets Parameters or hands the report to ReportModel. A
    /// DevExpress XtraReport subclass's constructor normally returns a report object that the
    /// caller can fill in and print.
    /// </summary>
    public class SegmentClosureRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public SegmentClosureRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.Master.ClientMaster
{
    public class AccountPassMailerRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public AccountPassMailerRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.Master.ClientMasters
{
    public class AccountOpeningLetterRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public AccountOpeningLetterRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.MISReports
{
    public class BillPlusFinancialRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public BillPlusFinancialRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ChequeDishonourRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public ChequeDishonourRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientWiseFinancialRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientWiseFinancialRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class LienFundTr : DevExpress.XtraReports.UI.XtraReport
    {
        public LienFundTr() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class PercOfExchTurn : DevExpress.XtraReports.UI.XtraReport
    {
        public PercOfExchTurn() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class VARMarginRpt : DevExpress.XtraReports.UI.XtraReport
    {
        public VARMarginRpt() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.MISReports.StampChargesReport
{
    public class CashSegmentRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public CashSegmentRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DerivativeSegment : DevExpress.XtraReports.UI.XtraReport
    {
        public DerivativeSegment() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report
{
    public class DateWiseFirm : DevExpress.XtraReports.UI.XtraReport
    {
        public DateWiseFirm() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class MonthVolumeRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public MonthVolumeRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.CrossMonthComparision
{
    public class Clbrcomp : DevExpress.XtraReports.UI.XtraReport
    {
        public Clbrcomp() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class ClientBifurcation : DevExpress.XtraReports.UI.XtraReport
    {
        public ClientBifurcation() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class Datewise : DevExpress.XtraReports.UI.XtraReport
    {
        public Datewise() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class DatewiseClientwise : DevExpress.XtraReports.UI.XtraReport
    {
        public DatewiseClientwise() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }

    public class TerminalTurn : DevExpress.XtraReports.UI.XtraReport
    {
        public TerminalTurn() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.QueryData.Dp_Pool_Details.DeliveryOutInstruction
{
    public class DeliveryPositionRPT : DevExpress.XtraReports.UI.XtraReport
    {
        public DeliveryPositionRPT() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.QueryData.FinancialDetails
{
    public class BranchwiseExpn : DevExpress.XtraReports.UI.XtraReport
    {
        public BranchwiseExpn() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}

namespace SolvoRa.Report.Report.DayToDay
{
    public class SettleMasterWin : DevExpress.XtraReports.UI.XtraReport
    {
        public SettleMasterWin() { throw new System.NotSupportedException(BLL.StandIn.Message); }
    }
}
