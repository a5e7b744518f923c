/*
 * Holds one row of pre-printed cheque layout settings behind a bool selection marker. Apart from
 * NSelect, every member is a string, so any value used as a number or position has to be parsed
 * first and may arrive null or empty.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PrePrintChequeSetupSC
    {
        /// <summary>
        /// A bool left out of a message deserializes as false, so an unsent selection cannot be
        /// told apart from an explicit false.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string cBankCode { get; set; }

        /// <summary>
        /// No Order is set, so the serializer writes members in ordinal name order: BRANCHCODE and
        /// NSelect both come before every member starting with a lower-case c, unlike the
        /// declaration order here.
        /// </summary>
        [DataMember]
        public string cAmtInFigCol { get; set; }

        [DataMember]
        public string cAmtInWrdCol { get; set; }

        [DataMember]
        public string cBankAccCol { get; set; }

        [DataMember]
        public string cBankNmBelowChqNm { get; set; }

        [DataMember]
        public string cChequeDate { get; set; }

        [DataMember]
        public string cChqCol { get; set; }

        [DataMember]
        public string cCliCodeNameCol { get; set; }

        [DataMember]
        public string cClientAddr { get; set; }

        [DataMember]
        public string cClientCode { get; set; }

        [DataMember]
        public string cClientName { get; set; }

        [DataMember]
        public string cColOfChequeNo { get; set; }

        [DataMember]
        public string cColOfDesc { get; set; }

        [DataMember]
        public string cDateNameDiffLine { get; set; }

        /// <summary>
        /// cFirstM, cFirstY, cSecondD, cSecondM, cSecondY, cThirdY and cFourthY are independent
        /// strings; nothing here ties them together or checks their format.
        /// </summary>
        [DataMember]
        public string cFirstM { get; set; }

        [DataMember]
        public string cFirstY { get; set; }

        [DataMember]
        public string cFourthY { get; set; }

        [DataMember]
        public string cLengthOfContract { get; set; }

        [DataMember]
        public string cLineBefSumm { get; set; }

        [DataMember]
        public string cLineBetDatenAccName { get; set; }

        [DataMember]
        public string cLineBetWrdLine { get; set; }

        [DataMember]
        public string cLinesBefAmtInWrds { get; set; }

        [DataMember]
        public string cLinesBefChq { get; set; }

        [DataMember]
        public string cLinesToBeLeft { get; set; }

        [DataMember]
        public string cNotOverCol { get; set; }

        [DataMember]
        public string cPartyName { get; set; }

        [DataMember]
        public string cSecondD { get; set; }

        [DataMember]
        public string cSecondM { get; set; }

        [DataMember]
        public string cSecondY { get; set; }

        [DataMember]
        public string cSideWays { get; set; }

        [DataMember]
        public string cThirdY { get; set; }

        [DataMember]
        public string cVouDateCol { get; set; }
    }
}
