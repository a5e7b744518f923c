/*
 * Describes a global charge code with its description, default flag and two further strings, built
 * on ModelBase instead of auto-properties. Each getter reads its private backing field directly.
 * Each setter never assigns the field itself: it passes the field by reference to the base
 * SetValue along with the property name as a literal. That literal must therefore stay equal to
 * the property name when anything is renamed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getglobalcharges : ModelBase<getglobalcharges>
    {
        private string m_CCHARGECODE;

        [DataMember]
        public string CCHARGECODE
        {
            get { return m_CCHARGECODE; }
            set { SetValue(ref m_CCHARGECODE, value, "CCHARGECODE"); }
        }

        private string m_CCHARGEDESC;

        [DataMember]
        public string CCHARGEDESC
        {
            get { return m_CCHARGEDESC; }
            set { SetValue(ref m_CCHARGEDESC, value, "CCHARGEDESC"); }
        }

        private string m_CDEFAULT;

        [DataMember]
        public string CDEFAULT
        {
            get { return m_CDEFAULT; }
            set { SetValue(ref m_CDEFAULT, value, "CDEFAULT"); }
        }

        private string m_icgriddetails;

        [DataMember]
        public string icgriddetails
        {
            get { return m_icgriddetails; }
            set { SetValue(ref m_icgriddetails, value, "icgriddetails"); }
        }

        private string m_icuact;

        [DataMember]
        public string icuact
        {
            get { return m_icuact; }
            set { SetValue(ref m_icuact, value, "icuact"); }
        }
    }
}
