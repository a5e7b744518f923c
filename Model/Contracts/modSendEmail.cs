/*
 * Bindable parameter object of twenty-four properties, each backed by a private m_ field and
 * assigned through SetValue inherited from ModelBase<modSendEmail>. It groups seven non-nullable
 * DateTime members, one plain int, eight strings (including the pairs cStrtClCd/cEndClCd and
 * cStrtFamCd/cEndFamCd), six int? members and two double? members. Nothing here validates values.
 * Unset dates are DateTime.MinValue, strings are null, and the nullable members are null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSendEmail : ModelBase<modSendEmail>
    {
        /// <summary>
        /// EndFindate and StrFindate are independent non-nullable dates; nothing here requires
        /// StrFindate to fall on or before EndFindate.
        /// </summary>
        private DateTime m_EndFindate;

        [DataMember]
        public DateTime EndFindate
        {
            get { return m_EndFindate; }
            set { SetValue(ref m_EndFindate, value, "EndFindate"); }
        }

        private DateTime m_Illiquiddate;

        [DataMember]
        public DateTime Illiquiddate
        {
            get { return m_Illiquiddate; }
            set { SetValue(ref m_Illiquiddate, value, "Illiquiddate"); }
        }

        private DateTime m_StrFindate;

        [DataMember]
        public DateTime StrFindate
        {
            get { return m_StrFindate; }
            set { SetValue(ref m_StrFindate, value, "StrFindate"); }
        }

        private DateTime m_dtemaildate;

        [DataMember]
        public DateTime dtemaildate
        {
            get { return m_dtemaildate; }
            set { SetValue(ref m_dtemaildate, value, "dtemaildate"); }
        }

        private DateTime m_dttilldate;

        [DataMember]
        public DateTime dttilldate
        {
            get { return m_dttilldate; }
            set { SetValue(ref m_dttilldate, value, "dttilldate"); }
        }

        private DateTime m_dttilldate2;

        [DataMember]
        public DateTime dttilldate2
        {
            get { return m_dttilldate2; }
            set { SetValue(ref m_dttilldate2, value, "dttilldate2"); }
        }

        private DateTime m_dttransdate;

        [DataMember]
        public DateTime dttransdate
        {
            get { return m_dttransdate; }
            set { SetValue(ref m_dttransdate, value, "dttransdate"); }
        }

        /// <summary>
        /// DematFinConfirmation is a plain int that defaults to 0, unlike the nullable ints further
        /// down.
        /// </summary>
        private int m_DematFinConfirmation;

        [DataMember]
        public int DematFinConfirmation
        {
            get { return m_DematFinConfirmation; }
            set { SetValue(ref m_DematFinConfirmation, value, "DematFinConfirmation"); }
        }

        private string m_cBrHOCd;

        [DataMember]
        public string cBrHOCd
        {
            get { return m_cBrHOCd; }
            set { SetValue(ref m_cBrHOCd, value, "cBrHOCd"); }
        }

        /// <summary>
        /// cEndClCd pairs by name with cStrtClCd, and cEndFamCd with cStrtFamCd. As strings they
        /// are null until set, and no check here ties the members of a pair together.
        /// </summary>
        private string m_cEndClCd;

        [DataMember]
        public string cEndClCd
        {
            get { return m_cEndClCd; }
            set { SetValue(ref m_cEndClCd, value, "cEndClCd"); }
        }

        private string m_cEndFamCd;

        [DataMember]
        public string cEndFamCd
        {
            get { return m_cEndFamCd; }
            set { SetValue(ref m_cEndFamCd, value, "cEndFamCd"); }
        }

        private string m_cStrtClCd;

        [DataMember]
        public string cStrtClCd
        {
            get { return m_cStrtClCd; }
            set { SetValue(ref m_cStrtClCd, value, "cStrtClCd"); }
        }

        private string m_cStrtFamCd;

        [DataMember]
        public string cStrtFamCd
        {
            get { return m_cStrtFamCd; }
            set { SetValue(ref m_cStrtFamCd, value, "cStrtFamCd"); }
        }

        private string m_lcServeripaddress;

        [DataMember]
        public string lcServeripaddress
        {
            get { return m_lcServeripaddress; }
            set { SetValue(ref m_lcServeripaddress, value, "lcServeripaddress"); }
        }

        private string m_lcUsername;

        [DataMember]
        public string lcUsername
        {
            get { return m_lcUsername; }
            set { SetValue(ref m_lcUsername, value, "lcUsername"); }
        }

        /// <summary>
        /// Like every property here, lcUserpassword is marked [DataMember], so its string value is
        /// written out whenever this object is serialized.
        /// </summary>
        private string m_lcUserpassword;

        [DataMember]
        public string lcUserpassword
        {
            get { return m_lcUserpassword; }
            set { SetValue(ref m_lcUserpassword, value, "lcUserpassword"); }
        }

        /// <summary>
        /// lnPortnumber is an int?, so null means no value was supplied. A caller that needs a
        /// number must pick a default, for example lnPortnumber ?? 0.
        /// </summary>
        private int? m_lnPortnumber;

        [DataMember]
        public int? lnPortnumber
        {
            get { return m_lnPortnumber; }
            set { SetValue(ref m_lnPortnumber, value, "lnPortnumber"); }
        }

        /// <summary>
        /// The members from nMaintotalclnts to nunmarkedrpts are int?, and null is distinct from 0.
        /// Sums over them therefore need null handling; for example, nmarkedrpts ?? 0 gives 0 when
        /// the member is unset.
        /// </summary>
        private int? m_nMaintotalclnts;

        [DataMember]
        public int? nMaintotalclnts
        {
            get { return m_nMaintotalclnts; }
            set { SetValue(ref m_nMaintotalclnts, value, "nMaintotalclnts"); }
        }

        private int? m_nMaintotalrpts;

        [DataMember]
        public int? nMaintotalrpts
        {
            get { return m_nMaintotalrpts; }
            set { SetValue(ref m_nMaintotalrpts, value, "nMaintotalrpts"); }
        }

        private int? m_nmarkedrpts;

        [DataMember]
        public int? nmarkedrpts
        {
            get { return m_nmarkedrpts; }
            set { SetValue(ref m_nmarkedrpts, value, "nmarkedrpts"); }
        }

        private int? m_ntotalrpts;

        [DataMember]
        public int? ntotalrpts
        {
            get { return m_ntotalrpts; }
            set { SetValue(ref m_ntotalrpts, value, "ntotalrpts"); }
        }

        private int? m_nunmarkedrpts;

        [DataMember]
        public int? nunmarkedrpts
        {
            get { return m_nunmarkedrpts; }
            set { SetValue(ref m_nunmarkedrpts, value, "nunmarkedrpts"); }
        }

        /// <summary>
        /// nPerSelcted and nPerUnselcted are double?, so they can hold fractions or null. Nothing
        /// here computes them from the int? counters above.
        /// </summary>
        private double? m_nPerSelcted;

        [DataMember]
        public double? nPerSelcted
        {
            get { return m_nPerSelcted; }
            set { SetValue(ref m_nPerSelcted, value, "nPerSelcted"); }
        }

        private double? m_nPerUnselcted;

        [DataMember]
        public double? nPerUnselcted
        {
            get { return m_nPerUnselcted; }
            set { SetValue(ref m_nPerUnselcted, value, "nPerUnselcted"); }
        }
    }
}
