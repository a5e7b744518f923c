/*
 * Carries four parallel slots of the same fields: one unsuffixed and three suffixed 1 to 3, each
 * with a string code and name plus bool flags DSTYPE, FUTYPE, OPTYPE and RATETYPE. The slots are
 * separate properties, so nothing keeps a slot's flags consistent with its code, and unset flags
 * arrive as false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSpecialTermsSubBrokers
    {
        /// <summary>
        /// FUTYPE2 is declared first, but the serializer orders members by name, so declaration
        /// order has no effect on the wire.
        /// </summary>
        [DataMember]
        public bool FUTYPE2 { get; set; }

        [DataMember]
        public string SCODE { get; set; }

        [DataMember]
        public string SCODE1 { get; set; }

        [DataMember]
        public string SCODE2 { get; set; }

        [DataMember]
        public string SCODE3 { get; set; }

        [DataMember]
        public bool DSTYPE { get; set; }

        [DataMember]
        public bool DSTYPE1 { get; set; }

        [DataMember]
        public bool DSTYPE2 { get; set; }

        [DataMember]
        public bool DSTYPE3 { get; set; }

        [DataMember]
        public bool FUTYPE { get; set; }

        [DataMember]
        public bool FUTYPE1 { get; set; }

        [DataMember]
        public bool FUTYPE3 { get; set; }

        [DataMember]
        public bool OPTYPE { get; set; }

        [DataMember]
        public bool OPTYPE1 { get; set; }

        [DataMember]
        public bool OPTYPE2 { get; set; }

        [DataMember]
        public bool OPTYPE3 { get; set; }

        [DataMember]
        public bool RATETYPE { get; set; }

        [DataMember]
        public bool RATETYPE1 { get; set; }

        [DataMember]
        public bool RATETYPE2 { get; set; }

        [DataMember]
        public bool RATETYPE3 { get; set; }

        [DataMember]
        public string SNAME { get; set; }

        [DataMember]
        public string SNAME1 { get; set; }

        [DataMember]
        public string SNAME2 { get; set; }

        [DataMember]
        public string SNAME3 { get; set; }
    }
}
