using System;
using System.ServiceModel;
using System.Windows;
using FenraTo.ServiceReference1;

namespace FenraTo
{
    /// <summary>
    /// Builds Service1Client instances whose endpoint address is set from the running App's Host
    /// plus a fixed service path, replacing the address the client was configured with.
    /// </summary>
    public class _MyServiceFactory
    {
        const string ServiceLocation = "../Service1.svc";
        const string CallBackServiceLocation = "../PushPull.svc";

        public static Service1Client CreateService1Client()
        {

            Service1Client client = new Service1Client();
            // Host and the path are joined as plain text, so Host's own ending decides what
            // "../Service1.svc" resolves to.
            EndpointAddress address = new EndpointAddress(new Uri(((App)Application.Current).Host + ServiceLocation));
            client.Endpoint.Address = address;

            return client;
        }
    }
}
