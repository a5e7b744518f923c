/*
 * Holds the scope and target of a brokerage variation. It has seven integer scope values (state,
 * branch, family, region, subfamily, zone, products), matching string selections, new and old
 * brokerage codes, a category and the old expiry date. It derives from ModelBase and routes every
 * setter through SetValue, passing the backing field by reference and the property name as a
 * literal, while getters read the field directly.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modBrokerageVariation : ModelBase<modBrokerageVariation>
    {
        /// <summary>
        /// The nentr integers pair with the string selections below (cstate, FilteredBranch,
        /// cFamily, cRegion, cSubfamily, cZone). Nothing here keeps each pair consistent, so
        /// callers should set both.
        /// </summary>
        private int m_nentirestate;

        [DataMember]
        public int nentirestate
        {
            get { return m_nentirestate; }
            // Passing the field by ref lets SetValue assign it. Writing m_nentirestate directly
            // elsewhere would bypass whatever SetValue does, and the name literal must match the
            // property.
            set { SetValue(ref m_nentirestate, value, "nentirestate"); }
        }

        private int m_nentrBranch;

        [DataMember]
        public int nentrBranch
        {
            get { return m_nentrBranch; }
            set { SetValue(ref m_nentrBranch, value, "nentrBranch"); }
        }

        private int m_nentrFamily;

        [DataMember]
        public int nentrFamily
        {
            get { return m_nentrFamily; }
            set { SetValue(ref m_nentrFamily, value, "nentrFamily"); }
        }

        private int m_nentrRegion;

        [DataMember]
        public int nentrRegion
        {
            get { return m_nentrRegion; }
            set { SetValue(ref m_nentrRegion, value, "nentrRegion"); }
        }

        private int m_nentrSubFamily;

        [DataMember]
        public int nentrSubFamily
        {
            get { return m_nentrSubFamily; }
            set { SetValue(ref m_nentrSubFamily, value, "nentrSubFamily"); }
        }

        private int m_nentrZone;

        [DataMember]
        public int nentrZone
        {
            get { return m_nentrZone; }
            set { SetValue(ref m_nentrZone, value, "nentrZone"); }
        }

        /// <summary>
        /// nentireproducts has no string counterpart in this type.
        /// </summary>
        private int m_nentireproducts;

        [DataMember]
        public int nentireproducts
        {
            get { return m_nentireproducts; }
            set { SetValue(ref m_nentireproducts, value, "nentireproducts"); }
        }

        /// <summary>
        /// The member keeps the spelling BrokCategry. With no explicit DataMember Name the wire
        /// name is the property name, so respelling it would change the payload.
        /// </summary>
        private string m_BrokCategry;

        [DataMember]
        public string BrokCategry
        {
            get { return m_BrokCategry; }
            set { SetValue(ref m_BrokCategry, value, "BrokCategry"); }
        }

        private string m_BrokCode;

        [DataMember]
        public string BrokCode
        {
            get { return m_BrokCode; }
            set { SetValue(ref m_BrokCode, value, "BrokCode"); }
        }

        private string m_FilteredBranch;

        [DataMember]
        public string FilteredBranch
        {
            get { return m_FilteredBranch; }
            set { SetValue(ref m_FilteredBranch, value, "FilteredBranch"); }
        }

        /// <summary>
        /// OldBrokCode pairs with BrokCode. The only date in the type, dOldExpirydt, sits with
        /// them.
        /// </summary>
        private string m_OldBrokCode;

        [DataMember]
        public string OldBrokCode
        {
            get { return m_OldBrokCode; }
            set { SetValue(ref m_OldBrokCode, value, "OldBrokCode"); }
        }

        private string m_cFamily;

        [DataMember]
        public string cFamily
        {
            get { return m_cFamily; }
            set { SetValue(ref m_cFamily, value, "cFamily"); }
        }

        private string m_cRegion;

        [DataMember]
        public string cRegion
        {
            get { return m_cRegion; }
            set { SetValue(ref m_cRegion, value, "cRegion"); }
        }

        private string m_cSubfamily;

        [DataMember]
        public string cSubfamily
        {
            get { return m_cSubfamily; }
            set { SetValue(ref m_cSubfamily, value, "cSubfamily"); }
        }

        private string m_cZone;

        [DataMember]
        public string cZone
        {
            get { return m_cZone; }
            set { SetValue(ref m_cZone, value, "cZone"); }
        }

        private string m_cstate;

        [DataMember]
        public string cstate
        {
            get { return m_cstate; }
            set { SetValue(ref m_cstate, value, "cstate"); }
        }

        /// <summary>
        /// Non-nullable, so its backing field holds DateTime.MinValue until set.
        /// </summary>
        private DateTime m_dOldExpirydt;

        [DataMember]
        public DateTime dOldExpirydt
        {
            get { return m_dOldExpirydt; }
            set { SetValue(ref m_dOldExpirydt, value, "dOldExpirydt"); }
        }
    }
}
