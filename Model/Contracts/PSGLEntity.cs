/*
 * Carries one line of 26 string columns as a data contract. Every value, Accounting_date,
 * Date_created, Entered_dr and Entered_cr included, is text, so no format is enforced here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PSGLEntity
    {
        [DataMember]
        public string Accounting_date { get; set; }

        [DataMember]
        public string Actual_flag { get; set; }

        /// <summary>
        /// Only attributes 1, 12, 20, 5 and 9 exist. No Order is set, so DataContractSerializer
        /// writes members in ordinal alphabetical order, which puts Attribute12 before Attribute5;
        /// the declaration order here already follows that order.
        /// </summary>
        [DataMember]
        public string Attribute1 { get; set; }

        [DataMember]
        public string Attribute12 { get; set; }

        [DataMember]
        public string Attribute20 { get; set; }

        [DataMember]
        public string Attribute5 { get; set; }

        [DataMember]
        public string Attribute9 { get; set; }

        [DataMember]
        public string Created_by { get; set; }

        [DataMember]
        public string Currency_code { get; set; }

        [DataMember]
        public string Date_created { get; set; }

        [DataMember]
        public string Entered_cr { get; set; }

        [DataMember]
        public string Entered_dr { get; set; }

        /// <summary>
        /// The Reference members sort the same way as text, so Reference10 comes before Reference4
        /// on the wire.
        /// </summary>
        [DataMember]
        public string Reference1 { get; set; }

        [DataMember]
        public string Reference10 { get; set; }

        [DataMember]
        public string Reference4 { get; set; }

        [DataMember]
        public string Reference5 { get; set; }

        [DataMember]
        public string Reference6 { get; set; }

        /// <summary>
        /// Segment1 through Segment6 form an unbroken run of six strings, each set independently.
        /// </summary>
        [DataMember]
        public string Segment1 { get; set; }

        [DataMember]
        public string Segment2 { get; set; }

        [DataMember]
        public string Segment3 { get; set; }

        [DataMember]
        public string Segment4 { get; set; }

        [DataMember]
        public string Segment5 { get; set; }

        [DataMember]
        public string Segment6 { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string User_je_category_name { get; set; }

        [DataMember]
        public string User_je_source_name { get; set; }
    }
}
