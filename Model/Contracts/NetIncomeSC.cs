/*
 * Carries one branch's income figures with its branch, regional and zonal codes and names. The
 * income and expense totals appear twice, as strings and as doubles. Net profit or loss and the
 * share figures are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NetIncomeSC
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string cFirmNum { get; set; }

        [DataMember]
        public string CTOTALEXPENCES { get; set; }

        [DataMember]
        public string CTOTALINCOME { get; set; }

        /// <summary>
        /// The double totals default to 0 and are set independently of their string counterparts,
        /// so nothing here keeps the two in agreement.
        /// </summary>
        [DataMember]
        public double NTOTEXPENCES { get; set; }

        [DataMember]
        public double NTOTINCOME { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string BRANCHNAME { get; set; }

        [DataMember]
        public string BRANCHTYPE { get; set; }

        [DataMember]
        public string CROCODE { get; set; }

        [DataMember]
        public string CRONAME { get; set; }

        [DataMember]
        public string CZOCODE { get; set; }

        [DataMember]
        public string CZONAME { get; set; }

        /// <summary>
        /// These share and profit members carry numbers as text, so the consumer must parse them,
        /// and an empty string is passed on as is.
        /// </summary>
        [DataMember]
        public string NHOSHARE { get; set; }

        [DataMember]
        public string NHOSHAREPERC { get; set; }

        [DataMember]
        public string NNETPROFITLOSS { get; set; }

        [DataMember]
        public string NPARTSHARE { get; set; }
    }
}
