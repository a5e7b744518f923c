/*
 * Carries one operator's branch profile as serializable parameters. It holds permission switches
 * as strings, first and second beneficiary depository accounts, email recipient fields, and day
 * counts for adding, editing and deleting journals, payments and receipts. Because the switches
 * are strings, their accepted values are whatever sender and receiver agree on, and none are
 * validated here. Every N-prefixed member is an int and defaults to 0 when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchOperatorProfileParam
    {
        /// <summary>
        /// Permission members from here through CUCCCOMPULSORY are strings rather than bools, so a
        /// missing value arrives as null, which differs from any explicit flag text.
        /// </summary>
        [DataMember]
        public string CALLOWBANKDETAILS { get; set; }

        [DataMember]
        public string CALLOWCHEQUEPRINTNAME { get; set; }

        [DataMember]
        public string CALLOWCLIENTBROKEDIT { get; set; }

        [DataMember]
        public string CALLOWCLIENTMASTEREXCEL { get; set; }

        [DataMember]
        public string CALLOWDPCODEIDADD { get; set; }

        [DataMember]
        public string CALLOWNAMECHANGE { get; set; }

        [DataMember]
        public string CALLOWONLYUPTOCRBALANCE { get; set; }

        [DataMember]
        public string CALLOWSERIESACROSSBRANCH { get; set; }

        [DataMember]
        public string CALLOWSUBBROKDETAILSCHANGE { get; set; }

        [DataMember]
        public string CALLOWTRAVERSEINCLIENTMASTER { get; set; }

        /// <summary>
        /// First beneficiary account. CSECBENDPCODE and CSECBENDPID hold the second, and
        /// NUSEFIRSTBENACCOUNT and NUSESECBENACCOUNT are separate ints.
        /// </summary>
        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CBENFIRSTEXCHANGE { get; set; }

        [DataMember]
        public string CBENSECEXCHANGE { get; set; }

        [DataMember]
        public string CBENTOCLIENTID { get; set; }

        /// <summary>
        /// Payment and receipt each have checker-maker, delete and edit switches, six independent
        /// strings in all; setting one implies nothing for the others.
        /// </summary>
        [DataMember]
        public string CCASHBANKPAYMENTCHECKERMAKER { get; set; }

        [DataMember]
        public string CCASHBANKPAYMENTDELETE { get; set; }

        [DataMember]
        public string CCASHBANKPAYMENTEDIT { get; set; }

        [DataMember]
        public string CCASHBANKRECEIPTCHECKERMAKER { get; set; }

        [DataMember]
        public string CCASHBANKRECEIPTDELETE { get; set; }

        [DataMember]
        public string CCASHBANKRECEIPTEDIT { get; set; }

        [DataMember]
        public string CCLIENTCODECHANGE { get; set; }

        [DataMember]
        public string CCLIENTSLABCHANGE { get; set; }

        [DataMember]
        public string CCONTRACTPRINTOUT { get; set; }

        [DataMember]
        public string CDEMATDPIDALLOWTOEDIT { get; set; }

        [DataMember]
        public string CDEMATPAYOUTSTATUSQUO { get; set; }

        [DataMember]
        public string CDEMATTRANSFERFLAG { get; set; }

        [DataMember]
        public string CDISALLOWTHIRDPARTYCHEQUE { get; set; }

        /// <summary>
        /// CEMAILBC, CEMAILCC and CEMAILTO are each a single string, and this type does not define
        /// how several addresses are separated within one.
        /// </summary>
        [DataMember]
        public string CEMAILBC { get; set; }

        [DataMember]
        public string CEMAILCC { get; set; }

        [DataMember]
        public string CEMAILTO { get; set; }

        [DataMember]
        public string CJOURNALDELETE { get; set; }

        [DataMember]
        public string CJOURNALEDIT { get; set; }

        [DataMember]
        public string CMARKCLIENTACTIVE { get; set; }

        [DataMember]
        public string CNEWCLIENTADDED { get; set; }

        [DataMember]
        public string COPERATOR { get; set; }

        [DataMember]
        public string CRESTRICTDERIVATIVESOPTION { get; set; }

        [DataMember]
        public string CSAUDARATECHANGE { get; set; }

        [DataMember]
        public string CSECBENDPCODE { get; set; }

        [DataMember]
        public string CSECBENDPID { get; set; }

        [DataMember]
        public string CUCCCOMPULSORY { get; set; }

        [DataMember]
        public int NBILLDATEPRINT { get; set; }

        [DataMember]
        public int NCONTRACTDAYPRINT { get; set; }

        /// <summary>
        /// Journal, payment and receipt day counts for add, edit and delete are nine separate ints.
        /// Any of them that the sender leaves out deserializes as 0.
        /// </summary>
        [DataMember]
        public int NJOURNALDAYSADD { get; set; }

        [DataMember]
        public int NJOURNALDAYSDELETE { get; set; }

        [DataMember]
        public int NJOURNALDAYSEDIT { get; set; }

        [DataMember]
        public int NPAYMENTDAYSADD { get; set; }

        [DataMember]
        public int NPAYMENTDAYSDELETE { get; set; }

        [DataMember]
        public int NPAYMENTDAYSEDIT { get; set; }

        [DataMember]
        public int NRECEIPTDAYSADD { get; set; }

        [DataMember]
        public int NRECEIPTDAYSDELETE { get; set; }

        [DataMember]
        public int NRECEIPTDAYSEDIT { get; set; }

        [DataMember]
        public int NSUBBROKERAGELEVEL { get; set; }

        /// <summary>
        /// An int rather than a bool. Nothing here limits it to 0 or 1, and it is set independently
        /// of NUSESECBENACCOUNT.
        /// </summary>
        [DataMember]
        public int NUSEFIRSTBENACCOUNT { get; set; }

        [DataMember]
        public int NUSESECBENACCOUNT { get; set; }
    }
}
