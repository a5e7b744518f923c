/*
 * A flat data contract of client flags and settings. Most yes/no values are bools, but several are
 * strings, such as Cmaintainportfolio and Ninternettradingclient, or ints, such as
 * NInternetsoftware. Their prefixes therefore do not reliably show their types, so check each
 * declaration before reading or assigning it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OtherDetailsSC
    {
        /// <summary>
        /// IsReadOnly is a bool that defaults to false when a payload omits it.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public bool Cfiiclient { get; set; }

        [DataMember]
        public bool Cinstitutionclient { get; set; }

        [DataMember]
        public bool Cwarehousingclient { get; set; }

        [DataMember]
        public bool Nriclient { get; set; }

        [DataMember]
        public string Cspanchargecode { get; set; }

        /// <summary>
        /// An int count that defaults to 0. No range is enforced.
        /// </summary>
        [DataMember]
        public int Nlimitpendingperscrip { get; set; }

        [DataMember]
        public string Cclientpaycategory { get; set; }

        [DataMember]
        public bool NElectronilgoldreceipt { get; set; }

        [DataMember]
        public bool Cenableexchmarginrules { get; set; }

        [DataMember]
        public string Cnbfcfinancialpickup { get; set; }

        [DataMember]
        public string cSubCategoryCommodity { get; set; }

        [DataMember]
        public string Cclientstatusremark { get; set; }

        [DataMember]
        public string Cmaintainportfolio { get; set; }

        [DataMember]
        public bool Cprintbill { get; set; }

        [DataMember]
        public bool Cprintcontract { get; set; }

        [DataMember]
        public int NEntityIdNo { get; set; }

        [DataMember]
        public int NInternetsoftware { get; set; }

        /// <summary>
        /// Despite its N prefix, this member is a string, not a number or a bool.
        /// </summary>
        [DataMember]
        public string Ninternettradingclient { get; set; }

        /// <summary>
        /// Nstorenetratein4Digit is a bool. It stores a yes/no value only, not a digit count.
        /// </summary>
        [DataMember]
        public bool Nstorenetratein4Digit { get; set; }

        /// <summary>
        /// cClientBSEexchangeactivate is a string, so its values are not limited to true or false.
        /// </summary>
        [DataMember]
        public string cClientBSEexchangeactivate { get; set; }

        [DataMember]
        public string ccategorydesc { get; set; }
    }
}
