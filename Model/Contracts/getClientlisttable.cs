/*
 * Carries one row of a client list grid as a single wide contract: client and account codes,
 * family, branch, dealer, region and zone groupings, mail addresses, file and send status, and
 * rate or cut-off settings. Which members are filled depends on the caller. Unset strings arrive
 * as null, ints and doubles as 0, the two bools as false and the two DateTime? members as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientlisttable
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        /// <summary>
        /// NSelect and StockExchange are the only bool members, and both default to false.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        /// <summary>
        /// RECORDNUMBER, NCOUNTER, SRNO and CurrRecord are non-nullable ints, so an absent number
        /// reads as 0 and cannot be told apart from a real zero.
        /// </summary>
        [DataMember]
        public int RECORDNUMBER { get; set; }

        [DataMember]
        public string FAMILY { get; set; }

        [DataMember]
        public string FIBSTYPE { get; set; }

        /// <summary>
        /// TOMailAddress, CCMailAddress and BCCMailAddress sit beside EMAILID, EMAILIDCC and
        /// EMAILIDBC as separate members, and nothing in this type keeps the two sets in step.
        /// </summary>
        [DataMember]
        public string TOMailAddress { get; set; }

        [DataMember]
        public string CINTRODUCERCODE { get; set; }

        [DataMember]
        public string CRELATIONSHIPCODE { get; set; }

        [DataMember]
        public string SUBFAMILY { get; set; }

        [DataMember]
        public string TEAMLEADER { get; set; }

        [DataMember]
        public string BCCMailAddress { get; set; }

        [DataMember]
        public string CCMailAddress { get; set; }

        [DataMember]
        public string ZONE { get; set; }

        [DataMember]
        public string DEALERCODE { get; set; }

        [DataMember]
        public string REGION { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        /// <summary>
        /// nPurchaseRate, nCutOffRate and nBlockPercentage are doubles, so they carry binary
        /// floating-point rounding, and no range is enforced on the percentage.
        /// </summary>
        [DataMember]
        public double nPurchaseRate { get; set; }

        [DataMember]
        public string CSEGMENT { get; set; }

        [DataMember]
        public string SUBCODE { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string OOWNNAME1 { get; set; }

        /// <summary>
        /// cCutOffTime is text rather than a time type, so its format is set by the sender.
        /// </summary>
        [DataMember]
        public string cCutOffTime { get; set; }

        [DataMember]
        public string cOnlyLedgerBalance { get; set; }

        [DataMember]
        public double nCutOffRate { get; set; }

        [DataMember]
        public string CINTERNALCODE { get; set; }

        /// <summary>
        /// dEndDate and dRecordDate are nullable and stay null when no date is sent.
        /// </summary>
        [DataMember]
        public DateTime? dEndDate { get; set; }

        [DataMember]
        public string CCLIENT1 { get; set; }

        [DataMember]
        public string GROUPCODE { get; set; }

        [DataMember]
        public DateTime? dRecordDate { get; set; }

        /// <summary>
        /// FICLOSINGBALANCE is a string, so the balance is not parsed here.
        /// </summary>
        [DataMember]
        public string FICLOSINGBALANCE { get; set; }

        [DataMember]
        public int NCOUNTER { get; set; }

        [DataMember]
        public string OWNACNAME { get; set; }

        [DataMember]
        public int SRNO { get; set; }

        [DataMember]
        public string State { get; set; }

        [DataMember]
        public bool StockExchange { get; set; }

        [DataMember]
        public double nBlockPercentage { get; set; }

        [DataMember]
        public string BOOKTYPE { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLUBFAMILY { get; set; }

        [DataMember]
        public string EMAILID { get; set; }

        [DataMember]
        public string EMAILIDBC { get; set; }

        [DataMember]
        public string EMAILIDCC { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string FIIFORMAT { get; set; }

        [DataMember]
        public string FILEPATH { get; set; }

        [DataMember]
        public string FILETYPE { get; set; }

        /// <summary>
        /// ISSENT and TOSEND are strings, not bools, so callers compare their text.
        /// </summary>
        [DataMember]
        public string ISSENT { get; set; }

        [DataMember]
        public string SEGMENT { get; set; }

        [DataMember]
        public string TOSEND { get; set; }

        [DataMember]
        public string Value { get; set; }

        /// <summary>
        /// A_C serializes under exactly that name, underscore included.
        /// </summary>
        [DataMember]
        public string A_C { get; set; }

        [DataMember]
        public string CCLNTSHTNAME { get; set; }
    

        [DataMember]
        public int CurrRecord { get; set; }
    }
}
