/*
 * Parses zipped XML table extracts into typed row lists, one public method per table. Every method
 * unzips the given clsZipFile into XML bytes and loads them with DTD processing prohibited and no
 * resolver. It maps each element carrying the method's table name to a MarRiskMonitor row object
 * and stores the list in its own field and in the shared loResult field. loResult is returned
 * holding that single list, and Finance, NetStock and Taxes also write a two-decimal total to a
 * text field. On success the top layout is collapsed; on any exception the error is logged and
 * null is returned, so callers must treat null as failure and an empty inner list as an extract
 * with no rows.
 */
using AppControls;
using Model;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.IO;
using System.Xml;
using System.Xml.Linq;
using System.ServiceModel;

namespace FenraTo.DayToDay.CBPayment
{
    public partial class PaymentDetermination : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Methods

        /// <summary>
        /// Fetching data fro tblOssettle files
        /// </summary>
        public List<object> Ossettle(clsZipFile _result)
        {
            // The query sits inside this try because ToList is where each cast runs. A missing
            // numeric element throws ArgumentNullException and non-numeric text throws
            // FormatException, and both land in the catch below.
            try
            {
                // loResult is a shared field, so every method here replaces it. A list returned by
                // an earlier call stays with its caller, but loResult no longer points to it.
                loResult = new List<object>();

                // The unzipped bytes become the XML source. Every method passes the same flag and
                // ".xml" extension, and any failure while unzipping also ends in the catch with
                // null.
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                // DtdProcessing.Prohibit makes a document that contains a DOCTYPE fail to load.
                // The null XmlResolver stops external resources from being fetched, and rows are
                // then searched for under the root element.
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loOsSettle = new List<MarRiskMonitor.tblOssettle>();
                // Descendants matches tblOssettle elements at any nesting depth in document order,
                // so the output order follows the file.
                loOsSettle = (from xmldata in lxElementSummaryInfo.Descendants("tblOssettle")
                              select new MarRiskMonitor.tblOssettle()
                              {
                                  // A string column falls back to "Default Name" only when its
                                  // element is absent, because converting a null XElement to
                                  // string yields null; an empty element gives an empty string
                                  // instead. Numeric columns have no fallback, so one incomplete
                                  // row fails the whole call. XmlConvert parses the text, so
                                  // "12.5" is accepted but "1,250" is rejected.
                                  ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                  ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                  ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                  Quantity = (double)xmldata.Element("NQUANTITY"),
                                  ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                  BookType = (string)xmldata.Element("CBOOKTYPE") ?? "Default Name",
                                  Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                  GroupCode = (string)xmldata.Element("CGROUPCODE") ?? "Default Name",
                                  FinAmt = (double)xmldata.Element("NFINAMT")
                              }).ToList();
                // The list is wrapped as the single item of loResult. A file with no tblOssettle
                // elements still gives a one-item result that holds an empty list.
                loResult.Add(loOsSettle);
                // This line is only reached on success, and the layout collapses even when the
                // list is empty.
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                // The error is logged under the current method's name, here Ossettle, so each
                // table's failures can be told apart in the error log.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                // Only the failure path clears IsLoading and calls EnableDisable(true); on failure
                // lyoutTop is left as it was.
                base.IsLoading = false;
                EnableDisable(true);
                // If the exception came from the query, loOsSettle has already been set to an
                // empty list and no longer holds rows from an earlier call. If unzipping failed,
                // it is unchanged.
                return null;
            }
        }
        /// <summary>
        /// Reads tblFinance rows holding a client code and six amounts, then sets lcFinancialPos to
        /// the total of FinAmt across those rows.
        /// </summary>
        public List<object> Finance(clsZipFile _Result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_Result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loFinance = new List<MarRiskMonitor.tblfinance>();
                loFinance = (from xmldata in lxElementSummaryInfo.Descendants("tblFinance")
                             select new MarRiskMonitor.tblfinance()
                             {
                                 // ClientCode is the only column with a fallback. If any of the
                                 // six N-prefixed amounts is missing from any row, the whole call
                                 // throws and fails.
                                 ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                 UnRelAmt = (double)xmldata.Element("NUNRELAMT"),
                                 FinAmt = (double)xmldata.Element("NFINAMT"),
                                 FOAmt = (double)xmldata.Element("NFOAMT"),
                                 TillUnRelAmt = (double)xmldata.Element("NTILLUNRELAMT"),
                                 TillFinAmt = (double)xmldata.Element("NTILLFINAMT"),
                                 TillFOAmt = (double)xmldata.Element("NTILLFOAMT"),
                             }).ToList();

                // Sums FinAmt and formats it with "n2" in the current culture: rows of 1000.5 and
                // 250 give "1,250.50" under an English culture, and no rows give "0.00".
                // Convert.ToString passes the formatted string through unchanged.
                lcFinancialPos = Convert.ToString(loFinance.Sum(tblfinance => tblfinance.FinAmt).ToString("n2"));

                loResult.Add(loFinance);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                // lcFinancialPos is only written on success, so after a failure it keeps its
                // earlier value while loFinance may already be empty.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Follows the same flow for tblMarfinance elements, with a client code and three amounts;
        /// unlike Finance, it computes no total.
        /// </summary>
        public List<object> Marfinance(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loMarfinance = new List<MarRiskMonitor.tblMarfinance>();
                loMarfinance = (from xmldata in lxElementSummaryInfo.Descendants("tblMarfinance")
                                select new MarRiskMonitor.tblMarfinance()
                                {
                                    // Only ClientCode can fall back to "Default Name". UnRelAmt,
                                    // MarginBalance and TillMarBal must be present in every row.
                                    ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                    UnRelAmt = (double)xmldata.Element("NUNRELAMT"),
                                    MarginBalance = (double)xmldata.Element("NMARGINBALANCE"),
                                    TillMarBal = (double)xmldata.Element("NTILLMARBAL"),
                                }).ToList();
                loResult.Add(loMarfinance);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblMfnotional rows; Settlement is parsed as an int here, whereas Ossettle parses
        /// it as a double.
        /// </summary>
        public List<object> Mfnotional(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loMfnotional = new List<MarRiskMonitor.tblMfnotional>();
                loMfnotional = (from xmldata in lxElementSummaryInfo.Descendants("tblMfnotional")
                                select new MarRiskMonitor.tblMfnotional()
                                {
                                    // Four string columns fall back to "Default Name". The int
                                    // conversion of NSETTLEMENT rejects fractional text: "7"
                                    // parses, but "7.0" throws FormatException and the call
                                    // returns null.
                                    ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                    ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                    GroupName = (string)xmldata.Element("CGROUPNAME") ?? "Default Name",
                                    BooktypeCode = (string)xmldata.Element("CBOOKTYPECODE") ?? "Default Name",
                                    Settlement = (int)xmldata.Element("NSETTLEMENT"),
                                    MFNotional = (double)xmldata.Element("NMFNOTIONAL")
                                }).ToList();
                loResult.Add(loMfnotional);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblFoposition rows, mixing string columns, an int, a date and nine doubles.
        /// </summary>
        public List<object> Foposition(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loFoposition = new List<MarRiskMonitor.tblFoposition>();
                loFoposition = (from xmldata in lxElementSummaryInfo.Descendants("tblFoposition")
                                select new MarRiskMonitor.tblFoposition()
                                {
                                    // Vallan is parsed as an int and DtOfTran as a DateTime. The
                                    // DateTime conversion expects XML Schema date/time text, and a
                                    // missing DDTOFTRAN element throws just as a missing numeric
                                    // column does.
                                    ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                    ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                    Vallan = (int)xmldata.Element("NVALLAN"),
                                    DtOfTran = (DateTime)xmldata.Element("DDTOFTRAN"),
                                    ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                    StrikePrice = (double)xmldata.Element("NSTRIKEPRICE"),
                                    OptionType = (string)xmldata.Element("COPTIONTYPE") ?? "Default Name",
                                    ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                    GrossQty = (double)xmldata.Element("NGROSSQTY"),
                                    NetQty = (double)xmldata.Element("NNETQTY"),
                                    NetValue = (double)xmldata.Element("NNETVALUE"),
                                    MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                    GrsExposure = (double)xmldata.Element("NGRSEXPOSURE"),
                                    ProLoss = (double)xmldata.Element("NPROLOSS"),
                                }).ToList();
                loResult.Add(loFoposition);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblExspantotal rows into an object whose property names match the upper-case
        /// element names.
        /// </summary>
        public List<object> Exspantotal(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loExSpantotal = new List<MarRiskMonitor.tblExspantotal>();
                loExSpantotal = (from xmldata in lxElementSummaryInfo.Descendants("tblExspantotal")
                                 select new MarRiskMonitor.tblExspantotal()
                                 {
                                     // CCLIENTCODE and CEXCHCODE fall back to "Default Name".
                                     // NSPANMARGIN, NMVMMARGIN and NCURRMARGIN are required and
                                     // throw when absent.
                                     CCLIENTCODE = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                     CEXCHCODE = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                     NSPANMARGIN = (double)xmldata.Element("NSPANMARGIN"),
                                     NMVMMARGIN = (double)xmldata.Element("NMVMMARGIN"),
                                     NCURRMARGIN = (double)xmldata.Element("NCURRMARGIN")
                                 }).ToList();
                loResult.Add(loExSpantotal);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblSpanbreakup rows. They hold the same three margin amounts as Exspantotal plus a
        /// scrip code and name, mapped to mixed-case property names.
        /// </summary>
        public List<object> Spanbreakup(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loSpanbreakup = new List<MarRiskMonitor.tblSpanbreakup>();
                loSpanbreakup = (from xmldata in lxElementSummaryInfo.Descendants("tblSpanbreakup")
                                 select new MarRiskMonitor.tblSpanbreakup()
                                 {
                                     ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                     ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                                     ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                     ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                     SpanMargin = (double)xmldata.Element("NSPANMARGIN"),
                                     MVMMargin = (double)xmldata.Element("NMVMMARGIN"),
                                     CurrMargin = (double)xmldata.Element("NCURRMARGIN")
                                 }).ToList();
                loResult.Add(loSpanbreakup);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblCollateral rows. Several of its element names, such as RECDATE and INSTNUMBER,
        /// carry no C or N prefix.
        /// </summary>
        public List<object> Collateral(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loCollateral = new List<MarRiskMonitor.tblCollateral>();
                loCollateral = (from xmldata in lxElementSummaryInfo.Descendants("tblCollateral")
                                select new MarRiskMonitor.tblCollateral()
                                {
                                    // RecDate and ExpiryDate are required DateTime columns. A row
                                    // that lacks either element, or holds text that is not XML
                                    // Schema date/time, fails the whole call. InstrumentType,
                                    // InstNumber and CollateralRemarks fall back to "Default
                                    // Name".
                                    ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                    RecDate = (DateTime)xmldata.Element("RECDATE"),
                                    InstrumentType = (string)xmldata.Element("INSTRUMENTTYPE") ?? "Default Name",
                                    InstNumber = (string)xmldata.Element("INSTNUMBER") ?? "Default Name",
                                    CollateralBefore = (double)xmldata.Element("NCOLLATERALBEFORE"),
                                    CollateralRemarks = (string)xmldata.Element("COLLATERALREMARKS") ?? "Default Name",
                                    Collateral = (double)xmldata.Element("NCOLLATERAL"),
                                    ExpiryDate = (DateTime)xmldata.Element("EXPIRYDATE")
                                }).ToList();
                loResult.Add(loCollateral);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblScripcollateral rows. ParamReult plays the same role as the other methods' zip
        /// argument.
        /// </summary>
        public List<object> Scripcollateral(clsZipFile ParamReult)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(ParamReult, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loScripcollateral = new List<MarRiskMonitor.tblScripcollateral>();
                loScripcollateral = (from xmldata in lxElementSummaryInfo.Descendants("tblScripcollateral")
                                     select new MarRiskMonitor.tblScripcollateral()
                                     {
                                         // Quantity is an int here, while Ossettle reads NQUANTITY
                                         // as a double, so a fractional quantity parses there but
                                         // throws here. MarketRate, HairCut and both collateral
                                         // amounts are required doubles.
                                         ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                         ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                         ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                         Quantity = (int)xmldata.Element("NQUANTITY"),
                                         MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                         HairCut = (double)xmldata.Element("NHAIRCUT"),
                                         CollateralBefore = (double)xmldata.Element("NCOLLATERALBEFORE"),
                                         Collateral = (double)xmldata.Element("NCOLLATERAL")

                                     }).ToList();
                loResult.Add(loScripcollateral);
                lyoutTop.IsCollapsed = true;
                return loResult;

            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblNetstock rows, turns three flag columns into "N" or "Y" strings, and sets
        /// lcTotalNetValue to the summed OsSales.
        /// </summary>
        public List<object> NetStock(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loNetStock = new List<MarRiskMonitor.tblNetstock>();
                loNetStock = (from xmldata in lxElementSummaryInfo.Descendants("tblNetstock")
                              select new MarRiskMonitor.tblNetstock()
                              {
                                  // The flag columns read .Value directly, so a missing
                                  // NMUTUALSCRIP, NAPPROVED or NILLIQUID element throws
                                  // NullReferenceException. The comparison is exact: only the text
                                  // "0" becomes "N", while "1", "0.00", " 0" or an empty element
                                  // all become "Y".
                                  ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                                  MutualScrip = (xmldata.Element("NMUTUALSCRIP").Value == "0") ? "N" : "Y",
                                  ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                                  ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                                  Approved = (xmldata.Element("NAPPROVED").Value == "0") ? "N" : "Y",
                                  Illiquid = (xmldata.Element("NILLIQUID").Value == "0") ? "N" : "Y",
                                  NetStocks = (double)xmldata.Element("NNETSTOCKS"),
                                  MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                  BenBValue = (double)xmldata.Element("NBENBVALUE"),
                                  BenValue = (double)xmldata.Element("NBENVALUE"),
                                  MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                                  MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                                  PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                                  PoaValue = (double)xmldata.Element("NPOAVALUE"),
                                  CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                                  CollValue = (double)xmldata.Element("NCOLLVALUE"),
                                  OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                                  OsSales = (double)xmldata.Element("NOSSALES"),
                                  POAQty = (double)xmldata.Element("NPOAQTY"),
                                  ValFactor = (double)xmldata.Element("NVALFACTOR"),
                              }).ToList();
                // The total is summed from OsSales. For example, OsSales values 500 and -120.25
                // give "379.75" under "n2", and no rows give "0.00". After a failure this text
                // keeps its previous value.
                lcTotalNetValue = Convert.ToString(loNetStock.Sum(tblNetstock => tblNetstock.OsSales).ToString("n2"));
                loResult.Add(loNetStock);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception lcEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads the same tblOssettle elements as Ossettle into the same row type but keeps only
        /// scrip codes that start with a star. The rows go to loTaxes and their FinAmt total goes
        /// to lcTaxes.
        /// </summary>
        public List<object> Taxes(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();

                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml", ""));
                lcStreamReader = new StreamReader(lcStream);
                XElement lxElementSummaryInfo = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null })).Root;

                loTaxes = new List<MarRiskMonitor.tblOssettle>();
                // Only tblOssettle rows whose CSCRIPCODE starts with "*" are kept. Ossettle maps
                // the same element name without this filter. A row with a missing or empty
                // CSCRIPCODE element is skipped.
                loTaxes = (from xmldata in lxElementSummaryInfo.Descendants("tblOssettle").
                           Where(xmldata => ((string)xmldata.Element("CSCRIPCODE") ?? "").StartsWith("*", StringComparison.Ordinal))
                           select new MarRiskMonitor.tblOssettle()
                           {
                               // The filter runs before mapping, so the "Default Name" fallback
                               // for ScripCode never appears here: a row without CSCRIPCODE has
                               // already been skipped.
                               ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? "Default Name",
                               ScripCode = (string)xmldata.Element("CSCRIPCODE") ?? "Default Name",
                               ScripName = (string)xmldata.Element("CSCRIPNAME") ?? "Default Name",
                               Quantity = (double)xmldata.Element("NQUANTITY"),
                               ExchCode = (string)xmldata.Element("CEXCHCODE") ?? "Default Name",
                               BookType = (string)xmldata.Element("CBOOKTYPE") ?? "Default Name",
                               Settlement = (double)xmldata.Element("NSETTLEMENT"),
                               GroupCode = (string)xmldata.Element("CGROUPCODE") ?? "Default Name",
                               FinAmt = (double)xmldata.Element("NFINAMT")
                           }).ToList();
                // Sums FinAmt over the filtered rows only. Kept rows with FinAmt 40 and 60.5 give
                // "100.50", and no starred rows give "0.00".
                lcTaxes = Convert.ToString(loTaxes.Sum(tblOssettle => tblOssettle.FinAmt).ToString("n2"));
                loResult.Add(loTaxes);
                lyoutTop.IsCollapsed = true;
                return loResult;
            }
            catch (Exception lcEx)
            {
                // The error is logged under the name Taxes, separately from Ossettle, even though
                // both methods read tblOssettle elements.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        #endregion
    }
}
