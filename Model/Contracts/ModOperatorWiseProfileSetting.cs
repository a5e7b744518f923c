/*
 * Serializable record of seven strings; each property writes its private field through the
 * inherited SetValue, passing the field by reference and the property name as a literal.
 * DataMember is on the properties, so deserialization also goes through these setters and triggers
 * SetValue for each member it finds. A missing member leaves its field null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// The generic argument is this class itself, which closes the base over
    /// ModOperatorWiseProfileSetting.
    /// </summary>
    [DataContract]
    public class ModOperatorWiseProfileSetting : ModelBase<ModOperatorWiseProfileSetting>
    {
        private string m_ClientCode;

        [DataMember]
        public string ClientCode
        {
            get { return m_ClientCode; }
            set { SetValue(ref m_ClientCode, value, "ClientCode"); }
        }

        private string m_BookType;

        [DataMember]
        public string BookType
        {
            get { return m_BookType; }
            set { SetValue(ref m_BookType, value, "BookType"); }
        }

        private string m_Exchange;

        [DataMember]
        public string Exchange
        {
            get { return m_Exchange; }
            set { SetValue(ref m_Exchange, value, "Exchange"); }
        }

        /// <summary>
        /// Settlement is a string here, while other contracts in this set keep a settlement number
        /// as an int, so values moved between them need conversion.
        /// </summary>
        private string m_Settlement;

        [DataMember]
        public string Settlement
        {
            get { return m_Settlement; }
            set { SetValue(ref m_Settlement, value, "Settlement"); }
        }

        private string m_cemailaddress;

        [DataMember]
        public string cemailaddress
        {
            get { return m_cemailaddress; }
            // The literal passed to SetValue is lower-case, like the property; keep the two
            // identical when renaming, because the compiler does not check the string.
            set { SetValue(ref m_cemailaddress, value, "cemailaddress"); }
        }

        private string m_cEscclose;

        [DataMember]
        public string cEscclose
        {
            get { return m_cEscclose; }
            set { SetValue(ref m_cEscclose, value, "cEscclose"); }
        }

        private string m_cXbarclose;

        [DataMember]
        public string cXbarclose
        {
            get { return m_cXbarclose; }
            set { SetValue(ref m_cXbarclose, value, "cXbarclose"); }
        }
    }
}
