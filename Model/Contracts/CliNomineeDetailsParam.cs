/*
 * Carries nominee and guardian details for one client as a flat serializable contract of
 * auto-properties, with no logic. The members form three parallel groups: unnumbered ones, then
 * 2nd-prefixed and 3rd-prefixed ones. Each group has name, prefix, address, city, state, country,
 * phone, fax, mobile, pager, email and id members, plus a proof id per nominee. The groups differ
 * in some names and types, so code that walks all three must treat each member by its own name.
 * Declarations run in ordinal name order, which is also the default member order of
 * DataContractSerializer.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CliNomineeDetailsParam
    {
        /// <summary>
        /// The proof ids are numbered 1, 2 and 3 instead of using the 2nd/3rd prefixes of the other
        /// groups; the first carries a 1 while the rest of its group has no number.
        /// </summary>
        [DataMember]
        public string ic1Nomineeproofid { get; set; }

        [DataMember]
        public string ic2Nomineeproofid { get; set; }

        /// <summary>
        /// Second-group guardian fields are strings, like the nominee fields, so Telephone, Stdno
        /// and Pannumber values keep leading zeros and formatting.
        /// </summary>
        [DataMember]
        public string ic2ndGuardAddress1 { get; set; }

        [DataMember]
        public string ic2ndGuardAddress2 { get; set; }

        [DataMember]
        public string ic2ndGuardAddress3 { get; set; }

        [DataMember]
        public string ic2ndGuardCity { get; set; }

        [DataMember]
        public string ic2ndGuardCountry { get; set; }

        /// <summary>
        /// The second and third guardians use GuardEmailid and GuardVID, while the first uses
        /// icGuardianEmailid and icGuardianVID, so the name pattern changes by group.
        /// </summary>
        [DataMember]
        public string ic2ndGuardEmailid { get; set; }

        [DataMember]
        public string ic2ndGuardFaxnumber { get; set; }

        [DataMember]
        public string ic2ndGuardMobile { get; set; }

        /// <summary>
        /// A guardian's name member is also spelled NameofNominee; it is separate from the
        /// nominee's own NameofNominee in the same group.
        /// </summary>
        [DataMember]
        public string ic2ndGuardNameofNominee { get; set; }

        [DataMember]
        public string ic2ndGuardPannumber { get; set; }

        [DataMember]
        public string ic2ndGuardPrefix { get; set; }

        [DataMember]
        public string ic2ndGuardState { get; set; }

        [DataMember]
        public string ic2ndGuardStdno { get; set; }

        [DataMember]
        public string ic2ndGuardTelephone1 { get; set; }

        [DataMember]
        public string ic2ndGuardTelephone2 { get; set; }

        [DataMember]
        public string ic2ndGuardTelephone3 { get; set; }

        [DataMember]
        public string ic2ndGuardVID { get; set; }

        [DataMember]
        public string ic2ndGuardcPager { get; set; }

        [DataMember]
        public string ic2ndNomineeAddress1 { get; set; }

        [DataMember]
        public string ic2ndNomineeAddress2 { get; set; }

        [DataMember]
        public string ic2ndNomineeAddress3 { get; set; }

        [DataMember]
        public string ic2ndNomineeCity { get; set; }

        [DataMember]
        public string ic2ndNomineeCountry { get; set; }

        [DataMember]
        public string ic2ndNomineeFaxnumber { get; set; }

        [DataMember]
        public string ic2ndNomineeMobile { get; set; }

        [DataMember]
        public string ic2ndNomineeNameofNominee { get; set; }

        [DataMember]
        public string ic2ndNomineePannumber { get; set; }

        [DataMember]
        public string ic2ndNomineePrefix { get; set; }

        [DataMember]
        public string ic2ndNomineeRelationship { get; set; }

        [DataMember]
        public string ic2ndNomineeState { get; set; }

        [DataMember]
        public string ic2ndNomineeStdno { get; set; }

        [DataMember]
        public string ic2ndNomineeTelephone1 { get; set; }

        [DataMember]
        public string ic2ndNomineeTelephone2 { get; set; }

        [DataMember]
        public string ic2ndNomineeTelephone3 { get; set; }

        [DataMember]
        public string ic2ndNomineecPager { get; set; }

        /// <summary>
        /// Nominee email and id members carry an extra n before emailid and vid. That spelling is
        /// the wire name in all three groups.
        /// </summary>
        [DataMember]
        public string ic2ndNomineenemailid { get; set; }

        [DataMember]
        public string ic2ndNomineenvid { get; set; }

        [DataMember]
        public string ic3Nomineeproofid { get; set; }

        [DataMember]
        public string ic3rdGuardAddress1 { get; set; }

        [DataMember]
        public string ic3rdGuardAddress2 { get; set; }

        [DataMember]
        public string ic3rdGuardAddress3 { get; set; }

        [DataMember]
        public string ic3rdGuardCity { get; set; }

        [DataMember]
        public string ic3rdGuardCountry { get; set; }

        [DataMember]
        public string ic3rdGuardEmailid { get; set; }

        [DataMember]
        public string ic3rdGuardFaxnumber { get; set; }

        [DataMember]
        public string ic3rdGuardMobile { get; set; }

        [DataMember]
        public string ic3rdGuardNameofNominee { get; set; }

        [DataMember]
        public string ic3rdGuardPannumber { get; set; }

        [DataMember]
        public string ic3rdGuardPrefix { get; set; }

        [DataMember]
        public string ic3rdGuardState { get; set; }

        [DataMember]
        public string ic3rdGuardStdno { get; set; }

        [DataMember]
        public string ic3rdGuardTelephone1 { get; set; }

        [DataMember]
        public string ic3rdGuardTelephone2 { get; set; }

        [DataMember]
        public string ic3rdGuardTelephone3 { get; set; }

        [DataMember]
        public string ic3rdGuardVID { get; set; }

        [DataMember]
        public string ic3rdGuardcPager { get; set; }

        [DataMember]
        public string ic3rdNomineeAddress1 { get; set; }

        [DataMember]
        public string ic3rdNomineeAddress2 { get; set; }

        [DataMember]
        public string ic3rdNomineeAddress3 { get; set; }

        [DataMember]
        public string ic3rdNomineeCity { get; set; }

        [DataMember]
        public string ic3rdNomineeCountry { get; set; }

        [DataMember]
        public string ic3rdNomineeFaxnumber { get; set; }

        [DataMember]
        public string ic3rdNomineeMobile { get; set; }

        [DataMember]
        public string ic3rdNomineeNameofNominee { get; set; }

        [DataMember]
        public string ic3rdNomineePannumber { get; set; }

        [DataMember]
        public string ic3rdNomineePrefix { get; set; }

        [DataMember]
        public string ic3rdNomineeRelationship { get; set; }

        [DataMember]
        public string ic3rdNomineeState { get; set; }

        [DataMember]
        public string ic3rdNomineeStdno { get; set; }

        [DataMember]
        public string ic3rdNomineeTelephone1 { get; set; }

        [DataMember]
        public string ic3rdNomineeTelephone2 { get; set; }

        [DataMember]
        public string ic3rdNomineeTelephone3 { get; set; }

        [DataMember]
        public string ic3rdNomineecPager { get; set; }

        [DataMember]
        public string ic3rdNomineenemailid { get; set; }

        [DataMember]
        public string ic3rdNomineenvid { get; set; }

        /// <summary>
        /// icClientcode is the only member naming the client these details belong to. It is a
        /// string and nothing checks that it is set.
        /// </summary>
        [DataMember]
        public string icClientcode { get; set; }

        [DataMember]
        public string icGuardAddress1 { get; set; }

        [DataMember]
        public string icGuardAddress2 { get; set; }

        [DataMember]
        public string icGuardAddress3 { get; set; }

        [DataMember]
        public string icGuardCity { get; set; }

        [DataMember]
        public string icGuardCountry { get; set; }

        [DataMember]
        public string icGuardFaxnumber { get; set; }

        [DataMember]
        public string icGuardMobile { get; set; }

        [DataMember]
        public string icGuardNameofNominee { get; set; }

        [DataMember]
        public string icGuardPannumber { get; set; }

        [DataMember]
        public string icGuardPrefix { get; set; }

        [DataMember]
        public string icGuardState { get; set; }

        [DataMember]
        public string icGuardStdno { get; set; }

        [DataMember]
        public string icGuardTelephone1 { get; set; }

        [DataMember]
        public string icGuardTelephone2 { get; set; }

        [DataMember]
        public string icGuardTelephone3 { get; set; }

        [DataMember]
        public string icGuardcPager { get; set; }

        [DataMember]
        public string icGuardianEmailid { get; set; }

        [DataMember]
        public string icGuardianVID { get; set; }

        /// <summary>
        /// The first group has both icMinorflag, a string, and inNomineeMinorFlag, an int. The
        /// second and third groups have only the int form.
        /// </summary>
        [DataMember]
        public string icMinorflag { get; set; }

        [DataMember]
        public string icNomineeAddress1 { get; set; }

        [DataMember]
        public string icNomineeAddress2 { get; set; }

        [DataMember]
        public string icNomineeAddress3 { get; set; }

        [DataMember]
        public string icNomineeCity { get; set; }

        [DataMember]
        public string icNomineeCountry { get; set; }

        [DataMember]
        public string icNomineeFaxnumber { get; set; }

        [DataMember]
        public string icNomineeMobile { get; set; }

        [DataMember]
        public string icNomineeNameofNominee { get; set; }

        [DataMember]
        public string icNomineePannumber { get; set; }

        [DataMember]
        public string icNomineePrefix { get; set; }

        [DataMember]
        public string icNomineeRelationship { get; set; }

        [DataMember]
        public string icNomineeState { get; set; }

        [DataMember]
        public string icNomineeStdno { get; set; }

        [DataMember]
        public string icNomineeTelephone1 { get; set; }

        [DataMember]
        public string icNomineeTelephone2 { get; set; }

        [DataMember]
        public string icNomineeTelephone3 { get; set; }

        [DataMember]
        public string icNomineecPager { get; set; }

        [DataMember]
        public string icNomineenemailid { get; set; }

        [DataMember]
        public string icNomineenvid { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        /// <summary>
        /// Dates of birth are DateTime, so an unset one holds DateTime.MinValue, not null.
        /// </summary>
        [DataMember]
        public DateTime id2ndGuardDateofBirth { get; set; }

        [DataMember]
        public DateTime id2ndNomineeDateofBirth { get; set; }

        [DataMember]
        public DateTime id3rdGuardDateofBirth { get; set; }

        [DataMember]
        public DateTime id3rdNomineeDateofBirth { get; set; }

        [DataMember]
        public DateTime idGuardDateofBirth { get; set; }

        [DataMember]
        public DateTime idNomineeDateofBirth { get; set; }

        /// <summary>
        /// Guardian pincodes are ints in every group, so leading zeros are lost and an unset value
        /// reads 0.
        /// </summary>
        [DataMember]
        public int in2ndGuardPincode { get; set; }

        /// <summary>
        /// Second and third nominee minor flags are ints, so any integer passes, not only 0 or 1.
        /// </summary>
        [DataMember]
        public int in2ndNomineeMinorFlag { get; set; }

        /// <summary>
        /// Second and third nominee pincodes are strings, while the first nominee's
        /// inNomineePincode is an int. Unset, the first reads 0 and the others read null.
        /// </summary>
        [DataMember]
        public string in2ndNomineePincode { get; set; }

        /// <summary>
        /// Share percentages are strings in all three groups. Nothing here parses them or checks
        /// that they add to any total.
        /// </summary>
        [DataMember]
        public string in2ndNomineeshareper { get; set; }

        [DataMember]
        public int in3rdGuardPincode { get; set; }

        [DataMember]
        public int in3rdNomineeMinorFlag { get; set; }

        [DataMember]
        public string in3rdNomineePincode { get; set; }

        [DataMember]
        public string in3rdNomineeshareper { get; set; }

        [DataMember]
        public int inGuardPincode { get; set; }

        [DataMember]
        public int inNomineeMinorFlag { get; set; }

        [DataMember]
        public int inNomineePincode { get; set; }

        [DataMember]
        public string inNomineeshareper { get; set; }
    }
}
