/*
 * Holds a single NSelect flag whose setter hands the backing field by reference, plus the property
 * name as text, to the inherited SetValue instead of assigning it directly.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DigitalContract : ModelBase<DigitalContract>
    {
        private bool m_NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return m_NSelect; }
            set { SetValue(ref m_NSelect, value, "NSelect"); }
        }
    }
}
