/*
 * Holds one file-directory setting passed over WCF: book type, exchange and bank codes with file
 * name, directory and format, plus user, device and registration values. Each member serializes
 * under its property name, so renaming one changes the wire contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class filedirectory
    {
        [DataMember]
        public string cBooktypecode { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public string cFiletype { get; set; }

        [DataMember]
        public string cbankcode { get; set; }

        [DataMember]
        public string cfileName { get; set; }

        [DataMember]
        public string cfiledirectory { get; set; }

        [DataMember]
        public string cfileformat { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string cFirmnumber { get; set; }

        [DataMember]
        public string CDEVICEINFO { get; set; }

        [DataMember]
        public string CREGISTEREDNUMBER { get; set; }

        [DataMember]
        public string CUSERNAME { get; set; }

        [DataMember]
        public string NALLOWREGISTEREDLOGIN { get; set; }

        [DataMember]
        public string NALLOWUSERTOSAVE { get; set; }

        /// <summary>
        /// callowclient is the only non-string member; it reads as 0 when the value is absent.
        /// </summary>
        [DataMember]
        public int callowclient { get; set; }

        [DataMember]
        public string tcoperator { get; set; }
    }
}
