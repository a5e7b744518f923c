/*
 * Carries one client's row of margin, collateral, exposure and balance figures through the data
 * contract serializer, along with the client's code, name and contact fields. Every member except
 * NSelect (bool) and nUserdefinednetmargin (double) is a string, so numeric and date values travel
 * as text. Any parsing, arithmetic or formatting happens in the code that reads or writes these
 * objects. The class has no behaviour of its own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// No DataMember sets Order, so the serializer writes members in its default alphabetical
    /// order, not in declaration order. Reordering these properties leaves the XML unchanged.
    /// </summary>
    [DataContract]
    public class ModelMarRiskMonitor
    {
        /// <summary>
        /// Every member is optional on read, because IsRequired defaults to false. An element
        /// missing from the payload leaves its property null, false or 0 instead of failing
        /// deserialization.
        /// </summary>
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string CEMAILADDRESS { get; set; }

        /// <summary>
        /// Amounts such as CashMargin are held as text, so an empty or non-numeric string passes
        /// through untouched. The consumer must parse it, including any culture-specific decimal
        /// separator.
        /// </summary>
        [DataMember]
        public string CashMargin { get; set; }

        [DataMember]
        public string CollStocks { get; set; }

        [DataMember]
        public string Ledbal { get; set; }

        [DataMember]
        public string NetMargin { get; set; }

        [DataMember]
        public string ApprovedosSales { get; set; }

        [DataMember]
        public string BenApproved { get; set; }

        [DataMember]
        public string BenLiquid { get; set; }

        /// <summary>
        /// Properties come in parallel families that differ only by infix, for example BenStocks,
        /// BenbStocks, BenApproved and BennonApproved. Each is its own element, so setting one
        /// leaves its siblings null.
        /// </summary>
        [DataMember]
        public string BenStocks { get; set; }

        [DataMember]
        public string BenbApproved { get; set; }

        [DataMember]
        public string BenbLiquid { get; set; }

        [DataMember]
        public string BenbStocks { get; set; }

        [DataMember]
        public string BenbnonApproved { get; set; }

        [DataMember]
        public string BenbnonLiquid { get; set; }

        [DataMember]
        public string BennonApproved { get; set; }

        [DataMember]
        public string BennonLiquid { get; set; }

        [DataMember]
        public string BhLevel { get; set; }

        [DataMember]
        public string BhbLevel { get; set; }

        [DataMember]
        public string BillMargin { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string CollApproved { get; set; }

        [DataMember]
        public string CollLiquid { get; set; }

        [DataMember]
        public string CollbApproved { get; set; }

        [DataMember]
        public string CollbLiquid { get; set; }

        [DataMember]
        public string CollbStocks { get; set; }

        [DataMember]
        public string CollbnonApproved { get; set; }

        [DataMember]
        public string CollbnonLiquid { get; set; }

        [DataMember]
        public string CollnonApproved { get; set; }

        [DataMember]
        public string CollnonLiquid { get; set; }

        [DataMember]
        public string FDExposure { get; set; }

        [DataMember]
        public string FOExposure { get; set; }

        [DataMember]
        public string FONotional { get; set; }

        [DataMember]
        public string GebHaircut { get; set; }

        [DataMember]
        public string GrossExposure { get; set; }

        [DataMember]
        public string LiquidosSales { get; set; }

        [DataMember]
        public string MFPOAbStocks { get; set; }

        /// <summary>
        /// MaxDate and MinDate are strings, not DateTime, so their format is whatever the producer
        /// wrote. Comparing them as text orders them correctly only if that format sorts lexically.
        /// </summary>
        [DataMember]
        public string MaxDate { get; set; }

        [DataMember]
        public string MaxStockBHCutPer { get; set; }

        [DataMember]
        public string MaxStockPer { get; set; }

        [DataMember]
        public string MfNotional { get; set; }

        [DataMember]
        public string MfPOAStocks { get; set; }

        [DataMember]
        public string MfStocks { get; set; }

        [DataMember]
        public string MfbStocks { get; set; }

        [DataMember]
        public string MinDate { get; set; }

        /// <summary>
        /// NSelect is a bool and is false whenever the element is absent or never set.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string NetMarginStockLimit { get; set; }

        [DataMember]
        public string NetMarginStockLimitBHCut { get; set; }

        [DataMember]
        public string NetbMargin { get; set; }

        [DataMember]
        public string NonApprovedosSales { get; set; }

        [DataMember]
        public string NonLiquidosSales { get; set; }

        [DataMember]
        public string OsSales { get; set; }

        [DataMember]
        public string POAStocks { get; set; }

        [DataMember]
        public string POAbStocks { get; set; }

        [DataMember]
        public string PerMargin { get; set; }

        [DataMember]
        public string PerbMargin { get; set; }

        [DataMember]
        public string PoaApproved { get; set; }

        [DataMember]
        public string PoaLiquid { get; set; }

        [DataMember]
        public string PoabApproved { get; set; }

        [DataMember]
        public string PoabLiquid { get; set; }

        [DataMember]
        public string PoabnonApproved { get; set; }

        [DataMember]
        public string PoabnonLiquid { get; set; }

        [DataMember]
        public string PoanonApproved { get; set; }

        [DataMember]
        public string PoanonLiquid { get; set; }

        [DataMember]
        public string TillDateBal { get; set; }

        [DataMember]
        public string TillMarbal { get; set; }

        [DataMember]
        public string TotalCheques { get; set; }

        [DataMember]
        public string TotalDays { get; set; }

        [DataMember]
        public string UnrealizedBal { get; set; }

        /// <summary>
        /// Data member names default to property names, so the nFree members are written with this
        /// exact lowercase-first casing.
        /// </summary>
        [DataMember]
        public string nFreeMfpoabstocks { get; set; }

        [DataMember]
        public string nFreeMfpoastocks { get; set; }

        [DataMember]
        public string nFreePoaApproved { get; set; }

        [DataMember]
        public string nFreePoaLiquid { get; set; }

        [DataMember]
        public string nFreePoaNonApproved { get; set; }

        [DataMember]
        public string nFreePoabApproved { get; set; }

        [DataMember]
        public string nFreePoabLiquid { get; set; }

        [DataMember]
        public string nFreePoabnonApproved { get; set; }

        [DataMember]
        public string nFreePoabnonLiquid { get; set; }

        [DataMember]
        public string nFreePoabvalue { get; set; }

        [DataMember]
        public string nFreePoanonliquid { get; set; }

        [DataMember]
        public string nFreePoavalue { get; set; }

        [DataMember]
        public string nadhoccharges { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        /// <summary>
        /// ProductCode is a string here, while ModelMarRiskMonitorExport carries NPRODUCTCODE as an
        /// int. Copying between the two therefore needs a conversion that can fail on non-numeric
        /// text.
        /// </summary>
        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public string TermCode { get; set; }

        /// <summary>
        /// This is a double, so it reads as 0 when unset or absent, and an explicit zero cannot be
        /// told apart from a missing value.
        /// </summary>
        [DataMember]
        public double nUserdefinednetmargin { get; set; }
    }
}
