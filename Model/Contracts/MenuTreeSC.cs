/*
 * Describes one menu tree node as a data contract. It holds identity, level and prompt strings,
 * the CBACKGROUND, CFOREGROUND and TileTag strings, a double myOpacity, two bool flags and two int
 * ordering numbers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuTreeSC
    {
        [DataMember]
        public string cmenuin { get; set; }

        /// <summary>
        /// This is an int, while MenuMasterSC holds NASPUNIQUEID as a long, so a value copied
        /// across must fit in 32 bits.
        /// </summary>
        [DataMember]
        public int naspuniqueid { get; set; }

        [DataMember]
        public bool crestrict { get; set; }

        [DataMember]
        public string CBACKGROUND { get; set; }

        [DataMember]
        public string CFOREGROUND { get; set; }

        [DataMember]
        public string TileTag { get; set; }

        [DataMember]
        public bool ctilesset { get; set; }

        [DataMember]
        public double myOpacity { get; set; }

        [DataMember]
        public string cAspopt { get; set; }

        [DataMember]
        public string clevelname { get; set; }

        [DataMember]
        public string cprompt { get; set; }

        [DataMember]
        public int nitemnumber { get; set; }

        [DataMember]
        public int nmenuorder { get; set; }
    }
}
