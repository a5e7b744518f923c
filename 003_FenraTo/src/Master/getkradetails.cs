/*
 * Holds one client's KRA record as a data contract that DataContractSerializer fills from a reply.
 * It has 35 string members and 5 DateTime members, each marked DataMember without a Name, so every
 * property name, with its exact casing, is the element name on the wire. The type has no methods,
 * so any parsing, trimming or formatting of these values belongs to the code that reads them.
 */
using System;
using System.Runtime.Serialization;

namespace FenraTo.Master
{
    // Written from its one reader (ClientMaster/SplitDetailsModification/cliUccDetails.FillText.cs, FillText: the KRA
    // section of the client's UCC details, slot 1 of the reply); the screen's usings name it in this namespace.
    [DataContract]
    public class getkradetails
    {
        /// <summary>
        /// An element absent from the reply is simply not set, so every string member here can be
        /// null rather than empty, and readers must allow for that.
        /// </summary>
        [DataMember]
        public string CAMLCATEGORY { get; set; }

        [DataMember]
        public string CANYOTHERINFORMATION { get; set; }

        [DataMember]
        public string CAPPNO { get; set; }

        [DataMember]
        public string CCOMPANYOTHERS { get; set; }

        [DataMember]
        public string CCORADDPROOF { get; set; }

        [DataMember]
        public string CCORADDPROOFID { get; set; }

        [DataMember]
        public string CCORCIN { get; set; }

        [DataMember]
        public string CCORCINFLAG { get; set; }

        [DataMember]
        public string CCOUNTRYCODE { get; set; }

        [DataMember]
        public string CDOCSUBMITTED { get; set; }

        [DataMember]
        public string CENTITYCODE { get; set; }

        [DataMember]
        public string CFATHERNAME { get; set; }

        /// <summary>
        /// Casing is part of the contract: element names are matched case-sensitively, so
        /// CFatherSpouse and CFATHERNAME are separate members, and renaming either stops it binding
        /// to existing replies.
        /// </summary>
        [DataMember]
        public string CFatherSpouse { get; set; }

        [DataMember]
        public string CINCORPPLACE { get; set; }

        [DataMember]
        public string CIPVPERSONDESIGNATION { get; set; }

        [DataMember]
        public string CMAINADDPROOF { get; set; }

        [DataMember]
        public string CMAINADDPROOFID { get; set; }

        [DataMember]
        public string CMARITALSTATUS { get; set; }

        [DataMember]
        public string CMASTERPANCODE { get; set; }

        [DataMember]
        public string CMASTERPANRELATIONSHIP { get; set; }

        /// <summary>
        /// The lower-case name is the wire name as written; changing its case to match its
        /// neighbours would leave this member unfilled.
        /// </summary>
        [DataMember]
        public string cnameasperpan { get; set; }

        [DataMember]
        public string CNAMEOFPERSONDOINGIPV { get; set; }

        [DataMember]
        public string CNATIONALITYCODE { get; set; }

        [DataMember]
        public string CNRIPROOF { get; set; }

        [DataMember]
        public string COCCUPATION { get; set; }

        [DataMember]
        public string COCCUPATIONDETAIL { get; set; }

        [DataMember]
        public string COMPANYSTATUS { get; set; }

        [DataMember]
        public string CORGPERSONIPV { get; set; }

        [DataMember]
        public string CPANCOPYENCLOSED { get; set; }

        [DataMember]
        public string CPANEXEMPTCODE { get; set; }

        [DataMember]
        public string CPANEXEMPTED { get; set; }

        [DataMember]
        public string CPANEXEMPTIDDESC { get; set; }

        /// <summary>
        /// Mixed case, like CFatherSpouse; the serializer needs this exact spelling to find the
        /// element.
        /// </summary>
        [DataMember]
        public string CPrefix { get; set; }

        [DataMember]
        public string CRESISTATUS { get; set; }

        [DataMember]
        public string CUCCSERVICEREQD { get; set; }

        /// <summary>
        /// DateTime is a value type, so an omitted date arrives as DateTime.MinValue, not null;
        /// code that shows or compares these five dates has to test for that value.
        /// </summary>
        [DataMember]
        public DateTime DAPPDATE { get; set; }

        [DataMember]
        public DateTime DBANKSTMTDATE { get; set; }

        [DataMember]
        public DateTime DBUSINESSDATE { get; set; }

        [DataMember]
        public DateTime DCORADDPROOFDT { get; set; }

        [DataMember]
        public DateTime DMAINADDPROOFDT { get; set; }
    }
}
