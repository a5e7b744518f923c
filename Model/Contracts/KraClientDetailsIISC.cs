/*
 * Holds a set of document details as a data contract: bill, policy, licence, passport, ration
 * card, voter and lease numbers, with matching dates, places and provider names. IsReadOnly is the
 * only non-string member. Every date-like member is typed string, so this type applies no format,
 * range or ordering check to any of them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class KraClientDetailsIISC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string COtherbillno { get; set; }

        [DataMember]
        public string Cbillmaintno { get; set; }

        [DataMember]
        public string Celectricitybillno { get; set; }

        [DataMember]
        public string Cgasbillno { get; set; }

        [DataMember]
        public string Cinsurancepolicyno { get; set; }

        [DataMember]
        public string Ctellbillno { get; set; }

        /// <summary>
        /// The date values from here through Dtvoterissue are strings, so an empty string, null and
        /// any text format all pass through unchanged.
        /// </summary>
        [DataMember]
        public string Dtbillmaint { get; set; }

        [DataMember]
        public string Dtdrivlicnoissue { get; set; }

        [DataMember]
        public string Dtelectricitybill { get; set; }

        [DataMember]
        public string Dtgasbilldate { get; set; }

        [DataMember]
        public string Dtinsurancepolicy { get; set; }

        [DataMember]
        public string Dtpassportissue { get; set; }

        [DataMember]
        public string Dtplacelease { get; set; }

        [DataMember]
        public string Dtrationcardissue { get; set; }

        [DataMember]
        public string Dttellno { get; set; }

        [DataMember]
        public string Dtvoterissue { get; set; }

        [DataMember]
        public string Cdrivissueplace { get; set; }

        [DataMember]
        public string Cpassportplace { get; set; }

        [DataMember]
        public string Cplaceoflease { get; set; }

        [DataMember]
        public string Crationcardplace { get; set; }

        [DataMember]
        public string Cvoterplace { get; set; }

        /// <summary>
        /// Expiry dates are strings as well, and nothing here compares them with the matching issue
        /// dates.
        /// </summary>
        [DataMember]
        public string Dtdrilicnovexpiry { get; set; }

        [DataMember]
        public string Dtpassportexpiry { get; set; }

        [DataMember]
        public string Cdrivinglicno { get; set; }

        [DataMember]
        public string Cleaseno { get; set; }

        [DataMember]
        public string Cpassportno { get; set; }

        [DataMember]
        public string Crationcardno { get; set; }

        [DataMember]
        public string Cvoterid { get; set; }

        [DataMember]
        public string COtherserviceprovider { get; set; }

        [DataMember]
        public string Celectricityprovider { get; set; }

        [DataMember]
        public string Cgasprovider { get; set; }

        [DataMember]
        public string Cinsurancetelnofen { get; set; }

        [DataMember]
        public string Cnameofsociety { get; set; }

        [DataMember]
        public string Cplaceofagreement { get; set; }

        [DataMember]
        public string Cregiauthority { get; set; }

        [DataMember]
        public string Ctelserviceprovider { get; set; }

        /// <summary>
        /// Dbilldate does not use the Dt prefix of the other dates, but it is still a plain string.
        /// </summary>
        [DataMember]
        public string Dbilldate { get; set; }

        [DataMember]
        public string Dtofagreement { get; set; }

        [DataMember]
        public string Dtregidate { get; set; }

        /// <summary>
        /// Regiplace has no C prefix, unlike the other text members; the serialized member name
        /// follows the property name exactly, so renaming it changes the contract.
        /// </summary>
        [DataMember]
        public string Regiplace { get; set; }
    }
}
