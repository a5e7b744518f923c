/*
 * Builds a bare SOAP 1.1 message, passes it through LdMessageInspector for a sample user, and
 * reads back the Identity header in the SolvoRa namespace. The test checks that the user's fields
 * come through serialization unchanged.
 */
using System.ServiceModel.Channels;
using FenraTo;
using Model;
using Xunit;

namespace CsTests
{
    // The WPF-free part of the start path: the identity header LdCustomBehavior puts on every service call.
    public class StartPathTests
    {
        [Fact]
        public void EveryRequestCarriesTheLoggedInUserAsIdentityHeader()
        {
            var user = new modUser { UserName = "DEALER1", FirmNumber = "07", FinancialYear = "2026", MyUri = "http://localhost/" };
            var request = Message.CreateMessage(MessageVersion.Soap11, "urn:ServiceTest/Any");

            // BeforeSendRequest returns no correlation state and works on the message through ref.
            Assert.Null(new LdMessageInspector(user).BeforeSendRequest(ref request, null));

            int at = request.Headers.FindHeader("Identity", "SolvoRa");
            Assert.True(at >= 0);
            // The header holds a ListContainer whose ListItem is the serialized user, so
            // Serialization.Server is needed to turn it back.
            var sent = (modUser)Serialization.Server.Deserialize(request.Headers.GetHeader<ListContainer>(at).ListItem);
            Assert.Equal("DEALER1", sent.UserName);
            Assert.Equal("07", sent.FirmNumber);
            Assert.Equal("http://localhost/", sent.MyUri);
        }
    }
}
