/*
 * Data contract for one row of a client's volumes on a transaction date, with every value carried
 * as a string, the date included.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFirmTurnplusbrok
    {
        /// <summary>
        /// Because the date is a string, it keeps whatever format the sender used, and it must be
        /// parsed before dates are compared or sorted.
        /// </summary>
        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        [DataMember]
        public string NTOTALVOL { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string NCURASOPTVOL { get; set; }

        [DataMember]
        public string NCUREXOPTVOL { get; set; }

        [DataMember]
        public string NCURFUTVOL { get; set; }

        [DataMember]
        public string NCUROPTVOL { get; set; }

        [DataMember]
        public string NFUTVOL { get; set; }

        [DataMember]
        public string NOPTVOL { get; set; }
    }
}
