/*
 * Describes one result row as a data contract of ten strings, NPLEDGEQTY and NQUANTITY included.
 * Its members match PoaBenfImpGridDataSC name for name and type for type, but the two remain
 * separate classes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAStockinTransitSuccesFailure
    {
        [DataMember]
        public string CCLICODE { get; set; }

        [DataMember]
        public string CCLINAME { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CIMPFLAG { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CREASON { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string NPLEDGEQTY { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }
    }
}
