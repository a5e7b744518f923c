/*
 * Holds report layout settings as free text in BC and FC pairs for each report region, plus an ID
 * and a Mode. The type sits in Model.Login rather than Model, so its default data contract
 * namespace differs from that of the other types here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.Login
{
    [DataContract]
    public class ReportSetting
    {
        /// <summary>
        /// An int, so an omitted ID deserializes as 0.
        /// </summary>
        [DataMember]
        public int ID { get; set; }

        /// <summary>
        /// Each region has a BC and an FC member, stored as text whose format is not checked.
        /// PageTitle is the exception and has only an FC member.
        /// </summary>
        [DataMember]
        public string GroupHeaderDataBC { get; set; }

        [DataMember]
        public string GroupHeaderDataFC { get; set; }

        [DataMember]
        public string GroupHeaderLableBC { get; set; }

        [DataMember]
        public string GroupHeaderLableFC { get; set; }

        [DataMember]
        public string PageHeaderDataBC { get; set; }

        [DataMember]
        public string PageHeaderDataFC { get; set; }

        [DataMember]
        public string PageHeaderLableBC { get; set; }

        [DataMember]
        public string PageHeaderLableFC { get; set; }

        [DataMember]
        public string PageTitleFC { get; set; }

        [DataMember]
        public string ReportFooterBC { get; set; }

        [DataMember]
        public string ReportFooterFC { get; set; }

        [DataMember]
        public string TableHeader2BC { get; set; }

        [DataMember]
        public string TableHeader2FC { get; set; }

        [DataMember]
        public string TableHeaderFooterBC { get; set; }

        [DataMember]
        public string TableHeaderFooterFC { get; set; }

        [DataMember]
        public string TableRowEvenBC { get; set; }

        [DataMember]
        public string TableRowEvenFC { get; set; }

        [DataMember]
        public string TableRowOddBC { get; set; }

        [DataMember]
        public string TableRowOddFC { get; set; }

        [DataMember]
        public string Mode { get; set; }
    }
}
