/*
 * Carries Clearing-prefixed, ic-prefixed and id-prefixed strings plus four long members. The long
 * members default to 0 and the strings to null when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SettelmentParam
    {
        [DataMember]
        public string ClearingBooktype { get; set; }

        [DataMember]
        public string ClearingBooktypecode { get; set; }

        [DataMember]
        public string ClearingExchange { get; set; }

        /// <summary>
        /// As a long, this value can exceed int range, and it is 0 when unset, the same as
        /// insettlevallan and invallan.
        /// </summary>
        [DataMember]
        public long Clearvallan { get; set; }

        [DataMember]
        public string icautocreate { get; set; }

        [DataMember]
        public string icbooktype { get; set; }

        [DataMember]
        public string icexchangecode { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icgroupcode { get; set; }

        [DataMember]
        public string icsetasdefault { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string idcldate { get; set; }

        [DataMember]
        public string idopdate { get; set; }

        /// <summary>
        /// The four idpay members come in f and s pairs for payin and payout. Each is held as a
        /// string with no format enforced.
        /// </summary>
        [DataMember]
        public string idpayindatef { get; set; }

        [DataMember]
        public string idpayindates { get; set; }

        [DataMember]
        public string idpayoutdatef { get; set; }

        [DataMember]
        public string idpayoutdates { get; set; }

        [DataMember]
        public long insettlevallan { get; set; }

        [DataMember]
        public long invallan { get; set; }
    }
}
