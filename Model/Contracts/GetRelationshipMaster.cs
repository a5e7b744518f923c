using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetRelationshipMaster
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string CMOBILENO { get; set; }

        [DataMember]
        public string CRELATIONSHIPADDRESS1 { get; set; }

        [DataMember]
        public string CRELATIONSHIPADDRESS2 { get; set; }

        [DataMember]
        public string CRELATIONSHIPADDRESS3 { get; set; }

        [DataMember]
        public string CRELATIONSHIPCITY { get; set; }

        [DataMember]
        public string CRELATIONSHIPCOUNTRY { get; set; }

        [DataMember]
        public string CRELATIONSHIPSTATE { get; set; }

        [DataMember]
        public string CTELEPHONE1 { get; set; }

        [DataMember]
        public string NRELATIONSHIPPINCODE { get; set; }

        [DataMember]
        public string CFINANCIALYEAR { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string CTEAMMANAGERCODE { get; set; }

        [DataMember]
        public string Cincentivetype { get; set; }

        [DataMember]
        public string NFSHAREPERCENT { get; set; }

        [DataMember]
        public string NSSHAREPERCENT { get; set; }

        [DataMember]
        public string USERACTION { get; set; }

        [DataMember]
        public string icdateofjoining { get; set; }

        [DataMember]
        public string icdateofresignation { get; set; }

        [DataMember]
        public string insalary { get; set; }
    }
}
