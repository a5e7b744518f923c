/*
 * Parameter data contract of company and scrip master fields, mostly ic- and in-prefixed, each
 * serialized under its property name. Many members whose names suggest numbers, such as
 * infacevalue, inrate and inmarketlot, are strings, while flag-like members such as inT1scrip,
 * ininactive and indpscrip are ints.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashCompanyMasterParam
    {
        /// <summary>
        /// CSHORTNAME is the only uppercase member; serialized names are case-sensitive, so it has
        /// to be sent exactly so.
        /// </summary>
        [DataMember]
        public string CSHORTNAME { get; set; }

        [DataMember]
        public string icanalystcode { get; set; }

        [DataMember]
        public string icbloombergcode { get; set; }

        [DataMember]
        public string icbondscrip { get; set; }

        [DataMember]
        public string iccashsearchcode { get; set; }

        [DataMember]
        public string iccategory { get; set; }

        [DataMember]
        public string icclearingcode { get; set; }

        [DataMember]
        public string iccorporateaction { get; set; }

        [DataMember]
        public string iccountryname { get; set; }

        [DataMember]
        public string iccusipcode { get; set; }

        [DataMember]
        public string icdemat { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icinternalcode { get; set; }

        [DataMember]
        public string icinternalscripcode { get; set; }

        [DataMember]
        public string icnbfceligible { get; set; }

        [DataMember]
        public string icreuterscode { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string icscriptype { get; set; }

        [DataMember]
        public string icsearchcode { get; set; }

        [DataMember]
        public string icseedolcode { get; set; }

        /// <summary>
        /// icsegmentdetails is a single string, so any segment breakdown is packed into that text
        /// in a form this type does not define.
        /// </summary>
        [DataMember]
        public string icsegmentdetails { get; set; }

        [DataMember]
        public string ictelnofen { get; set; }

        [DataMember]
        public string icuseraction { get; set; }

        /// <summary>
        /// Dates travel as the strings idbookdate, idcutoffdate and idrecorddate, so
        /// deserialization does no date parsing or range check, and empty strings pass.
        /// </summary>
        [DataMember]
        public string idbookdate { get; set; }

        [DataMember]
        public string idcutoffdate { get; set; }

        [DataMember]
        public string idrecorddate { get; set; }

        /// <summary>
        /// Int members default to 0 when omitted, so a missing flag and an explicit 0 look the
        /// same.
        /// </summary>
        [DataMember]
        public int inT1scrip { get; set; }

        [DataMember]
        public string inbondcompanyscrip { get; set; }

        /// <summary>
        /// Paired values such as inbonus1 and inbonus2, inrights1 and inrights2, and the numerator
        /// and denominator members are separate strings; this type checks neither their format nor
        /// a zero denominator.
        /// </summary>
        [DataMember]
        public string inbonus1 { get; set; }

        [DataMember]
        public string inbonus2 { get; set; }

        [DataMember]
        public int incashapprovedscrip { get; set; }

        [DataMember]
        public string individend { get; set; }

        [DataMember]
        public int indpinactive { get; set; }

        [DataMember]
        public int indpscrip { get; set; }

        [DataMember]
        public string inequityoriented { get; set; }

        [DataMember]
        public int inexcludestamp { get; set; }

        /// <summary>
        /// Numeric-looking string members keep whatever text is sent, including leading zeros or a
        /// decimal separator, without conversion.
        /// </summary>
        [DataMember]
        public string infacevalue { get; set; }

        [DataMember]
        public string ingeneraldenominator { get; set; }

        [DataMember]
        public string ingeneralnumerator { get; set; }

        [DataMember]
        public int ingiltscrip { get; set; }

        /// <summary>
        /// inhaircut, inmtfvalfactor, innbfcratio and invaluationfactor are strings, so a value
        /// such as 12.5 arrives as text and needs converting before any arithmetic.
        /// </summary>
        [DataMember]
        public string inhaircut { get; set; }

        [DataMember]
        public int ininactive { get; set; }

        [DataMember]
        public string inmarketlot { get; set; }

        [DataMember]
        public string inmaxpositionlimit { get; set; }

        [DataMember]
        public string inmtfvalfactor { get; set; }

        [DataMember]
        public string innbfcratio { get; set; }

        [DataMember]
        public string inniftyfactor { get; set; }

        [DataMember]
        public string inniftyscrip { get; set; }

        [DataMember]
        public string inpremium { get; set; }

        [DataMember]
        public string inpricedenominator { get; set; }

        [DataMember]
        public string inpricenumerator { get; set; }

        [DataMember]
        public string inrate { get; set; }

        [DataMember]
        public string inrights1 { get; set; }

        [DataMember]
        public string inrights2 { get; set; }

        [DataMember]
        public int inrightscrip { get; set; }

        [DataMember]
        public string inrmsfee { get; set; }

        [DataMember]
        public string insectorcode { get; set; }

        [DataMember]
        public string intradeablelot { get; set; }

        [DataMember]
        public string invaluationfactor { get; set; }

        [DataMember]
        public int inwarrantscrip { get; set; }

        [DataMember]
        public int lnExchangeScrip { get; set; }

        [DataMember]
        public int nphysical { get; set; }
    }
}
