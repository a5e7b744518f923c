/*
 * Bindable set of five rates. Each is held as a string in a private field and written only through
 * SetValue inherited from ModelBase<InternalCloseOutDetails>, with the property's name passed as
 * text. Because they are strings, the rates are not parsed or range-checked here; for example,
 * "abc" is stored as readily as "101.50".
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InternalCloseOutDetails : ModelBase<InternalCloseOutDetails>
    {
        private string m_NAVERAGERATE;

        [DataMember]
        public string NAVERAGERATE
        {
            get { return m_NAVERAGERATE; }
            // The literal must match the property name exactly, and the compiler does not check
            // it.
            set { SetValue(ref m_NAVERAGERATE, value, "NAVERAGERATE"); }
        }

        private string m_NFINALMARKETRATE;

        [DataMember]
        public string NFINALMARKETRATE
        {
            get { return m_NFINALMARKETRATE; }
            set { SetValue(ref m_NFINALMARKETRATE, value, "NFINALMARKETRATE"); }
        }

        private string m_NMARKETRATE;

        [DataMember]
        public string NMARKETRATE
        {
            get { return m_NMARKETRATE; }
            set { SetValue(ref m_NMARKETRATE, value, "NMARKETRATE"); }
        }

        private string m_NSOLDTONETRATE;

        [DataMember]
        public string NSOLDTONETRATE
        {
            get { return m_NSOLDTONETRATE; }
            set { SetValue(ref m_NSOLDTONETRATE, value, "NSOLDTONETRATE"); }
        }

        private string m_NTOPUPMARKETRATE;

        [DataMember]
        public string NTOPUPMARKETRATE
        {
            get { return m_NTOPUPMARKETRATE; }
            set { SetValue(ref m_NTOPUPMARKETRATE, value, "NTOPUPMARKETRATE"); }
        }
    }
}
