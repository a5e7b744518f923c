/*
 * Data contract for one cheque book row; BookNumber, StartNum and EndNum are doubles with no check
 * that StartNum lies below EndNum, and NROWNUMBER is an int defaulting to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetChequeBookMaster
    {
        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public double BookNumber { get; set; }

        [DataMember]
        public double EndNum { get; set; }

        [DataMember]
        public double StartNum { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}
