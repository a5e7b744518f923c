/*
 * A serializable set of charge and cost settings in which all twenty members are strings. That
 * includes numeric-looking ones such as NINTERESTRATE and NGRACEPERIOD, so no numeric parsing or
 * range check happens here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GenOptionIISC
    {
        [DataMember]
        public string CCHARGESTT { get; set; }

        [DataMember]
        public string CCHARGETURNOVER { get; set; }

        [DataMember]
        public string CCHARGETURNOVERBROKERAGE { get; set; }

        [DataMember]
        public string CDELIVERYBROKERAGE { get; set; }

        [DataMember]
        public string CFOTURNOVERBROKERAGE { get; set; }

        [DataMember]
        public string CONESIDEBROKERAGE { get; set; }

        [DataMember]
        public string COTHERCHARGE { get; set; }

        [DataMember]
        public string CSERVICETAX { get; set; }

        [DataMember]
        public string CSTAMPCHARGE { get; set; }

        /// <summary>
        /// Each COSTMIN member has a COSTMINPERCENT partner (CR, DR, PLEDGE, UNPLEDGE). Both are
        /// text, and nothing here relates the two values.
        /// </summary>
        [DataMember]
        public string NCRCOSTMIN { get; set; }

        [DataMember]
        public string NCRCOSTMINPERCENT { get; set; }

        [DataMember]
        public string NDRCOSTMIN { get; set; }

        [DataMember]
        public string NDRCOSTMINPERCENT { get; set; }

        [DataMember]
        public string NGRACEPERIOD { get; set; }

        [DataMember]
        public string NHOLDINGCOST { get; set; }

        [DataMember]
        public string NINTERESTRATE { get; set; }

        [DataMember]
        public string NPLEDGECOSTMIN { get; set; }

        [DataMember]
        public string NPLEDGECOSTMINPERCENT { get; set; }

        [DataMember]
        public string NUNPLEDGECOSTMIN { get; set; }

        [DataMember]
        public string NUNPLEDGECOSTMINPERCENT { get; set; }
    }
}
