/*
 * Wraps a single bool, IsCheckAll, in a ModelBase data contract; its setter passes the backing
 * field by ref and the literal property name to SetValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MannualBankRecoParam : ModelBase<MannualBankRecoParam>
    {
        private bool m_IsCheckAll;

        [DataMember]
        public bool IsCheckAll
        {
            get { return m_IsCheckAll; }
            set { SetValue(ref m_IsCheckAll, value, "IsCheckAll"); }
        }
    }
}
