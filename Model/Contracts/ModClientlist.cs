/*
 * Data contract of four string members and one integer. Each value lives in a private backing
 * field and is assigned only through the SetValue method inherited from ModelBase<ModClientlist>.
 * [DataMember] sits on the public properties, so serialization reads and writes through these
 * getters and setters rather than the fields.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClientlist : ModelBase<ModClientlist>
    {
        private string m_tcFirmFilter;

        [DataMember]
        public string tcFirmFilter
        {
            get { return m_tcFirmFilter; }
            // The property name is passed as a string literal, so renaming a property here means
            // changing the matching string too.
            set { SetValue(ref m_tcFirmFilter, value, "tcFirmFilter"); }
        }

        private string m_tcMainstring;

        [DataMember]
        public string tcMainstring
        {
            get { return m_tcMainstring; }
            set { SetValue(ref m_tcMainstring, value, "tcMainstring"); }
        }

        private string m_tcOrdercriteria;

        [DataMember]
        public string tcOrdercriteria
        {
            get { return m_tcOrdercriteria; }
            set { SetValue(ref m_tcOrdercriteria, value, "tcOrdercriteria"); }
        }

        private string m_tcSubstring;

        [DataMember]
        public string tcSubstring
        {
            get { return m_tcSubstring; }
            set { SetValue(ref m_tcSubstring, value, "tcSubstring"); }
        }

        private int m_tnAngleselection;

        [DataMember]
        public int tnAngleselection
        {
            get { return m_tnAngleselection; }
            set { SetValue(ref m_tnAngleselection, value, "tnAngleselection"); }
        }
    }
}
