/*
 * Serializable client row carrying client code and name, terminal, a category and two sub-category
 * descriptions, all as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modclientcommitemModification
    {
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

        /// <summary>
        /// This long name is also its serialized element name, so peers must use it exactly as
        /// written.
        /// </summary>
        [DataMember]
        public string csubcatdesccSubCategoryCommodity { get; set; }
    }
}
