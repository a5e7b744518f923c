/*
 * Data contract for a family grouping. It holds codes and names for family, sub-family, dealer,
 * introducer, investor, relationship, team leader and current dealer, twenty numbered referred
 * code and name pairs, a PartnersUid string and a director count. Every member is a string except
 * IsReadOnly and NoofDirectors. Under DataContractSerializer, members with no Order are written in
 * ordinal alphabetical order, and each element name is the exact property name, so renaming any
 * property changes the wire format.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getGroupMasterSC
    {
        /// <summary>
        /// Familycode and CRealFamilycode are separate members, each with its own name field
        /// (Familyname, CRealFamilyname), so setting one does not fill the other.
        /// </summary>
        [DataMember]
        public string Familycode { get; set; }

        [DataMember]
        public string CSubFamilycode { get; set; }

        [DataMember]
        public string CDealercode { get; set; }

        [DataMember]
        public string CIntroducercode { get; set; }

        [DataMember]
        public string CInvestorcode { get; set; }

        [DataMember]
        public string CRelationshipcode { get; set; }

        [DataMember]
        public string CTeamleadercode { get; set; }

        /// <summary>
        /// CurDealercode is kept apart from CDealercode, and nothing in the class links the two.
        /// </summary>
        [DataMember]
        public string CurDealercode { get; set; }

        /// <summary>
        /// This IsReadOnly is a bool, unlike the string IsReadOnly in other contracts; if the
        /// element is missing, it stays false.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string CRealFamilycode { get; set; }

        [DataMember]
        public string CSubFamilyname { get; set; }

        [DataMember]
        public string CDealername { get; set; }

        [DataMember]
        public string CIntroducername { get; set; }

        [DataMember]
        public string CInvestorname { get; set; }

        [DataMember]
        public string CRelationshipname { get; set; }

        [DataMember]
        public string CTeamleadername { get; set; }

        [DataMember]
        public string CurDealername { get; set; }

        /// <summary>
        /// The twenty referred codes are plain numbered properties, not a collection, so a
        /// twenty-first slot would need a new property and a new element name.
        /// </summary>
        [DataMember]
        public string Referredcode1 { get; set; }

        /// <summary>
        /// Declaration follows ordinal order, where Referredcode10 through Referredcode19 come
        /// before Referredcode2 because the character '1' sorts before '2'.
        /// </summary>
        [DataMember]
        public string Referredcode10 { get; set; }

        [DataMember]
        public string Referredcode11 { get; set; }

        [DataMember]
        public string Referredcode12 { get; set; }

        [DataMember]
        public string Referredcode13 { get; set; }

        [DataMember]
        public string Referredcode14 { get; set; }

        [DataMember]
        public string Referredcode15 { get; set; }

        [DataMember]
        public string Referredcode16 { get; set; }

        [DataMember]
        public string Referredcode17 { get; set; }

        [DataMember]
        public string Referredcode18 { get; set; }

        [DataMember]
        public string Referredcode19 { get; set; }

        [DataMember]
        public string Referredcode2 { get; set; }

        [DataMember]
        public string Referredcode20 { get; set; }

        [DataMember]
        public string Referredcode3 { get; set; }

        [DataMember]
        public string Referredcode4 { get; set; }

        [DataMember]
        public string Referredcode5 { get; set; }

        [DataMember]
        public string Referredcode6 { get; set; }

        [DataMember]
        public string Referredcode7 { get; set; }

        [DataMember]
        public string Referredcode8 { get; set; }

        [DataMember]
        public string Referredcode9 { get; set; }

        /// <summary>
        /// Each referred name pairs with the referred code of the same number only by its suffix,
        /// and the class does not check that both of a pair are set.
        /// </summary>
        [DataMember]
        public string Referredname1 { get; set; }

        [DataMember]
        public string Referredname10 { get; set; }

        [DataMember]
        public string Referredname11 { get; set; }

        [DataMember]
        public string Referredname12 { get; set; }

        [DataMember]
        public string Referredname13 { get; set; }

        [DataMember]
        public string Referredname14 { get; set; }

        [DataMember]
        public string Referredname15 { get; set; }

        [DataMember]
        public string Referredname16 { get; set; }

        [DataMember]
        public string Referredname17 { get; set; }

        [DataMember]
        public string Referredname18 { get; set; }

        [DataMember]
        public string Referredname19 { get; set; }

        [DataMember]
        public string Referredname2 { get; set; }

        [DataMember]
        public string Referredname20 { get; set; }

        [DataMember]
        public string Referredname3 { get; set; }

        [DataMember]
        public string Referredname4 { get; set; }

        [DataMember]
        public string Referredname5 { get; set; }

        [DataMember]
        public string Referredname6 { get; set; }

        [DataMember]
        public string Referredname7 { get; set; }

        [DataMember]
        public string Referredname8 { get; set; }

        [DataMember]
        public string Referredname9 { get; set; }

        [DataMember]
        public string Familyname { get; set; }

        [DataMember]
        public string CRealFamilyname { get; set; }

        [DataMember]
        public string PartnersUid { get; set; }

        /// <summary>
        /// NoofDirectors is an int, so a missing element deserializes as 0, which cannot be told
        /// apart from an explicit zero.
        /// </summary>
        [DataMember]
        public int NoofDirectors { get; set; }
    }
}
