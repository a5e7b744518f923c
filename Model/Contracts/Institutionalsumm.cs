/*
 * Flat serializable row of over a hundred members mixing codes, names, address lines, flags, rates
 * and amounts, with no methods or validation. Most members are strings, including many with n or
 * in prefixes such as inTotalvalue and nNetValue, so parsing and arithmetic happen in callers.
 * Only ten are typed: the ints inInstMark, inProductcode, inQuantity, nPassonlotwise, inMarketrat
 * and nClearvallan, and the doubles inStrikeprice, inTotbrok, inRoundamt and nExLotQuantity. No
 * Order or Name is set, so each member travels under its property name and the serializer sorts
 * members by name. Renaming a property therefore changes the wire format, while reordering
 * declarations does not.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// There is no constructor or initializer: strings start null and numbers start at 0, and a
    /// member missing from incoming data keeps that default.
    /// </summary>
    [DataContract]
    public class Institutionalsumm
    {
        [DataMember]
        public string icClientcode { get; set; }

        [DataMember]
        public string icExchCode { get; set; }

        [DataMember]
        public string icScripcode { get; set; }

        /// <summary>
        /// RowState is free text, and no allowed set of values is enforced here.
        /// </summary>
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string icBooktypecode { get; set; }

        /// <summary>
        /// inVallan is a string while nClearvallan is an int, so comparing the two needs a
        /// conversion; for example, the text "12" must be parsed before it can equal 12.
        /// </summary>
        [DataMember]
        public string inVallan { get; set; }

        [DataMember]
        public string icContract { get; set; }

        /// <summary>
        /// Any integer passes here, so the meaning of each value is decided by the code that reads
        /// it.
        /// </summary>
        [DataMember]
        public int inInstMark { get; set; }

        [DataMember]
        public string icBuysell { get; set; }

        [DataMember]
        public string icProvider { get; set; }

        [DataMember]
        public string inBlockdeal { get; set; }

        [DataMember]
        public string icOptiontype { get; set; }

        [DataMember]
        public string icBooktype { get; set; }

        [DataMember]
        public string icClientname { get; set; }

        [DataMember]
        public string icIsincode { get; set; }

        [DataMember]
        public int inProductcode { get; set; }

        /// <summary>
        /// Double, so 0 is both the default and a valid price; a missing value cannot be told apart
        /// from an explicit zero.
        /// </summary>
        [DataMember]
        public double inStrikeprice { get; set; }

        [DataMember]
        public string cContpagebreak { get; set; }

        [DataMember]
        public string icSTPstatus { get; set; }

        [DataMember]
        public string icTurnbrok { get; set; }

        /// <summary>
        /// Int32 range: a quantity above 2,147,483,647 in incoming data fails deserialization
        /// rather than wrapping.
        /// </summary>
        [DataMember]
        public int inQuantity { get; set; }

        [DataMember]
        public double inTotbrok { get; set; }

        [DataMember]
        public string icBrincdec { get; set; }

        [DataMember]
        public string icNet4 { get; set; }

        [DataMember]
        public string icNetincrement { get; set; }

        [DataMember]
        public string icPartcode { get; set; }

        [DataMember]
        public string icScripname { get; set; }

        /// <summary>
        /// icTradenumber and icTradeno are separate members, so filling one leaves the other null.
        /// </summary>
        [DataMember]
        public string icTradenumber { get; set; }

        [DataMember]
        public string ininstlot { get; set; }

        [DataMember]
        public int nPassonlotwise { get; set; }

        [DataMember]
        public string cCTCLterminalid { get; set; }

        [DataMember]
        public string cFamilycode { get; set; }

        [DataMember]
        public string cStpexport { get; set; }

        [DataMember]
        public string cTerminalid { get; set; }

        [DataMember]
        public string icBrok2dig { get; set; }

        [DataMember]
        public string icExchOperation { get; set; }

        /// <summary>
        /// icInclSTT here and inInclSTT further down differ only in prefix and are independent
        /// members; check which one a caller reads.
        /// </summary>
        [DataMember]
        public string icInclST { get; set; }

        [DataMember]
        public string icInclSTT { get; set; }

        [DataMember]
        public string icInclTurnover { get; set; }

        [DataMember]
        public string icMarket4 { get; set; }

        [DataMember]
        public string icMarketincrement { get; set; }

        [DataMember]
        public string icOrdcont { get; set; }

        [DataMember]
        public string icPrintcont { get; set; }

        [DataMember]
        public string icRoundoff { get; set; }

        [DataMember]
        public string icScripcont { get; set; }

        /// <summary>
        /// icSelected is a string, unlike the bool NSELECT used by other contracts here, so
        /// selection tests compare text.
        /// </summary>
        [DataMember]
        public string icSelected { get; set; }

        [DataMember]
        public string icTrantype { get; set; }

        [DataMember]
        public string icTrdcont { get; set; }

        [DataMember]
        public int inMarketrat { get; set; }

        [DataMember]
        public double inRoundamt { get; set; }

        [DataMember]
        public string ExchSebiregnnumber { get; set; }

        [DataMember]
        public string Finalexport { get; set; }

        [DataMember]
        public string Ordernumber { get; set; }

        [DataMember]
        public string Ordertime { get; set; }

        /// <summary>
        /// PayoutDate, Tradedatetime and idtrandate are strings, so any date format the sender uses
        /// passes through unchecked.
        /// </summary>
        [DataMember]
        public string PayoutDate { get; set; }

        [DataMember]
        public string PrintFlag { get; set; }

        [DataMember]
        public string Tradedatetime { get; set; }

        /// <summary>
        /// Three separate address lines; nothing joins or trims them.
        /// </summary>
        [DataMember]
        public string cAddress1 { get; set; }

        [DataMember]
        public string cAddress2 { get; set; }

        [DataMember]
        public string cAddress3 { get; set; }

        [DataMember]
        public string cCustodiansebiregno { get; set; }

        [DataMember]
        public string cTurnFlag { get; set; }

        [DataMember]
        public string icActive { get; set; }

        [DataMember]
        public string icAllocationExport { get; set; }

        [DataMember]
        public string icBSE6a7aexpstatus { get; set; }

        [DataMember]
        public string icBankcode { get; set; }

        [DataMember]
        public string icBillprefix { get; set; }

        [DataMember]
        public string icBlockExport { get; set; }

        [DataMember]
        public string icBlockfamily { get; set; }

        [DataMember]
        public string icChargestt { get; set; }

        [DataMember]
        public string icCliexcode { get; set; }

        [DataMember]
        public string icContractbrokerage { get; set; }

        [DataMember]
        public string icCscsacct { get; set; }

        [DataMember]
        public string icDelmethod { get; set; }

        [DataMember]
        public string icDerbroktype { get; set; }

        [DataMember]
        public string icDersbroktype { get; set; }

        /// <summary>
        /// icEntryseqno and inRowno are text, so sorting them as strings puts "10" before "9";
        /// parse them first when order matters.
        /// </summary>
        [DataMember]
        public string icEntryseqno { get; set; }

        [DataMember]
        public string icExcode { get; set; }

        [DataMember]
        public string icFii { get; set; }

        [DataMember]
        public string icInScrcode { get; set; }

        [DataMember]
        public string icInstitute { get; set; }

        [DataMember]
        public string icInternalbookcode { get; set; }

        [DataMember]
        public string icOmgeoctm { get; set; }

        [DataMember]
        public string icProductseperatebrokerage { get; set; }

        [DataMember]
        public string icScripdownloadcode { get; set; }

        [DataMember]
        public string icSebno { get; set; }

        [DataMember]
        public string icSpecialind { get; set; }

        [DataMember]
        public string icStpcustodian { get; set; }

        [DataMember]
        public string icTerminalcode { get; set; }

        [DataMember]
        public string icTradebreakup { get; set; }

        [DataMember]
        public string icTradeno { get; set; }

        [DataMember]
        public string icWarehouse { get; set; }

        [DataMember]
        public string idtrandate { get; set; }

        [DataMember]
        public string inBrokCont { get; set; }

        [DataMember]
        public string inBrokpercontract { get; set; }

        /// <summary>
        /// inBrokpshar and nBrokpshar are distinct members with the same stem, as are inFinalrat1
        /// and inFinalrate, and each must be set on its own.
        /// </summary>
        [DataMember]
        public string inBrokpshar { get; set; }

        [DataMember]
        public string inFinalrat1 { get; set; }

        [DataMember]
        public string inFinalrate { get; set; }

        [DataMember]
        public string inInclSTT { get; set; }

        [DataMember]
        public string inInclServTax { get; set; }

        [DataMember]
        public string inInclStamp { get; set; }

        [DataMember]
        public string inInclTurnTax { get; set; }

        [DataMember]
        public string inInstitutionlot { get; set; }

        [DataMember]
        public string inInternalcode { get; set; }

        [DataMember]
        public string inMarket { get; set; }

        [DataMember]
        public string inMarketTotal { get; set; }

        [DataMember]
        public string inMarkupQty { get; set; }

        [DataMember]
        public string inNetamount { get; set; }

        [DataMember]
        public string inRowno { get; set; }

        [DataMember]
        public string inTotalvalue { get; set; }

        [DataMember]
        public string nBrokpshar { get; set; }

        /// <summary>
        /// The GST percentages are text, so "9" and "9.00" are different strings for the same rate;
        /// compare them after parsing.
        /// </summary>
        [DataMember]
        public string nCGSTpercent { get; set; }

        [DataMember]
        public string nIGSTpercent { get; set; }

        [DataMember]
        public string nMarketValue { get; set; }

        [DataMember]
        public string nNetValue { get; set; }

        [DataMember]
        public string nSGSTpercent { get; set; }

        [DataMember]
        public string nServiceTax { get; set; }

        [DataMember]
        public string nStampCharge { get; set; }

        [DataMember]
        public string nSttAmount { get; set; }

        [DataMember]
        public string nTotalBrkg { get; set; }

        [DataMember]
        public string nTotalcontract { get; set; }

        [DataMember]
        public string nTurnOverTax { get; set; }

        [DataMember]
        public string nUGSTpercent { get; set; }

        /// <summary>
        /// The clear book type, book type code and exchange code sit beside icBooktype,
        /// icBooktypecode and icExchCode without any link, so setting one group leaves the other
        /// unchanged.
        /// </summary>
        [DataMember]
        public string cClearbooktype { get; set; }

        [DataMember]
        public string cClearbooktypecode { get; set; }

        [DataMember]
        public string cClearexchcode { get; set; }

        [DataMember]
        public int nClearvallan { get; set; }

        /// <summary>
        /// This quantity is a double, unlike the int inQuantity, so a fractional value such as 2.5
        /// is accepted here but not there.
        /// </summary>
        [DataMember]
        public double nExLotQuantity { get; set; }
    }
}
