/*
 * Carries bank details as a data contract. There are nine CNEW* strings with matching COLD*
 * counterparts, plus CINDICATION, INDICATION and CDEFAULTBANK. Every member is a plain string with
 * no validation or default, so an unset one is written as null. With no Order given, the
 * serializer writes members alphabetically rather than in declaration order, so moving lines here
 * does not change the payload.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class REKYCBankDetails
    {
        [DataMember]
        public string CINDICATION { get; set; }

        [DataMember]
        public string CNEWBANKACC { get; set; }

        [DataMember]
        public string CNEWBANKACCTYPE { get; set; }

        [DataMember]
        public string CNEWBANKCODE { get; set; }

        [DataMember]
        public string CNEWBANKNAME { get; set; }

        [DataMember]
        public string CNEWBRANCHCODE { get; set; }

        [DataMember]
        public string CNEWBRANCHMICRCODE { get; set; }

        [DataMember]
        public string CNEWCHEQUENAME { get; set; }

        [DataMember]
        public string CNEWIFSCCODE { get; set; }

        [DataMember]
        public string CNEWNAMEASPERRESPONCE { get; set; }

        [DataMember]
        public string COLDBANKACCTYPE { get; set; }

        [DataMember]
        public string COLDBANKNAME { get; set; }

        [DataMember]
        public string COLDBRANCHMICRCODE { get; set; }

        [DataMember]
        public string COLDCHEQUENAME { get; set; }

        [DataMember]
        public string COLDIFSCCODE { get; set; }

        [DataMember]
        public string COLDNAMEASPERRESPONCE { get; set; }

        /// <summary>
        /// The element name follows the property's mixed case, COldBRANCHCODE, so a counterpart
        /// matching on an all-capitals spelling would not bind to it.
        /// </summary>
        [DataMember]
        public string COldBRANCHCODE { get; set; }

        [DataMember]
        public string CDEFAULTBANK { get; set; }

        [DataMember]
        public string COLDBANKACC { get; set; }

        [DataMember]
        public string COLDBANKCODE { get; set; }

        [DataMember]
        public string INDICATION { get; set; }
    }
}
