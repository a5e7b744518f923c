/*
 * Holds plain data classes nested inside the MarRiskMonitor control for client positions,
 * outstanding settlements, net stock, exchange-wide and per-scrip margins, instrument and scrip
 * collateral, plus a holder of three strings. Every class keeps private fields, and each field has
 * one public get/set property that stores and returns the value exactly as given, with no
 * validation, conversion or change events. No class shares state with another or needs calls in
 * any order. A new instance has numbers at zero, strings null and dates at default(DateTime) until
 * its setters are called. tblFoposition is declared partial, and here it gains two more properties
 * in the same pass-through style.
 */
using System;
using System.Data.SqlTypes;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;

using DevExpress.Mvvm.Native;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid.Printing;
using ICSharpCode.SharpZipLib.Zip;
using LD;
using Microsoft.VisualBasic;



using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using TalteTra;


namespace FenraTo
{
    public partial class MarRiskMonitor : BaseControl
    {
        #region Variable
        public partial class tblFoposition
        {
            /// <summary>
            /// GrsExposure passes straight through to mnGrsExposure, so any double is stored
            /// unchanged, including negative values or NaN.
            /// </summary>
            public double GrsExposure
            {
                get { return mnGrsExposure; }
                set { mnGrsExposure = value; }
            }

            /// <summary>
            /// ProLoss stores whatever signed value the caller assigns in mnProLoss, and no sign
            /// convention is enforced here.
            /// </summary>
            public double ProLoss
            {
                get { return mnProLoss; }
                set { mnProLoss = value; }
            }
        }

        /// <summary>
        /// Outstanding-settlement row keyed by client and scrip codes. Its amounts are doubles with
        /// no rounding, so totals built from many rows carry binary floating-point error; for
        /// example, 0.1 + 0.2 gives 0.30000000000000004.
        /// </summary>
        public class tblOssettle
        {
            /// <summary>
            /// The client, scrip, exchange, book and group codes are plain strings. Null is
            /// allowed, and nothing trims them or folds their case, so "ab" and "AB " stay
            /// different values to any code that compares them.
            /// </summary>
            private string cClientCode;

            private string cScripCode;

            private string cScripName;

            /// <summary>
            /// Quantity is a double here but an int in tblScripcollateral, so a fractional quantity
            /// survives in this row and is truncated if cast into that one.
            /// </summary>
            private double nQuantity;

            private string cExchCode;

            private string cBookType;

            /// <summary>
            /// Settlement and FinAmt are independent doubles, and setting one never changes the
            /// other.
            /// </summary>
            private double nSettlement;

            private string cGroupCode;

            private double nFinAmt;

            public string ClientCode
            {
                get { return cClientCode; }
                set { cClientCode = value; }
            }

            public string ScripCode
            {
                get { return cScripCode; }
                set { cScripCode = value; }
            }

            public string ScripName
            {
                get { return cScripName; }
                set { cScripName = value; }
            }

            public double Quantity
            {
                get { return nQuantity; }
                set { nQuantity = value; }
            }

            public string ExchCode
            {
                get { return cExchCode; }
                set { cExchCode = value; }
            }

            public string BookType
            {
                get { return cBookType; }
                set { cBookType = value; }
            }

            public double Settlement
            {
                get { return nSettlement; }
                set { nSettlement = value; }
            }

            public string GroupCode
            {
                get { return cGroupCode; }
                set { cGroupCode = value; }
            }

            public double FinAmt
            {
                get { return nFinAmt; }
                set { nFinAmt = value; }
            }
        }

        /// <summary>
        /// Net stock row for a client and scrip. It holds quantities beside pairs of values named
        /// with and without a B (BenBValue/BenValue, PoaBValue/PoaValue, CollBValue/CollValue,
        /// FreePoabvalue/FreePoavalue). Nothing in the class links the members of a pair, so each
        /// must be set on its own and neither is derived from the other.
        /// </summary>
        public class tblNetstock
        {
            private double nFreepoaqty;

            private double nFreePoabvalue;

            private double nFreePoavalue;

            private string cClientCode;

            /// <summary>
            /// Despite the n prefix used on numeric fields, this field, nApproved and nIlliquid
            /// hold strings. Code reading MutualScrip, Approved or Illiquid therefore gets text it
            /// must compare or parse, and gets null if the value was never set.
            /// </summary>
            private string nMutualScrip;

            private string cScripCode;

            private string cScripName;

            private string nApproved;

            private string nIlliquid;

            /// <summary>
            /// NetStocks, MarketRate and ValFactor are stored numbers that no property computes
            /// from. For example, setting NetStocks to 100 and MarketRate to 25.5 leaves BenValue,
            /// PoaValue and CollValue at 0 until a caller sets them.
            /// </summary>
            private double nNetStocks;

            private double nMarketRate;

            private double nBenBValue;

            private double nBenValue;

            private double nMaxPosBHCutLimit;

            private double nMaxPosStockLimit;

            private double nPoaBValue;

            private double nPoaValue;

            private double nCollBValue;

            private double nCollValue;

            private double nOSSettlement;

            private double nOsSales;

            private double nPOAQty;

            private double nMarginQty;

            private double nValFactor;

            public double Freepoaqty
            {
                get { return nFreepoaqty; }
                set { nFreepoaqty = value; }
            }

            public double FreePoabvalue
            {
                get { return nFreePoabvalue; }
                set { nFreePoabvalue = value; }
            }

            public double FreePoavalue
            {
                get { return nFreePoavalue; }
                set { nFreePoavalue = value; }
            }

            public string ClientCode
            {
                get { return cClientCode; }
                set { cClientCode = value; }
            }

            public string MutualScrip
            {
                get { return nMutualScrip; }
                set { nMutualScrip = value; }
            }

            public string ScripCode
            {
                get { return cScripCode; }
                set { cScripCode = value; }
            }

            public string ScripName
            {
                get { return cScripName; }
                set { cScripName = value; }
            }

            public string Approved
            {
                get { return nApproved; }
                set { nApproved = value; }
            }

            public string Illiquid
            {
                get { return nIlliquid; }
                set { nIlliquid = value; }
            }

            public double NetStocks
            {
                get { return nNetStocks; }
                set { nNetStocks = value; }
            }

            public double MarketRate
            {
                get { return nMarketRate; }
                set { nMarketRate = value; }
            }

            public double BenBValue
            {
                get { return nBenBValue; }
                set { nBenBValue = value; }
            }

            public double BenValue
            {
                get { return nBenValue; }
                set { nBenValue = value; }
            }

            public double MaxPosBHCutLimit
            {
                get { return nMaxPosBHCutLimit; }
                set { nMaxPosBHCutLimit = value; }
            }

            public double MaxPosStockLimit
            {
                get { return nMaxPosStockLimit; }
                set { nMaxPosStockLimit = value; }
            }

            public double PoaBValue
            {
                get { return nPoaBValue; }
                set { nPoaBValue = value; }
            }

            public double PoaValue
            {
                get { return nPoaValue; }
                set { nPoaValue = value; }
            }

            public double CollBValue
            {
                get { return nCollBValue; }
                set { nCollBValue = value; }
            }

            public double CollValue
            {
                get { return nCollValue; }
                set { nCollValue = value; }
            }

            public double OSSettlement
            {
                get { return nOSSettlement; }
                set { nOSSettlement = value; }
            }

            public double OsSales
            {
                get { return nOsSales; }
                set { nOsSales = value; }
            }

            public double ValFactor
            {
                get { return nValFactor; }
                set { nValFactor = value; }
            }

            /// <summary>
            /// POAQty, MarginQty and Freepoaqty are separate doubles, and none is kept in step with
            /// NetStocks by this class.
            /// </summary>
            public double POAQty
            {
                get { return nPOAQty; }
                set { nPOAQty = value; }
            }

            public double MarginQty
            {
                get { return nMarginQty; }
                set { nMarginQty = value; }
            }
        }

        /// <summary>
        /// Margin totals per client and exchange. Its properties use upper-case names (CCLIENTCODE,
        /// NSPANMARGIN and so on) while its backing fields use mixed case, so callers must address
        /// this type by those exact upper-case names.
        /// </summary>
        public class tblExspantotal
        {
            private string mcClientCode;

            private string mcExchCode;

            private double mnSpanMargin;

            private double mnMVMMargin;

            private double mnCurrMargin;

            private double mnDeliveryMargin;

            public string CCLIENTCODE
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public string CEXCHCODE
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            /// <summary>
            /// NSPANMARGIN, NMVMMARGIN, NCURRMARGIN and NDELIVERYMARGIN are stored separately and
            /// no total is computed here. A caller that wants the sum adds all four itself; for
            /// example, 1000 + 200 + 0 + 50 gives 1250.
            /// </summary>
            public double NSPANMARGIN
            {
                get { return mnSpanMargin; }
                set { mnSpanMargin = value; }
            }

            public double NMVMMARGIN
            {
                get { return mnMVMMargin; }
                set { mnMVMMargin = value; }
            }

            public double NCURRMARGIN
            {
                get { return mnCurrMargin; }
                set { mnCurrMargin = value; }
            }

            public double NDELIVERYMARGIN
            {
                get { return mnDeliveryMargin; }
                set { mnDeliveryMargin = value; }
            }
        }

        /// <summary>
        /// Per-scrip row with the same SpanMargin, MVMMargin and CurrMargin trio as tblExspantotal,
        /// but with no delivery margin and with mixed-case property names. Nothing here ties these
        /// rows to the totals, so any agreement between them depends on how each is filled.
        /// </summary>
        public class tblSpanbreakup
        {
            private string mcClientCode;

            private string mcExchCode;

            private string mcScripCode;

            private string mcScripName;

            private double mnSpanMargin;

            private double mnMVMMargin;

            private double mnCurrMargin;

            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public string ExchCode
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            public string ScripCode
            {
                get { return mcScripCode; }
                set { mcScripCode = value; }
            }

            public string ScripName
            {
                get { return mcScripName; }
                set { mcScripName = value; }
            }

            public double SpanMargin
            {
                get { return mnSpanMargin; }
                set { mnSpanMargin = value; }
            }

            public double MVMMargin
            {
                get { return mnMVMMargin; }
                set { mnMVMMargin = value; }
            }

            public double CurrMargin
            {
                get { return mnCurrMargin; }
                set { mnCurrMargin = value; }
            }
        }

        /// <summary>
        /// Collateral entry identified by instrument type and number rather than by scrip.
        /// CollateralBefore and Collateral are separate stored amounts, so the difference between
        /// them exists only if the caller sets both.
        /// </summary>
        public class tblCollateral
        {
            private string mcClientCode;

            /// <summary>
            /// RecDate and ExpiryDate are non-nullable DateTime values. An unset date reads as
            /// default(DateTime) rather than null, so code checking for a missing date must compare
            /// against that value.
            /// </summary>
            private DateTime mdRecDate;

            private string mcInstrumentType;

            private string mcInstNumber;

            private double mnCollateralBefore;

            private string mcCollateralRemarks;

            private double mnCollateral;

            private DateTime mdExpiryDate;

            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public DateTime RecDate
            {
                get { return mdRecDate; }
                set { mdRecDate = value; }
            }

            public string InstrumentType
            {
                get { return mcInstrumentType; }
                set { mcInstrumentType = value; }
            }

            public string InstNumber
            {
                get { return mcInstNumber; }
                set { mcInstNumber = value; }
            }

            public double CollateralBefore
            {
                get { return mnCollateralBefore; }
                set { mnCollateralBefore = value; }
            }

            public string CollateralRemarks
            {
                get { return mcCollateralRemarks; }
                set { mcCollateralRemarks = value; }
            }

            public double Collateral
            {
                get { return mnCollateral; }
                set { mnCollateral = value; }
            }

            public DateTime ExpiryDate
            {
                get { return mdExpiryDate; }
                set { mdExpiryDate = value; }
            }
        }

        /// <summary>
        /// Scrip collateral row whose Quantity, MarketRate, HairCut, CollateralBefore and
        /// Collateral are all stored independently. No collateral figure is recalculated here when
        /// the rate, quantity or haircut changes.
        /// </summary>
        public class tblScripcollateral
        {
            private string mcClientCode;

            private string mcScripCode;

            private string mcScripName;

            /// <summary>
            /// An int quantity cannot hold values beyond the int range. Assigning a double needs an
            /// explicit cast, which drops the fractional part; for example, 12.9 becomes 12.
            /// </summary>
            private int mnQuantity;

            private double mnMarketRate;

            private double mnHairCut;

            private double mnCollateralBefore;

            private double mnCollateral;

            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            public string ScripCode
            {
                get { return mcScripCode; }
                set { mcScripCode = value; }
            }

            public string ScripName
            {
                get { return mcScripName; }
                set { mcScripName = value; }
            }

            public int Quantity
            {
                get { return mnQuantity; }
                set { mnQuantity = value; }
            }

            public double MarketRate
            {
                get { return mnMarketRate; }
                set { mnMarketRate = value; }
            }

            /// <summary>
            /// HairCut is stored as given. This class does not fix whether it is a fraction or a
            /// percentage, so its scale is set by whatever code fills it.
            /// </summary>
            public double HairCut
            {
                get { return mnHairCut; }
                set { mnHairCut = value; }
            }

            public double CollateralBefore
            {
                get { return mnCollateralBefore; }
                set { mnCollateralBefore = value; }
            }

            public double Collateral
            {
                get { return mnCollateral; }
                set { mnCollateral = value; }
            }
        }

        #endregion

        #region Linkup class for Quick Access
        /// <summary>
        /// Holds three strings under STR1, STR2 and STR3, and the class attaches no meaning to
        /// them. Each property reads and writes only its own matching field.
        /// </summary>
        public class LayoutValue
        {
            /// <summary>
            /// The fields are declared in the order 2, 3, 1, but each property maps to the field
            /// with the same number, so STR1 always returns _Str1 whatever the declaration order.
            /// </summary>
            private string _Str2;

            private string _Str3;

            private string _Str1;

            public string STR1
            {
                get { return _Str1; }
                set { _Str1 = value; }
            }

            public string STR2
            {
                get { return _Str2; }
                set { _Str2 = value; }
            }

            public string STR3
            {
                get { return _Str3; }
                set { _Str3 = value; }
            }
        }
        #endregion

    }
}
