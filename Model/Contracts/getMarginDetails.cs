/*
 * Data contract for one margin row, keyed by ISINCODE, client and instrument strings, with a row
 * number and an update flag.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getMarginDetails
    {
        [DataMember]
        public string ISINCODE { get; set; }

        /// <summary>
        /// ADDMARGINPERCENT is an int, so it holds only whole percentages; a value such as 2.5
        /// cannot be represented.
        /// </summary>
        [DataMember]
        public int ADDMARGINPERCENT { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string COMMONINSTRUMENTID { get; set; }

        [DataMember]
        public int NNROWNO { get; set; }

        [DataMember]
        public bool isUpdate { get; set; }
    }
}
