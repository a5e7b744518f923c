/*
 * Serializable record of plain properties: two file-name strings, exchange, operation and segment
 * codes, a status string, two boolean flags and a DateTime. It holds no logic, so callers fill and
 * read the properties directly.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ImportExchTurnoverSC
    {
        [DataMember]
        public string NEWFILENAME { get; set; }

        [DataMember]
        public string EXCHANGECODE { get; set; }

        [DataMember]
        public bool NSELECT { get; set; }

        [DataMember]
        public string STATUS { get; set; }

        /// <summary>
        /// Non-nullable, so a date left unset stays DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime DOWNLOADDATE { get; set; }

        [DataMember]
        public string OPERATIONCODE { get; set; }

        [DataMember]
        public string FILENAME { get; set; }

        [DataMember]
        public bool NSCRIPTFILE { get; set; }

        [DataMember]
        public string SEGPERMITTED { get; set; }
    }
}
