// Stand-in, not the report server: the report classes the screens print through (callers set their
// Parameters and hand them to ReportModel). Their layouts belong to the report server, which is not part of
// this repository and is not rebuilt; creating one throws NotSupportedException.
namespace SolvoRa.Report.Report.Master.ClientMaster.AccountClosureLetter
{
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
