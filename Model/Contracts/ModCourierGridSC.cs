/*
 * Data contract for one courier grid row. It holds a delete flag, a document number and its
 * contents, courier code, name and status, a pickup person and mobile number, an SMS message and a
 * courier date.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModCourierGridSC
    {
        [DataMember]
        public string DeleteFlag { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        /// <summary>
        /// The document number is a double, so integers above 2^53 cannot all be stored exactly.
        /// </summary>
        [DataMember]
        public double NDOCUMENTNUMBER { get; set; }

        [DataMember]
        public string CDOCUMENTCONTENTS { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string CCOURIERCODE { get; set; }

        [DataMember]
        public string CCOURIERNAME { get; set; }

        [DataMember]
        public string CCOURIERSTATUS { get; set; }

        [DataMember]
        public string CPICKUPMOBILENUMBER { get; set; }

        [DataMember]
        public string CPICKUPPERSON { get; set; }

        [DataMember]
        public DateTime DCOURIERDATE { get; set; }
    }
}
