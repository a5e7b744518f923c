/*
 * Carries city, state and country strings for a lookup, one set per address slot: Citycor and
 * Cityper sets, CSeHol and CThirdHol sets, nominee and guardian sets, Cdomicile and a base set.
 * Each member serializes under its own property name, so members that differ only by case are
 * separate fields with separate elements.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCityStateLookupSC
    {
        [DataMember]
        public string Cstate { get; set; }

        [DataMember]
        public string Ccountry { get; set; }

        /// <summary>
        /// Oid and ParentOid are plain strings, so any comparison between them is a text
        /// comparison.
        /// </summary>
        [DataMember]
        public string Oid { get; set; }

        [DataMember]
        public string ParentOid { get; set; }

        [DataMember]
        public string CstateCode { get; set; }

        [DataMember]
        public string Ccity { get; set; }

        /// <summary>
        /// The second nominee set has city and state only, while the first and third nominee sets
        /// also carry a country.
        /// </summary>
        [DataMember]
        public string C2ndnomineecity { get; set; }

        [DataMember]
        public string C2ndnomineestate { get; set; }

        [DataMember]
        public string C3rdnomineecity { get; set; }

        [DataMember]
        public string C3rdnomineecountry { get; set; }

        [DataMember]
        public string C3rdnomineestate { get; set; }

        /// <summary>
        /// CITY, COUNTRY and STATE are distinct from Ccity, Ccountry and Cstate, because C# and the
        /// serialized XML both treat case as significant.
        /// </summary>
        [DataMember]
        public string CITY { get; set; }

        [DataMember]
        public string COUNTRY { get; set; }

        [DataMember]
        public string CSeHolCity { get; set; }

        [DataMember]
        public string CSeHolCountry { get; set; }

        [DataMember]
        public string CSeHolState { get; set; }

        [DataMember]
        public string CThirdHolCity { get; set; }

        [DataMember]
        public string CThirdHolCountry { get; set; }

        [DataMember]
        public string CThirdHolState { get; set; }

        [DataMember]
        public string Cdomicile { get; set; }

        [DataMember]
        public string Cguardiancity { get; set; }

        [DataMember]
        public string Cguardiancountry { get; set; }

        [DataMember]
        public string Cguardianstate { get; set; }

        [DataMember]
        public string Citycor { get; set; }

        [DataMember]
        public string Cityper { get; set; }

        [DataMember]
        public string Cnomineecity { get; set; }

        [DataMember]
        public string Cnomineecountry { get; set; }

        [DataMember]
        public string Cnomineestate { get; set; }

        [DataMember]
        public string Countrycor { get; set; }

        [DataMember]
        public string Countryper { get; set; }

        /// <summary>
        /// IsReadOnly is a string, not a bool, so its value is compared as text.
        /// </summary>
        [DataMember]
        public string IsReadOnly { get; set; }

        [DataMember]
        public string STATE { get; set; }

        [DataMember]
        public string Statecor { get; set; }

        [DataMember]
        public string Stateper { get; set; }

        /// <summary>
        /// The c2ndgudian set has city and state only, while c3rdgudian adds a country; the
        /// spelling is part of the serialized names, so renaming these members changes the elements
        /// on the wire.
        /// </summary>
        [DataMember]
        public string c2ndgudiancity { get; set; }

        [DataMember]
        public string c2ndgudianstate { get; set; }

        [DataMember]
        public string c3rdgudiancity { get; set; }

        [DataMember]
        public string c3rdgudiancountry { get; set; }

        [DataMember]
        public string c3rdgudianstate { get; set; }
    }
}
