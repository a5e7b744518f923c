/*
 * Holds one row of distinctive-number data as a ModelBase-derived contract. Every setter passes
 * its backing field by reference, plus its own name as a string, to the inherited SetValue. The
 * quantity, range bounds and date are nullable, so a blank row keeps null rather than 0 or
 * DateTime.MinValue. NRowhandle is a plain int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DistinctiveNumbrs : ModelBase<DistinctiveNumbrs>
    {
        /// <summary>
        /// Nullable, so an absent quantity stays null instead of 0; StartDist, EndDist and TDdate
        /// work the same way.
        /// </summary>
        private double? m_Qty;

        [DataMember]
        public double? Qty
        {
            get { return m_Qty; }
            // The literal must equal the property name; renaming Qty without changing this string
            // leaves the two out of step.
            set { SetValue(ref m_Qty, value, "Qty"); }
        }

        private double? m_StartDist;

        [DataMember]
        public double? StartDist
        {
            get { return m_StartDist; }
            set { SetValue(ref m_StartDist, value, "StartDist"); }
        }

        private DateTime? m_TDdate;

        [DataMember]
        public DateTime? TDdate
        {
            get { return m_TDdate; }
            set { SetValue(ref m_TDdate, value, "TDdate"); }
        }

        private double? m_EndDist;

        /// <summary>
        /// Nothing here ties EndDist to StartDist: a row with StartDist 500 and EndDist 100 is
        /// stored as given.
        /// </summary>
        [DataMember]
        public double? EndDist
        {
            get { return m_EndDist; }
            set { SetValue(ref m_EndDist, value, "EndDist"); }
        }

        private string m_Certificate;

        [DataMember]
        public string Certificate
        {
            get { return m_Certificate; }
            set { SetValue(ref m_Certificate, value, "Certificate"); }
        }

        private string m_Folio;

        [DataMember]
        public string Folio
        {
            get { return m_Folio; }
            set { SetValue(ref m_Folio, value, "Folio"); }
        }

        private string m_Holder1;

        [DataMember]
        public string Holder1
        {
            get { return m_Holder1; }
            set { SetValue(ref m_Holder1, value, "Holder1"); }
        }

        private string m_Holder2;

        [DataMember]
        public string Holder2
        {
            get { return m_Holder2; }
            set { SetValue(ref m_Holder2, value, "Holder2"); }
        }

        private string m_Holder3;

        [DataMember]
        public string Holder3
        {
            get { return m_Holder3; }
            set { SetValue(ref m_Holder3, value, "Holder3"); }
        }

        private string m_IntroCode;

        [DataMember]
        public string IntroCode
        {
            get { return m_IntroCode; }
            set { SetValue(ref m_IntroCode, value, "IntroCode"); }
        }

        /// <summary>
        /// Non-nullable, so a new instance reads 0 here until a value is assigned.
        /// </summary>
        private int m_NRowhandle;

        [DataMember]
        public int NRowhandle
        {
            get { return m_NRowhandle; }
            set { SetValue(ref m_NRowhandle, value, "NRowhandle"); }
        }
    }
}
