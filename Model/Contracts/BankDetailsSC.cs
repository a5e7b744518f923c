/*
 * Carries one client bank-account record as a data contract of auto-properties. It holds bank code
 * and name, account number with a masked copy, MICR, IFSC and branch codes, RTGS name, product
 * code, cNACHUMRN, UPI id, and several status flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankDetailsSC
    {
        [DataMember]
        public bool Cdefault { get; set; }

        [DataMember]
        public int Ntrannumber { get; set; }

        [DataMember]
        public string Cpoagiven { get; set; }

        [DataMember]
        public string Cdefaultmode { get; set; }

        [DataMember]
        public string Cwmsflag { get; set; }

        /// <summary>
        /// Nbankacttype is a string despite its prefix, while Ntrannumber and Nproductcode are ints
        /// that default to 0.
        /// </summary>
        [DataMember]
        public string Nbankacttype { get; set; }

        [DataMember]
        public string Productname { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string Cbankactno { get; set; }

        [DataMember]
        public string cNACHUMRN { get; set; }

        [DataMember]
        public string cupiid { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string Cbankmicrcode { get; set; }

        [DataMember]
        public string Cbranchcode { get; set; }

        [DataMember]
        public string Crtgsname { get; set; }

        [DataMember]
        public int Nproductcode { get; set; }

        /// <summary>
        /// cMaskedbankactno is a separate member from Cbankactno, and nothing here computes one
        /// from the other, so callers must keep them consistent.
        /// </summary>
        [DataMember]
        public string cMaskedbankactno { get; set; }

        [DataMember]
        public string Cifsccode { get; set; }

        [DataMember]
        public string Cdelbankflag { get; set; }

        [DataMember]
        public string PageStatus { get; set; }
    }
}
