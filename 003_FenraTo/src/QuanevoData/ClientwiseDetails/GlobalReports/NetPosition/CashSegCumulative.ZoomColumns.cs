/*
 * Configures the zoom window of the cash-segment cumulative report: its toolbar buttons and the
 * columns of its grid. ZoomControlEnable wires the export and info actions on _frmZoom's toolbar,
 * then hides or disables the rest. GridColumGeneratorZoom picks an option code and builds six
 * pipe-delimited strings from it: headers, field names, data types, widths, summary flags and
 * visibility. It passes them to a fresh SearchBox that generates the columns of
 * _frmZoom.grConCashSegCul, then adjusts expiry and option-type columns for some codes. The lc*
 * strings and grdColumnGenerate are class fields that each call overwrites.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;
using System.Xml.Linq;
using System.Windows.Markup;
using AppControls;
using DevExpress.Xpf.Grid;
using System.Xml.Serialization;
using System.Reflection;
using System.Data.SqlClient;
using Model;
using DevExpress.Xpf.Editors;
using System.Data.Common;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Data.Filtering;
using DevExpress.XtraPrinting;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegCumulative.xaml
    /// </summary>
    public partial class CashSegCumulative : BaseControl, IBaseControl
    {
        #region -- Common Declaration --

        private void ZoomControlEnable()
        {
            // The export lambda always reports success by returning true once ExcelClick(true) has
            // run, whatever the export itself did.
            _frmZoom.navCrud.ExportToExcelFunc = () => { ExcelClick(true); return true; };

            // navCrud is made the zoom form's current action control before its buttons are set,
            // so the settings below apply to the toolbar the form is using.
            _frmZoom._CurrActionControl = _frmZoom.navCrud;
            // Blank and all three delete actions are switched off, so the zoomed grid cannot be
            // used to clear or remove records.
            _frmZoom.navCrud.EnableButton(ButtonType.Blank, false);
            _frmZoom.navCrud.EnableButton(ButtonType.Delete, false);
            _frmZoom.navCrud.EnableButton(ButtonType.DeleteSelected, false);
            _frmZoom.navCrud.EnableButton(ButtonType.DeleteSelectedAll, false);
            // Navigation, print, browse and mail controls are hidden rather than just disabled.
            _frmZoom.navCrud.ShowNavigation = false;
            _frmZoom.navCrud.ShowPrint = false;
            _frmZoom.navCrud.ShowBrowseData = false;
            _frmZoom.navCrud.ShowSendMail = false;
            // The Info handler is assigned to InfoClick(true), and the next line turns its button
            // off.
            _frmZoom.navCrud.InfoFunc = () => { InfoClick(true); return true; };
            _frmZoom.navCrud.EnableButton(ButtonType.Info, false);
            // The OK bar is hidden three ways: its OK button is not shown, the bar is disabled,
            // and Collapsed drops it from layout so it takes no space in the window.
            _frmZoom.navCrudOK.ShowOk = false;
            _frmZoom.navCrudOK.IsEnabled = false;
            _frmZoom.navCrudOK.Visibility = Visibility.Collapsed;
        }

        private void GridColumGeneratorZoom(string OptionType)
        {
            try
            {
                // These fields persist between calls, and the cases below append to them. Clearing
                // them first stops one option's columns from carrying over into the next, and it
                // leaves them empty when the default case matches.
                lcFieldHeader = string.Empty; lcFieldName = string.Empty; lcDataType = string.Empty; lcColumnWidth = string.Empty; lcColumnVisible = string.Empty; lcColumnSummary = string.Empty;
                // A new generator is created on every call, so no column state is kept from an
                // earlier zoom.
                grdColumnGenerate = new SearchBox();

                #region

                // Each case fills the six strings in parallel: the nth pipe segment of every
                // string describes the same column. For example, the first column of the first
                // case is header "Txn Dt", field DDTOFTRAN, type DT, width 80, summary N.
                switch (OptionType)
                {
                    #region
                    case "Cglobal229":
                    case "GlobalRepo184":
                    case "Scgcade276":
                        {
                            // All three codes share one trade-level column layout; they differ
                            // only in which book-type column is visible.
                            lcFieldHeader = "Txn Dt|Exchange|Book Type|Book Type Code|Settlement|Scrip Code|Scrip Name|*|/Price|OT|Expiry Date|BS|Sell Qty|TT|IE|Order Number|Order Time|Trade Number|Trade Time|Terminal Code|Ctcl Terminal|" +
                                            "Quantity|Market Rate|Net Rate|Brokerage|Client Code|Client Name|Term code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship|Product Code|Instrument Type|" +
                                            "Base of Unit|Unit of Trading|Tradable Total|Price Numerator|Price Denominator|General Numerator|General Denominator|Operation|Fo Position|Cash Turnover|Brok Per Contract|Value Brok|Trading Membercode|" +
                                            "Ctcl Order Number|Amount|Sub Brok|Fut Turnover|Opt Turnover|Der Turnover|Buy Qty|Total Qty|Net Qty|Scrip Buy Vol|Scrip Sell Vol|Scrip Buy Avg|Scrip Sell Avg|Scrip Net Avg";

                            lcFieldName = "DDTOFTRAN|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CSCRIPCODE|CSCRIPNAME|CSPECIALIND|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|BUYSELL|NSELLQUANTITY|CSAUDATYPE|NMULTIPLIER|" +
                                            "CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|STERMINAL|CCTCLTERMINALID|NQUANTITY|NMARKETRATE|NFINALRATE|BROKERAGE|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|" +
                                            "CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CINSTRUTYP|NBASEUNIT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICDENOMINATOR|NGENERALNUMERATOR|" +
                                            "NGENERALDENOMINATOR|COPERATION|NFOPOSITION|NCASHTURNOVER|NBROKPERCONTRACT|NVALUEBROKERAGE|CTRADINGMEMBERCODE|CCTCLORDERNUMBER|NAMOUNT|NSUBBROK|NFUTTURNOVER|NOPTTURNOVER|NDERTURNOVER|NBUYQUANTITY|" +
                                            "NTOTALQUANTITY|NNETQUANTITY|NSCRIPBUYVOLUME|NSCRIPSELLVOLUME|NSCRIPBUYAVERAGE|NSCRIPSELLAVERAGE|NSCRIPNETAVERAGE";

                            lcDataType = "DT|C|C|C|C|C|C|C|N4|C|DT|C|N|C|C|C|C|C|C|C|C|N|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|C|N2|N2|N2|N2|N2|C|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N6|N6|N6";
                            lcColumnWidth = "80|80|80|80|80|80|150|30|60|30|80|30|100|40|40|125|80|125|80|80|80|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|100|80|100|80|100|100|100|100|100|80|100|100|100|100|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N4|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            // GlobalRepo184 hides Book Type (third flag N) and shows Book Type
                            // Code (fourth flag Y). The other two codes do the reverse, and every
                            // later flag is the same.
                            if (OptionType == "GlobalRepo184")
                            {
                                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                            else
                            {
                                lcColumnVisible = "Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                        }
                        break;
                    #endregion

                    #region
                    // These codes each get a prefix of identifying columns, and then the common
                    // position and market-data suffix is appended after the if chain.
                    case "scnofo281":
                    case "scnofo283":
                    case "glnocade235":
                    case "Famgobnet383":
                    case "glnocade237":
                    case "PersonalAd2764":
                    case "PersonalAd2770":
                    case "Famgobnet2742":
                    case "stglnopos2463":
                    case "stglnopos2465":
                    case "stglnopos2467":
                    case "glnocade1498":
                    case "glnocade241":
                    case "scnofo287":
                    case "glnocade1575":
                    case "glnocade1577":
                        {
                            // These codes use a scrip-only prefix.
                            if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "stglnopos2463" || OptionType == "stglnopos2465" || OptionType == "stglnopos2467" || OptionType == "glnocade1498" || OptionType == "glnocade241" || OptionType == "Famgobnet383")
                            {
                                // stglnopos2467 also gets strike price and option type columns,
                                // whose display templates are set after the grid is generated.
                                if (OptionType == "stglnopos2467")
                                {
                                    // Every prefix ends with a pipe so the appended suffix starts
                                    // a new segment. For example, "Scrip Code|Scrip Name|" plus
                                    // "(+) Quantity|..." yields "Scrip Code|Scrip Name|(+)
                                    // Quantity|...".
                                    lcFieldHeader = "Scrip Code|Scrip Name|/Price|OT|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|";
                                    lcDataType = "C|C|N4|C|";
                                    lcColumnWidth = "80|170|60|40|";
                                    lcColumnSummary = "N|N|N|N|";
                                    lcColumnVisible = "Y|Y|Y|Y|";
                                }
                                else
                                {
                                    lcFieldHeader = "Scrip Code|Scrip Name|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|";
                                    lcDataType = "C|C|";
                                    lcColumnWidth = "80|170|";
                                    lcColumnSummary = "N|N|";
                                    lcColumnVisible = "Y|Y|";
                                }
                            }
                            else if (OptionType == "glnocade237" || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "PersonalAd2770" || OptionType == "Famgobnet2742" || OptionType == "glnocade1315" || OptionType == "PersonalAd2566")
                            {
                                lcFieldHeader = "Code|Scrip Name|Exch|Book Type|Book Type Code|Settlement|Txn. Date|";
                                lcFieldName = "CSCRIPCODE|CSCRIPNAME|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|";
                                lcDataType = "C|C|C|C|C|N|DT|";
                                lcColumnWidth = "80|170|60|80|80|80|80|";
                                lcColumnSummary = "N|N|N|N|N|N|N|";
                                lcColumnVisible = "Y|Y|Y|Y|N|Y|Y|";
                            }
                            else if (OptionType == "scnofo281" || OptionType == "scnofo287")
                            {
                                lcFieldHeader = "Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|";
                                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|";
                                lcDataType = "C|C|C|C|C|C|C|C|";
                                lcColumnWidth = "80|200|80|80|80|80|80|80|";
                                lcColumnSummary = "N|N|N|N|N|N|N|N|";
                                lcColumnVisible = "Y|Y|N|N|N|N|N|N|";
                            }
                            else if (OptionType == "scnofo283")
                            {
                                lcFieldHeader = "Client Code|Client Name|Exch|Book Type|Book Type Code|Settlement|Txn. Date|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|";
                                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|";
                                lcDataType = "C|C|C|C|C|N|DT|C|C|C|C|C|C|";
                                lcColumnWidth = "80|170|60|80|80|80|80|80|80|80|80|80|80|";
                                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|";
                                lcColumnVisible = "Y|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|";
                            }

                            // The common suffix comes in two parts: twelve position columns
                            // (bought, sold, net, market value, profit/loss) and twelve
                            // market-data columns.
                            lcFieldHeader = lcFieldHeader + "(+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|N.Avg|Net Value|Market|Mark.Value|Profit/Loss|" +
                                            "Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";

                            lcFieldName = lcFieldName + "NPURCHQTY|NPAVERAGE|NPURCHVALUE|NSALESQTY|NSAVERAGE|NSALESVALUE|NNETQTY|NNETAVERAGE|NNETVALUE|NMARKET|NMARKETVALUE|NPROLOSS|" +
                                            "NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";

                            lcDataType = lcDataType + "X|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                            lcColumnWidth = lcColumnWidth + "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                            // Summary flags are set for most quantity and value columns, but not
                            // for the averages (second, fifth and eighth positions).
                            lcColumnSummary = lcColumnSummary + "Y|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            // The first twelve suffix columns are visible and the market-data
                            // twelve are hidden. Every case in this group shares this, whichever
                            // prefix was chosen.
                            lcColumnVisible = lcColumnVisible + "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        break;
                    #endregion

                    #region
                    // The inner check always holds for this single-label case, so the client code
                    // and name prefix is always set.
                    case "scnofo285":
                        {
                            if (OptionType == "scnofo285")
                            {
                                lcFieldHeader = "Client Code|Client Name|";
                                lcFieldName = "CCLIENTCODE|CCLIENTNAME|";
                                lcDataType = "C|C|";
                                lcColumnWidth = "100|200|";
                                lcColumnSummary = "N|N|";
                                lcColumnVisible = "Y|Y|";
                            }

                            // This suffix puts the multiplier, strike price, option type and
                            // expiry columns ahead of the purchase, sales and net figures.
                            lcFieldHeader = lcFieldHeader + "*|/ Price|OT|Expiry Dt|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg|" +
                                            "Net Qty|Net Value|Net Average|Market Rate|Market Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|" +
                                            "Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";

                            lcFieldName = lcFieldName + "NMULTIPLIER|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|" +
                                            "NSALESAVG|NNETQTY|NNETVALUE|NNETAVERAGE|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|" +
                                            "NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";

                            lcDataType = lcDataType + "N|N4|C|DT|N|N2|N6|N|N2|N6|N|N2|N6|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                            lcColumnWidth = lcColumnWidth + "40|60|40|70|80|90|85|80|90|90|60|80|80|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                            lcColumnSummary = lcColumnSummary + "N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|N|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N";
                            // The first sixteen suffix columns, up to Profit/Loss, are visible;
                            // the market-data columns from Prev. Closing Price onward are hidden.
                            lcColumnVisible = lcColumnVisible + "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        break;
                    #endregion

                    // An unmatched code leaves all six strings empty, and Generate below is still
                    // called with them.
                    default:
                        {
                        }
                        break;
                }

                #endregion

                // The six strings go to the grid on the zoom form, not to this control's own grid.
                // The remaining arguments are fixed empty strings and false.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, _frmZoom.grConCashSegCul, "", false, "", "");

                // Only Cglobal229, GlobalRepo184 and scnofo285 among these codes are case labels
                // above, and each of their layouts contains EXPIRYDATE and OPTIONTYPE fields.
                if (OptionType == "Cglobal229" || OptionType == "GlobalRepo184" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade2594" || OptionType == "scnofo285" || OptionType == "SubBrokerW431" || OptionType == "glnocade1453" || OptionType == "ArbitrageO1253")
                {
                    // DateTime.MinValue is treated as the editor's null value and shown as empty
                    // text, so a missing expiry appears blank rather than as the minimum date.
                    _frmZoom.grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullValue = DateTime.MinValue;
                    _frmZoom.grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullText = "";
                    // Among the codes that reach here with a column layout, only scnofo285 gets
                    // the option-type and strike-price templates. Cglobal229 and GlobalRepo184
                    // keep the default cell display.
                    if (OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade2594" || OptionType == "stglnopos2467" || OptionType == "scnofo285" || OptionType == "SubBrokerW431" || OptionType == "glnocade1453" || OptionType == "ArbitrageO1253")
                    {
                        // The templates are looked up by key in the zoom form's resources, and the
                        // as cast gives null if a resource is not a ControlTemplate.
                        _frmZoom.grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = _frmZoom.Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                        _frmZoom.grConCashSegCul.Columns["NSTRIKEPRICE"].DisplayTemplate = _frmZoom.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                    }
                }
                else if (OptionType == "stglnopos2467")
                {
                    // For stglnopos2467, the templates come from this control's own resources and
                    // go to this control's grConCashSegCul, not the zoom form's grid that Generate
                    // filled.
                    grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                    grConCashSegCul.Columns["NSTRIKEPRICE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                }
            }
            catch (Exception ex)
            {
                // The exception is logged with its message, stack trace and method name, then
                // swallowed. The zoom grid keeps whatever columns were set before the failure.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Moves the main navigator to a row, replacing the last row and zero with row 1. With
        /// TotalCount 10, an input of 10 becomes 1, 0 becomes 1, and 5 stays 5. Values above
        /// TotalCount or below zero pass through unchanged.
        /// </summary>
        private void SetNextRecord(int vRowNumber)
        {
            if (vRowNumber == navCrud.TotalCount) vRowNumber = 1;
            if (vRowNumber == 0) vRowNumber = 1;
            navCrud.ActiveIndex = vRowNumber;
        }
    }
}
