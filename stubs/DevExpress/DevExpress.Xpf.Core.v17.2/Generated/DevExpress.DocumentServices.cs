// Stand-in: compile-time stand-in for the DevExpress WPF library, written from the project's own uses.
// It holds values only; no rendering or behaviour.

namespace DevExpress.DocumentServices.ServiceModel
{
    public interface IClientParameter
    {
        object Value { get; set; }
    }

    public interface IParameterContainer
    {
    }
}

namespace DevExpress.DocumentServices.ServiceModel.Client
{
    public interface IAsyncReportService
    {
    }

    public interface IReportServiceClientFactory
    {
    }

    public partial class ReportServiceClient
    {
    }

    public interface IReportServiceClient
    {
    }
}
