/*
 * Bundles the inputs for one request as a data contract: five dates, two bools, three ints, one
 * long and three strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAPayinEntity
    {
        [DataMember]
        public DateTime POADate { get; set; }

        [DataMember]
        public string txtDPID { get; set; }

        [DataMember]
        public bool EnableIgNBFC { get; set; }

        [DataMember]
        public DateTime ExecutionDate { get; set; }

        /// <summary>
        /// Typed int rather than bool, unlike the Enable flags, so callers can pass any integer;
        /// nothing here limits the range.
        /// </summary>
        [DataMember]
        public int chkIgNBFC { get; set; }

        [DataMember]
        public int chkLASCl { get; set; }

        [DataMember]
        public bool EnableFirm { get; set; }

        [DataMember]
        public DateTime Financedate { get; set; }

        [DataMember]
        public string txtCerSub { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        /// <summary>
        /// StartDate and EndDate are independent. Nothing here checks their order, and each
        /// defaults to DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public int chkDedDay { get; set; }

        /// <summary>
        /// Held as a long, so values above int.MaxValue (2147483647) still fit.
        /// </summary>
        [DataMember]
        public long txtCheque { get; set; }
    }
}
