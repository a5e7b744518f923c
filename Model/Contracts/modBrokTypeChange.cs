/*
 * Describes a brokerage code change for one client: category, code and description, product, book
 * type, group, remark, approver, record identifier, a cut-off date and a data-select string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modBrokTypeChange
    {
        [DataMember]
        public string cBrokCategory { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string cBrokCode { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string cClientname { get; set; }

        [DataMember]
        public int napprovedby { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string cRemark { get; set; }

        /// <summary>
        /// Non-nullable, so an unset cut-off date arrives as DateTime.MinValue, while dDate below
        /// is a plain string that must be parsed.
        /// </summary>
        [DataMember]
        public DateTime dCutOffDt { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string cBrokDesc { get; set; }

        /// <summary>
        /// This member, napprovedby and NPRODUCTCODE are ints that default to zero when absent.
        /// </summary>
        [DataMember]
        public int nrecordidentifier { get; set; }

        [DataMember]
        public string dDate { get; set; }

        [DataMember]
        public string cDataSelect { get; set; }
    }
}
