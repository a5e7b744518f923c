/*
 * Carries one flat parameter set as a data contract. The members are ic strings and in doubles,
 * and several repeat as a base name plus the suffixes 1 to 3 instead of a collection. Each suffix
 * group is independent: nothing here ties icdeltype2 to indelrate2 or checks that a rate has a
 * matching type. Unset strings deserialize as null and unset doubles as 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SpecialTermsConditionBrokParam
    {
        [DataMember]
        public string icbooktypecode { get; set; }

        [DataMember]
        public string icbrokrs { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icdbrokrs { get; set; }

        /// <summary>
        /// icdeltype through icdeltype3 are four separate strings; a caller that fills fewer slots
        /// leaves the rest null.
        /// </summary>
        [DataMember]
        public string icdeltype { get; set; }

        [DataMember]
        public string icdeltype1 { get; set; }

        [DataMember]
        public string icdeltype2 { get; set; }

        [DataMember]
        public string icdeltype3 { get; set; }

        [DataMember]
        public string icdsqrs { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        /// <summary>
        /// icfuturestype through icfuturestype3 and icoptiontype through icoptiontype3 follow the
        /// same four-slot pattern, each slot set and read on its own.
        /// </summary>
        [DataMember]
        public string icfuturestype { get; set; }

        [DataMember]
        public string icfuturestype1 { get; set; }

        [DataMember]
        public string icfuturestype2 { get; set; }

        [DataMember]
        public string icfuturestype3 { get; set; }

        [DataMember]
        public string icopposrs { get; set; }

        [DataMember]
        public string icoptiontype { get; set; }

        [DataMember]
        public string icoptiontype1 { get; set; }

        [DataMember]
        public string icoptiontype2 { get; set; }

        [DataMember]
        public string icoptiontype3 { get; set; }

        /// <summary>
        /// icratetype through icratetype3 repeat the pattern again, so a fifth slot would need new
        /// members rather than a new list entry.
        /// </summary>
        [DataMember]
        public string icratetype { get; set; }

        [DataMember]
        public string icratetype1 { get; set; }

        [DataMember]
        public string icratetype2 { get; set; }

        [DataMember]
        public string icratetype3 { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string icvsqaurers { get; set; }

        /// <summary>
        /// The double members start here. As binary floating point, values such as 0.1 are not held
        /// exactly, so equality checks on these rates can fail where a small tolerance would pass.
        /// </summary>
        [DataMember]
        public double inbrokrate { get; set; }

        [DataMember]
        public double indbrokrate { get; set; }

        [DataMember]
        public double indelrate { get; set; }

        [DataMember]
        public double indelrate1 { get; set; }

        [DataMember]
        public double indelrate2 { get; set; }

        [DataMember]
        public double indelrate3 { get; set; }

        [DataMember]
        public double indsquare { get; set; }

        [DataMember]
        public double inentireclients { get; set; }

        [DataMember]
        public double infuturesrate { get; set; }

        [DataMember]
        public double infuturesrate1 { get; set; }

        [DataMember]
        public double infuturesrate2 { get; set; }

        [DataMember]
        public double infuturesrate3 { get; set; }

        [DataMember]
        public double inopenpos { get; set; }

        [DataMember]
        public double inoptionrate { get; set; }

        [DataMember]
        public double inoptionrate1 { get; set; }

        [DataMember]
        public double inoptionrate2 { get; set; }

        [DataMember]
        public double inoptionrate3 { get; set; }

        /// <summary>
        /// inproductcode and insettlement are doubles, unlike the string codes above, so a
        /// whole-number code travels here as a double.
        /// </summary>
        [DataMember]
        public double inproductcode { get; set; }

        [DataMember]
        public double insettlement { get; set; }

        /// <summary>
        /// insubrate through insubrate3 follow the same pattern of one unsuffixed member plus three
        /// numbered ones.
        /// </summary>
        [DataMember]
        public double insubrate { get; set; }

        [DataMember]
        public double insubrate1 { get; set; }

        [DataMember]
        public double insubrate2 { get; set; }

        [DataMember]
        public double insubrate3 { get; set; }

        [DataMember]
        public double invsquare { get; set; }
    }
}
