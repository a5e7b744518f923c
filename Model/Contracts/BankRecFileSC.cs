/*
 * Carries the settings named for a bank-reconciliation file run as a data contract of
 * auto-properties. It holds branch, series and own codes, a main file name, four reverse lines,
 * and several integer switches.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankRecFileSC
    {
        [DataMember]
        public string tcMissingtransfercode { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        /// <summary>
        /// NIGNORETHIRDPARTY and the tn members are ints rather than bools, so they default to 0
        /// and accept any integer.
        /// </summary>
        [DataMember]
        public int tnMissingtransfer { get; set; }

        [DataMember]
        public string CSERIESCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public int NIGNORETHIRDPARTY { get; set; }

        [DataMember]
        public string lcMainFileName { get; set; }

        [DataMember]
        public string tcBranchCode { get; set; }

        /// <summary>
        /// tcReverseline1 to tcReverseline4 are four fixed strings, so adding a fifth line needs a
        /// new member.
        /// </summary>
        [DataMember]
        public string tcReverseline1 { get; set; }

        [DataMember]
        public string tcReverseline2 { get; set; }

        [DataMember]
        public string tcReverseline3 { get; set; }

        [DataMember]
        public string tcReverseline4 { get; set; }

        [DataMember]
        public int tnAccountnumberpluscode { get; set; }

        [DataMember]
        public int tnPurpose { get; set; }

        [DataMember]
        public int tnUsebackofficecode { get; set; }

        [DataMember]
        public int tnUsebanknarration { get; set; }
    }
}
