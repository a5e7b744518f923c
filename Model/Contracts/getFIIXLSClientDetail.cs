/*
 * Describes one client row as a data contract. It holds email addresses, exchange, segment, book
 * type, family and file details, and the TOSEND choice.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFIIXLSClientDetail
    {
        /// <summary>
        /// TOSEND is a bool and reads back false when absent, whereas ISSENT is a string and stays
        /// null when absent.
        /// </summary>
        [DataMember]
        public bool TOSEND { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLUBFAMILY { get; set; }

        [DataMember]
        public string EMAILID { get; set; }

        [DataMember]
        public string EMAILIDBC { get; set; }

        [DataMember]
        public string EMAILIDCC { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string FAMILY { get; set; }

        [DataMember]
        public string FIIFORMAT { get; set; }

        [DataMember]
        public string FILEPATH { get; set; }

        [DataMember]
        public string FILETYPE { get; set; }

        [DataMember]
        public string ISSENT { get; set; }

        [DataMember]
        public string SEGMENT { get; set; }

        /// <summary>
        /// Value is the only mixed-case member; wire names are case-sensitive, so an incoming VALUE
        /// element would not bind to it.
        /// </summary>
        [DataMember]
        public string Value { get; set; }
    }
}
