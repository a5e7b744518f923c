/*
 * Carries eight values for one client row. Each value sits in a private field and is written
 * through the base class SetValue helper, so every assignment takes the same path, including those
 * made when the data-contract serializer fills the properties during deserialization.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientBill : ModelBase<GetClientBill>
    {
        /// <summary>
        /// The backing fields carry no DataMember attribute, so only the public properties below
        /// appear in the serialized form.
        /// </summary>
        private string m_CCLIENTCODE;

        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            // The field goes by ref together with the property name as a literal string. The
            // compiler does not tie that string to the property, so renaming the property leaves
            // the string unchanged.
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
        }

        /// <summary>
        /// The amounts use decimal, unlike the double members in the other contracts here, so
        /// values keep exact base-ten digits.
        /// </summary>
        private decimal m_NCRAMOUNT;

        [DataMember]
        public decimal NCRAMOUNT
        {
            get { return m_NCRAMOUNT; }
            set { SetValue(ref m_NCRAMOUNT, value, "NCRAMOUNT"); }
        }

        private string m_NCRNOTINCL;

        [DataMember]
        public string NCRNOTINCL
        {
            get { return m_NCRNOTINCL; }
            set { SetValue(ref m_NCRNOTINCL, value, "NCRNOTINCL"); }
        }

        private decimal m_NDRAMOUNT;

        [DataMember]
        public decimal NDRAMOUNT
        {
            get { return m_NDRAMOUNT; }
            set { SetValue(ref m_NDRAMOUNT, value, "NDRAMOUNT"); }
        }

        private string m_NDRNOTINCL;

        [DataMember]
        public string NDRNOTINCL
        {
            get { return m_NDRNOTINCL; }
            set { SetValue(ref m_NDRNOTINCL, value, "NDRNOTINCL"); }
        }

        private string m_CEXCH;

        [DataMember]
        public string CEXCH
        {
            get { return m_CEXCH; }
            set { SetValue(ref m_CEXCH, value, "CEXCH"); }
        }

        private string m_CCLIENTNAME;

        [DataMember]
        public string CCLIENTNAME
        {
            get { return m_CCLIENTNAME; }
            set { SetValue(ref m_CCLIENTNAME, value, "CCLIENTNAME"); }
        }

        private string m_CSCRIPCODE;

        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }
    }
}
