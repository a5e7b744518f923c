/*
 * Serializable data contract for a record of sixteen members, built on the generic ModelBase base
 * class. Each property keeps its value in a private backing field. Every assignment goes through
 * the inherited SetValue, including assignments the serializer makes while it reads data in. Ten
 * members are strings and four are ints. NROWNUMBER is int? and NSelect is a bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Passes its own type as ModelBase's type argument, so the inherited members are typed to
    /// GetProductMaster.
    /// </summary>
    [DataContract]
    public class GetProductMaster : ModelBase<GetProductMaster>, IDisposable
    {
        /// <summary>
        /// Backing fields are private and unmarked, while [DataMember] sits on the properties, so
        /// serialization reads through the getters and deserialization writes through the setters.
        /// </summary>
        private int m_NPRODUCTCODE;

        [DataMember]
        public int NPRODUCTCODE
        {
            get { return m_NPRODUCTCODE; }
            // Each setter hands SetValue the backing field by ref, the new value and the
            // property's name as a string literal. That literal is kept identical to the property
            // name, so renaming a property means changing both.
            set { SetValue(ref m_NPRODUCTCODE, value, "NPRODUCTCODE"); }
        }

        private string m_CPRODUCTDESCRIPTION;

        [DataMember]
        public string CPRODUCTDESCRIPTION
        {
            get { return m_CPRODUCTDESCRIPTION; }
            set { SetValue(ref m_CPRODUCTDESCRIPTION, value, "CPRODUCTDESCRIPTION"); }
        }

        private string m_CPRODTYPE;

        [DataMember]
        public string CPRODTYPE
        {
            get { return m_CPRODTYPE; }
            set { SetValue(ref m_CPRODTYPE, value, "CPRODTYPE"); }
        }

        /// <summary>
        /// A plain bool, so an absent NSelect deserializes as false.
        /// </summary>
        private bool m_NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return m_NSelect; }
            set { SetValue(ref m_NSelect, value, "NSelect"); }
        }

        private string m_CSEGMENT;

        [DataMember]
        public string CSEGMENT
        {
            get { return m_CSEGMENT; }
            set { SetValue(ref m_CSEGMENT, value, "CSEGMENT"); }
        }

        /// <summary>
        /// The only nullable numeric member, so an absent NROWNUMBER stays null instead of becoming
        /// 0 like NPRODUCTCODE or NASIANSUFFIX.
        /// </summary>
        private int? m_NROWNUMBER;

        [DataMember]
        public int? NROWNUMBER
        {
            get { return m_NROWNUMBER; }
            set { SetValue(ref m_NROWNUMBER, value, "NROWNUMBER"); }
        }

        private string m_CASIANPROFILE;

        [DataMember]
        public string CASIANPROFILE
        {
            get { return m_CASIANPROFILE; }
            set { SetValue(ref m_CASIANPROFILE, value, "CASIANPROFILE"); }
        }

        /// <summary>
        /// CFINANCIALYEAR and CFIRMNUMBER are strings, so no format is enforced here.
        /// </summary>
        private string m_CFINANCIALYEAR;

        [DataMember]
        public string CFINANCIALYEAR
        {
            get { return m_CFINANCIALYEAR; }
            set { SetValue(ref m_CFINANCIALYEAR, value, "CFINANCIALYEAR"); }
        }

        private string m_CFIRMNUMBER;

        [DataMember]
        public string CFIRMNUMBER
        {
            get { return m_CFIRMNUMBER; }
            set { SetValue(ref m_CFIRMNUMBER, value, "CFIRMNUMBER"); }
        }

        private string m_CFTFRONTENDPRODCODE;

        [DataMember]
        public string CFTFRONTENDPRODCODE
        {
            get { return m_CFTFRONTENDPRODCODE; }
            set { SetValue(ref m_CFTFRONTENDPRODCODE, value, "CFTFRONTENDPRODCODE"); }
        }

        private string m_CTRADESUFFIX;

        [DataMember]
        public string CTRADESUFFIX
        {
            get { return m_CTRADESUFFIX; }
            set { SetValue(ref m_CTRADESUFFIX, value, "CTRADESUFFIX"); }
        }

        private int m_NASIANSUFFIX;

        [DataMember]
        public int NASIANSUFFIX
        {
            get { return m_NASIANSUFFIX; }
            set { SetValue(ref m_NASIANSUFFIX, value, "NASIANSUFFIX"); }
        }

        /// <summary>
        /// NEQUATEFRONTENDCODE is an int, unlike the string CFTFRONTENDPRODCODE above; the two are
        /// independent members.
        /// </summary>
        private int m_NEQUATEFRONTENDCODE;

        [DataMember]
        public int NEQUATEFRONTENDCODE
        {
            get { return m_NEQUATEFRONTENDCODE; }
            set { SetValue(ref m_NEQUATEFRONTENDCODE, value, "NEQUATEFRONTENDCODE"); }
        }

        private string m_CASIANDRBALANCE;

        [DataMember]
        public string CASIANDRBALANCE
        {
            get { return m_CASIANDRBALANCE; }
            set { SetValue(ref m_CASIANDRBALANCE, value, "CASIANDRBALANCE"); }
        }

        /// <summary>
        /// NASIANDRBALANCE (int) and CASIANDRBALANCE (string) are separate members, and nothing in
        /// this class keeps them consistent.
        /// </summary>
        private int m_NASIANDRBALANCE;

        [DataMember]
        public int NASIANDRBALANCE
        {
            get { return m_NASIANDRBALANCE; }
            set { SetValue(ref m_NASIANDRBALANCE, value, "NASIANDRBALANCE"); }
        }

        /// <summary>
        /// USERACTION is free text; this class does not limit it to any set of values.
        /// </summary>
        private string m_USERACTION;

        [DataMember]
        public string USERACTION
        {
            get { return m_USERACTION; }
            set { SetValue(ref m_USERACTION, value, "USERACTION"); }
        }

        /// <summary>Holds no resources; the callers dispose it when they are done with it.</summary>
        public void Dispose()
        {
        }
    }
}
