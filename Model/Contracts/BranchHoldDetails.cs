/*
 * Represents a branch's hold and clear state as a ModelBase-derived record. Every setter goes
 * through the inherited SetValue, which receives the backing field by reference and the property
 * name as a string literal. Hold and Clear are bools, while nHold and nClear are separate ints. No
 * code here keeps each bool and its int in step, so callers must set both. UGrowhandle is an int
 * that defaults to 0, and the two branch fields are plain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchHoldDetails : ModelBase<BranchHoldDetails>
    {
        /// <summary>
        /// Writing this or any other m_ field directly bypasses SetValue.
        /// </summary>
        private int m_UGrowhandle;

        [DataMember]
        public int UGrowhandle
        {
            get { return m_UGrowhandle; }
            set { SetValue(ref m_UGrowhandle, value, "UGrowhandle"); }
        }

        private bool m_Hold;

        [DataMember]
        public bool Hold
        {
            get { return m_Hold; }
            set { SetValue(ref m_Hold, value, "Hold"); }
        }

        private int m_nHold;

        [DataMember]
        public int nHold
        {
            get { return m_nHold; }
            set { SetValue(ref m_nHold, value, "nHold"); }
        }

        private string m_cBranchcode;

        [DataMember]
        public string cBranchcode
        {
            get { return m_cBranchcode; }
            set { SetValue(ref m_cBranchcode, value, "cBranchcode"); }
        }

        private int m_nClear;

        [DataMember]
        public int nClear
        {
            get { return m_nClear; }
            set { SetValue(ref m_nClear, value, "nClear"); }
        }

        private bool m_Clear;

        [DataMember]
        public bool Clear
        {
            get { return m_Clear; }
            set { SetValue(ref m_Clear, value, "Clear"); }
        }

        private string m_cBranchname;

        [DataMember]
        public string cBranchname
        {
            get { return m_cBranchname; }
            set { SetValue(ref m_cBranchname, value, "cBranchname"); }
        }
    }
}
