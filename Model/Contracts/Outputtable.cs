/*
 * Groups a clsZipFile reference with six string fields into one serializable contract. Every
 * property is opted in with DataMember, so each one travels with the object.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Outputtable
    {
        [DataMember]
        public clsZipFile lodosfile { get; set; }

        [DataMember]
        public string lcFilename { get; set; }

        [DataMember]
        public string lcExchOperation { get; set; }

        [DataMember]
        public string lcBooktype { get; set; }

        [DataMember]
        public string lcBooktypecode { get; set; }

        [DataMember]
        public string lcExch { get; set; }

        /// <summary>
        /// Typed as string, so whatever text is set passes through with no numeric check here.
        /// </summary>
        [DataMember]
        public string lnVallan { get; set; }
    }
}
