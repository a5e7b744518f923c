/*
 * A flat, serializable row that combines a client's details with GST figures. It holds client code
 * and name, two address blocks (CADDRESS and CCORRADDRESS) each with city, state, country and a
 * pin, contact strings, and the NCGST, NIGST, NSGST and NUGST members. Most values, amounts
 * included, are strings, so they travel as text in whatever format the producer used.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GSTPayableSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        /// <summary>
        /// The only DateTime here; DPRINTDATE is a string, so only this date is parsed as a date
        /// during deserialization.
        /// </summary>
        [DataMember]
        public DateTime DTRANSACTIONDATE { get; set; }

        [DataMember]
        public string CADDRESS1 { get; set; }

        [DataMember]
        public string CADDRESS2 { get; set; }

        [DataMember]
        public string CADDRESS3 { get; set; }

        [DataMember]
        public string CCITY { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CCORRADDRESS1 { get; set; }

        [DataMember]
        public string CCORRADDRESS2 { get; set; }

        [DataMember]
        public string CCORRADDRESS3 { get; set; }

        [DataMember]
        public string CCORRCITY { get; set; }

        [DataMember]
        public string CCORRCOUNTRY { get; set; }

        [DataMember]
        public string CCORRSTATE { get; set; }

        [DataMember]
        public string CCOUNTRY { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string CSTDNO { get; set; }

        [DataMember]
        public string FAX { get; set; }

        [DataMember]
        public string MOBILE { get; set; }

        /// <summary>
        /// The four DIFF members are int while the matching AMOUNT members are strings, so the
        /// diffs serialize as numbers and the amounts as text.
        /// </summary>
        [DataMember]
        public int NCGSTDIFF { get; set; }

        [DataMember]
        public string NCORRPINCODE { get; set; }

        [DataMember]
        public int NIGSTDIFF { get; set; }

        [DataMember]
        public string NPINCODE { get; set; }

        [DataMember]
        public int NSGSTDIFF { get; set; }

        [DataMember]
        public int NUGSTDIFF { get; set; }

        [DataMember]
        public string PAGER { get; set; }

        [DataMember]
        public string REFERRED { get; set; }

        [DataMember]
        public string TEL1 { get; set; }

        [DataMember]
        public string TEL2 { get; set; }

        [DataMember]
        public string TEL3 { get; set; }

        [DataMember]
        public string CJVNUMBER { get; set; }

        [DataMember]
        public string DPRINTDATE { get; set; }

        [DataMember]
        public string NCGSTAMOUNT { get; set; }

        [DataMember]
        public string NIGSTAMOUNT { get; set; }

        [DataMember]
        public string NJVAMOUNT { get; set; }

        [DataMember]
        public string NNOOFCOPIES { get; set; }

        [DataMember]
        public string NSGSTAMOUNT { get; set; }

        [DataMember]
        public string NUGSTAMOUNT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string REPORTNAME { get; set; }

        /// <summary>
        /// The leading underscore is part of the serialized element name, so renaming the property
        /// changes the contract.
        /// </summary>
        [DataMember]
        public string _NSEL { get; set; }
    }
}
