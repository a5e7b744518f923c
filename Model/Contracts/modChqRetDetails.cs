/*
 * Flat serializable record holding four message slots: first, second, third and final. Each slot
 * has a C-prefixed string, a txt-prefixed string and an int Selected value. The record also
 * carries a box number, a cheque date, a flag status and a machine IP. Every property is an
 * auto-property marked DataMember, so all of them go over the wire.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modChqRetDetails
    {
        [DataMember]
        public string CBOXNO { get; set; }

        [DataMember]
        public string CFINALMESSAGE { get; set; }

        /// <summary>
        /// Nullable, so a cheque date absent from incoming data stays null rather than
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime? DCHEQUEDATE { get; set; }

        [DataMember]
        public string txtFINALMESSAGE { get; set; }

        [DataMember]
        public string txtFIRSTMESSAGE { get; set; }

        [DataMember]
        public string txtSECONDMESSAGE { get; set; }

        [DataMember]
        public string txtTHIRDMESSAGE { get; set; }

        [DataMember]
        public string CFIRSTMESSAGE { get; set; }

        [DataMember]
        public string CSECONDMESSAGE { get; set; }

        [DataMember]
        public string CTHIRDMESSAGE { get; set; }

        [DataMember]
        public int FinalSelected { get; set; }

        [DataMember]
        public int NFlagStatus { get; set; }

        [DataMember]
        public int FirstSelected { get; set; }

        [DataMember]
        public int SecondSelected { get; set; }

        [DataMember]
        public int ThirdSelected { get; set; }

        [DataMember]
        public string CMACHINEIP { get; set; }
    }
}
