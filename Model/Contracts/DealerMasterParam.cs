/*
 * Data contract of ic-prefixed dealer parameters: address lines, city, state, country, icbrcode,
 * dealer code and name, mobile and email fields, front codes, product and CTCL strings, firm
 * number, financial year and user action as strings, with in-prefixed numeric members.
 * DealerMasterSC holds similar dealer data but types several of these differently, so copying
 * between the two needs conversions.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DealerMasterParam
    {
        [DataMember]
        public string icaddress1 { get; set; }

        [DataMember]
        public string icaddress2 { get; set; }

        [DataMember]
        public string icaddress3 { get; set; }

        [DataMember]
        public string icbrcode { get; set; }

        [DataMember]
        public string iccctclipaddress { get; set; }

        [DataMember]
        public string iccity { get; set; }

        [DataMember]
        public string iccountry { get; set; }

        [DataMember]
        public string icctclstring { get; set; }

        [DataMember]
        public string iccurfofrontcode { get; set; }

        [DataMember]
        public string icdealercode { get; set; }

        [DataMember]
        public string icdealername { get; set; }

        [DataMember]
        public string icemail { get; set; }

        /// <summary>
        /// icemailbcc corresponds to CEMAILBC in DealerMasterSC despite the different spelling, so
        /// mapping code has to pair them explicitly.
        /// </summary>
        [DataMember]
        public string icemailbcc { get; set; }

        [DataMember]
        public string icemailcc { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icfofrontcode { get; set; }

        [DataMember]
        public string icfrontcode { get; set; }

        [DataMember]
        public string icmobile { get; set; }

        [DataMember]
        public string icproductstring { get; set; }

        [DataMember]
        public string icstate { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        /// <summary>
        /// incategory, indefault, inmapping and inpincode are ints defaulting to 0; an int pin code
        /// also drops any leading zero.
        /// </summary>
        [DataMember]
        public int incategory { get; set; }

        [DataMember]
        public int indefault { get; set; }

        /// <summary>
        /// infsharepercent and inssharepercent are doubles, whereas DealerMasterSC keeps
        /// NFSHAREPERCENT and NSSHAREPERCENT as strings that must be parsed to match.
        /// </summary>
        [DataMember]
        public double infsharepercent { get; set; }

        [DataMember]
        public int inmapping { get; set; }

        [DataMember]
        public int inpincode { get; set; }

        [DataMember]
        public double inssharepercent { get; set; }
    }
}
