/*
 * Runs a ServiceTest call end to end over HTTP on the loopback host. A WCF service hosted by the
 * test answers GetInstitutionalsummary, and ServiceTestClient calls it with the binding and
 * address that ServiceFactory would use. The host echoes four of the arguments into ZipName, so
 * the test can see that the parameters arrived in place and that the reply came back through the
 * completed event. FreePort picks the port and FactoryBinding rebuilds the client binding; the
 * test clears the synchronization context for the call and puts it back afterwards.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Threading;
using System.Threading.Tasks;
using FenraTo.ServiceTestProxy;
using Model;
using Xunit;

namespace CsTests
{
    // The service side of the ServiceTest contract, as a small host the test runs itself on 127.0.0.1.
    [ServiceContract(Namespace = "", Name = "ServiceTest")]
    public interface IServiceTestHost
    {
        /// <summary>
        /// Action and ReplyAction, together with the empty contract namespace, must match what
        /// ServiceTestClient sends, or the host will not dispatch the request.
        /// </summary>
        [OperationContract(Action = "urn:ServiceTest/GetInstitutionalsummary", ReplyAction = "urn:ServiceTest/GetInstitutionalsummaryResponse")]
        clsZipFile GetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride);
    }

    /// <summary>
    /// Single instance mode is what lets ServiceHost be built from the ready object in the test.
    /// Exception details travel back in faults, so a host error would show in args.Error.
    /// </summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, IncludeExceptionDetailInFaults = true)]
    public class ServiceTestHost : IServiceTestHost
    {
        public clsZipFile GetInstitutionalsummary(string tcExchangecode, string tcBooktype, int tnSettlement, string tcClientfilter, DateTime tdTransactiondate, int tnPrintbouncecontract, int tnOnlyfailures, bool tlContbillcombile, string tcExchoperation, string tcScripfilter, int tnSortorder, int tnEntirecontract, int tnstartcontractno, int tnendcontractno, int tnIgnoresubbrok, int tnIgnoreeconfirmation, int tnIgnorefamily, string tcSaudatype, string tcOptionname, int tnTurnoverautorein, int tnRunTurnbrokonrefresh, string tcBooktypecode, int tnManualoverride)
        {
            // Joining exchange code, settlement, the date as yyyyMMdd and the manual override
            // shows whether the first, third, fifth and last arguments arrived in place. For
            // example, NSE, 2024123 and 7 come back as NSE|2024123|<date>|7.
            return new clsZipFile { ZipName = tcExchangecode + "|" + tnSettlement + "|" + tdTransactiondate.ToString("yyyyMMdd") + "|" + tnManualoverride, ZipStream = new byte[] { 1, 2, 3 } };
        }
    }

    public class ProxyTests
    {
        static int FreePort()
        {
            // Port 0 asks the system for an unused port, which is read back and released so the
            // service can bind it.
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        // The binding ServiceFactory.CreateBasicHttpBinding builds for an http host.
        static BasicHttpBinding FactoryBinding()
        {
            var b = new BasicHttpBinding();
            // 2147483647 equals int.MaxValue, so this size and every quota below sit at their
            // maximum.
            b.MaxReceivedMessageSize = 2147483647;
            b.ReaderQuotas.MaxArrayLength = int.MaxValue;
            b.ReaderQuotas.MaxStringContentLength = int.MaxValue;
            b.ReaderQuotas.MaxNameTableCharCount = int.MaxValue;
            b.ReaderQuotas.MaxDepth = int.MaxValue;
            b.ReaderQuotas.MaxBytesPerRead = int.MaxValue;
            b.MaxBufferSize = int.MaxValue;
            // With twenty-four hour timeouts, the thirty second wait in the test decides when it
            // gives up, not the binding.
            b.OpenTimeout = TimeSpan.FromHours(24);
            b.CloseTimeout = TimeSpan.FromHours(24);
            b.ReceiveTimeout = TimeSpan.FromHours(24);
            b.SendTimeout = TimeSpan.FromHours(24);
            // Only the client streams the reply; the host uses a default BasicHttpBinding.
            b.TransferMode = TransferMode.StreamedResponse;
            return b;
        }

        // ServiceFactory.CreateServiceTestClient cannot be called here: it reads the host from the WPF App
        // object and adds LdCustomBehavior, which reads the logged-in user from App too. The client is made the
        // same way otherwise: its binding, Host + "../Services/ServiceTest.svc" with ".." removed (getUrl), and
        // the (binding, address) constructor.
        [Fact]
        public async Task ServiceTestClient_reply_arrives_through_completed_event()
        {
            string host = "http://127.0.0.1:" + FreePort();
            string url = host + "../Services/ServiceTest.svc".Replace("..", "");
            var serviceHost = new ServiceHost(new ServiceTestHost());
            // The service listens on exactly the url the client will use, so both sides share the
            // path.
            serviceHost.AddServiceEndpoint(typeof(IServiceTestHost), new BasicHttpBinding(), url);
            serviceHost.Open();
            var previous = SynchronizationContext.Current;
            // With no context, the client raises its completed event on a pool thread instead of
            // posting it to a context the test runner may have installed; the previous context is
            // restored in finally.
            SynchronizationContext.SetSynchronizationContext(null);
            try
            {
                var client = new ServiceTestClient(FactoryBinding(), new EndpointAddress(url));
                var done = new TaskCompletionSource<GetInstitutionalsummaryCompletedEventArgs>();
                // TrySetResult ignores a second call, so the task completes with the first reply
                // only.
                client.GetInstitutionalsummaryCompleted += (s, e) => done.TrySetResult(e);
                // Settlement 2024123 and manual override 7 are distinct values that can be read
                // back in ZipName.
                client.GetInstitutionalsummaryAsync("NSE", "N", 2024123, "", new DateTime(2024, 12, 13), 0, 0, false, "", "", 0, 1, 0, 0, 0, 0, 0, "", "", 0, 0, "N", 7);
                // Racing against a thirty second delay turns a reply that never comes into a
                // failed assertion instead of a hung test.
                var finished = await Task.WhenAny(done.Task, Task.Delay(TimeSpan.FromSeconds(30)));
                Assert.Same(done.Task, finished);
                var args = await done.Task;
                Assert.Null(args.Error);
                Assert.Equal("NSE|2024123|20241213|7", args.Result.ZipName);
                Assert.Equal(new byte[] { 1, 2, 3 }, args.Result.ZipStream);
                client.Close();
            }
            finally
            {
                SynchronizationContext.SetSynchronizationContext(previous);
                // Closing the host in finally frees the port even when an assertion fails.
                serviceHost.Close();
            }
        }
    }
}
