/*
 * Data contract for one row: scrip and client codes and names, a Check bool for selection, int
 * market, quantity and price, and two text codes, BS and OT.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModOfflineOrderEntryGrid
    {
        [DataMember]
        public string ScriptCode { get; set; }

        [DataMember]
        public string clientCode { get; set; }

        [DataMember]
        public bool Check { get; set; }

        [DataMember]
        public int Market { get; set; }

        [DataMember]
        public int Quantity { get; set; }

        [DataMember]
        public string BS { get; set; }

        [DataMember]
        public string OT { get; set; }

        /// <summary>
        /// Price is an int, so a fractional price cannot be held and must be rounded before it is
        /// assigned.
        /// </summary>
        [DataMember]
        public int Price { get; set; }

        [DataMember]
        public string SecurityName { get; set; }

        [DataMember]
        public string clientName { get; set; }
    }
}
