/*
 * Carries account setup values: dozens of ic-prefixed strings for account, address, bank, client,
 * firm and contact details, plus an int and a double at the end. Every ic member is a string, so
 * codes, numbers and flags pass through as text with no parsing or validation here, and an unset
 * member is null. Member names become serialized element names, so renames change the wire format.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SetupAccountsParam
    {
        [DataMember]
        public string icaccountgroupcode { get; set; }

        [DataMember]
        public string icaccountname { get; set; }

        [DataMember]
        public string icaccountnumber { get; set; }

        [DataMember]
        public string icaccountprefix { get; set; }

        /// <summary>
        /// icaccounttype is a string while inaccounttype at the end is an int. They are separate
        /// members, and nothing here derives one from the other.
        /// </summary>
        [DataMember]
        public string icaccounttype { get; set; }

        [DataMember]
        public string icaddressline1 { get; set; }

        [DataMember]
        public string icaddressline2 { get; set; }

        [DataMember]
        public string icaddressline3 { get; set; }

        [DataMember]
        public string icbankaccounttype { get; set; }

        [DataMember]
        public string icbankbranchcode { get; set; }

        [DataMember]
        public string icbankcode { get; set; }

        [DataMember]
        public string icbankdetails { get; set; }

        [DataMember]
        public string icbankname { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string icchequeprintname { get; set; }

        [DataMember]
        public string iccity { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icclientname { get; set; }

        [DataMember]
        public string iccmsbank { get; set; }

        [DataMember]
        public string iccountry { get; set; }

        [DataMember]
        public string icemailaddress { get; set; }

        [DataMember]
        public string icfax { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmbankaccounttype { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icgstnumber { get; set; }

        [DataMember]
        public string icinternalclientcode { get; set; }

        /// <summary>
        /// Phone-like members such as this one, icmobile and the three ictelephone fields are
        /// strings, so leading zeros and separators survive.
        /// </summary>
        [DataMember]
        public string icisdstdnumber { get; set; }

        [DataMember]
        public string icmainclientcode { get; set; }

        [DataMember]
        public string icmicrbankcode { get; set; }

        [DataMember]
        public string icmobile { get; set; }

        [DataMember]
        public string icoperationtype { get; set; }

        [DataMember]
        public string icoraefincode { get; set; }

        [DataMember]
        public string icpager { get; set; }

        [DataMember]
        public string icpangir { get; set; }

        [DataMember]
        public string icreferredby { get; set; }

        /// <summary>
        /// Like the other flag-named ic members, this is held as text, so any value passes through.
        /// </summary>
        [DataMember]
        public string icrestrictbranchaccess { get; set; }

        [DataMember]
        public string icsourcebankcode { get; set; }

        [DataMember]
        public string icstate { get; set; }

        [DataMember]
        public string ictelephone1 { get; set; }

        [DataMember]
        public string ictelephone2 { get; set; }

        [DataMember]
        public string ictelephone3 { get; set; }

        [DataMember]
        public int inaccounttype { get; set; }

        /// <summary>
        /// inpincode is a double, unlike the string address members, so it is 0 when unset and
        /// cannot hold leading zeros.
        /// </summary>
        [DataMember]
        public double inpincode { get; set; }
    }
}
