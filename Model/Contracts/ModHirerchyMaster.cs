/*
 * Data contract for one hierarchy master entry. It holds an option and an optional code, a firm
 * number, a national head code and name, three email fields, a pin code, a read-only flag and a
 * user action. Every property writes its private field only through SetValue inherited from
 * ModelBase<ModHirerchyMaster>. Because [DataMember] is on the properties, deserialization runs
 * through the same setters as edits made in code.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModHirerchyMaster : ModelBase<ModHirerchyMaster>
    {
        private string m_cOption;

        [DataMember]
        public string cOption
        {
            get { return m_cOption; }
            set { SetValue(ref m_cOption, value, "cOption"); }
        }

        private string m_cFirmnumber;

        [DataMember]
        public string cFirmnumber
        {
            get { return m_cFirmnumber; }
            set { SetValue(ref m_cFirmnumber, value, "cFirmnumber"); }
        }

        private string m_cNationalheadcode;

        [DataMember]
        public string cNationalheadcode
        {
            get { return m_cNationalheadcode; }
            set { SetValue(ref m_cNationalheadcode, value, "cNationalheadcode"); }
        }

        private string m_cOptionalCode;

        [DataMember]
        public string cOptionalCode
        {
            get { return m_cOptionalCode; }
            set { SetValue(ref m_cOptionalCode, value, "cOptionalCode"); }
        }

        private string m_cEmail;

        /// <summary>
        /// Each email member is a single string with no address validation; whether it holds one
        /// address or several is decided by the caller.
        /// </summary>
        [DataMember]
        public string cEmail
        {
            get { return m_cEmail; }
            set { SetValue(ref m_cEmail, value, "cEmail"); }
        }

        private string m_cEmailbc;

        [DataMember]
        public string cEmailbc
        {
            get { return m_cEmailbc; }
            set { SetValue(ref m_cEmailbc, value, "cEmailbc"); }
        }

        private string m_cEmailcc;

        [DataMember]
        public string cEmailcc
        {
            get { return m_cEmailcc; }
            set { SetValue(ref m_cEmailcc, value, "cEmailcc"); }
        }

        /// <summary>
        /// nPincode is a string, so leading zeros and any length are kept; no format check happens
        /// here.
        /// </summary>
        private string m_nPincode;

        [DataMember]
        public string nPincode
        {
            get { return m_nPincode; }
            set { SetValue(ref m_nPincode, value, "nPincode"); }
        }

        /// <summary>
        /// IsReadOnly is an ordinary serialized bool. The setters in this class never consult it,
        /// so setting it does not block changes to the other properties here.
        /// </summary>
        private bool m_IsReadOnly;

        [DataMember]
        public bool IsReadOnly
        {
            get { return m_IsReadOnly; }
            set { SetValue(ref m_IsReadOnly, value, "IsReadOnly"); }
        }

        private string m_cNationalheadname;

        [DataMember]
        public string cNationalheadname
        {
            get { return m_cNationalheadname; }
            set { SetValue(ref m_cNationalheadname, value, "cNationalheadname"); }
        }

        private string m_cUserAction;

        [DataMember]
        public string cUserAction
        {
            get { return m_cUserAction; }
            set { SetValue(ref m_cUserAction, value, "cUserAction"); }
        }
    }
}
