/*
 * Data contract for one imported payment row. It holds amounts as double, indicators and counts as
 * int, one DateTime voucher date, two bool flags and many strings for codes, narrations, bank
 * details and filler slots. Every member is a plain auto-property with no logic, so values pass
 * through unchanged. DataContractSerializer writes the members in alphabetical order of name
 * rather than declaration order. Renaming a property changes its element name, and data sent under
 * the old name is then ignored.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCPaymentImport
    {
        [DataMember]
        public string icnarration1 { get; set; }

        [DataMember]
        public string icnarration2 { get; set; }

        [DataMember]
        public string icnarration3 { get; set; }

        [DataMember]
        public string icnarration4 { get; set; }

        [DataMember]
        public string icvoucherno { get; set; }

        [DataMember]
        public int inSelected { get; set; }

        /// <summary>
        /// Both amounts are double; an absent element deserializes as 0, which cannot be told apart
        /// from a sent zero.
        /// </summary>
        [DataMember]
        public double inamount { get; set; }

        [DataMember]
        public double infundamount { get; set; }

        [DataMember]
        public string iccFiller4 { get; set; }

        [DataMember]
        public string ModeofTransfer { get; set; }

        [DataMember]
        public string iccFiller2 { get; set; }

        [DataMember]
        public string icchequeno { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icbankcode { get; set; }

        [DataMember]
        public string iccFiller3 { get; set; }

        [DataMember]
        public string ChqBounceDesc { get; set; }

        /// <summary>
        /// Bool flag; false when the element is absent.
        /// </summary>
        [DataMember]
        public bool SourceUpdated { get; set; }

        [DataMember]
        public int icbankreco { get; set; }

        [DataMember]
        public int icbounce { get; set; }

        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string iccFiller { get; set; }

        [DataMember]
        public string iccFiller1 { get; set; }

        [DataMember]
        public string iccontraentry { get; set; }

        [DataMember]
        public string iccrdrindicator { get; set; }

        [DataMember]
        public string icdrcrindicator { get; set; }

        [DataMember]
        public int icentryindicator { get; set; }

        [DataMember]
        public string icexchange { get; set; }

        [DataMember]
        public int icproductindicator { get; set; }

        [DataMember]
        public string icstatus { get; set; }

        /// <summary>
        /// Non-nullable, so a missing date becomes DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime idvoucherdate { get; set; }

        /// <summary>
        /// Unlike the string members iccFiller through iccFiller4, incFiller5 is an int; incFiller6
        /// is a string again.
        /// </summary>
        [DataMember]
        public int incFiller5 { get; set; }

        [DataMember]
        public string incFiller6 { get; set; }

        /// <summary>
        /// Held as int, so only whole-number values fit.
        /// </summary>
        [DataMember]
        public int Charges { get; set; }

        [DataMember]
        public bool isError { get; set; }

        [DataMember]
        public int nPurposecode { get; set; }

        [DataMember]
        public string BankAcNo { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string IFSCCode { get; set; }

        [DataMember]
        public string TokenNo { get; set; }

        [DataMember]
        public int lnSubProductcode { get; set; }
    }
}
