/*
 * Adds one operation to the partial service contract: it takes a start date, an end date and an
 * option string, and returns a string.
 */
using System;
namespace FenraTo.SystemSupportProxy
{
    public partial interface SystemSupportService
    {
        [System.ServiceModel.OperationContractAttribute(Action = "urn:SystemSupportService/ServiceGetdatEdelwise", ReplyAction = "urn:SystemSupportService/ServiceGetdatEdelwiseResponse")]
        string ServiceGetdatEdelwise(System.DateTime startdate, System.DateTime enddate, string option);
    }
}
