using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Data contract whose properties each store into a private backing field through SetValue,
    /// inherited from ModelBase&lt;ScripDataSC&gt;. Because [DataMember] sits on the properties,
    /// deserialization goes through the setters, so SetValue runs for each received value. It holds
    /// four strings, two double ratios and two non-nullable dates. Those dates default to
    /// DateTime.MinValue when absent.
    /// </summary>
    [DataContract]
    public class ScripDataSC : ModelBase<ScripDataSC>
    {
        /// <summary>
        /// Backing field; it is only written via SetValue, which receives it by reference.
        /// </summary>
        private string m_CALLOC;

        [DataMember]
        public string CALLOC
        {
            get { return m_CALLOC; }
            // The property name goes in as a string literal and does not follow a rename of the
            // property.
            set { SetValue(ref m_CALLOC, value, "CALLOC"); }
        }

        /// <summary>
        /// NSTARTRATIO and NENDRATIO are doubles; nothing here checks their order or range.
        /// </summary>
        private double m_NSTARTRATIO;

        [DataMember]
        public double NSTARTRATIO
        {
            get { return m_NSTARTRATIO; }
            set { SetValue(ref m_NSTARTRATIO, value, "NSTARTRATIO"); }
        }

        /// <summary>
        /// Non-nullable DateTime, defaulting to DateTime.MinValue until set.
        /// </summary>
        private DateTime m_tdValiduptodt;

        [DataMember]
        public DateTime tdValiduptodt
        {
            get { return m_tdValiduptodt; }
            set { SetValue(ref m_tdValiduptodt, value, "tdValiduptodt"); }
        }

        private string m_CSCRIPNAME;

        [DataMember]
        public string CSCRIPNAME
        {
            get { return m_CSCRIPNAME; }
            set { SetValue(ref m_CSCRIPNAME, value, "CSCRIPNAME"); }
        }

        private string m_CSYMBOL;

        [DataMember]
        public string CSYMBOL
        {
            get { return m_CSYMBOL; }
            set { SetValue(ref m_CSYMBOL, value, "CSYMBOL"); }
        }

        private double m_NENDRATIO;

        [DataMember]
        public double NENDRATIO
        {
            get { return m_NENDRATIO; }
            set { SetValue(ref m_NENDRATIO, value, "NENDRATIO"); }
        }

        private DateTime m_tdStartdt;

        [DataMember]
        public DateTime tdStartdt
        {
            get { return m_tdStartdt; }
            set { SetValue(ref m_tdStartdt, value, "tdStartdt"); }
        }

        private string m_CISINCODE;

        [DataMember]
        public string CISINCODE
        {
            get { return m_CISINCODE; }
            set { SetValue(ref m_CISINCODE, value, "CISINCODE"); }
        }
    }
}
