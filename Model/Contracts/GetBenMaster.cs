/*
 * Data contract carrying depository, client, margin and numbering fields for one row; all members
 * are independent auto-properties serialized under their own names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBenMaster
    {
        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        /// <summary>
        /// NSelect is a bool, so a row arriving without it is unselected (false) after
        /// deserialization.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public int NCMACCOUNT { get; set; }

        /// <summary>
        /// CBENIDCode and BenIDCode are separate members with separate serialized names; setting
        /// one leaves the other unchanged.
        /// </summary>
        [DataMember]
        public string CBENIDCode { get; set; }

        [DataMember]
        public int nexchangemargin { get; set; }

        [DataMember]
        public string CBENACCNO { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CDEPOSITORY { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CMARGINACCOUNT { get; set; }

        [DataMember]
        public string CMARGINEXCHANGE { get; set; }

        [DataMember]
        public string CSEGMENT { get; set; }

        [DataMember]
        public int NMAXLINE { get; set; }

        /// <summary>
        /// NNBFCAPPROVEDSCRIPS is a string here, while GetBeneficiaryMaster declares the same name
        /// as int, so values are not interchangeable between the two contracts without conversion.
        /// </summary>
        [DataMember]
        public string NNBFCAPPROVEDSCRIPS { get; set; }

        [DataMember]
        public int NSTARTNO { get; set; }

        [DataMember]
        public string BenIDCode { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CERRORDESC { get; set; }

        [DataMember]
        public string CPREFIX { get; set; }

        /// <summary>
        /// NORGSTARTNO is text while NSTARTNO is an int, and nothing here keeps them in step.
        /// </summary>
        [DataMember]
        public string NORGSTARTNO { get; set; }
    }
}
