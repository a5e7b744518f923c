/*
 * Data contract for one dealer row with uppercase members, mostly strings, plus an NSelect boolean
 * starting false. Compared with DealerMasterParam, PINCODE, NMAPPING and both share percent
 * members are strings here, while INDEFAULT and NCATEGORY stay ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DealerMasterSC
    {
        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string ADDRESS1 { get; set; }

        [DataMember]
        public string ADDRESS2 { get; set; }

        [DataMember]
        public string ADDRESS3 { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string CCTCLIPADDRESS { get; set; }

        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public string CEMAILBC { get; set; }

        [DataMember]
        public string CEMAILCC { get; set; }

        [DataMember]
        public string CITY { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string COUNTRY { get; set; }

        [DataMember]
        public string CURFOFRONTCODE { get; set; }

        [DataMember]
        public string FOFRONTCODE { get; set; }

        [DataMember]
        public string FRONTCODE { get; set; }

        [DataMember]
        public int INDEFAULT { get; set; }

        [DataMember]
        public int NCATEGORY { get; set; }

        [DataMember]
        public string NFSHAREPERCENT { get; set; }

        [DataMember]
        public string NMAPPING { get; set; }

        /// <summary>
        /// Nullable int, so null means no record number was set, which is distinct from 0.
        /// </summary>
        [DataMember]
        public int? NRECORDNO { get; set; }

        [DataMember]
        public string NSSHAREPERCENT { get; set; }

        /// <summary>
        /// NSelect has no counterpart in DealerMasterParam, so it is not carried over when copying
        /// values between the two.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string PINCODE { get; set; }

        [DataMember]
        public string STATE { get; set; }
    }
}
