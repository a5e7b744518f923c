using System;

namespace FenraTo.DayToDay.CBPayment
{
    // The product-customisation record, the user's tax record and the parameter lookup that the
    // pay-to-release handler (.ControlEvents) reads. This version holds, loads and sets none of them (App and
    // AppControls.ApplicationSettings have no such members), so reading them throws; the handler's
    // catch then ends the load of margin-funding rows with a positive request.
    public partial class PaymentDetermination
    {
        private const string ParametersMissing = "The product customisation, user tax and parameter records are not part of this version.";

        private sealed class ProductCustomisation { public int CPARAMETER13 = 0; }

        private sealed class UserTax { public string CTAXCODE = null; public string NTAXRATE = null; }

        private ProductCustomisation objUTGENPRODCUST { get { throw new NotSupportedException(ParametersMissing); } }

        private UserTax user { get { throw new NotSupportedException(ParametersMissing); } }

        private string GetParameterValue(string name) { throw new NotSupportedException(ParametersMissing); }
    }
}
