/*
 * Data contract of contract parameters for one exchange, named by Exchcode. Every setting is a
 * string, NINTRAZEROBROKSTR and NORDMINPERSTR included, except NPlanBased, the only boolean, which
 * starts false.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ContractParameterSC
    {
        /// <summary>
        /// The Cinclude* flags and Cinculdeother are separate strings; nothing here ties their
        /// values to each other or limits what they hold.
        /// </summary>
        [DataMember]
        public string Cinclttchar { get; set; }

        [DataMember]
        public string Cincludestax { get; set; }

        [DataMember]
        public string Cincludestmp { get; set; }

        [DataMember]
        public string Cincludestt { get; set; }

        [DataMember]
        public string Cinculdeother { get; set; }

        /// <summary>
        /// CRoundOffStamp and CStampIncDec are independent strings, and the contract does not check
        /// their contents.
        /// </summary>
        [DataMember]
        public string CRoundOffStamp { get; set; }

        [DataMember]
        public string CStampIncDec { get; set; }

        /// <summary>
        /// Cbrokincrementdecrement, Cbroktwodigit and the mkt and net settings below are each set
        /// on their own; none is derived from another.
        /// </summary>
        [DataMember]
        public string Cbrokincrementdecrement { get; set; }

        [DataMember]
        public string Cbroktwodigit { get; set; }

        [DataMember]
        public string Cincrmkt { get; set; }

        [DataMember]
        public string Cincrnet { get; set; }

        [DataMember]
        public string Cmktfourdigit { get; set; }

        [DataMember]
        public string Cnetfourdigit { get; set; }

        [DataMember]
        public string Cordercont { get; set; }

        [DataMember]
        public string Cprintcont { get; set; }

        [DataMember]
        public string Cscripcont { get; set; }

        [DataMember]
        public string Cspanintereston { get; set; }

        [DataMember]
        public string Ctrdcont { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string NINTRAZEROBROKSTR { get; set; }

        /// <summary>
        /// Being a bool, it always serializes as true or false, never as nil the way an unset
        /// string does.
        /// </summary>
        [DataMember]
        public bool NPlanBased { get; set; }

        [DataMember]
        public string NORDMINPERSTR { get; set; }
    }
}
