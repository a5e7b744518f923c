/*
 * Unzips a clsZipFile into XML and turns its rows into model lists for the risk monitor screen.
 * Each public loader takes the zip, calls DeCompressor.UnZip, reads the XML with LINQ to XML, and
 * projects one element name into tblNetstock, tblOssettle, tblfinance or tblMarfinance rows. The
 * result is a one-item list whose only item is the typed row list. Some loaders also write an "n2"
 * total into a string field. Every loader writes the shared loResult, lcStream and lcStreamReader
 * fields and collapses lyoutTop on success. On failure it logs, clears IsLoading, re-enables the
 * screen and returns null.
 */
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Linq.Expressions;
using System.Net.NetworkInformation;
using System.Reflection;
using System.Security;
using System.Security.Cryptography;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Xml.Linq;

namespace FenraTo
{
    public partial class MarRiskMonitor : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Loads every tblNetstock row with no filter and sets lcTotalNetValue. The typed list is
        /// stored in the loNetStock field and also returned as the single item of loResult.
        /// </summary>
        public List<object> NetStock(clsZipFile _result)
        {
            // The try wraps unzipping, parsing, projecting and the layout change. A zip that will
            // not open, malformed XML or a bad field value all end in the catch below, not in the
            // caller.
            try
            {
                loResult = new List<object>();
                // The payload is unzipped into memory and read as XML. Each call replaces the
                // shared loResult, lcStream and lcStreamReader fields, so calls must not overlap.
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                // StreamReader picks the encoding from a byte-order mark if there is one and
                // otherwise reads the bytes as UTF-8. The XML is then decoded from this reader,
                // not from the raw stream.
                lcStreamReader = new System.IO.StreamReader(lcStream);
                // Root is the document element. Descendants below searches at any depth, so
                // tblNetstock rows are found even when they sit under intermediate wrapper
                // elements.
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                loNetStock = new List<tblNetstock>();
                // ToList runs the query at once, so a bad row throws here, inside the try. Without
                // it, the exception would surface later, when the grid enumerates the rows. Each
                // (double) cast on an XElement parses with XML number rules, so it is independent
                // of the current culture. It throws if the element is missing or its text is not a
                // number, and one bad row fails the whole load.
                loNetStock = (from xmldata in loXmlElement.Descendants("tblNetstock")
                              select new tblNetstock
                              {
                                  // A missing text element falls back to "Default Name". The flag
                                  // fields read .Value directly, so a missing NMUTUALSCRIP,
                                  // NAPPROVED or NILLIQUID throws. Any value other than exactly
                                  // "0" maps to "Y".
                                  ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                  MutualScrip = xmldata.Element("NMUTUALSCRIP").Value == "0" ? "N" : "Y",
                                  ScripCode = xmldata.Element("CSCRIPCODE") == null ? "Default Name" : (string)xmldata.Element("CSCRIPCODE"),
                                  ScripName = xmldata.Element("CSCRIPNAME") == null ? "Default Name" : (string)xmldata.Element("CSCRIPNAME"),
                                  Approved = xmldata.Element("NAPPROVED").Value == "0" ? "N" : "Y",
                                  Illiquid = xmldata.Element("NILLIQUID").Value == "0" ? "N" : "Y",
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

                // The net value total is the sum of OsSales, not of NetStocks, and it is formatted
                // with "n2".
                lcTotalNetValue = Convert.ToString(loNetStock.Sum(tblNetstock => tblNetstock.OsSales).ToString("n2"));
                // loResult receives the same list instance that loNetStock holds, so code that
                // later changes the loNetStock list also changes what this call returned.
                loResult.Add(loNetStock);

                // The filter panel is collapsed only after a successful load. On failure it stays
                // open.
                lyoutTop.IsCollapsed = true;

                // The success path does not reset IsLoading or call EnableDisable. Only the catch
                // does that, so the caller is left to restore the loading state after a successful
                // load.
                return loResult;
            }
            catch (System.Exception vMessage)
            {
                // A failure is logged under this method's name, loading is cleared and the screen
                // is re-enabled. The method then returns null instead of a list, so callers must
                // check for null.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Same shape as NetStock, but keeps only negative net rows and stores OsSales without its
        /// minus sign. It does not touch lcTotalNetValue, which keeps whatever value the last
        /// NetStock call produced.
        /// </summary>
        public List<object> NetStockNegative(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                loNetStock = new List<tblNetstock>();
                // Only rows whose NNETSTOCKS parses below zero are kept, so this list holds the
                // short side of the holdings. The filter reads .Value directly, so a row without
                // NNETSTOCKS throws and the whole load falls into the catch.
                loNetStock = (from xmldata in loXmlElement.Descendants("tblNetstock") where Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) < 0
                              select new tblNetstock
                              {
                                  ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                  MutualScrip = xmldata.Element("NMUTUALSCRIP").Value == "0" ? "N" : "Y",
                                  ScripCode = xmldata.Element("CSCRIPCODE") == null ? "Default Name" : (string)xmldata.Element("CSCRIPCODE"),
                                  ScripName = xmldata.Element("CSCRIPNAME") == null ? "Default Name" : (string)xmldata.Element("CSCRIPNAME"),
                                  Approved = xmldata.Element("NAPPROVED").Value == "0" ? "N" : "Y",
                                  Illiquid = xmldata.Element("NILLIQUID").Value == "0" ? "N" : "Y",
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
                                  OsSales = Convert.ToDouble(xmldata.Element("NOSSALES").Value.Replace("-", "")),
                                  POAQty = (double)xmldata.Element("NPOAQTY"),
                                  ValFactor = (double)xmldata.Element("NVALFACTOR"),
                              }).ToList();

                // The loNetStock field now holds this negative subset, replacing whatever an
                // earlier NetStock or NetStockPositive call stored there.
                loResult.Add(loNetStock);

                // The layout is collapsed only when projection and filtering both succeed. An
                // empty result, with no negative rows, still counts as success and collapses it.
                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Keeps non-negative net rows plus negative ones backed by POA or margin quantity, and
        /// clamps NetStocks to zero. It also fills Freepoaqty, FreePoabvalue, FreePoavalue and
        /// MarginQty, which the other two net stock loaders leave unset. No total is computed.
        /// </summary>
        public List<object> NetStockPositive(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                // The where clause short-circuits, so NPOAQTY is read there only for negative
                // rows, and NMARGINQTY only when POA is not above zero. The projection casts
                // NPOAQTY, NMARGINQTY and the three NFREEPOA elements for every kept row. A row
                // with net 5 and no NMARGINQTY therefore passes the filter and then throws.
                loNetStock = new List<tblNetstock>();
                // A row is kept when NNETSTOCKS is zero or above, or when it is negative but
                // NPOAQTY or NMARGINQTY is above zero. A row with net -10 and POA quantity 5 is
                // therefore kept here and also appears in NetStockNegative.
                loNetStock = (from xmldata in loXmlElement.Descendants("tblNetstock")
                              where Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) >= 0 || (Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) < 0 && (Convert.ToDouble(xmldata.Element("NPOAQTY").Value) > 0 || Convert.ToDouble(xmldata.Element("NMARGINQTY").Value) > 0))
                              select new tblNetstock
                              {
                                  // Missing text fields become a single space here, whereas the
                                  // other loaders use "Default Name".
                                  ClientCode = xmldata.Element("CCLIENTCODE") == null ? " " : (string)xmldata.Element("CCLIENTCODE"),
                                  MutualScrip = xmldata.Element("NMUTUALSCRIP").Value == "0" ? "N" : "Y",
                                  ScripCode = xmldata.Element("CSCRIPCODE") == null ? " " : (string)xmldata.Element("CSCRIPCODE"),
                                  ScripName = xmldata.Element("CSCRIPNAME") == null ? " " : (string)xmldata.Element("CSCRIPNAME"),
                                  Approved = xmldata.Element("NAPPROVED").Value == "0" ? "N" : "Y",
                                  Illiquid = xmldata.Element("NILLIQUID").Value == "0" ? "N" : "Y",
                                  NetStocks = (double)xmldata.Element("NNETSTOCKS") < 0 ? 0 : (double)xmldata.Element("NNETSTOCKS"),
                                  MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                  BenBValue = (double)xmldata.Element("NBENBVALUE"),
                                  BenValue = (double)xmldata.Element("NBENVALUE"),
                                  MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                                  MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                                  PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                                  Freepoaqty = (double)xmldata.Element("NFREEPOAQTY"),
                                  FreePoabvalue = (double)xmldata.Element("NFREEPOABVALUE"),
                                  FreePoavalue = (double)xmldata.Element("NFREEPOAVALUE"),
                                  PoaValue = (double)xmldata.Element("NPOAVALUE"),                                  
                                  CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                                  CollValue = (double)xmldata.Element("NCOLLVALUE"),
                                  OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                                  OsSales = (double)xmldata.Element("NOSSALES"),
                                  POAQty = (double)xmldata.Element("NPOAQTY"),
                                  MarginQty = (double)xmldata.Element("NMARGINQTY"),
                                  ValFactor = (double)xmldata.Element("NVALFACTOR"),
                              }).ToList();

                // Negative rows kept through POA or margin reach the list with NetStocks forced to
                // 0. For net -10 and POA quantity 5, the row shows NetStocks 0 and POAQty 5, and
                // the raw -10 is not stored in the row.
                loResult.Add(loNetStock);

                // Collapsing happens before the return. If the projection throws, the layout stays
                // as it was and the caller receives null.
                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Returns every tblOssettle row in the loOsSettle field and result. It sets no total
        /// string, so the lcTaxes, lcTotalPCSpanTotal and lcTotalOSSettlement totals only come from
        /// the three splitting loaders.
        /// </summary>
        public List<object> Ossettle(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                loOsSettle = new List<tblOssettle>();
                // Every tblOssettle row is returned without filtering and without a total. The
                // Taxes, PCSpanTotal and OsSettlement loaders split this same set.
                loOsSettle = (from xmldata in loXmlElement.Descendants("tblOssettle")
                              select new tblOssettle
                              {
                                  // For each tblOssettle projection, the text fields default to
                                  // "Default Name". NQUANTITY, NSETTLEMENT and NFINAMT are
                                  // required, and any row missing one fails the whole call.
                                  ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                  ScripCode = xmldata.Element("CSCRIPCODE") == null ? "Default Name" : (string)xmldata.Element("CSCRIPCODE"),
                                  ScripName = xmldata.Element("CSCRIPNAME") == null ? "Default Name" : (string)xmldata.Element("CSCRIPNAME"),
                                  Quantity = (double)xmldata.Element("NQUANTITY"),
                                  ExchCode = xmldata.Element("CEXCHCODE") == null ? "Default Name" : (string)xmldata.Element("CEXCHCODE"),
                                  BookType = xmldata.Element("CBOOKTYPE") == null ? "Default Name" : (string)xmldata.Element("CBOOKTYPE"),
                                  Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                  GroupCode = xmldata.Element("CGROUPCODE") == null ? "Default Name" : (string)xmldata.Element("CGROUPCODE"),
                                  FinAmt = (double)xmldata.Element("NFINAMT"),
                              }).ToList();

                // The list returned is the same instance stored in loOsSettle.
                loResult.Add(loOsSettle);

                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Collects the tax rows of tblOssettle into loTaxes and totals their FinAmt into lcTaxes.
        /// Each call unzips and parses its own input, so the split loaders share no parsed data
        /// with Ossettle.
        /// </summary>
        public List<object> Taxes(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                // The prefix test is ordinal and untrimmed, so a code with a leading space before
                // '*' is not a tax row. It falls into OsSettlement instead. The PCSPAN test in the
                // other loaders trims.
                loTaxes = new List<tblOssettle>();
                // Rows whose scrip code starts with '*' are treated as tax lines. A row with a
                // missing or empty CSCRIPCODE is not one.
                loTaxes = (from xmldata in loXmlElement.Descendants("tblOssettle") where ((string)xmldata.Element("CSCRIPCODE") ?? "").StartsWith("*", StringComparison.Ordinal)
                           select new tblOssettle
                           {
                               // The where clause looks at the raw CSCRIPCODE. A row with no scrip
                               // code is classified by an empty string, and only afterwards does
                               // its ScripCode become "Default Name" in this projection.
                               ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                               ScripCode = xmldata.Element("CSCRIPCODE") == null ? "Default Name" : (string)xmldata.Element("CSCRIPCODE"),
                               ScripName = xmldata.Element("CSCRIPNAME") == null ? "Default Name" : (string)xmldata.Element("CSCRIPNAME"),
                               Quantity = (double)xmldata.Element("NQUANTITY"),
                               ExchCode = xmldata.Element("CEXCHCODE") == null ? "Default Name" : (string)xmldata.Element("CEXCHCODE"),
                               BookType = xmldata.Element("CBOOKTYPE") == null ? "Default Name" : (string)xmldata.Element("CBOOKTYPE"),
                               Settlement = (double)xmldata.Element("NSETTLEMENT"),
                               GroupCode = xmldata.Element("CGROUPCODE") == null ? "Default Name" : (string)xmldata.Element("CGROUPCODE"),
                               FinAmt = (double)xmldata.Element("NFINAMT"),
                           }).ToList();

                // The total is FinAmt summed over the tax rows and formatted with "n2" in the
                // current culture, for example 1234.5 + 10 gives "1,244.50". An empty list gives
                // "0.00".
                lcTaxes = Convert.ToString(loTaxes.Sum(tblOssettle => tblOssettle.FinAmt).ToString("n2"));

                // lcTaxes is assigned before the list is added. If anything earlier throws,
                // lcTaxes keeps the value from the previous successful call and does not reset to
                // "0.00".
                loResult.Add(loTaxes);

                // As in every loader here, the collapse comes only after the total and the list
                // are both ready.
                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Collects the rows whose trimmed scrip code equals PCSPAN into loPCSpanTotal and totals
        /// their FinAmt into lcTotalPCSpanTotal.
        /// </summary>
        public List<object> PCSpanTotal(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                // The comparison is case-sensitive, so a code such as "pcspan" does not match.
                // That row is then counted in OsSettlement instead.
                loPCSpanTotal = new List<tblOssettle>();
                // The PCSPAN rows are matched after trimming, so a padded code such as "PCSPAN  "
                // still counts.
                loPCSpanTotal = (from xmldata in loXmlElement.Descendants("tblOssettle") where ((string)xmldata.Element("CSCRIPCODE") ?? "").Trim() == "PCSPAN"
                                 select new tblOssettle
                                 {
                                     ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                     ScripCode = xmldata.Element("CSCRIPCODE") == null ? "Default Name" : (string)xmldata.Element("CSCRIPCODE"),
                                     ScripName = xmldata.Element("CSCRIPNAME") == null ? "Default Name" : (string)xmldata.Element("CSCRIPNAME"),
                                     Quantity = (double)xmldata.Element("NQUANTITY"),
                                     ExchCode = xmldata.Element("CEXCHCODE") == null ? "Default Name" : (string)xmldata.Element("CEXCHCODE"),
                                     BookType = xmldata.Element("CBOOKTYPE") == null ? "Default Name" : (string)xmldata.Element("CBOOKTYPE"),
                                     Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                     GroupCode = xmldata.Element("CGROUPCODE") == null ? "Default Name" : (string)xmldata.Element("CGROUPCODE"),
                                     FinAmt = (double)xmldata.Element("NFINAMT"),
                                 }).ToList();

                // This is the FinAmt total over the PCSPAN rows, formatted the same way as the
                // other totals.
                lcTotalPCSpanTotal = Convert.ToString(loPCSpanTotal.Sum(tblOssettle => tblOssettle.FinAmt).ToString("n2"));

                // The total string was already set above. A caller that ignores a null return may
                // therefore still see the previous call's lcTotalPCSpanTotal.
                loResult.Add(loPCSpanTotal);

                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Collects the remaining tblOssettle rows into loOsSettlement and totals their FinAmt into
        /// lcTotalOSSettlement.
        /// </summary>
        public List<object> OsSettlement(clsZipFile _result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                // Both conditions read CSCRIPCODE with the same null fallback as Taxes and
                // PCSpanTotal. This keeps the three filters exact complements of each other.
                loOsSettlement = new List<tblOssettle>();
                // These are the rows left after taking out the tax rows ('*' prefix) and the
                // PCSPAN rows, so each tblOssettle row falls into exactly one of Taxes,
                // PCSpanTotal or OsSettlement. A missing or empty CSCRIPCODE is kept here.
                loOsSettlement = (from xmldata in loXmlElement.Descendants("tblOssettle") where !((string)xmldata.Element("CSCRIPCODE") ?? "").StartsWith("*", StringComparison.Ordinal)
                                  && ((string)xmldata.Element("CSCRIPCODE") ?? "").Trim() != "PCSPAN"
                                  select new tblOssettle
                                  {
                                      ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                      ScripCode = xmldata.Element("CSCRIPCODE") == null ? "Default Name" : (string)xmldata.Element("CSCRIPCODE"),
                                      ScripName = xmldata.Element("CSCRIPNAME") == null ? "Default Name" : (string)xmldata.Element("CSCRIPNAME"),
                                      Quantity = (double)xmldata.Element("NQUANTITY"),
                                      ExchCode = xmldata.Element("CEXCHCODE") == null ? "Default Name" : (string)xmldata.Element("CEXCHCODE"),
                                      BookType = xmldata.Element("CBOOKTYPE") == null ? "Default Name" : (string)xmldata.Element("CBOOKTYPE"),
                                      Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                      GroupCode = xmldata.Element("CGROUPCODE") == null ? "Default Name" : (string)xmldata.Element("CGROUPCODE"),
                                      FinAmt = (double)xmldata.Element("NFINAMT"),
                                  }).ToList();

                // This is the FinAmt total over the remaining settlement rows, so the three totals
                // add up to the total over all tblOssettle rows.
                lcTotalOSSettlement = Convert.ToString(loOsSettlement.Sum(tblOssettle => tblOssettle.FinAmt).ToString("n2"));

                // As a worked example, if the tax rows sum to 10, the PCSPAN rows to 200 and the
                // rest to 790, the three fields show "10.00", "200.00" and "790.00". These add up
                // to the 1000 held by all rows that Ossettle returns.
                loResult.Add(loOsSettlement);

                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
        /// <summary>
        /// Reads tblFinance rows into loFinance and sets lcFinancialPos to their FinAmt total. The
        /// parameter is spelled _Result here but is used the same way as in the other loaders.
        /// </summary>
        public List<object> Finance(clsZipFile _Result)
        {
            try
            {
                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_Result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                loFinance = new List<tblfinance>();
                 // The element name here is "tblFinance" with a capital F, while the model type is
                 // tblfinance. Descendants matches names case-sensitively.
                 loFinance = (from xmldata in loXmlElement.Descendants("tblFinance")
                              select new tblfinance
                              {
                                  // All six amounts are required. A row missing NUNRELAMT,
                                  // NFINAMT, NFOAMT or any Till amount throws and fails the load.
                                  // The Till amounts are read from their own elements, not derived
                                  // from the current amounts.
                                  ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                  UnRelAmt = (double)xmldata.Element("NUNRELAMT"),
                                  FinAmt = (double)xmldata.Element("NFINAMT"),
                                  FOAmt = (double)xmldata.Element("NFOAMT"),
                                  TillUnRelAmt = (double)xmldata.Element("NTILLUNRELAMT"),
                                  TillFinAmt = (double)xmldata.Element("NTILLFINAMT"),
                                  TillFOAmt = (double)xmldata.Element("NTILLFOAMT"),
                              }).ToList();
              
                // The financial position shown is FinAmt summed over every finance row, with no
                // filtering.
                lcFinancialPos = Convert.ToString(loFinance.Sum(tblfinance => tblfinance.FinAmt).ToString("n2"));
                 
                // If the payload has no tblFinance elements, the list is empty, lcFinancialPos
                // becomes "0.00", and the call still counts as successful.
                loResult.Add(loFinance);

                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }

        /// <summary>
        /// Reads tblMarfinance rows into loMarfinance with client code, unreleased amount, margin
        /// balance and till margin balance. It writes no total string.
        /// </summary>
        public List<object> Marfinance(clsZipFile _result)
        {
            try
            {

                loResult = new List<object>();
                lcStream = new System.IO.MemoryStream(DeCompressor.UnZip(_result, true, ".xml", "", false));
                lcStreamReader = new System.IO.StreamReader(lcStream);
                XElement loXmlElement = XDocument.Load(lcStreamReader).Root;
                loMarfinance = new List<tblMarfinance>();
                // Only the client code and the three margin amounts are read. No total is computed
                // for this list.
                loMarfinance = (from xmldata in loXmlElement.Descendants("tblMarfinance")
                                select new tblMarfinance
                                {
                                    // NUNRELAMT, NMARGINBALANCE and NTILLMARBAL are cast with
                                    // (double). A missing element throws, and XML number rules
                                    // apply regardless of culture.
                                    ClientCode = xmldata.Element("CCLIENTCODE") == null ? "Default Name" : (string)xmldata.Element("CCLIENTCODE"),
                                    UnRelAmt = (double)xmldata.Element("NUNRELAMT"),
                                    MarginBalance = (double)xmldata.Element("NMARGINBALANCE"),
                                    TillMarBal = (double)xmldata.Element("NTILLMARBAL"),
                                }).ToList();


                // The returned list is the same instance as loMarfinance, like every loader here.
                loResult.Add(loMarfinance);

                // The layout collapses even when no tblMarfinance rows are found. Only an
                // exception keeps it open.
                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (System.Exception vMessage)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(vMessage.Message,
                 vMessage.StackTrace,
                 System.Reflection.MethodBase.GetCurrentMethod().Name
                );
                IsLoading = false;
                EnableDisable(true);
                return null;
            }
        }
    }
}
