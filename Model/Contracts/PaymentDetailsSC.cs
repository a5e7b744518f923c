/*
 * Carries twenty-four members as a data contract: four ints, two DateTimes and eighteen strings.
 * It holds every PaymentBatchReInit member plus BankAcNumber, BankCity, CBANKCODE and
 * CVOUCHERNUMBER. Here NSTATE, NCHEQUEFROM, NCHEQUETO and NPHYCHEQUENO are typed int and both
 * dates are typed DateTime.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PaymentDetailsSC
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public int NSTATE { get; set; }

        [DataMember]
        public string CEXPORTCRITERIA { get; set; }

        /// <summary>
        /// As ints, NCHEQUEFROM and NCHEQUETO default to 0, and nothing here requires NCHEQUEFROM
        /// to be no greater than NCHEQUETO.
        /// </summary>
        [DataMember]
        public int NCHEQUEFROM { get; set; }

        [DataMember]
        public int NCHEQUETO { get; set; }

        /// <summary>
        /// Non-nullable DateTime, so an unset date serializes as DateTime.MinValue rather than
        /// being left out.
        /// </summary>
        [DataMember]
        public DateTime DENDDATE { get; set; }

        [DataMember]
        public DateTime DSTARTDATE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string BankAcNumber { get; set; }

        [DataMember]
        public string BankCity { get; set; }

        [DataMember]
        public string CACCEPTEDMODE { get; set; }

        [DataMember]
        public string CCHEQUENO { get; set; }

        [DataMember]
        public string CBANKCODE { get; set; }

        [DataMember]
        public string CRTGSFORMAT { get; set; }

        [DataMember]
        public string CVOUCHERNUMBER { get; set; }

        /// <summary>
        /// NPHYCHEQUENO is an int while CCHEQUENO is a string, so only this member is bound to the
        /// int range, up to 2147483647.
        /// </summary>
        [DataMember]
        public int NPHYCHEQUENO { get; set; }

        [DataMember]
        public string CPRINTOUTLAYOUT { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string LDOMAINEXP { get; set; }

        [DataMember]
        public string LENCRYPTION { get; set; }

        [DataMember]
        public string LPAUSE { get; set; }

        [DataMember]
        public string LPLAINCHEQUE { get; set; }

        [DataMember]
        public string LPRINTCLINAMENO { get; set; }
    }
}
