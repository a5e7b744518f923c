/*
 * Data contract of three strings for one lookup row.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScIBTLookup
    {
        [DataMember]
        public string ExchangeOperation { get; set; }

        [DataMember]
        public string CTCLTerminalID { get; set; }

        /// <summary>
        /// NROWNUMBER is a string here, while ScripCodeSC and SCGetPledgeeMaster hold it as int, so
        /// values need parsing to move between them.
        /// </summary>
        [DataMember]
        public string NROWNUMBER { get; set; }
    }
}
