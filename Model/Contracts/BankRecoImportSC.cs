/*
 * Describes one bank file to import. It holds the file type and three file names, bank and source
 * bank, account number, country, import date, error text, selection and existence flags, and
 * CMS-named settings. Each property stores into a private m_ field and forwards every assignment
 * to the inherited SetValue with a reference to that field and the property name as a string.
 * DataMember sits on the properties rather than the fields, so deserialization also goes through
 * these setters.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankRecoImportSC : ModelBase<BankRecoImportSC>
    {
        private string m_FileType;

        [DataMember]
        public string FileType
        {
            get { return m_FileType; }
            // Each name literal passed to SetValue must match its property, because a mismatch
            // still compiles and would hand SetValue the wrong name.
            set { SetValue(ref m_FileType, value, "FileType"); }
        }

        private string m_CBANKNAME;

        [DataMember]
        public string CBANKNAME
        {
            get { return m_CBANKNAME; }
            set { SetValue(ref m_CBANKNAME, value, "CBANKNAME"); }
        }

        private string m_CFILENAME;

        [DataMember]
        public string CFILENAME
        {
            get { return m_CFILENAME; }
            set { SetValue(ref m_CFILENAME, value, "CFILENAME"); }
        }

        private bool m_NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return m_NSelect; }
            set { SetValue(ref m_NSelect, value, "NSelect"); }
        }

        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        private string m_CACCOUNTNO;

        [DataMember]
        public string CACCOUNTNO
        {
            get { return m_CACCOUNTNO; }
            set { SetValue(ref m_CACCOUNTNO, value, "CACCOUNTNO"); }
        }

        private string m_CSOURCEBANK;

        [DataMember]
        public string CSOURCEBANK
        {
            get { return m_CSOURCEBANK; }
            set { SetValue(ref m_CSOURCEBANK, value, "CSOURCEBANK"); }
        }

        /// <summary>
        /// DBANKRECOIMPORTDATE is a non-nullable DateTime, so a record that never sets it holds
        /// DateTime.MinValue rather than null.
        /// </summary>
        private DateTime m_DBANKRECOIMPORTDATE;

        [DataMember]
        public DateTime DBANKRECOIMPORTDATE
        {
            get { return m_DBANKRECOIMPORTDATE; }
            set { SetValue(ref m_DBANKRECOIMPORTDATE, value, "DBANKRECOIMPORTDATE"); }
        }

        /// <summary>
        /// CFILENAME, NEWFILENAME and tcOrignalfilename are three independent strings, and this
        /// type derives none of them from another.
        /// </summary>
        private string m_NEWFILENAME;

        [DataMember]
        public string NEWFILENAME
        {
            get { return m_NEWFILENAME; }
            set { SetValue(ref m_NEWFILENAME, value, "NEWFILENAME"); }
        }

        /// <summary>
        /// IsFileExists is a stored flag set by whoever fills the object; the class itself performs
        /// no file system check.
        /// </summary>
        private bool m_IsFileExists;

        [DataMember]
        public bool IsFileExists
        {
            get { return m_IsFileExists; }
            set { SetValue(ref m_IsFileExists, value, "IsFileExists"); }
        }

        private string m_tcOrignalfilename;

        [DataMember]
        public string tcOrignalfilename
        {
            get { return m_tcOrignalfilename; }
            set { SetValue(ref m_tcOrignalfilename, value, "tcOrignalfilename"); }
        }

        private string m_CCOUNTRY;

        [DataMember]
        public string CCOUNTRY
        {
            get { return m_CCOUNTRY; }
            set { SetValue(ref m_CCOUNTRY, value, "CCOUNTRY"); }
        }

        /// <summary>
        /// CERROR holds error text as a plain string, and this type does not distinguish null from
        /// empty.
        /// </summary>
        private string m_CERROR;

        [DataMember]
        public string CERROR
        {
            get { return m_CERROR; }
            set { SetValue(ref m_CERROR, value, "CERROR"); }
        }

        /// <summary>
        /// CMSFlag is a bool while tcIgnoreCMS is a string, so the two are set and read
        /// independently.
        /// </summary>
        private bool m_CMSFlag;

        [DataMember]
        public bool CMSFlag
        {
            get { return m_CMSFlag; }
            set { SetValue(ref m_CMSFlag, value, "CMSFlag"); }
        }

        private string m_FIBSACCT;

        [DataMember]
        public string FIBSACCT
        {
            get { return m_FIBSACCT; }
            set { SetValue(ref m_FIBSACCT, value, "FIBSACCT"); }
        }

        private string m_tcIgnoreCMS;

        [DataMember]
        public string tcIgnoreCMS
        {
            get { return m_tcIgnoreCMS; }
            set { SetValue(ref m_tcIgnoreCMS, value, "tcIgnoreCMS"); }
        }
    }
}
