/*
 * Carries one row as a data contract of ten members: five doubles, two ints and three strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PledgeReqDetails
    {
        [DataMember]
        public double NQUANTITYPASSED { get; set; }

        /// <summary>
        /// No relation among NQUANTITYPASSED, NBALANCEQTY, NCARRYFRWDQTY, NPERMISSIBLEQTY and
        /// NTOTALQUANTITY is computed here. Each is stored exactly as set.
        /// </summary>
        [DataMember]
        public double NBALANCEQTY { get; set; }

        [DataMember]
        public int Indexvalue { get; set; }

        [DataMember]
        public int NDOCKETNUMBER { get; set; }

        /// <summary>
        /// Free text, with no set of allowed values enforced here.
        /// </summary>
        [DataMember]
        public string ROWSTATE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public double NCARRYFRWDQTY { get; set; }

        [DataMember]
        public double NPERMISSIBLEQTY { get; set; }

        [DataMember]
        public double NTOTALQUANTITY { get; set; }
    }
}
