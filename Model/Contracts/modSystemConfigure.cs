/*
 * Serializable record of machine details held as auto-properties: longs, strings, several ints and
 * one DateTime. It sits in namespace Model.SystemSupport rather than Model, so users need that
 * namespace imported.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.SystemSupport
{
    [DataContract]
    public class modSystemConfigure
    {
        /// <summary>
        /// NMEMORYSIZE and the other long members are 64-bit, so they hold values above
        /// int.MaxValue (2,147,483,647), for example 8,589,934,592.
        /// </summary>
        [DataMember]
        public long NMEMORYSIZE { get; set; }

        [DataMember]
        public string CBIOSVENDOR { get; set; }

        [DataMember]
        public string CBIOSVERSION { get; set; }

        [DataMember]
        public string CCOMPUTERNAME { get; set; }

        [DataMember]
        public string CDNSSERVERIPADDRESS { get; set; }

        [DataMember]
        public string CMACADDRESS { get; set; }

        [DataMember]
        public string CMAINBOARDNAME { get; set; }

        [DataMember]
        public string CMAINBOARDSERIALNO { get; set; }

        [DataMember]
        public string CMAINBOARDVERSION { get; set; }

        [DataMember]
        public string CMOTHERBOARDMANUFACTURER { get; set; }

        [DataMember]
        public string CNETWORKCARDDESCRIPTION { get; set; }

        [DataMember]
        public long NLOGICALDRIVECAPACITY { get; set; }

        [DataMember]
        public long NOSBUILD { get; set; }

        [DataMember]
        public long NOSTYPE { get; set; }

        [DataMember]
        public long NPROCESSORSPEED { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CFLOPPYDRIVENO { get; set; }

        [DataMember]
        public string CIPADDRESS { get; set; }

        [DataMember]
        public string COPERATOR { get; set; }

        /// <summary>
        /// DBIOSDATE is non-nullable, so an unknown date is sent as DateTime.MinValue rather than
        /// null.
        /// </summary>
        [DataMember]
        public DateTime DBIOSDATE { get; set; }

        /// <summary>
        /// NCDROMPRESENT and NLARGEDISKSPACE are ints rather than bools, so any integer value is
        /// accepted.
        /// </summary>
        [DataMember]
        public int NCDROMPRESENT { get; set; }

        [DataMember]
        public long NDRIVECAPACITY { get; set; }

        [DataMember]
        public int NLARGEDISKSPACE { get; set; }

        [DataMember]
        public int NOSVERSION { get; set; }
    }
}
