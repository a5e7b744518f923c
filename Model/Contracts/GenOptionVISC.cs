/*
 * Holds one record of settings as a serializable data contract; every property carries DataMember,
 * so a data contract serializer writes and reads each one under its exact property name, and
 * nothing here validates, converts or links the values.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GenOptionVISC
    {
        [DataMember]
        public string CCASHMARGINAC { get; set; }

        [DataMember]
        public string CENABLEWRITERBROKERAGE { get; set; }

        [DataMember]
        public string CCONTRACTWISEBROKERAGE { get; set; }

        [DataMember]
        public string COPTIONCONTRACTBROKERAGE { get; set; }

        [DataMember]
        public string CEXASAPPLYDELBROKERAGE { get; set; }

        [DataMember]
        public string CBUYTRADES { get; set; }

        [DataMember]
        public string CSALETRADES { get; set; }

        /// <summary>
        /// NTRADINGMEMBER is the only int here, so when the incoming data omits it, deserialization
        /// leaves it at 0, while an omitted string member stays null.
        /// </summary>
        [DataMember]
        public int NTRADINGMEMBER { get; set; }

        [DataMember]
        public string CPOSTTOMARGINACCOUNT { get; set; }

        [DataMember]
        public string CENABLEEXCHMARGINRULES { get; set; }

        /// <summary>
        /// Numeric-looking values such as this one are typed as string, so any parsing into numbers
        /// happens in calling code and non-numeric text is accepted unchanged.
        /// </summary>
        [DataMember]
        public string NCASHPERCENTAGERATIO { get; set; }

        [DataMember]
        public string NVARPERCENTAGE { get; set; }

        [DataMember]
        public string CCHARGEEXTRASPANMARGIN { get; set; }

        [DataMember]
        public string CCHARGECARRYFORWARD { get; set; }

        [DataMember]
        public string CCHARGEMTMMARGIN { get; set; }

        [DataMember]
        public string CSTORENETRATEIN4DIGIT { get; set; }

        [DataMember]
        public string CPAYOUTSTATUSQUO { get; set; }

        [DataMember]
        public string NINTERNETSOFTWAREPROVIDER { get; set; }

        [DataMember]
        public string CCLIENTMAPINID { get; set; }

        [DataMember]
        public string CLASCLIENT { get; set; }

        [DataMember]
        public string CECONFIRMATION { get; set; }

        [DataMember]
        public string CINTERNETTRADINGCLIENT { get; set; }
    }
}
