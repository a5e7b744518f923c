/*
 * Collects the filters of a maker-checker clearance request as a data contract. Exchange, branch,
 * product, voucher and special-JV selectors are ints; branch, exchange and product codes are
 * strings; there is also a JV number range and a date range. Each setter hands its private field
 * by reference, along with a hand-written property name, to ModelBase's SetValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modMakerCheckerClearanceparam : ModelBase<modMakerCheckerClearanceparam>
    {
        /// <summary>
        /// Int selectors default to 0 when unset, and the shown code accepts any int, not only 0
        /// and 1.
        /// </summary>
        private int m_tnParticularexchange;

        [DataMember]
        public int tnParticularexchange
        {
            get { return m_tnParticularexchange; }
            // The name literal must match the property, but the compiler does not check it, so a
            // rename has to change both.
            set { SetValue(ref m_tnParticularexchange, value, "tnParticularexchange"); }
        }

        private string m_tcBranchcode;

        [DataMember]
        public string tcBranchcode
        {
            get { return m_tcBranchcode; }
            set { SetValue(ref m_tcBranchcode, value, "tcBranchcode"); }
        }

        private int m_tnEntirebranch;

        [DataMember]
        public int tnEntirebranch
        {
            get { return m_tnEntirebranch; }
            set { SetValue(ref m_tnEntirebranch, value, "tnEntirebranch"); }
        }

        private int m_tnProductcode;

        [DataMember]
        public int tnProductcode
        {
            get { return m_tnProductcode; }
            set { SetValue(ref m_tnProductcode, value, "tnProductcode"); }
        }

        private int m_tnVoucherfilter;

        [DataMember]
        public int tnVoucherfilter
        {
            get { return m_tnVoucherfilter; }
            set { SetValue(ref m_tnVoucherfilter, value, "tnVoucherfilter"); }
        }

        private string m_tcExchangecode;

        [DataMember]
        public string tcExchangecode
        {
            get { return m_tcExchangecode; }
            set { SetValue(ref m_tcExchangecode, value, "tcExchangecode"); }
        }

        /// <summary>
        /// The JV range bounds are strings. A null or empty bound is accepted here, and the shown
        /// code never compares the start with the end.
        /// </summary>
        private string m_tcStartjvnumber;

        [DataMember]
        public string tcStartjvnumber
        {
            get { return m_tcStartjvnumber; }
            set { SetValue(ref m_tcStartjvnumber, value, "tcStartjvnumber"); }
        }

        /// <summary>
        /// tdEnddate is declared before tdStartdate, but with no Order on DataMember the serializer
        /// writes members alphabetically, so declaration order does not affect the wire format.
        /// Both dates default to DateTime.MinValue when unset.
        /// </summary>
        private DateTime m_tdEnddate;

        [DataMember]
        public DateTime tdEnddate
        {
            get { return m_tdEnddate; }
            set { SetValue(ref m_tdEnddate, value, "tdEnddate"); }
        }

        private DateTime m_tdStartdate;

        [DataMember]
        public DateTime tdStartdate
        {
            get { return m_tdStartdate; }
            set { SetValue(ref m_tdStartdate, value, "tdStartdate"); }
        }

        private int m_tnOnlySpecialjv;

        [DataMember]
        public int tnOnlySpecialjv
        {
            get { return m_tnOnlySpecialjv; }
            set { SetValue(ref m_tnOnlySpecialjv, value, "tnOnlySpecialjv"); }
        }

        private string m_tcEndjvnumber;

        [DataMember]
        public string tcEndjvnumber
        {
            get { return m_tcEndjvnumber; }
            set { SetValue(ref m_tcEndjvnumber, value, "tcEndjvnumber"); }
        }

        private string m_tcProductfilter;

        [DataMember]
        public string tcProductfilter
        {
            get { return m_tcProductfilter; }
            set { SetValue(ref m_tcProductfilter, value, "tcProductfilter"); }
        }
    }
}
