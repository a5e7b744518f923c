using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Serializable payment request with a token, mode, firm bank, client and client account
    /// details, a requested amount, an intraday marker, an account code, three amounts, a source
    /// number and a status.
    /// </summary>
    [DataContract]
    public class tblPay
    {
        [DataMember]
        public string Token { get; set; }

        [DataMember]
        public string PayMode { get; set; }

        [DataMember]
        public string FirmBank { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        /// <summary>
        /// PayReq and the Finamt values are doubles, so compare them with a tolerance rather than
        /// by exact equality.
        /// </summary>
        [DataMember]
        public double PayReq { get; set; }

        [DataMember]
        public string cIfsccode { get; set; }

        [DataMember]
        public string ClientAcNo { get; set; }

        [DataMember]
        public string ClientBank { get; set; }

        [DataMember]
        public string IntraDay { get; set; }

        [DataMember]
        public string Fibsacct { get; set; }

        [DataMember]
        public double Finamt { get; set; }

        [DataMember]
        public double Finamt1 { get; set; }

        [DataMember]
        public double Finamt2 { get; set; }

        [DataMember]
        public int nSource { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }
    }
}
