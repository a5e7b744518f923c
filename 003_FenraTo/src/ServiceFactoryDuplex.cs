/*
 * Two static factories build duplex WCF clients that reach a server over net.tcp. Each derives its
 * address from CurrentCompany.ReportURI: it swaps one path segment, then keeps the host and path
 * and uses CurrentCompany.NetTCPPort as the port. Every client from one factory shares a static
 * InstanceContext whose callback handler raises a static event when the server pushes a status.
 * Every subscriber therefore hears callbacks from all clients that factory created. Endpoints get
 * LdCustomBehavior so requests carry the identity header. Bindings run without security unless
 * Host contains "https", which also sets the process-wide ServicePointManager.SecurityProtocol.
 */
using System;
using System.ComponentModel;
using FenraTo.DuplexProxy;
using System.ServiceModel;
using System.Net;
using Model;
using System.Windows;
namespace FenraTo
{
    class ServiceFactoryDuplex
    {

        /// <summary>
        /// Static fields overwritten on every Create call, so they hold the last binding built.
        /// </summary>
        private static BasicHttpBinding mbinding;
        private static NetTcpBinding mNormalbinding;

        private const string DuplexSrvLocation = "../Services/DuplexService.svc";
        #region CallBack Event Handling
        /// <summary>
        /// One InstanceContext, and so one callback handler, for every client CreateDuplex returns.
        /// </summary>
        static InstanceContext instanceContext = new InstanceContext(new DuplexCallbackHandler());

        public class DuplexCallbackHandler : FenraTo.DuplexProxy.DuplexServiceCallback
        {
            /// <summary>
            /// Raises PdfStatusReceived with no error and cancelled set to true; the sender is the
            /// handler instance.
            /// </summary>
            public void PdfStatus(Model.DuplexStatusByte DupStatus)
            {
                if (PdfStatusReceived != null)
                    PdfStatusReceived(this, new PdfStatusReceivedEventArgs(DupStatus, null, true, null));
            }

            /// <summary>
            /// The Begin/End pair returns null and does nothing; only the synchronous PdfStatus
            /// raises the event.
            /// </summary>
            public IAsyncResult BeginPdfStatus(DuplexStatusByte DupStatus, AsyncCallback callback, object asyncState)
            {
                return null;
            }

            public void EndPdfStatus(IAsyncResult result)
            {
            }



            /// <summary>
            /// Incoming Receive callbacks are accepted and ignored.
            /// </summary>
            public void Receive(string order)
            {
                
            }

            public IAsyncResult BeginReceive(string order, AsyncCallback callback, object asyncState)
            {
                return null;
            }

            public void EndReceive(IAsyncResult result)
            {
            }
        }


        public delegate void PdfStatusRecd(object sender, PdfStatusReceivedEventArgs e);
        /// <summary>
        /// Static, so handlers stay subscribed across all clients and must be removed explicitly.
        /// </summary>
        public static event PdfStatusRecd PdfStatusReceived;
        public class PdfStatusReceivedEventArgs : AsyncCompletedEventArgs
        {
            #region _PdfStatusReceivedEventArgs
            private Model.DuplexStatusByte results;
            public PdfStatusReceivedEventArgs(Model.DuplexStatusByte results, Exception exception, bool cancelled, object userState)
                : base(exception, cancelled, userState)
            {
                this.results = results;
            }
            /// <summary>
            /// Returns the status object passed to the constructor unchanged.
            /// </summary>
            public Model.DuplexStatusByte ReportStatusn
            {
                get { return results; }
            }
            #endregion
        }
        #endregion
       
        #region binding

        /// <summary>
        /// Message, array and string limits at int.MaxValue, all four timeouts at 24 hours, and
        /// only responses streamed.
        /// </summary>
        private static BasicHttpBinding CreateBasicHttpBinding()
        {
            mbinding = new BasicHttpBinding();

            mbinding.MaxReceivedMessageSize = int.MaxValue;
            mbinding.ReaderQuotas.MaxArrayLength = int.MaxValue;
            mbinding.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            mbinding.MaxBufferSize = int.MaxValue;

            mbinding.OpenTimeout = TimeSpan.FromHours(24);
            mbinding.CloseTimeout = TimeSpan.FromHours(24);
            mbinding.ReceiveTimeout = TimeSpan.FromHours(24);
            mbinding.SendTimeout = TimeSpan.FromHours(24);

            mbinding.TransferMode = TransferMode.StreamedResponse;

            string lcHost = ((App)Application.Current).Host.ToLower();
            if (lcHost.Contains("https"))
            {
                // A process-wide setting that affects every later HTTP connection, not just this
                // binding.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
                mbinding.Security.Mode = BasicHttpSecurityMode.Transport;
            }

            return mbinding;
        }


        private static NetTcpBinding CreateBinding()
        {
            mNormalbinding = new NetTcpBinding();
            // Lets the endpoint share its TCP port with other services through the port-sharing
            // service.
            mNormalbinding.PortSharingEnabled = true;
            mNormalbinding.MaxReceivedMessageSize = int.MaxValue;
            mNormalbinding.ReaderQuotas.MaxArrayLength = int.MaxValue;
            mNormalbinding.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            mNormalbinding.OpenTimeout = TimeSpan.FromHours(24);
            mNormalbinding.CloseTimeout = TimeSpan.FromHours(24);
            mNormalbinding.ReceiveTimeout = TimeSpan.FromHours(24);
            mNormalbinding.SendTimeout = TimeSpan.FromHours(24);

            // Default: no transport or message security and no client credentials.
            mNormalbinding.Security = new NetTcpSecurity
            {
                Mode = SecurityMode.None,
                Message = new MessageSecurityOverTcp
                {
                    ClientCredentialType = MessageCredentialType.None
                },
                Transport = new TcpTransportSecurity
                {
                    ClientCredentialType = TcpClientCredentialType.None,
                    ProtectionLevel = System.Net.Security.ProtectionLevel.None
                }
            };

            string lcHost =
            ((App)Application.Current).Host.ToLower();
            if (lcHost.Contains("https"))
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
                // Replaces the whole security object: transport security with Windows credentials,
                // encrypted and signed.
                mNormalbinding.Security = new NetTcpSecurity
                {
                    Mode = SecurityMode.Transport,
                    Message = new MessageSecurityOverTcp
                    {
                        ClientCredentialType = MessageCredentialType.None
                    },
                    Transport = new TcpTransportSecurity
                    {
                        ClientCredentialType = TcpClientCredentialType.Windows,
                        ProtectionLevel = System.Net.Security.ProtectionLevel.EncryptAndSign
                    }
                };
            }
            return mNormalbinding;
        }
        #endregion

        /// <summary>
        /// With AddOnurl empty the result is Host plus the service path with ".." removed, so
        /// "../Services/DuplexService.svc" becomes Host + "/Services/DuplexService.svc".
        /// </summary>
        private static string getUrl(string _Service)
        {

            string AddOnurl = string.Empty;
            if (
                System.Diagnostics.Debugger.IsAttached || ((App)Application.Current).
                Host.ToString().Contains("192.168.0.15")
               )
            {
              AddOnurl = "";
            }
            string lsHostName = ((App)Application.Current).Host + _Service.Replace("..","");
            if (!string.IsNullOrWhiteSpace(AddOnurl))
            {
                Uri baseAddress = new Uri(AddOnurl);
                lsHostName = new Uri(baseAddress, _Service).OriginalString;
            }
            return lsHostName;
        }

        public static DuplexServiceClient CreateDuplex()
        {
            // The URI is lower-cased before the replace, so the segment match ignores case and the
            // resulting path is lower-case too.
            string lUrlString = string.Format("{0}/Services/DuplexService.svc", CurrentCompany.ReportURI.ToLower().Replace("solvora.report/reportservice", "solvora.duplex"));
            Uri address = new Uri(lUrlString);
            lUrlString = string.Format("net.tcp://{0}:{1}{2}", address.Host, CurrentCompany.NetTCPPort, address.PathAndQuery);
            EndpointAddress endpoint = new EndpointAddress(lUrlString);
            DuplexServiceClient service = new DuplexServiceClient(instanceContext);
            service.Endpoint.Address = endpoint;
            // Uses the net.tcp binding; CreateBasicHttpBinding is not involved here.
            service.Endpoint.Binding = CreateBinding();
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            // Raises the connection limit to 100 for this address's service point.
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;

            return service;
        }

    }

    /// <summary>
    /// Same construction as ServiceFactoryDuplex, but for the mail-merge status proxy, with its own
    /// static InstanceContext, event and path replacement.
    /// </summary>
    class ServiceFactorySEBI
    {

        private static BasicHttpBinding mbinding;
        private static NetTcpBinding mNormalbinding;

        private const string DuplexSrvLocation = "../Services/DuplexService.svc";
        #region CallBack Event Handling
        static InstanceContext instanceContext = new InstanceContext(new DuplexCallbackHandler());

        public class DuplexCallbackHandler : FenraTo.DuplexServiceProxy.DuplexServiceCallback
        {
            /// <summary>
            /// Raises SendMailMergeStatusReceived with no error and cancelled set to true.
            /// </summary>
            public void SendMailMergeStatus(Model.EmailLogStatus logStatus)
            {
                if (SendMailMergeStatusReceived != null)
                    SendMailMergeStatusReceived(this, new SendMailMergeStatusReceivedEventArgs(logStatus, null, true, null));
            }

            /// <summary>
            /// Returns null and does nothing; only SendMailMergeStatus raises the event.
            /// </summary>
            public IAsyncResult BeginSendMailMergeStatus(EmailLogStatus logStatus, AsyncCallback callback, object asyncState)
            {
                return null;
            }

            public void EndSendMailMergeStatus(IAsyncResult result)
            {
            }
        }

        public delegate void SendMailMergeStatusRecd(object sender, SendMailMergeStatusReceivedEventArgs e);
        /// <summary>
        /// Static event shared by every client built through CreateDuplexServiceClient.
        /// </summary>
        public static event SendMailMergeStatusRecd SendMailMergeStatusReceived;

        public class SendMailMergeStatusReceivedEventArgs : AsyncCompletedEventArgs
        {
            #region _PdfStatusReceivedEventArgs
            private Model.EmailLogStatus results;
            public SendMailMergeStatusReceivedEventArgs(Model.EmailLogStatus results, Exception exception, bool cancelled, object userState)
                : base(exception, cancelled, userState)
            {
                this.results = results;
            }
            /// <summary>
            /// Returns the EmailLogStatus passed to the constructor unchanged.
            /// </summary>
            public Model.EmailLogStatus logStatus
            {
                get { return results; }
            }
            #endregion
        }
        #endregion

        #region binding

        /// <summary>
        /// Unlike the other factory, this version has no https branch, so security stays at the
        /// BasicHttpBinding default.
        /// </summary>
        private static BasicHttpBinding CreateBasicHttpBinding()
        {
            mbinding = new BasicHttpBinding();

            mbinding.MaxReceivedMessageSize = int.MaxValue;
            mbinding.ReaderQuotas.MaxArrayLength = int.MaxValue;
            mbinding.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            mbinding.MaxBufferSize = int.MaxValue;

            mbinding.OpenTimeout = TimeSpan.FromHours(24);
            mbinding.CloseTimeout = TimeSpan.FromHours(24);
            mbinding.ReceiveTimeout = TimeSpan.FromHours(24);
            mbinding.SendTimeout = TimeSpan.FromHours(24);

            mbinding.TransferMode = TransferMode.StreamedResponse;

            return mbinding;
        }


        private static NetTcpBinding CreateBinding()
        {
            // Same settings as ServiceFactoryDuplex.CreateBinding: no security by default, Windows
            // transport security when Host contains "https".
            mNormalbinding = new NetTcpBinding();
            mNormalbinding.PortSharingEnabled = true;
            mNormalbinding.MaxReceivedMessageSize = int.MaxValue;
            mNormalbinding.ReaderQuotas.MaxArrayLength = int.MaxValue;
            mNormalbinding.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            mNormalbinding.OpenTimeout = TimeSpan.FromHours(24);
            mNormalbinding.CloseTimeout = TimeSpan.FromHours(24);
            mNormalbinding.ReceiveTimeout = TimeSpan.FromHours(24);
            mNormalbinding.SendTimeout = TimeSpan.FromHours(24);

            mNormalbinding.Security = new NetTcpSecurity
            {
                Mode = SecurityMode.None,
                Message = new MessageSecurityOverTcp
                {
                    ClientCredentialType = MessageCredentialType.None
                },
                Transport = new TcpTransportSecurity
                {
                    ClientCredentialType = TcpClientCredentialType.None,
                    ProtectionLevel = System.Net.Security.ProtectionLevel.None
                }
            };

            string lcHost =
            ((App)Application.Current).Host.ToLower();
            if (lcHost.Contains("https"))
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
                mNormalbinding.Security = new NetTcpSecurity
                {
                    Mode = SecurityMode.Transport,
                    Message = new MessageSecurityOverTcp
                    {
                        ClientCredentialType = MessageCredentialType.None
                    },
                    Transport = new TcpTransportSecurity
                    {
                        ClientCredentialType = TcpClientCredentialType.Windows,
                        ProtectionLevel = System.Net.Security.ProtectionLevel.EncryptAndSign
                    }
                };
            }
            return mNormalbinding;
        }
        #endregion

        /// <summary>
        /// Concatenates Host with the service path after removing "..", as in the other factory.
        /// </summary>
        private static string getUrl(string _Service)
        {
           
            string AddOnurl = string.Empty;
            if (
                System.Diagnostics.Debugger.IsAttached || ((App)Application.Current).
                Host.ToString().Contains("192.168.0.15")
               )
            {
                AddOnurl = "";
            }
            string lsHostName = ((App)Application.Current).Host + _Service.Replace("..", "");
            if (!string.IsNullOrWhiteSpace(AddOnurl))
            {
                Uri baseAddress = new Uri(AddOnurl);
                lsHostName = new Uri(baseAddress, _Service).OriginalString;
            }
            return lsHostName;
        }

        public static DuplexServiceProxy.DuplexServiceClient CreateDuplexServiceClient()
        {
            // Same derivation as CreateDuplex, but the report-service segment is swapped for the
            // mail service's segment before the host and path are taken.
            string lUrlString = string.Format("{0}/Services/DuplexService.svc", CurrentCompany.ReportURI.ToLower().Replace("solvora.report/reportservice", "sendemail.web"));
            Uri address = new Uri(lUrlString);
            lUrlString = string.Format("net.tcp://{0}:{1}{2}", address.Host, CurrentCompany.NetTCPPort, address.PathAndQuery);
            // Passes the computed net.tcp URL to bllBase.FileWrite under the name "sebiurl" before
            // the client is built.
            bllBase.FileWrite("sebiurl", lUrlString);
            EndpointAddress endpoint = new EndpointAddress(lUrlString);
            DuplexServiceProxy.DuplexServiceClient service = new DuplexServiceProxy.DuplexServiceClient(instanceContext);
            service.Endpoint.Address = endpoint;
            service.Endpoint.Binding = CreateBinding();
            // The identity header is attached here too, so the mail service receives the same user
            // snapshot.
            service.Endpoint.Behaviors.Add(new LdCustomBehavior());
            ServicePointManager.FindServicePoint(service.Endpoint.Address.Uri).ConnectionLimit = 100;
            return service;
        }
    }
}
