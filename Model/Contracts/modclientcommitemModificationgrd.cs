/*
 * Serializable row repeating the client fields of modclientcommitemModification and adding an item
 * code, a flag, a firm number, a user action, update and category strings and an exchange code.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modclientcommitemModificationgrd
    {
        [DataMember]
        public string cCommitem { get; set; }

        /// <summary>
        /// cFlag and icuseraction are free text, and nothing here limits them to a fixed set of
        /// values.
        /// </summary>
        [DataMember]
        public string cFlag { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CTERMINAL { get; set; }

        [DataMember]
        public string Uccclientcategory { get; set; }

        [DataMember]
        public string csubcatdesc { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        [DataMember]
        public string lcCommItemUpdate { get; set; }

        [DataMember]
        public string lcCommodityCategory { get; set; }

        [DataMember]
        public string cExchangecode { get; set; }
    }
}
