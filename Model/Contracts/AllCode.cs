/*
 * Carries paired old and new codes for jobbing, carry, delivery and turn, plus a book type, a
 * group code, a plain Code and a selection flag. Each member serializes under its property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AllCode
    {
        /// <summary>
        /// Defaults to false, so a newly created item starts unselected until a caller or the
        /// serialized data sets it.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CNEWJOBBINGCODE { get; set; }

        [DataMember]
        public string COLDJOBBINGCODE { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string CNEWCARRYCODE { get; set; }

        [DataMember]
        public string CNEWDELIVERYCODE { get; set; }

        [DataMember]
        public string CNEWTURNCODE { get; set; }

        [DataMember]
        public string COLDCARRYCODE { get; set; }

        [DataMember]
        public string COLDDELIVERYCODE { get; set; }

        [DataMember]
        public string COLDTURNCODE { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string GROUPCODE { get; set; }
    }
}
