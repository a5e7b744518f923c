using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BonusallocationSC : ModelBase<BonusallocationSC>
    {
        private string m_CSCRIPNAME;

        [DataMember]
        public string CSCRIPNAME
        {
            get { return m_CSCRIPNAME; }
            set { SetValue(ref m_CSCRIPNAME, value, "CSCRIPNAME"); }
        }

        private string m_CSCRIPCODE;

        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        private string m_CISINCODE;

        [DataMember]
        public string CISINCODE
        {
            get { return m_CISINCODE; }
            set { SetValue(ref m_CISINCODE, value, "CISINCODE"); }
        }

        private int m_NENDRATIO;

        [DataMember]
        public int NENDRATIO
        {
            get { return m_NENDRATIO; }
            set { SetValue(ref m_NENDRATIO, value, "NENDRATIO"); }
        }

        private int m_NSTARTRATIO;

        [DataMember]
        public int NSTARTRATIO
        {
            get { return m_NSTARTRATIO; }
            set { SetValue(ref m_NSTARTRATIO, value, "NSTARTRATIO"); }
        }

        private string m_NValuationper;

        [DataMember]
        public string NValuationper
        {
            get { return m_NValuationper; }
            set { SetValue(ref m_NValuationper, value, "NValuationper"); }
        }
    }
}
