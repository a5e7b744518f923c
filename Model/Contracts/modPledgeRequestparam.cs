/*
 * Bindable parameter object of sixteen properties, each backed by a private m_ field and assigned
 * through SetValue inherited from ModelBase<modPledgeRequestparam>. Only the public properties are
 * marked [DataMember], so they appear in the serialized form under their exact names, and the
 * fields do not. Nothing here validates values: the strings start null, the ints start at 0, and
 * the three DateTime members start at DateTime.MinValue until set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modPledgeRequestparam : ModelBase<modPledgeRequestparam>
    {
        private int m_tnPledgeSerialno;

        [DataMember]
        public int tnPledgeSerialno
        {
            get { return m_tnPledgeSerialno; }
            // Each setter passes its backing field by ref together with the property name as a
            // string literal. Every setter here keeps that literal identical to the property name,
            // so update both together when renaming.
            set { SetValue(ref m_tnPledgeSerialno, value, "tnPledgeSerialno"); }
        }

        private string m_FormType;

        [DataMember]
        public string FormType
        {
            get { return m_FormType; }
            set { SetValue(ref m_FormType, value, "FormType"); }
        }

        private string m_PledgeeIDCode;

        [DataMember]
        public string PledgeeIDCode
        {
            get { return m_PledgeeIDCode; }
            set { SetValue(ref m_PledgeeIDCode, value, "PledgeeIDCode"); }
        }

        /// <summary>
        /// nEntireBranch, nEntireregion and nEntirezone are ints, not bools, so callers pass
        /// numeric values and 0 is what an unset member holds.
        /// </summary>
        private int m_nEntireBranch;

        [DataMember]
        public int nEntireBranch
        {
            get { return m_nEntireBranch; }
            set { SetValue(ref m_nEntireBranch, value, "nEntireBranch"); }
        }

        private int m_nEntireregion;

        [DataMember]
        public int nEntireregion
        {
            get { return m_nEntireregion; }
            set { SetValue(ref m_nEntireregion, value, "nEntireregion"); }
        }

        private int m_nEntirezone;

        [DataMember]
        public int nEntirezone
        {
            get { return m_nEntirezone; }
            set { SetValue(ref m_nEntirezone, value, "nEntirezone"); }
        }

        private string m_tcUserAction;

        [DataMember]
        public string tcUserAction
        {
            get { return m_tcUserAction; }
            set { SetValue(ref m_tcUserAction, value, "tcUserAction"); }
        }

        /// <summary>
        /// tnAgreemnetno is a string, unlike the int tnPledgeSerialno, so it is neither parsed nor
        /// range-checked here and keeps any leading zeros. Its spelling is also its serialized
        /// name, so renaming it changes the wire member.
        /// </summary>
        private string m_tnAgreemnetno;

        [DataMember]
        public string tnAgreemnetno
        {
            get { return m_tnAgreemnetno; }
            set { SetValue(ref m_tnAgreemnetno, value, "tnAgreemnetno"); }
        }

        private string m_BenCode;

        [DataMember]
        public string BenCode
        {
            get { return m_BenCode; }
            set { SetValue(ref m_BenCode, value, "BenCode"); }
        }

        private string m_BenID;

        [DataMember]
        public string BenID
        {
            get { return m_BenID; }
            set { SetValue(ref m_BenID, value, "BenID"); }
        }

        private string m_BenIDCode;

        [DataMember]
        public string BenIDCode
        {
            get { return m_BenIDCode; }
            set { SetValue(ref m_BenIDCode, value, "BenIDCode"); }
        }

        private string m_PledgeeCode;

        [DataMember]
        public string PledgeeCode
        {
            get { return m_PledgeeCode; }
            set { SetValue(ref m_PledgeeCode, value, "PledgeeCode"); }
        }

        private string m_PledgeeID;

        [DataMember]
        public string PledgeeID
        {
            get { return m_PledgeeID; }
            set { SetValue(ref m_PledgeeID, value, "PledgeeID"); }
        }

        /// <summary>
        /// The DateTime members are non-nullable, so an unset date is serialized as
        /// DateTime.MinValue rather than being left out.
        /// </summary>
        private DateTime m_tdExecDate;

        [DataMember]
        public DateTime tdExecDate
        {
            get { return m_tdExecDate; }
            set { SetValue(ref m_tdExecDate, value, "tdExecDate"); }
        }

        private DateTime m_tdHoldingupto;

        [DataMember]
        public DateTime tdHoldingupto
        {
            get { return m_tdHoldingupto; }
            set { SetValue(ref m_tdHoldingupto, value, "tdHoldingupto"); }
        }

        private DateTime m_tdTransferDate;

        [DataMember]
        public DateTime tdTransferDate
        {
            get { return m_tdTransferDate; }
            set { SetValue(ref m_tdTransferDate, value, "tdTransferDate"); }
        }
    }
}
