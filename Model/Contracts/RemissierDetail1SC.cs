/*
 * Carries four numbered slots of rate data for each of delivery, futures, jobbing and option, plus
 * earlier rate values, code members and a validity date, all as one serializable contract. Current
 * rate members use suffixes 11 to 14, while the Old members use 1 to 4. Nothing in the type ties
 * one set to the other, so any pairing is up to the caller. Member names follow the properties
 * exactly as spelled, so their mixed prefixes are part of the wire shape.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RemissierDetail1SC
    {
        /// <summary>
        /// The first two codes carry a Csubrok prefix and the last two use Subrok without the C.
        /// Each is serialized under its own spelling, so a client must use these exact names.
        /// </summary>
        [DataMember]
        public string Csubrok11 { get; set; }

        [DataMember]
        public string Csubrok12 { get; set; }

        [DataMember]
        public string Subrok13 { get; set; }

        [DataMember]
        public string Subrok14 { get; set; }

        /// <summary>
        /// Every rate slot is a double, so a slot absent from a payload deserializes as 0 rather
        /// than null.
        /// </summary>
        [DataMember]
        public double Deliveryrate11 { get; set; }

        [DataMember]
        public double Deliveryrate12 { get; set; }

        [DataMember]
        public double Deliveryrate13 { get; set; }

        [DataMember]
        public double Deliveryrate14 { get; set; }

        [DataMember]
        public double Futuresrate11 { get; set; }

        [DataMember]
        public double Futuresrate12 { get; set; }

        [DataMember]
        public double Futuresrate13 { get; set; }

        [DataMember]
        public double Futuresrate14 { get; set; }

        [DataMember]
        public double Jobbingrate11 { get; set; }

        [DataMember]
        public double Jobbingrate12 { get; set; }

        [DataMember]
        public double Jobbingrate13 { get; set; }

        [DataMember]
        public double Jobbingrate14 { get; set; }

        [DataMember]
        public double Optionrate11 { get; set; }

        [DataMember]
        public double Optionrate12 { get; set; }

        [DataMember]
        public double Optionrate13 { get; set; }

        [DataMember]
        public double Optionrate14 { get; set; }

        /// <summary>
        /// A plain flag member; this type only stores it and does nothing else with it.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        /// <summary>
        /// The Old rate members are independent doubles. Nothing here copies the current rates into
        /// them, so a caller must fill them itself before sending.
        /// </summary>
        [DataMember]
        public double OldJobbingrate1 { get; set; }

        [DataMember]
        public double OldJobbingrate2 { get; set; }

        [DataMember]
        public double OldJobbingrate3 { get; set; }

        [DataMember]
        public double OldJobbingrate4 { get; set; }

        [DataMember]
        public double OldOptionrate1 { get; set; }

        [DataMember]
        public double OldOptionrate2 { get; set; }

        [DataMember]
        public double OldOptionrate3 { get; set; }

        [DataMember]
        public double OldOptionrate4 { get; set; }

        [DataMember]
        public double OldDeliveryrate1 { get; set; }

        [DataMember]
        public double OldDeliveryrate2 { get; set; }

        [DataMember]
        public double OldDeliveryrate3 { get; set; }

        [DataMember]
        public double OldDeliveryrate4 { get; set; }

        [DataMember]
        public double OldFuturerate1 { get; set; }

        [DataMember]
        public double OldFuturerate2 { get; set; }

        [DataMember]
        public double OldFuturerate3 { get; set; }

        [DataMember]
        public double OldFuturerate4 { get; set; }

        [DataMember]
        public string cClientnotes { get; set; }

        /// <summary>
        /// The Old code members cover suffixes 1 to 4 and 11 to 14, eight in all. The current
        /// cvolbrok members in this type exist only for 11 to 14.
        /// </summary>
        [DataMember]
        public string OldcVolBrokCode1 { get; set; }

        [DataMember]
        public string OldcVolBrokCode11 { get; set; }

        [DataMember]
        public string OldcVolBrokCode12 { get; set; }

        [DataMember]
        public string OldcVolBrokCode13 { get; set; }

        [DataMember]
        public string OldcVolBrokCode14 { get; set; }

        [DataMember]
        public string OldcVolBrokCode2 { get; set; }

        [DataMember]
        public string OldcVolBrokCode3 { get; set; }

        [DataMember]
        public string OldcVolBrokCode4 { get; set; }

        /// <summary>
        /// Six base-or-floor members, each carried as free text with no check on allowed values.
        /// </summary>
        [DataMember]
        public string Baseorfloor { get; set; }

        [DataMember]
        public string Futbaseorfloor { get; set; }

        [DataMember]
        public string Optbaseorfloor { get; set; }

        [DataMember]
        public string csdoBankbaseorfloor { get; set; }

        [DataMember]
        public string csdoNiftybaseorfloor { get; set; }

        [DataMember]
        public string csdoStockBaseorfloor { get; set; }

        [DataMember]
        public string cvolbrok11 { get; set; }

        [DataMember]
        public string cvolbrok12 { get; set; }

        [DataMember]
        public string cvolbrok13 { get; set; }

        [DataMember]
        public string cvolbrok14 { get; set; }

        /// <summary>
        /// Not nullable, so an omitted date arrives as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime dtvalidupto { get; set; }
    }
}
