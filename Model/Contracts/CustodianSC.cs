/*
 * Data contract for one custodian record with uppercase members: name, code, address, city, state,
 * country, PIN code, contact details, PAN, exchange, terminal code and FIBSACCT, all strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CustodianSC
    {
        [DataMember]
        public string CCUSTODIANADDRESS { get; set; }

        [DataMember]
        public string CCUSTODIANCITY { get; set; }

        [DataMember]
        public string CCUSTODIANCODE { get; set; }

        [DataMember]
        public string CCUSTODIANCOUNTRY { get; set; }

        [DataMember]
        public string CCUSTODIANEMAIL { get; set; }

        [DataMember]
        public string CCUSTODIANMOBILE { get; set; }

        [DataMember]
        public string CCUSTODIANNAME { get; set; }

        [DataMember]
        public string CCUSTODIANPAN { get; set; }

        [DataMember]
        public string CCUSTODIANPINCODE { get; set; }

        [DataMember]
        public string CCUSTODIANSTATE { get; set; }

        [DataMember]
        public string CCUSTODIANSTATEOTHER { get; set; }

        [DataMember]
        public string CCUSTODIANTELEPHONE { get; set; }

        /// <summary>
        /// Unlike CustodianParam, the ISD and STD codes are strings here, so leading zeros survive
        /// and an unset code is null.
        /// </summary>
        [DataMember]
        public string NCUSTODIANISDCODE { get; set; }

        [DataMember]
        public string NCUSTODIANSTDCODE { get; set; }

        /// <summary>
        /// CCUSTODIAN is separate from CCUSTODIANCODE and CCUSTODIANNAME; the contract does not
        /// relate their values.
        /// </summary>
        [DataMember]
        public string CCUSTODIAN { get; set; }

        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CTERMINALCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }
    }
}
