/*
 * Data contract that bundles one transaction date, eight strings, two booleans and an integer
 * selector into a single parameter object. The strings are passed through as they are, with no
 * validation here. A string left out of incoming data stays null, and a missing date stays
 * DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModNetPosParam
    {
        [DataMember]
        public DateTime dtTrans { get; set; }

        [DataMember]
        public string tcCashhavingfilter { get; set; }

        [DataMember]
        public string tcCashsettlementfilter { get; set; }

        [DataMember]
        public string tcClientfilter { get; set; }

        [DataMember]
        public string tcFoTransactiontype { get; set; }

        [DataMember]
        public string tcFohavingfilter { get; set; }

        [DataMember]
        public string tcFosettlementfilter { get; set; }

        [DataMember]
        public string tcNotionalfilter { get; set; }

        [DataMember]
        public string tcScripfilter { get; set; }

        [DataMember]
        public bool tlBrowsedata { get; set; }

        [DataMember]
        public bool tlIncludebf { get; set; }

        [DataMember]
        public int tnAngleselection { get; set; }
    }
}
