/*
 * Data contract for one voucher row. It holds CDESELECT, CBNUMBER, the last modifier, branch and
 * CCLEARENTRIES strings, plus NVOUCHERAMT and TotalVoucherAmount as doubles. Nothing here keeps
 * the total in line with the row amounts.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModMakerChecker
    {
        [DataMember]
        public string CDESELECT { get; set; }

        [DataMember]
        public string CBNUMBER { get; set; }

        [DataMember]
        public string CLASTMODIFIEDBY { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLEARENTRIES { get; set; }

        [DataMember]
        public double TotalVoucherAmount { get; set; }

        [DataMember]
        public double NVOUCHERAMT { get; set; }
    }
}
