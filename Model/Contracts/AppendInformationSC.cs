/*
 * Holds firm profile data as a data contract: logo bytes and file name, firm name and code,
 * CSTARTFY and CENDFY, contact and correspondence addresses, data store, connection, backup
 * reminder, and two integer settings. Each property keeps its value in a private m_ field and
 * sends every assignment through the inherited SetValue, passing that field by reference with the
 * property name as a string. Only the properties carry DataMember, not the fields. So the
 * serializer reads and writes through these accessors, and deserialized values also pass through
 * SetValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AppendInformationSC : ModelBase<AppendInformationSC>
    {
        /// <summary>
        /// Logo held as a raw byte array; it is null until assigned, and SetValue receives the
        /// array reference as given.
        /// </summary>
        private byte[] m_CCOMPANYLOGO;

        [DataMember]
        public byte[] CCOMPANYLOGO
        {
            get { return m_CCOMPANYLOGO; }
            // Each name literal passed to SetValue must match its property exactly, because
            // renaming the property without editing the string still compiles and SetValue would
            // then receive the old name.
            set { SetValue(ref m_CCOMPANYLOGO, value, "CCOMPANYLOGO"); }
        }

        private string m_CFIRMNAME;

        [DataMember]
        public string CFIRMNAME
        {
            get { return m_CFIRMNAME; }
            set { SetValue(ref m_CFIRMNAME, value, "CFIRMNAME"); }
        }

        private string m_LOGOFILENAME;

        [DataMember]
        public string LOGOFILENAME
        {
            get { return m_LOGOFILENAME; }
            set { SetValue(ref m_LOGOFILENAME, value, "LOGOFILENAME"); }
        }

        /// <summary>
        /// CENDFY and CSTARTFY are both plain strings, so this type checks neither a date format
        /// nor their order.
        /// </summary>
        private string m_CENDFY;

        [DataMember]
        public string CENDFY
        {
            get { return m_CENDFY; }
            set { SetValue(ref m_CENDFY, value, "CENDFY"); }
        }

        /// <summary>
        /// Defaults to false, and no accessor in this class assigns it except its own setter. So it
        /// changes only when a caller sets it or deserialization does.
        /// </summary>
        private bool m_ISLOGOUPDATED;

        [DataMember]
        public bool ISLOGOUPDATED
        {
            get { return m_ISLOGOUPDATED; }
            set { SetValue(ref m_ISLOGOUPDATED, value, "ISLOGOUPDATED"); }
        }

        /// <summary>
        /// NCLIENTLEVEL and NCOMMODITY are plain ints that default to 0, and the class places no
        /// range on either.
        /// </summary>
        private int m_NCLIENTLEVEL;

        [DataMember]
        public int NCLIENTLEVEL
        {
            get { return m_NCLIENTLEVEL; }
            set { SetValue(ref m_NCLIENTLEVEL, value, "NCLIENTLEVEL"); }
        }

        private string m_CBACKUPREMINDER;

        [DataMember]
        public string CBACKUPREMINDER
        {
            get { return m_CBACKUPREMINDER; }
            set { SetValue(ref m_CBACKUPREMINDER, value, "CBACKUPREMINDER"); }
        }

        private string m_CCONNECTION;

        [DataMember]
        public string CCONNECTION
        {
            get { return m_CCONNECTION; }
            set { SetValue(ref m_CCONNECTION, value, "CCONNECTION"); }
        }

        private string m_CCORRADDRESS1;

        [DataMember]
        public string CCORRADDRESS1
        {
            get { return m_CCORRADDRESS1; }
            set { SetValue(ref m_CCORRADDRESS1, value, "CCORRADDRESS1"); }
        }

        private string m_CCORRADDRESS2;

        [DataMember]
        public string CCORRADDRESS2
        {
            get { return m_CCORRADDRESS2; }
            set { SetValue(ref m_CCORRADDRESS2, value, "CCORRADDRESS2"); }
        }

        private string m_CCORRADDRESS3;

        [DataMember]
        public string CCORRADDRESS3
        {
            get { return m_CCORRADDRESS3; }
            set { SetValue(ref m_CCORRADDRESS3, value, "CCORRADDRESS3"); }
        }

        private string m_CDATASTORE;

        [DataMember]
        public string CDATASTORE
        {
            get { return m_CDATASTORE; }
            set { SetValue(ref m_CDATASTORE, value, "CDATASTORE"); }
        }

        private string m_CEMAILID;

        [DataMember]
        public string CEMAILID
        {
            get { return m_CEMAILID; }
            set { SetValue(ref m_CEMAILID, value, "CEMAILID"); }
        }

        private string m_CFAXNUMBER;

        [DataMember]
        public string CFAXNUMBER
        {
            get { return m_CFAXNUMBER; }
            set { SetValue(ref m_CFAXNUMBER, value, "CFAXNUMBER"); }
        }

        private string m_CFIRMCODE;

        [DataMember]
        public string CFIRMCODE
        {
            get { return m_CFIRMCODE; }
            set { SetValue(ref m_CFIRMCODE, value, "CFIRMCODE"); }
        }

        private string m_CSTARTFY;

        [DataMember]
        public string CSTARTFY
        {
            get { return m_CSTARTFY; }
            set { SetValue(ref m_CSTARTFY, value, "CSTARTFY"); }
        }

        private string m_CTELENUMBER;

        [DataMember]
        public string CTELENUMBER
        {
            get { return m_CTELENUMBER; }
            set { SetValue(ref m_CTELENUMBER, value, "CTELENUMBER"); }
        }

        private int m_NCOMMODITY;

        [DataMember]
        public int NCOMMODITY
        {
            get { return m_NCOMMODITY; }
            set { SetValue(ref m_NCOMMODITY, value, "NCOMMODITY"); }
        }
    }
}
