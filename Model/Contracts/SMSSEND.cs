/*
 * Data contract for one selectable client row. Five of its strings carry the same names as in
 * SMSFundRelease. It adds CSTATUS and a bool NSelect.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SMSSEND
    {
        /// <summary>
        /// Bool selection flag; false when the element is absent.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CMESSAGE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CMESSAGE1 { get; set; }
    }
}
