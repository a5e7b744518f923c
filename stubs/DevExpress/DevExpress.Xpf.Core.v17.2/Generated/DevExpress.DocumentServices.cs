// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.DocumentServices.ServiceModel.Client
{
    public partial interface IAsyncReportService
    {
    }

    public partial interface IReportServiceClientFactory
    {
    }

    public partial interface IReportServiceClient
    {
    }
}
