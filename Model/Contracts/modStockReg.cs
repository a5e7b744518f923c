/*
 * Serializable record of twenty-three string auto-properties with no logic. Members such as
 * Givqty, Recqty, nBalance and Transferdate are text, so they must be parsed before they are used
 * as numbers or dates.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modStockReg
    {
        [DataMember]
        public string BenAcc { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Branch { get; set; }

        [DataMember]
        public string Clientname { get; set; }

        /// <summary>
        /// Clientocode keeps this exact spelling as its serialized name, because no Name is set;
        /// renaming the property changes the wire member.
        /// </summary>
        [DataMember]
        public string Clientocode { get; set; }

        [DataMember]
        public string Compcode { get; set; }

        [DataMember]
        public string Dpcode { get; set; }

        [DataMember]
        public string Dpid { get; set; }

        [DataMember]
        public string Egroup { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string Family { get; set; }

        [DataMember]
        public string Givqty { get; set; }

        [DataMember]
        public string ISINcode { get; set; }

        [DataMember]
        public string Recqty { get; set; }

        [DataMember]
        public string SubGroup { get; set; }

        [DataMember]
        public string Terminal { get; set; }

        [DataMember]
        public string Transferdate { get; set; }

        [DataMember]
        public string Vallan { get; set; }

        /// <summary>
        /// cDesc and cDesc0 are two distinct members, each serialized under its own name; neither
        /// is derived from the other here.
        /// </summary>
        [DataMember]
        public string cDesc { get; set; }

        [DataMember]
        public string cDesc0 { get; set; }

        [DataMember]
        public string cScripname { get; set; }

        [DataMember]
        public string nBalance { get; set; }

        [DataMember]
        public string nOriginatedfrom { get; set; }
    }
}
