/*
 * Three strings whose element names are uppercase, unlike the lowercase, ic-prefixed names in
 * NEATerminalParam.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NEATrminalSC
    {
        [DataMember]
        public string CCASHDERIVATIVES { get; set; }

        [DataMember]
        public string CCOMPUTER { get; set; }

        [DataMember]
        public string CUSERID { get; set; }
    }
}
