/*
 * Builds WCF client proxies for the application's back-end services. Most factory methods pair a
 * fresh BasicHttpBinding with an address resolved from the application's Host. The report-progress
 * client uses a NetTcpBinding, and the two duplex clients take their binding from configuration by
 * name. Every Create method attaches an LdCustomBehavior and sets the connection limit of the
 * endpoint's service point to 100. When the Host string contains "https", building a binding also
 * changes process-wide TLS settings and switches the binding to transport security.
 * Report-progress callbacks arrive through one shared InstanceContext and are re-raised as the
 * static PdfGeneratedCountReceived event.
 */
using System;
using System.ComponentModel;
using System.Net;
using System.Net.Security;
using System.ServiceModel;
using System.Windows;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using FenraTo.ServiceProxy;
using FenraTo.DayToDayProxy;
using FenraTo.ServiceTestProxy;
using FenraTo.ServiceReference1;
using FenraTo.QueryDataProxy;
using FenraTo.MasterProxy;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.RakshakDataProxy;
using FenraTo.DuplexServiceProxy;
using FenraTo.ImportProxy;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ErrorMailProxy;
using FenraTo.UtilityServiceProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.DuplexProxy;
using FenraTo.iTradeProxy;
using Model;

namespace FenraTo
{
    internal class ServiceFactory
    {

        #region """ServiceLocation"""
        /// <summary>
        /// Relative service paths. getUrl strips every ".." and appends the rest to the
        /// application's Host, so "../Services/DayToDayService.svc" becomes Host followed by
        /// "/Services/DayToDayService.svc".
        /// </summary>
        private const string DayToDayServiceLocation = "../Services/DayToDayService.svc";
        private const string QuanevoDataServiceLocation = "../Services/QuanevoDataService.svc";
        private const string MasterServiceLocation = "../Services/MasterService.svc";
        private const string MainReportsServiceLocation = "../Services/MainReportService.svc";
        private const string MISReportsServiceLocation = "../Services/MISReportService.svc";
        private const string RakshakServiceLocation = "../Services/RakshakService.svc";
        private const string DuplexSrvLocation = "../Services/DuplexService.svc";
        private const string ImportServiceLocation = "../Services/ImportService.svc";
        /// <summary>
        /// Public, unlike the other locations, and resolved through GetUploadService rather than
        /// getUrl, so its ".." is not stripped.
        /// </summary>
        public const string UploadHandler = "../FileUploadHandler.ashx";
        private const string AddonServiceLocation = "../Services/AddonService.svc";
        private const string SystemSupportLocation = "../Services/SystemSupportService.svc";
        private const string ErrorMailServiceLocation = "../Services/ErrorMailService.svc";
        private const string UtilityServiceLocation = "../Services/UtilityService.svc";
        private const string iTradeServiceLocation = "../Services/iTradeService.svc";
        #endregion

        /// <summary>
        /// Each call to CreateBasicHttpBinding or CreateBinding replaces this field with a new
        /// instance, so every client gets its own binding and the field keeps only the most recent
        /// one.
        /// </summary>
        private static BasicHttpBinding mbinding;
        private static NetTcpBinding mNormalbinding;

        /// <summary>
        /// Builds the binding used by most HTTP clients. Message size and every reader quota are
        /// raised to int.MaxValue, and all four timeouts are set to 24 hours.
        /// </summary>
        private static BasicHttpBinding CreateBasicHttpBinding()
        {

            mbinding = new BasicHttpBinding();
            // 2147483647 is int.MaxValue, the largest message size the binding accepts.
            mbinding.MaxReceivedMessageSize = 2147483647;
            mbinding.ReaderQuotas.MaxArrayLength = int.MaxValue;
            mbinding.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            mbinding.ReaderQuotas.MaxNameTableCharCount = int.MaxValue;
            mbinding.ReaderQuotas.MaxDepth = int.MaxValue;
            mbinding.ReaderQuotas.MaxBytesPerRead = int.MaxValue;
            mbinding.MaxBufferSize = int.MaxValue;
            mbinding.OpenTimeout = TimeSpan.FromHours(24);
            mbinding.CloseTimeout = TimeSpan.FromHours(24);
            mbinding.ReceiveTimeout = TimeSpan.FromHours(24);
            mbinding.SendTimeout = TimeSpan.FromHours(24);
            // Only responses are streamed and requests stay buffered, so large result sets can be
            // read as they arrive.
            mbinding.TransferMode = TransferMode.StreamedResponse;
            // The check is a substring test on the lowercased Host, so "https" anywhere in that
            // string turns on transport security.
            string host = ((App)Application.Current).Host.ToLower();
            if (host.Contains("https"))
            {
                // ServicePointManager settings are process-wide, so this changes the allowed TLS
                // versions for every HTTP connection the process makes, not just this binding.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls
                    | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
                // Because the handler is added with +=, each binding built for an https host adds
                // one more handler. The handler accepts a server certificate only when the
                // platform reported no SSL policy errors.
                ServicePointManager.ServerCertificateValidationCallback += delegate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
                {
                    return sslPolicyErrors == SslPolicyErrors.None;
                };
                // Transport mode makes the binding require an https endpoint address, so Host and
                // the resolved URL must both use https.
                mbinding.Security.Mode = BasicHttpSecurityMode.Transport;
            }
            return mbinding;
        }

        /// <summary>
        /// Binding a listener to loopback port 0 makes the operating system choose an unused port.
        /// That number is read from the local endpoint and the listener is stopped before the port
        /// is returned.
        /// </summary>
        public static int getFreePort()
        {
            var l = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            l.Start();
            int port = ((System.Net.IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }
        /// <summary>
        /// Builds the net.tcp binding for the report-progress duplex client. Port sharing lets the
        /// service listen on a port it shares with other net.tcp services.
        /// </summary>
        private static NetTcpBinding CreateBinding()
        {
            mNormalbinding = new NetTcpBinding();
            mNormalbinding.PortSharingEnabled = true;
            mNormalbinding.MaxReceivedMessageSize = 2147483647;
            mNormalbinding.ReaderQuotas.MaxArrayLength = Int32.MaxValue;
            mNormalbinding.ReaderQuotas.MaxStringContentLength = Int32.MaxValue;
            // The reliable session's 23-hour inactivity timeout is set just under the 24-hour
            // receive timeout below.
            OptionalReliableSession reliableSession = new OptionalReliableSession();
            reliableSession.InactivityTimeout = System.TimeSpan.FromHours(23);
            mNormalbinding.ReliableSession = reliableSession;
            mNormalbinding.OpenTimeout = TimeSpan.FromHours(24);
            mNormalbinding.CloseTimeout = TimeSpan.FromHours(24);
            mNormalbinding.ReceiveTimeout = TimeSpan.FromHours(24);
            mNormalbinding.SendTimeout = TimeSpan.FromHours(24);
            // Security is off by default. It is replaced below only when the Host contains
            // "https".
            mNormalbinding.Security = new NetTcpSecurity()
            {
                Mode = SecurityMode.None,
                Message = new MessageSecurityOverTcp
                {
                    ClientCredentialType = MessageCredentialType.None
                },
                Transport = new TcpTransportSecurity
                {
                    ClientCredentialType = TcpClientCredentialType.None,
                    ProtectionLevel = ProtectionLevel.None
                }
            };
            string host = ((App)Application.Current).Host.ToLower();
            if (host.Contains("https"))
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls
                    | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
                ServicePointManager.ServerCertificateValidationCallback += delegate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
                {
                    return sslPolicyErrors == SslPolicyErrors.None;
                };
                // For https hosts the channel uses transport security with Windows client
                // credentials and EncryptAndSign, so the caller must hold a Windows identity the
                // server accepts.
                mNormalbinding.Security = new NetTcpSecurity()
                {
                    Mode = SecurityMode.Transport,
                    Message = new MessageSecurityOverTcp
                    {
                        ClientCredentialType = MessageCredentialType.None
                    },
                    Transport = new TcpTransportSecurity
                    {
                        ClientCredentialType = TcpClientCredentialType.Windows,
                        ProtectionLevel = ProtectionLevel.EncryptAndSign
                    }
                };
            }
            return mNormalbinding;
        }



        /// <summary>
        /// Turns a relative service path into an absolute URL by appending it, with ".." removed,
        /// to the application's Host.
        /// </summary>
        private static string getUrl(string _Service)
        {
            string serviceLocation = string.Empty;
            if (System.Diagnostics.Debugger.IsAttached || ((App)Application.Current).Host.ToString().Contains("192.168.0.15")) serviceLocation = "";
            // Removing ".." leaves a leading slash, so Host is expected to have no trailing slash.
            // With a trailing slash the URL would contain a double slash.
            string url = ((App)Application.Current).Host + _Service.Replace("..", "");
            if (!string.IsNullOrWhiteSpace(serviceLocation))
            {
                Uri b = new Uri(serviceLocation);
                url = new Uri(b, _Service).OriginalString;
            }
            return url;

        }

        /// <summary>
        /// Unlike the other HTTP factories, this one passes its path inline instead of through a
        /// location constant.
        /// </summary>
        public static ServiceAddonClient CreateAddonClient()
        {
            var service = new ServiceAddonClient(CreateBasicHttpBinding(), CreateEndpointAddress("../Services/ServiceAddon.svc"));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            // The service point is shared by every connection to the same scheme, host and port,
            // so this limit of 100 applies to all clients of that server.
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }
        public static DayToDayServiceClient CreateDayToDayClient()
        {
            var service = new DayToDayServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(DayToDayServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }
        public static ServiceTestClient CreateServiceTestClient()
        {
            var service = new ServiceTestClient(CreateBasicHttpBinding(), CreateEndpointAddress("../Services/ServiceTest.svc"));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static Service1Client CreateService1Client()
        {
            var service = new Service1Client(CreateBasicHttpBinding(), CreateEndpointAddress("../Service1.svc"));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }


        public static QuanevoDataServiceClient CreateQuanevoDataClient()
        {
            var service = new QuanevoDataServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(QuanevoDataServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static MasterServiceClient CreateMasterClient()
        {
            var service = new MasterServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(MasterServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static MainReportsServiceClient CreateMainReportsClient()
        {
            var service = new MainReportsServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(MainReportsServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static MISReportsServiceClient CreateMISReportsClient()
        {
            var service = new MISReportsServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(MISReportsServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static RakshakServiceClient CreateRakshakClient()
        {
            var service = new RakshakServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(RakshakServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        /// <summary>
        /// The address comes from the current company's ReportURI, not from Host. The URI is
        /// lowercased, its "solvora.report/reportservice" part is replaced, and
        /// "/Services/DuplexService.svc" is appended. If the replaced text is not present, the URI
        /// is used unchanged apart from case.
        /// </summary>
        public static DuplexServiceProxy.DuplexServiceClient CreateDuplexServiceClient()
        {
            EndpointAddress epa = new EndpointAddress(string.Format("{0}/Services/DuplexService.svc", CurrentCompany.ReportURI.ToLower().Replace("solvora.report/reportservice", "sendemail.web")));
            // "binding" names an endpoint configuration that supplies the binding. Callbacks go to
            // a handler class declared outside this file, and each call creates a new
            // InstanceContext.
            var service = new DuplexServiceProxy.DuplexServiceClient(new System.ServiceModel.InstanceContext(new ServiceFactorySEBI.DuplexCallbackHandler()), "binding", epa);
            // Sets the address again on the endpoint after construction, so the endpoint uses the
            // computed epa.
            service.Endpoint.Address = epa;
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        /// <summary>
        /// A single callback context is shared by every ReportProgressServiceClient the factory
        /// creates. All their callbacks therefore reach the same DuplexCallbackHandler and the same
        /// static event.
        /// </summary>
        static InstanceContext instanceContext = new InstanceContext(new DuplexCallbackHandler());

        /// <summary>
        /// Creates the report-progress duplex client over net.tcp. It needs
        /// CurrentCompany.ReportURI to be an absolute URI ending in a slash and NetTCPPort to be
        /// set.
        /// </summary>
        public static ReportProgressServiceClient CreateReportProgressServiceClient()
        {
            String fullURI = string.Format("{0}ReportProgressDuplexService.svc", CurrentCompany.ReportURI.ToLower());
            Uri myUri = new Uri(fullURI);
            // Keeps only the host and path of the HTTP URI and rebuilds the address with the
            // net.tcp scheme and the company's TCP port. For example, a NetTCPPort of 808 gives
            // the original host, then ":808", then the original path ending in
            // ReportProgressDuplexService.svc. The original scheme and port are dropped.
            fullURI = string.Format("net.tcp://{0}:{1}{2}", myUri.Host, CurrentCompany.NetTCPPort, myUri.PathAndQuery);
            EndpointAddress epa = new EndpointAddress(fullURI);
            var service = new ReportProgressServiceClient(instanceContext);
            service.Endpoint.Address = epa;
            // The binding is assigned after construction because this constructor takes only the
            // instance context.
            service.Endpoint.Binding = CreateBinding();
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }
        /// <summary>
        /// Works like CreateDuplexServiceClient but replaces the ReportURI part with
        /// "solvora.duplex" and uses a different callback handler class.
        /// </summary>
        public static DuplexProxy.DuplexServiceClient CreateDuplex()
        {
            EndpointAddress epa = new EndpointAddress(string.Format("{0}/Services/DuplexService.svc", CurrentCompany.ReportURI.ToLower().Replace("solvora.report/reportservice", "solvora.duplex")));
            var service = new DuplexProxy.DuplexServiceClient(new System.ServiceModel.InstanceContext(new ServiceFactoryDuplex.DuplexCallbackHandler()), "binding", epa);
            service.Endpoint.Address = epa;
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static MyServiceClient CreateMyReportsClient()
        {
            // ReportURI is normally absolute, so CreateEndpointAddress uses the string as-is and
            // does not route it through getUrl.
            var service = new MyServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(string.Format("{0}MyService.svc", CurrentCompany.ReportURI)));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        /// <summary>
        /// A graceful Close waits for pending work. On a faulted client, WCF's Close throws instead
        /// of closing.
        /// </summary>
        public static void CloseMyReportsClient(MyServiceClient client)
        {
            client.Close();
        }

        public static ImportServiceClient CreateImportClient()
        {
            var service = new ImportServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(ImportServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        /// <summary>
        /// Appends the location to Host without removing "..", unlike getUrl, and leaves the Uri
        /// constructor to resolve the combined string.
        /// </summary>
        internal static Uri GetUploadService(string vServiceLocation)
        {
            return new Uri(((App)Application.Current).Host + vServiceLocation);
        }

        public static AddonServiceClient CreateAddonServiceClient()
        {
            var service = new AddonServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(AddonServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }
        public static SystemSupportServiceClient CreateSystemSupportClient()
        {
            var service = new SystemSupportServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(SystemSupportLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static ErrorMailServiceClient CreateErrorMailClient()
        {
            var service = new ErrorMailServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(ErrorMailServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        private static EndpointAddress CreateEndpointAddress(string SrvFileName)
        {
            if (SrvFileName.Contains("http://") || SrvFileName.Contains("https://")) return new EndpointAddress(SrvFileName);
            else return new EndpointAddress(getUrl(SrvFileName));
        }

        public static UtilityServiceClient CreateUtilityServiceClient()
        {
            var service = new UtilityServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(UtilityServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        public static iTradeServiceClient CreateiTradeServiceClient()
        {
            var service = new iTradeServiceClient(CreateBasicHttpBinding(), CreateEndpointAddress(iTradeServiceLocation));
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }

        /// <summary>
        /// Signature of the handler for report-progress updates raised from the duplex callback.
        /// </summary>
        public delegate void PdfGeneratedCountRecd(object sender, PdfGeneratedCountReceivedEventArgs e);
        /// <summary>
        /// Static, so every subscriber receives updates from every ReportProgressServiceClient
        /// sharing instanceContext.
        /// </summary>
        public static event PdfGeneratedCountRecd PdfGeneratedCountReceived;

        /// <summary>
        /// The callback object behind the shared instanceContext. Inside ServiceFactory the name
        /// resolves to this nested class, not to the handlers used by the two DuplexServiceClient
        /// factories.
        /// </summary>
        public class DuplexCallbackHandler : IReportProgressServiceCallback
        {
            /// <summary>
            /// Called by the server with each progress status. It forwards the status to
            /// PdfGeneratedCountReceived subscribers and does nothing when there are none.
            /// </summary>
            public void PdfGeneratedCount(ReportStatusByre ReportStatusn)
            {

                if (PdfGeneratedCountReceived != null)
                    PdfGeneratedCountReceived(this, new PdfGeneratedCountReceivedEventArgs(ReportStatusn, null, true, null));
            }


            public IAsyncResult BeginPdfGeneratedCount(ReportStatusByre ReportStatusn, AsyncCallback callback, object asyncState)
            {
                return null;
            }

            public void EndPdfGeneratedCount(IAsyncResult result)
            {

            }


        }

        /// <summary>
        /// Carries one ReportStatusByre to event subscribers. The callback builds it with a null
        /// exception and cancelled set to true. The ReportStatusn getter returns the stored value
        /// without checking either flag.
        /// </summary>
        public class PdfGeneratedCountReceivedEventArgs : AsyncCompletedEventArgs
        {
            private ReportStatusByre results;

            public PdfGeneratedCountReceivedEventArgs(ReportStatusByre results, Exception exception,
                                              bool cancelled, object userState) : base(exception, cancelled, userState)
            {
                this.results = results;
            }

            public ReportStatusByre ReportStatusn
            {
                get { return results; }
            }
        }
    }
}
