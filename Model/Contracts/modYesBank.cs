/*
 * Serializable cheque-deposit record with cheque number, deposit date, account, drawee bank,
 * amount, location, an image file name and the image bytes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modYesBank
    {
        [DataMember]
        public string CCHEQUENO { get; set; }

        [DataMember]
        public DateTime DDEPOSITDATE { get; set; }

        [DataMember]
        public string ImageName { get; set; }

        [DataMember]
        public string CACCOUNTNUMBER { get; set; }

        [DataMember]
        public string CDRAWEEBANK { get; set; }

        [DataMember]
        public double NINSTRUMENTAMOUNT { get; set; }

        /// <summary>
        /// The raw bytes travel inline, so the serialized payload grows with the size of the
        /// picture.
        /// </summary>
        [DataMember]
        public byte[] image { get; set; }

        [DataMember]
        public string CLOCATIONNAME { get; set; }
    }
}
