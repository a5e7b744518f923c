/*
 * Sets up the brokerage report screen for one report option. ChangeOption maps the option name
 * passed to it to a report code, headings, a report number and a default file name, and for some
 * options it hides the account-selection controls through ChangeFileOption. GridColumnGenerator
 * builds the main result grid's columns for the option in OptionType. GridUDSRangeColumnGenerator
 * builds the grid titled Range Window or UDS Window, where accounts or scrips are picked. Both
 * describe their columns as six pipe-separated strings handed to SearchBox.Generate. GetChildren
 * walks the visual tree so that TextDisable and TextEnable can switch input controls off and on by
 * type and name prefix.
 */
namespace FenraTo.QueryData.BrokerageDetails
{
    #region USING DIRECTIVES

    using AppControls;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;
    using System.Windows.Threading;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Grid.LookUp;
    using LD;
    using FenraTo.LDErrorWriter;
    using System.Linq.Expressions;
    using Microsoft.Win32;
    using DevExpress.Xpf.Grid.TreeList;
    using DevExpress.Mvvm.Native;
    #endregion


    /// <summary>
    /// Interaction logic for ClientWiseBrokerage.xaml
    /// </summary>
    public partial class ClientWiseBrokerage : BaseControl,IBaseControl
    {

        /// <summary>
        /// Builds the columns of grConClientBrokData for the current OptionType. Six strings are
        /// filled side by side in the same column order: caption, field name, type code, width, Y/N
        /// visibility and Y/N read-only flag. Some options set a leading block in the first
        /// if-chain and then pick up the shared brokerage and rank columns appended below. Others
        /// replace all six strings outright further down. An OptionType that matches no branch
        /// still gets the shared 13-column block, because only SubBrokerW1284 is kept out of it.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Starts from an empty column collection, so columns from a previously chosen
                // option are not mixed into the new layout.
                grConClientBrokData.Columns.Clear();
                string FiledNames = string.Empty;
                string Columns = string.Empty;
                string ColumnType = string.Empty;
                string ColumnWidth = string.Empty;
                string IsReadOnly = string.Empty;
                string ShowCols = string.Empty;
                // This instance is used only for the Generate call at the end of the method.
                SearchBox ConsoleColumn = new SearchBox();


                // SubBrokerW1284's strings end without a trailing pipe because this option skips
                // the shared block appended below. Its 56 captions already carry its own
                // brokerage, refund and level columns.
                if (OptionType == "SubBrokerW1284")
                {
                    FiledNames = "Client Code|Client Name|Exchange|Branch Code|Terminal Code|Family|Sub Code|Sub Family|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Normal Brok|Normal Refund|Del. Brok|Del. Refund|Fut. Brok|Fut. Refund|Opt. Brok|Opt. Refund|Curr. Fut. Brok|Curr. Fut. Refund|Curr. Opt. Brok|Curr. Opt. Refund|Gross Brok|Level 1|Level 2|Level 3|Level 4|Net Brokerage|Total Sub Brok";
                    FiledNames += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|";
                    FiledNames += "Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|";
                    FiledNames += "Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";

                    Columns = "Cclientcode|Cclientname|CexchLevel|Cbranchcode|Ctermcode|Cfamily|Cmainsubcode|Csubfamily|Cdealercode|Cteamleader|Cintroducercode|Crelationshipcode|Cbranchname|Crocode|Croname|Czocode|Czoname|Nnormalbrok|Nnormalrefund|Ndeliverybrok|Ndelrefund|Nfutbrok|Nfutrefund|Noptbrok|Noptrefund|Ncurrfutbrok|Ncurrfutrefund|Ncurroptbrok|Ncurroptrefund|Ngrossbrok|Nlevel1Subbrok|Nlevel2Subbrok|Nlevel3Subbrok|Nlevel4Subbrok|Nnetbrokerage|Ntotalsubbrokerage";
                    Columns += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|";
                    Columns += "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|";
                    Columns += "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";

                    ColumnType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    ColumnType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

                    ColumnWidth = "90|250|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                    ShowCols = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                    ShowCols += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    IsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    IsReadOnly += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "BrokerageD340")
                {
                    // Every string in this branch ends with a pipe, so the shared block appended
                    // below continues the same list. BrokerageD340 ends up with 36 leading
                    // captions, 13 shared ones and 2 rank ones, 51 in all.
                    FiledNames = "Client Code|Client Name|Family Code|Sub Group Code|Sub Family|Terminal Code|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|";

                    ColumnWidth = "90|250|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|";

                    ColumnType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|";

                    Columns = "AccountCode|AccountName|FamilyCode|SubCode|SubFamily|CtermCode|CDealerCode|Teamleadercode|IntroCode|RelationshipCode|BranchCode|RegionCode|RegionName|ZonalCode|ZonalName|BranchName|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|";

                    ShowCols = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";

                    IsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                }
                else if (OptionType == "BrokerageD339")
                {
                    // Only two leading columns, bound to AccountCode and AccountName. With the
                    // shared and rank blocks the grid gets 2 + 13 + 2 = 17 columns.
                    FiledNames = "Scrip Code|Scrip Name|";
                    ColumnWidth = "90|250|";
                    ColumnType = "C|C|";
                    Columns = "AccountCode|AccountName|";
                    ShowCols = "Y|Y|";
                    IsReadOnly = "N|N|";
                }
                else if (OptionType == "BrokerageD341")
                {
                    // A single Terminal column. BrokerageD341 is not in the rank list further
                    // down, so the grid gets 1 + 13 = 14 columns.
                    FiledNames = "Terminal|";
                    ColumnWidth = "90|";
                    ColumnType = "N|";
                    Columns = "STerminal|";
                    ShowCols = "Y|";
                    IsReadOnly = "N|";
                }
                else if (OptionType == "BrokerageD343")
                {
                    // Five leading columns, with EGroup added hidden. No rank columns are added
                    // for this option, so the total is 5 + 13 = 18.
                    FiledNames = "Exchange|Book Type|Settlement|Trans Date|EGroup|";
                    ColumnWidth = "80|120|65|80|80|";
                    ColumnType = "C|C|N|D|C|";
                    Columns = "ExchCode|BookType|NVallan|TxnDate|Egroup|";
                    ShowCols = "Y|Y|Y|Y|N|";
                    IsReadOnly = "N|N|N|N|N|";
                }
                else if (OptionType == "BrokerageD346")
                {
                    // One date column, followed by the shared and rank blocks: 1 + 13 + 2 = 16
                    // columns.
                    FiledNames = "Txn Date|";
                    ColumnWidth = "80|";
                    ColumnType = "D|";
                    Columns = "TxnDate|";
                    ShowCols = "Y|";
                    IsReadOnly = "N|";
                }


                // This block is appended without a leading pipe, so it depends on the trailing
                // pipe left by the branch above. For BrokerageD343 the field list runs
                // "...|TxnDate|Egroup|" + "CexchLevel|...", which keeps one entry per column.
                // Within the block, Exchange is hidden and the twelve amount columns are shown and
                // read-only.
                if (OptionType != "SubBrokerW1284")
                {
                    FiledNames += "Exchange|Normal Brok.|Normal Refund|Delivery Brok.|Delivery Refund|Futures Brok.|Futures Refund|Options Brok.|Options Refund|Gross Brok.|Refund Amount|Incl. Taxes|Net Brok.";
                    ColumnWidth += "100|100|100|100|100|100|100|100|100|120|100|100|120";
                    ColumnType += "C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    Columns += "CexchLevel|NorBrok|Nnorrefund|DelBrok|Ndelrefund|FutBrok|Nfutrefund|OptBrok|Noptrefund|Brokerage|Refund|InclTax|BalanceBrok";
                    ShowCols += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    IsReadOnly += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // The rank columns start with a pipe because the shared block ends without one.
                // Only these three options get them, and they are added hidden and read-only.
                if (OptionType == "BrokerageD339" || OptionType == "BrokerageD340" || OptionType == "BrokerageD346")
                {
                    FiledNames += "|Gross Brokerage Rank|Net Brokerage Rank";
                    ColumnWidth += "|120|120";
                    ColumnType += "|N|N";
                    Columns += "|nGrossBrokrank|nNetBrokrank";
                    ShowCols += "|N|N";
                    IsReadOnly += "|Y|Y";
                }


                // This branch and the ones after it assign rather than append. The 13 shared
                // columns added above for any option other than SubBrokerW1284 are discarded here
                // and replaced by this 27-column layout.
                if (OptionType == "SubBrokerW939")
                {
                    FiledNames = "Sub Code|Sub-Broker Name|Exch|Branch Code|Family|Sub Group Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Normal Broke|Delivery Brokerage|Future Brokerage|Option Brokerage|Derivative Future Brokerage|Derivative Option Brokerage|Currency Future Brokerage|Currency Option Brokerage|Amount|Ledger Total";
                    ColumnWidth = "100|250|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    Columns = "AccountCode|AccountName|cExchCode|BranchCode|FamilyCode|SubCode|CtermCode|SubFamily|CDealerCode|Teamleadercode|IntroCode|RelationshipCode|BranchName|cRoCode|cRoName|cZoCode|cZoName|nNormalBrok|nDeliveryBrok|FutBrok|OptBrok|nDerFutBrok|nDerOptBrok|nCurDerFutBrok|nCurDerOptBrok|nSubBrokerage|NLEDGERTOTAL";
                    ShowCols = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    IsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }


                // The sub-broker and client code and name columns come first and are shown. Each
                // refund column and the tax column are read-only, while the brokerage amounts
                // beside them are not.
                if (OptionType == "SubBrokerW1542")
                {
                    FiledNames = "Sub-Brok Code|Sub-Brok Name|Client Code|Client Name|Exch|Normal Brok|Normal Refund|Del Brok|Del Refund|Options Brok|Options Refund|Futures Brok|Futures Refund|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name|Family Code|Sub Group Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Balance Brok|Include Tax|Total Brok|Total Refund";
                    FiledNames += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|";
                    FiledNames += "Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|";
                    FiledNames += "Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";

                    Columns = "cSubBrokerCode|cSubBrokerName|AccountCode|AccountName|cExchCode|NorBrok|Nnorrefund|DelBrok|Ndelrefund|OptBrok|Noptrefund|FutBrok|Nfutrefund|RegionCode|RegionName|ZonalCode|ZonalName|BranchCode|BranchName|FamilyCode|SubCode|CtermCode|SubFamily|CDealerCode|Teamleadercode|IntroCode|RelationshipCode|BalanceBrok|InclTax|Brokerage|Refund";
                    Columns += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|";
                    Columns += "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|";
                    Columns += "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";

                    ColumnType = "C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    ColumnType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

                    ColumnWidth = "100|250|100|250|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                    ShowCols = "Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    ShowCols += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    IsReadOnly = "N|N|N|N|N|N|Y|N|Y|N|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y";
                    IsReadOnly += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "RefundBrokZoom")
                {
                    // Same 27 widths, types and flags as SubBrokerW939. Only the first two
                    // captions and their fields differ: cClientCode and cClientName in place of
                    // AccountCode and AccountName.
                    FiledNames = "Client Code|Client Name|Exch|Branch Code|Family|Sub Group Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Normal Broke|Delivery Brokerage|Future Brokerage|Option Brokerage|Derivative Future Brokerage|Derivative Option Brokerage|Currency Future Brokerage|Currency Option Brokerage|Amount|Ledger Total";
                    ColumnWidth = "100|250|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    Columns = "cClientCode|cClientName|cExchCode|BranchCode|FamilyCode|SubCode|CtermCode|SubFamily|CDealerCode|Teamleadercode|IntroCode|RelationshipCode|BranchName|cRoCode|cRoName|cZoCode|cZoName|nNormalBrok|nDeliveryBrok|FutBrok|OptBrok|nDerFutBrok|nDerOptBrok|nCurDerFutBrok|nCurDerOptBrok|nSubBrokerage|NLEDGERTOTAL";
                    ShowCols = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    IsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if (OptionType == "PersonalAd2588")
                {
                    // Here the dealer and relationship percent columns use type code N4 instead of
                    // N2, and the opening date uses D. The first 17 columns, through the relation
                    // refund, are shown and the rest are hidden.
                    FiledNames = "Client Code|Client Name|Branch Code|Normal Brok.|Delivery Brok.|Futures Brok.|Options Brok.|Gross Brok.|Opening Date|Dealer Code|Dealer Name|Dealer Percent|Dealer Refund|Relationship Code|Relationship Name|Relation Percent|Releation Refund|Family Code|Sub Group Code|Sub Family|Terminal Code|Team Leader Code|Introducer Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Exchange|Normal Refund|Delivery Refund|Futures Refund|Options Refund|Refund Amount|Incl. Taxes|Net Brok.";
                    ColumnWidth = "90|250|100|100|100|100|100|120|120|100|120|120|120|100|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120";
                    ColumnType = "C|C|C|N2|N2|N2|N2|N2|D|C|C|N4|N2|C|C|N4|N2|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2";
                    Columns = "AccountCode|AccountName|BranchCode|NorBrok|DelBrok|FutBrok|OptBrok|Brokerage|cDopeningdate|CDealerCode|cDealerName|Ndealerpercent|Ndealerrefund|RelationshipCode|cRelationshipname|Nrelationpercent|Nrelationrefund|FamilyCode|SubCode|SubFamily|CtermCode|Teamleadercode|IntroCode|RegionCode|RegionName|ZonalCode|ZonalName|BranchName|CexchLevel|Nnorrefund|Ndelrefund|Nfutrefund|Noptrefund|Refund|InclTax|BalanceBrok";
                    ShowCols = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    IsReadOnly = "N|N|N|Y|Y|Y|Y|Y|N|N|N|N|Y|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";

                }

                // Generate gets the strings only after every branch has run, so an assignment
                // lower in the method wins over anything appended earlier.
                ConsoleColumn.Generate(FiledNames, Columns, ShowCols, ColumnWidth, ColumnType, IsReadOnly, grConClientBrokData, "", false, "", "");




            }
            catch (Exception ex)
            {
             
                // Any exception, including one thrown inside Generate, is logged with its message,
                // stack trace and this method's name and is not rethrown. Because the columns were
                // cleared first, the grid can be left with only part of its columns or none.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the columns of gcUds for picking by range or by selection. BrokerageD339 lists
        /// scrips by code and name. Every other option lists clients with their branch, terminal,
        /// family, sub family, dealer and sub codes.
        /// </summary>
        public void GridUDSRangeColumnGenerator()
        {
            try
            {
                // Column clearing comes first, so a layout switch between range and UDS never
                // keeps columns from the other one.
                gcUds.Columns.Clear();
                SearchBox ConsoleColumn = new SearchBox();
                string FiledNames = string.Empty;
                string Columns = string.Empty;
                string ColumnType = string.Empty;
                string ColumnWidth = string.Empty;
                string IsReadOnly = string.Empty;
                string ShowCols = string.Empty;

                // Detaches the previous rows before the columns change. The grid stays empty until
                // something assigns a new source.
                gcUds.GridControl.ItemsSource = null;

                // IsChecked is compared with true and false rather than used as a plain bool, so a
                // null state counts as neither. A null chkAccount fails the == false test and
                // falls through to the UDS layout.
                if (radRange.IsChecked == true && chkAccount.IsChecked == false)
                {
                    // The title is the only other state this method changes besides the columns
                    // and the data source.
                    gcUds.Title = "Range Window";

                    if (OptionType == "BrokerageD339")
                    {
                        FiledNames = "Scrip Code|Scrip Name";
                        Columns = "OOWNCODE|FIBSACCT";
                        ColumnWidth = "100|250";
                        ColumnType = "C|C";
                    }
                    else
                    {
                        FiledNames = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        Columns = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        ColumnWidth = "100|250|100|120|100|100|100|100";
                        ColumnType = "C|C|C|C|C|C|C|C";
                    }
                }
                else
                {
                    gcUds.Title = "UDS Window";

                    if (OptionType == "BrokerageD339")
                    {

                        // The UDS layout puts a Select column (field NSelect, type code K, width
                        // 70) ahead of the range columns. The scrip list grows from 2 to 3 columns
                        // and the client list from 8 to 9.
                        FiledNames = "Select|Scrip Code|Scrip Name";
                        Columns = "NSelect|OOWNCODE|FIBSACCT";
                        ColumnWidth = "70|100|250";
                        ColumnType = "K|C|C";
                    }
                    else
                    {
                        FiledNames = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                        Columns = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                        ColumnWidth = "70|100|250|100|120|100|100|100|100";
                        ColumnType = "K|C|C|C|C|C|C|C|C";
                    }

                }
                // ShowCols and IsReadOnly are fixed at nine entries, the length of the widest
                // layout (UDS for clients). Every shorter layout receives the same strings, with
                // the entries past its last column left over. All nine are editable, which
                // includes the Select column.
                ShowCols = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                IsReadOnly = "N|N|N|N|N|N|N|N|N";
                ConsoleColumn.Generate(FiledNames, Columns, ShowCols, ColumnWidth, ColumnType, IsReadOnly, gcUds.GridControl, "", false, "", "");




            }
            catch (Exception ex)
            {
                // Logged and swallowed like the other handlers in this class, so a failed rebuild
                // leaves gcUds partly built or empty.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Sets the report code on grVwBrokerageView, the code, name and main headings, lcReportNo
        /// and the file name in ctxtFilename for one option. The switch reads the parameter, which
        /// hides the class member of the same name inside this method. A name with no case changes
        /// nothing. A case that skips a heading, such as BrokerageD343 with no code or name
        /// heading, leaves the earlier value in place.
        /// </summary>
        public void ChangeOption(string OptionType)
        {
            try
            {
                switch (OptionType)
                {
                    case "BrokerageD340":
                        grVwBrokerageView.ReportCode = "274";
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcMainHeading = "CLIENT";
                        lcReportNo = "274";
                        ctxtFilename.Text = "CLIBROK";
                        break;
                    case "BrokerageD339":
                        grVwBrokerageView.ReportCode = "273";
                        lcCodeHeading = "S.Code";
                        lcNameHeading = "Scrip Name";
                        lcMainHeading = "SCRIP";
                        lcReportNo = "273";
                        ctxtFilename.Text = "COMPBROK";
                        break;
                    case "BrokerageD341":
                        grVwBrokerageView.ReportCode = "275";
                        lcCodeHeading = "Terminal #";
                        lcNameHeading = "Security Name";
                        lcMainHeading = "TERMINAL";
                        lcReportNo = "275";
                        ctxtFilename.Text = "TERMBROK";
                        // The terminal, settlement and daily cases show the order combo, its label
                        // and lytascignore. They also collapse the account-selection controls
                        // through ChangeFileOption.
                        cboOrder.Visibility = Visibility.Visible;
                        lblOrder.Visibility = Visibility.Visible;
                        lytascignore.Visibility = Visibility.Visible;
                        ChangeFileOption(Visibility.Collapsed);
                        break;
                    case "BrokerageD343":
                        grVwBrokerageView.ReportCode = "276";
                        lcMainHeading = "SETTLEMENT";
                        lcReportNo = "276";
                        ctxtFilename.Text = "VALBROK";
                        cboOrder.Visibility = Visibility.Visible;
                        lblOrder.Visibility = Visibility.Visible;
                        lytascignore.Visibility = Visibility.Visible;
                        // Among all cases, only the settlement report turns off the report-level
                        // combo here.
                        cbcReportLevel.IsEnabled = false;
                        ChangeFileOption(Visibility.Collapsed);
                        break;
                    case "BrokerageD346":
                        grVwBrokerageView.ReportCode = "277";
                        lcCodeHeading = "Date";
                        lcMainHeading = "DAILY";
                        lcReportNo = "277";
                        ctxtFilename.Text = "DAILBROK";
                        cboOrder.Visibility = Visibility.Visible;
                        lblOrder.Visibility = Visibility.Visible;
                        lytascignore.Visibility = Visibility.Visible;
                        ChangeFileOption(Visibility.Collapsed);
                        break;
                    case "SubBrokerW1284":
                        grVwBrokerageView.ReportCode = "278";
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcMainHeading = "LEVELBROK";
                        lcReportNo = "278";
                        ctxtFilename.Text = "LEVELBROK";
                        break;
                    case "SubBrokerW939":
                        grVwBrokerageView.ReportCode = "340";
                        lcNameHeading = "SUB-BROKER";
                        lcMainHeading = "SUB-BROKER";
                        lcReportNo = "340";
                        ctxtFilename.Text = "SUB-BROKER";
                        break;
                    // Shares the report number, headings and file name of SubBrokerW939 but sets
                    // its own report code on the view.
                    case "RefundBrokZoom":
                        grVwBrokerageView.ReportCode = "741";
                        lcNameHeading = "SUB-BROKER";
                        lcMainHeading = "SUB-BROKER";
                        lcReportNo = "340";
                        ctxtFilename.Text = "SUB-BROKER";
                        break;
                    case "SubBrokerW1542":
                        grVwBrokerageView.ReportCode = "347";
                        lcNameHeading = "GROS-REFUND";
                        lcMainHeading = "GROSS-REFUND";
                        lcReportNo = "347";
                        ctxtFilename.Text = "GROSS-REFUND";
                        break;
                }
            }
            catch (Exception ex)
            {
                // An exception here is logged and not rethrown, so the settings already made
                // before it stay in place.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Applies one visibility value to the ten controls for account range, account selection,
        /// UDS selection and report options. With Collapsed they also give up their space in the
        /// layout.
        /// </summary>
        public void ChangeFileOption(Visibility flag)
        {
            lblReportOp.Visibility = flag;
            lytactaplha.Visibility = flag;
            lblAcctSel.Visibility = flag;
            lytfromto.Visibility = flag;
            lblActRange.Visibility = flag;
            lblActRangeTo.Visibility = flag;
            lblUds.Visibility = flag;
            ctxtRange.Visibility = flag;
            ctxtRangeTo.Visibility = flag;
            ctxtUdsSelection.Visibility = flag;
            // Queues the focus move to cboOutPut on the dispatcher, so it runs after the current
            // work on the UI thread instead of in the middle of the visibility changes.
            Dispatcher.BeginInvoke(() =>
            {
                cboOutPut.Focus();
            });
        }

        /// <summary>
        /// Lazily walks the visual tree below d depth-first and yields each descendant of type T, a
        /// parent before its own children. d itself is never yielded. Only elements present in the
        /// visual tree are visited, and each new enumeration walks the tree again.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            int childCount = VisualTreeHelper.GetChildrenCount(d);
            for (int i = 0; i < childCount; i++)
            {
                var child = VisualTreeHelper.GetChild(d, i);
                if (child != null && child is T)
                    yield return (T)child;

                // The recursion runs whether or not the child matched, so a control of type T
                // nested inside another T is found as well.
                foreach (var c in GetChildren<T>(child))
                    yield return c;
            }
        }

        /// <summary>
        /// Disables input controls inside lyoutCtrl by type and name prefix: chk check boxes, le
        /// look-ups, cbc combos other than cbcReportLevel, ddp date edits and spn spin edits.
        /// Controls with other names are left as they are. The tree below lyoutCtrl is walked once
        /// for each of the five types.
        /// </summary>
        public void TextDisable()
        {
            try
            {
                foreach (CheckEdit cc in GetChildren<CheckEdit>(lyoutCtrl))
                {
                    // An unnamed control is skipped, and the walk goes on with the next control.
                    if (string.IsNullOrWhiteSpace(cc.Name))
                        continue;

                    // Substring(0, 3) throws for a one- or two-character name. The catch below
                    // then ends the whole method, so the control types handled after this loop
                    // stay untouched.
                    if (cc.Name.Substring(0, 3) == "chk")
                    {
                        cc.IsEnabled = false;
                    }
                }

                foreach (LookUpEdit ld in GetChildren<LookUpEdit>(lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(ld.Name))
                        continue;

                    // Look-ups are matched on a two-character prefix, so only a one-character name
                    // makes Substring throw here.
                    if (ld.Name.Substring(0, 2) == "le")
                    {
                        ld.IsEnabled = false;
                    }
                }
                foreach (ComboBoxEdit cb in GetChildren<ComboBoxEdit>(lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(cb.Name))
                        continue;

                    // cbcReportLevel is skipped, so it keeps whatever enabled state it already
                    // has, such as the false set by ChangeOption for BrokerageD343.
                    if (cb.Name.ToString() != "cbcReportLevel")
                    {
                        if (cb.Name.Substring(0, 3) == "cbc")
                        {
                            cb.IsEnabled = false;
                        }
                    }
                }
                foreach (DateEdit dd in GetChildren<DateEdit>(lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(dd.Name))
                        continue;

                    if (dd.Name.Substring(0, 3) == "ddp")
                    {
                        dd.IsEnabled = false;
                    }
                }

                foreach (SpinEdit sp in GetChildren<SpinEdit>(lyoutCtrl))
                {
                    if (string.IsNullOrWhiteSpace(sp.Name))
                        continue;

                    if (sp.Name.Substring(0, 3) == "spn")
                    {
                        sp.IsEnabled = false;
                    }
                }
            }
            catch (Exception ex)
            {
                // Logging replaces rethrowing, so any controls disabled before the failure stay
                // disabled.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Turns back on only the chk check boxes that TextDisable turned off. Look-ups, combos,
        /// date edits and spin edits disabled there are not re-enabled by this method.
        /// </summary>
        public void TextEnable()
        {
            try
            {
                foreach (CheckEdit cc in GetChildren<CheckEdit>(lyoutCtrl))
                {
                    // An unnamed check box is skipped, as in TextDisable, so every check box
                    // that TextDisable turned off is turned on again.
                    if (string.IsNullOrWhiteSpace(cc.Name))
                        continue;

                    // The prefix test matches the one in TextDisable, so a one- or two-character
                    // name throws here too and ends the loop in the catch.
                    if (cc.Name.Substring(0, 3) == "chk")
                    {
                        cc.IsEnabled = true;
                    }
                }

            }
            catch (Exception ex)
            {
                // Logged and swallowed, so check boxes visited after a failing name stay disabled.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        
    }
 
}
