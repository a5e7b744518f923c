using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCPaymentImport
    {
        [DataMember]
        public string icnarration1 { get; set; }

        [DataMember]
        public string icnarration2 { get; set; }

        [DataMember]
        public string icnarration3 { get; set; }

        [DataMember]
        public string icnarration4 { get; set; }

        [DataMember]
        public string icvoucherno { get; set; }

        [DataMember]
        public int inSelected { get; set; }

        [DataMember]
        public decimal inamount { get; set; }

        [DataMember]
        public decimal infundamount { get; set; }

        [DataMember]
        public string iccFiller4 { get; set; }

        [DataMember]
        public string ModeofTransfer { get; set; }

        [DataMember]
        public string iccFiller2 { get; set; }

        [DataMember]
        public string icchequeno { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icbankcode { get; set; }

        [DataMember]
        public string iccFiller3 { get; set; }

        [DataMember]
        public string ChqBounceDesc { get; set; }

        [DataMember]
        public bool SourceUpdated { get; set; }

        [DataMember]
        public string icbankreco { get; set; }

        [DataMember]
        public string icbounce { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string iccFiller { get; set; }

        [DataMember]
        public string iccFiller1 { get; set; }

        [DataMember]
        public string iccontraentry { get; set; }

        [DataMember]
        public string iccrdrindicator { get; set; }

        [DataMember]
        public string icdrcrindicator { get; set; }

        [DataMember]
        public string icentryindicator { get; set; }

        [DataMember]
        public string icexchange { get; set; }

        [DataMember]
        public string icproductindicator { get; set; }

        [DataMember]
        public string icstatus { get; set; }

        [DataMember]
        public string idvoucherdate { get; set; }

        [DataMember]
        public string incFiller5 { get; set; }

        [DataMember]
        public string incFiller6 { get; set; }

        [DataMember]
        public int Charges { get; set; }

        [DataMember]
        public string isError { get; set; }

        [DataMember]
        public string nPurposecode { get; set; }

        [DataMember]
        public string BankAcNo { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string IFSCCode { get; set; }

        [DataMember]
        public string TokenNo { get; set; }

        [DataMember]
        public string lnSubProductcode { get; set; }
    }
}
