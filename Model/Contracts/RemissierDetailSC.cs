/*
 * Carries one exchange code, four numbered slots each of delivery, futures, jobbing and option
 * type codes, four cvolbrok codes and a single validity date. All of these are text except the
 * date. The slot numbers here run 1 to 4, unlike the 11 to 14 suffixes on the current members of
 * RemissierDetail1SC.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RemissierDetailSC
    {
        [DataMember]
        public string Deltype1 { get; set; }

        [DataMember]
        public string Deltype2 { get; set; }

        [DataMember]
        public string Deltype3 { get; set; }

        [DataMember]
        public string Deltype4 { get; set; }

        /// <summary>
        /// Spelled with a capital D, unlike dtvalidupto in RemissierDetail1SC, so the two serialize
        /// under different names. Being non-nullable, it reads as DateTime.MinValue when omitted.
        /// </summary>
        [DataMember]
        public DateTime Dtvalidupto { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string Futtype1 { get; set; }

        [DataMember]
        public string Futtype2 { get; set; }

        [DataMember]
        public string Futtype3 { get; set; }

        [DataMember]
        public string Futtype4 { get; set; }

        [DataMember]
        public string Jobbingtype1 { get; set; }

        [DataMember]
        public string Jobbingtype2 { get; set; }

        [DataMember]
        public string Jobbingtype3 { get; set; }

        [DataMember]
        public string Jobbingtype4 { get; set; }

        [DataMember]
        public string Opttype1 { get; set; }

        [DataMember]
        public string Opttype2 { get; set; }

        [DataMember]
        public string Opttype3 { get; set; }

        [DataMember]
        public string Opttype4 { get; set; }

        [DataMember]
        public string cvolbrok1 { get; set; }

        [DataMember]
        public string cvolbrok2 { get; set; }

        [DataMember]
        public string cvolbrok3 { get; set; }

        [DataMember]
        public string cvolbrok4 { get; set; }
    }
}
