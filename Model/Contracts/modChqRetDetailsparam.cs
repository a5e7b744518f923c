/*
 * Serializable filter parameters: a date range, a cheque number, a client code and several int and
 * string options. The class derives from ModelBase<modChqRetDetailsparam>, and every setter passes
 * its private backing field by reference, plus the property name as a string literal, to the
 * inherited SetValue. Only the public properties carry DataMember, so the m_ fields are not
 * serialized on their own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modChqRetDetailsparam : ModelBase<modChqRetDetailsparam>
    {
        /// <summary>
        /// FromDate and ToDate are both nullable, so either end of the range may be left unset, and
        /// nothing in this class checks that FromDate comes before ToDate.
        /// </summary>
        private DateTime? m_FromDate;

        [DataMember]
        public DateTime? FromDate
        {
            get { return m_FromDate; }
            // The name literal is written by hand, so renaming the property without updating it
            // leaves a stale name passed to SetValue.
            set { SetValue(ref m_FromDate, value, "FromDate"); }
        }

        private DateTime? m_ToDate;

        [DataMember]
        public DateTime? ToDate
        {
            get { return m_ToDate; }
            set { SetValue(ref m_ToDate, value, "ToDate"); }
        }

        /// <summary>
        /// A non-nullable bool, so it reads false when absent from incoming data.
        /// </summary>
        private bool m_CheckedValue;

        [DataMember]
        public bool CheckedValue
        {
            get { return m_CheckedValue; }
            set { SetValue(ref m_CheckedValue, value, "CheckedValue"); }
        }

        private string m_ChqNo;

        [DataMember]
        public string ChqNo
        {
            get { return m_ChqNo; }
            set { SetValue(ref m_ChqNo, value, "ChqNo"); }
        }

        private string m_ClCode;

        [DataMember]
        public string ClCode
        {
            get { return m_ClCode; }
            set { SetValue(ref m_ClCode, value, "ClCode"); }
        }

        private int m_SelecnStatus;

        [DataMember]
        public int SelecnStatus
        {
            get { return m_SelecnStatus; }
            set { SetValue(ref m_SelecnStatus, value, "SelecnStatus"); }
        }

        private string m_AllFilter;

        [DataMember]
        public string AllFilter
        {
            get { return m_AllFilter; }
            set { SetValue(ref m_AllFilter, value, "AllFilter"); }
        }

        private string m_UserState;

        [DataMember]
        public string UserState
        {
            get { return m_UserState; }
            set { SetValue(ref m_UserState, value, "UserState"); }
        }

        private int m_tnPreviousyear;

        [DataMember]
        public int tnPreviousyear
        {
            get { return m_tnPreviousyear; }
            set { SetValue(ref m_tnPreviousyear, value, "tnPreviousyear"); }
        }

        private int m_IndexSlcd;

        [DataMember]
        public int IndexSlcd
        {
            get { return m_IndexSlcd; }
            set { SetValue(ref m_IndexSlcd, value, "IndexSlcd"); }
        }
    }
}
