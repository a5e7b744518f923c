/*
 * Holds one client's full information record as a flat data contract. It covers names, identity
 * numbers, two parallel address and contact sets marked by the -per and -cor suffixes, category
 * and family codes, and many bool charge and client-type flags. All members are independent
 * auto-properties. No member is computed from another, so Fullname, the Txt members and the
 * description members only hold what the sender put in them. Types differ from similar members in
 * ClientDetails, for example the int pincodes, so values cannot be copied across without
 * conversion.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientInformationSC
    {
        [DataMember]
        public string Backofficeid { get; set; }

        [DataMember]
        public string Uccclientcategory { get; set; }

        /// <summary>
        /// Each -per member has a -cor counterpart with the same role. Filling one set leaves the
        /// other untouched unless the caller copies it.
        /// </summary>
        [DataMember]
        public string Countryper { get; set; }

        [DataMember]
        public string Cityper { get; set; }

        [DataMember]
        public string Citycor { get; set; }

        [DataMember]
        public string Stateper { get; set; }

        [DataMember]
        public string Countrycor { get; set; }

        /// <summary>
        /// Firstname, Middlename and Lastname are kept apart from Fullname below. A change to one
        /// is not reflected in the others.
        /// </summary>
        [DataMember]
        public string Firstname { get; set; }

        [DataMember]
        public string Mobilenoper { get; set; }

        [DataMember]
        public string Address1per { get; set; }

        [DataMember]
        public string Address2per { get; set; }

        [DataMember]
        public string Address3per { get; set; }

        [DataMember]
        public string Statecor { get; set; }

        /// <summary>
        /// The Telphone spelling is part of the wire name, so a peer must use it exactly as
        /// written.
        /// </summary>
        [DataMember]
        public string Telphone1per { get; set; }

        /// <summary>
        /// The pincodes are ints, unlike the string PinCode in ClientDetails. A leading zero is
        /// lost, an unset value reads as 0, and non-numeric text cannot be held.
        /// </summary>
        [DataMember]
        public int Pincodeper { get; set; }

        [DataMember]
        public string Address1cor { get; set; }

        [DataMember]
        public string Address2cor { get; set; }

        [DataMember]
        public string Address3cor { get; set; }

        [DataMember]
        public string Fullname { get; set; }

        /// <summary>
        /// IsReadOnly is marked DataMember, so it travels with the record like any other value
        /// rather than being local view state.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string Telphone1cor { get; set; }

        [DataMember]
        public string Lastname { get; set; }

        [DataMember]
        public string Middlename { get; set; }

        [DataMember]
        public int Pincodecor { get; set; }

        [DataMember]
        public string Telphone2per { get; set; }

        [DataMember]
        public string Mobilenocor { get; set; }

        [DataMember]
        public string Telphone2cor { get; set; }

        [DataMember]
        public string Branchcode { get; set; }

        [DataMember]
        public string Addressproofper { get; set; }

        [DataMember]
        public string CSubFamilycode { get; set; }

        [DataMember]
        public string Caddressproofcode { get; set; }

        [DataMember]
        public string Faxnoper { get; set; }

        [DataMember]
        public string Telphone3per { get; set; }

        [DataMember]
        public string Familycode { get; set; }

        [DataMember]
        public string Pancardno { get; set; }

        [DataMember]
        public string Terminalid { get; set; }

        [DataMember]
        public string Uidaadhar { get; set; }

        /// <summary>
        /// CityperTxt and StateperTxt sit beside Cityper and Stateper as separate members. Nothing
        /// here derives the text from the code or checks that they agree.
        /// </summary>
        [DataMember]
        public string CityperTxt { get; set; }

        [DataMember]
        public string Cnationalitycode { get; set; }

        [DataMember]
        public string Isdnocor { get; set; }

        [DataMember]
        public string Isdnoper { get; set; }

        [DataMember]
        public string StateperTxt { get; set; }

        [DataMember]
        public string Emailaddress { get; set; }

        [DataMember]
        public string Emailbcc { get; set; }

        [DataMember]
        public string Emailcc { get; set; }

        [DataMember]
        public string Addressproofcor { get; set; }

        [DataMember]
        public string CCoraddressproofcode { get; set; }

        /// <summary>
        /// The bool flags default to false when absent from a message. Clearing a flag and omitting
        /// it therefore look the same on receipt.
        /// </summary>
        [DataMember]
        public bool Cfiiclient { get; set; }

        [DataMember]
        public bool Chargeservicetax { get; set; }

        [DataMember]
        public bool Chargestttax { get; set; }

        [DataMember]
        public bool Chargeturnovertax { get; set; }

        [DataMember]
        public bool Cinstitutionclient { get; set; }

        [DataMember]
        public string Cnationalitydesc { get; set; }

        /// <summary>
        /// CorrSameasPer is a bool only. It does not copy the -per members into the -cor ones; that
        /// copying is left to the caller.
        /// </summary>
        [DataMember]
        public bool CorrSameasPer { get; set; }

        [DataMember]
        public bool Cothercharges { get; set; }

        [DataMember]
        public bool Cstampcharges { get; set; }

        [DataMember]
        public bool Cwarehousingclient { get; set; }

        [DataMember]
        public bool Nstorenetratein4Digit { get; set; }

        [DataMember]
        public bool CMarginclient { get; set; }

        [DataMember]
        public string CSubFamilyname { get; set; }

        [DataMember]
        public string Cashturnoverbrok { get; set; }

        [DataMember]
        public string Cdeliverybrok { get; set; }

        [DataMember]
        public string Cmaintainportfolio { get; set; }

        [DataMember]
        public string Conesidebrok { get; set; }

        [DataMember]
        public string Contacttype { get; set; }

        [DataMember]
        public string Cpassonlotwisebrok { get; set; }

        [DataMember]
        public string Inpersonveri { get; set; }

        [DataMember]
        public bool Nriclient { get; set; }

        /// <summary>
        /// Personverificationdate is a string while Dateofbirth is a DateTime, so the two dates
        /// follow different formatting and parsing rules.
        /// </summary>
        [DataMember]
        public string Personverificationdate { get; set; }

        [DataMember]
        public string UccCategory { get; set; }

        [DataMember]
        public string cInstitutionalpagebreak { get; set; }

        [DataMember]
        public string cgstnumber { get; set; }

        [DataMember]
        public string checkucccategoryforNRI { get; set; }

        [DataMember]
        public string cservicestate { get; set; }

        [DataMember]
        public string Caddressproofdesccor { get; set; }

        [DataMember]
        public string Caddressproofdescper { get; set; }

        [DataMember]
        public bool Cfobrokerage { get; set; }

        /// <summary>
        /// Dateofbirth is non-nullable. An unknown birth date reads as DateTime.MinValue, which
        /// callers must treat as unset.
        /// </summary>
        [DataMember]
        public DateTime Dateofbirth { get; set; }

        [DataMember]
        public string Familyname { get; set; }

        [DataMember]
        public string Formno { get; set; }

        /// <summary>
        /// IgnorePanNoVerification, PanNoVerifiedStatus and NameAsPerPanNoVerification are stored
        /// side by side with Pancardno. Nothing here ties the status to the current number.
        /// </summary>
        [DataMember]
        public bool IgnorePanNoVerification { get; set; }

        [DataMember]
        public string NameAsPerPanNoVerification { get; set; }

        [DataMember]
        public string PagerNo { get; set; }

        [DataMember]
        public string PanNoVerifiedStatus { get; set; }

        [DataMember]
        public string Stdnocor { get; set; }

        /// <summary>
        /// _CorrSameasper is a string and a separate member from the bool CorrSameasPer, differing
        /// in type and letter case. Setting one leaves the other unchanged.
        /// </summary>
        [DataMember]
        public string _CorrSameasper { get; set; }

        [DataMember]
        public string cInternalCode { get; set; }

        [DataMember]
        public string cMinoraccount { get; set; }

        /// <summary>
        /// nCallingfromimp is an int. It reads as 0 when unset.
        /// </summary>
        [DataMember]
        public int nCallingfromimp { get; set; }

        /// <summary>
        /// Clientcode, Backofficeid and cInternalCode are three separate code members. This type
        /// does not say how they relate, so none should be assumed equal to another.
        /// </summary>
        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string Uccservice { get; set; }

        [DataMember]
        public string csubcatdesc { get; set; }
    }
}
