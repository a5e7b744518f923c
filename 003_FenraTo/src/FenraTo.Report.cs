/*
 * Builds the WCF channels through which the DevExpress report preview reaches the report service.
 * A single shared factory instance builds, on each Create call, a basic HTTP binding with maximal
 * size limits and long timeouts. It points that binding at LDReportService.svc under the current
 * company's report address and wraps the resulting channel in a Client.
 */
using System;
using System.Linq;
using System.ServiceModel;
using DevExpress.DocumentServices.ServiceModel.Client;
using System.ServiceModel.Description;
using System.Net.Security;

namespace FenraTo
{
    public class ReportServiceFactory : IReportServiceClientFactory
    {
        /// <summary>
        /// Created lazily on the first read of Instance and kept for the rest of the process.
        /// </summary>
        private static ReportServiceFactory _ReportServiceFactory = null;
        public static ReportServiceFactory Instance
        {
            get
            {
                if (ReportServiceFactory._ReportServiceFactory == null)
                {
                    ReportServiceFactory._ReportServiceFactory = new ReportServiceFactory();
                }
                return ReportServiceFactory._ReportServiceFactory;
            }
        }

        public IReportServiceClient Create()
        {
            // Responses are streamed, and the size limits and quotas are raised to their type
            // maximum, so reply size is capped only by those values; cookies are kept across
            // calls.
            var binding = new BasicHttpBinding(BasicHttpSecurityMode.None)
            {
                MaxReceivedMessageSize = Int64.MaxValue,
                MaxBufferPoolSize = Int64.MaxValue,
                MaxBufferSize = Int32.MaxValue,
                TransferMode = TransferMode.StreamedResponse,
                EnableHttpCookieContainer = true
            };
            binding.ReaderQuotas.MaxBytesPerRead = Int32.MaxValue;
            binding.ReaderQuotas.MaxArrayLength = Int32.MaxValue;
            binding.ReaderQuotas.MaxStringContentLength = Int32.MaxValue;
            // The service file name is appended directly, so ReportURI must end with its own
            // separator.
            string uri = string.Format("{0}LDReportService.svc", CurrentCompany.ReportURI);
            // Any URI containing "https" switches to transport security. The protocol setting is
            // process-wide, so it applies to every later ServicePointManager connection, not only
            // this channel.
            if (uri.Contains("https"))
            {
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls | System.Net.SecurityProtocolType.Tls11 | System.Net.SecurityProtocolType.Tls12;
                binding.Security.Mode = BasicHttpSecurityMode.Transport;
            }
            var address = new EndpointAddress(uri);

            // All four binding timeouts are set to 35 minutes, and LdCustomBehavior is added to
            // the endpoint before the channel is created.
            var clientChannel = new ChannelFactory<IAsyncReportService>(binding, address)
            {
                Endpoint =
                {
                    Binding =
                    {
                        OpenTimeout = TimeSpan.FromMinutes(35),
                        ReceiveTimeout = TimeSpan.FromMinutes(35),
                        SendTimeout = TimeSpan.FromMinutes(35),
                        CloseTimeout = TimeSpan.FromMinutes(35)
                    },
                    Behaviors = { new LdCustomBehavior() }
                }
            }.CreateChannel();
            return new Client(clientChannel);
        }
    }

    /// <summary>
    /// Exposes the base ReportServiceClient constructor that takes a ready channel, as Create uses
    /// it.
    /// </summary>
    public class Client : ReportServiceClient
    {
        public Client(IAsyncReportService channel) : base(channel) { }
    }

    /// <summary>
    /// Adds no members and behaves exactly as the DevExpress preview model it derives from.
    /// </summary>
    public class ReportServicePreviewModelBranch : DevExpress.Xpf.Printing.ReportServicePreviewModel
    {
    }
}
