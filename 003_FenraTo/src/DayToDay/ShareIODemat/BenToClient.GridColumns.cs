/*
 * Builds the column layouts for this form's grids from sets of six pipe-delimited strings
 * (captions, field names, widths, type codes, visibility flags, read-only flags) that go to
 * AppControls.SearchBox.Generate along with a target grid. Each position across the six strings
 * describes one column, so a column added, moved or removed must be changed at the same position
 * in all six. The parameterless overload lays out the main grid in one of two forms chosen by
 * lcOption, then the import grid, then calls the string overload to lay out the branch and formula
 * grids, and in the pledge option also two detail grids. An editor handler blocks edits to the
 * permissible-quantity column for some rows.
 */
using System;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using DevExpress.Xpf;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Accordion;
using System.Windows.Threading;

namespace FenraTo.DayToDay.ShareIODemat
{
    /// <summary>
    /// Interaction logic for BenToClient.xaml
    /// </summary>
    public partial class BenToClient : AppControls.BaseControl
    {
        /// <summary>
        /// Lays out grBenToClientBranch and grBenToClientFormula for one of two table names,
        /// "TBLGROSSNOTIONDEL" or "TBLDEMATDELREQ"; each branch makes two Generate calls and reuses
        /// the same six local strings for both.
        /// </summary>
        private void GridColumnGenerator(string GridName)
        {
            string lcGridHeaderCaptions = string.Empty, lcGridHeaderColumns = string.Empty, lcGridWidths = string.Empty, lcGridColumnAllowedTypes = string.Empty, lcGridColumnVisibility = string.Empty, lcGridColumnReadOnly = string.Empty;
            // Both grids are cleared before the name is checked, so a GridName that matches
            // neither branch leaves both grids with no columns.
            grBenToClientBranch.Columns.Clear();
            grBenToClientFormula.Columns.Clear();
            // One SearchBox instance builds every grid in this method; it is passed each grid
            // explicitly and is not kept after the method returns.
            AppControls.SearchBox lcSerch = new AppControls.SearchBox();
            if (GridName == "TBLGROSSNOTIONDEL")
            {
                // Branch grid for the gross-notional layout has eleven columns; the Scrip Name
                // caption is bound to the field TELNOFEN, not to a scrip-name field.
                lcGridHeaderCaptions = "Client Code|Client Name|Scrip Code|Scrip Name|Hold Quantity|Release Quantity|Login Operator|Branch Code|Ben-DP Code|Ben-DP ID|Selected Flag";
                lcGridHeaderColumns = "CCLIENTCODE|CLIENTNAME|CSCRIPCODE|TELNOFEN|NHOLDQUANTITY|NRELEASEQUANTITY|CLOGINOPERATOR|CBRANCHCODE|CBENDPCODE|CBENDPID|CSELECTEDFLAG";
                lcGridWidths = "90|150|80|150|100|100|100|70|80|80|50";
                lcGridColumnAllowedTypes = "C|C|C|C|NR|NR|C|C|C|C|C";
                lcGridColumnVisibility = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Only Hold Quantity and Release Quantity, the two NR-typed columns, are flagged Y
                // here; every other column is N.
                lcGridColumnReadOnly = "N|N|N|N|Y|Y|N|N|N|N|N";
                lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility, lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grBenToClientBranch, "");

                // Formula grid for the same layout: sixteen visible balance and margin columns,
                // eight hidden grouping columns from Terminal Code to Relationship, then four
                // N2-typed stock totals and percentages.
                lcGridHeaderCaptions = "Client Code|Client Name|Eff. Balance|Ledger Balance|Stock Value|Stock Value With H-C|Settle-I|Settle-II|Eff. Margin Bal.|Led. Margin|POA Stock|Free POA Stock|Total Margin|Est. Value|Coll. Cash|Release Amount|Terminal Code|Family|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer|Relationship|Total Stocks Across Beneficiaries|Total Stocks With H/Cut Across Beneficiaries|% Rel Stock|% Rel Stock With H/Cut";
                lcGridHeaderColumns = "CCLIENTCODE|CCLIENTNAME|NEFFBALANCE|NFINBALANCE|NSTOCKVALUE|NSTOCKVALUEWITHHC|N1VLOSVAL|N2VLOSVAL|NEFFBALANCEMAR|FINAMTMAR|NPOASTOCK|nFreePoavalue|NTOTALMARGIN|NESTVALUE|NCOLLCASH|NRELEASEAMOUNT|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|nTotstockvl|nTotstockvlwithhc|nPerstockvl|nPerTotstockvl";
                lcGridWidths = "80|150|90|90|90|110|90|90|90|90|90|90|90|90|90|90|80|80|80|80|80|80|80|80|90|90|90|90";
                lcGridColumnAllowedTypes = "C|C|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                // Sixteen Y entries, eight N entries, then four Y entries, matching the sixteen
                // balance columns, the eight grouping columns and the four totals in the caption
                // string.
                lcGridColumnVisibility = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                lcGridColumnReadOnly = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility, lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grBenToClientFormula, "");
            }
            else if (GridName == "TBLDEMATDELREQ")
            {
                // Branch grid for the delivery-request layout; Request Date, Entry Done On and
                // Checked On are the D-typed columns, and Release Qty and Qty Given are the only
                // ones flagged Y in the read-only string.
                lcGridHeaderCaptions = "Client Code|Client Name|Branch code|Terminal|Family|Sub Family|Dealer code|Team Leader|Introducer Code|Relationship Code|Scrip Code|Scrip Name|Request Date|TokenNo|Release Qty|Qty Given|Ben DP Code|Ben DP Id|Transfer To Dp ID|Transfer To Dp Code|Login Operator|Entry Done On|Entry Machine IP|Checked By|Checked On|Checked Machine IP|Selected Flag|Remarks";
                lcGridHeaderColumns = "CCLIENTCODE|CLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|TELNOFEN|DREQUESTDATE|NTOKENNUMBER|NRELEASEQUANTITY|NQUANTITYGIVEN|CBENDPCODE|CBENDPID|CTRANSFERTODPID|CTRANSFERTODPCODE|CLOGINOPERATOR|DENTRYDONEON|CENTRYMACHINEIP|CCHECKEDBY|DCHECKEDON|CCHECKEDMACKINEIP|CSELECTEDFLAG|CREMARK";
                lcGridWidths = "90|150|60|60|60|60|60|60|60|60|80|150|80|50|80|80|80|80|80|80|80|80|80|80|80|80|50|100";
                lcGridColumnAllowedTypes = "C|C|C|C|C|C|C|C|C|C|C|C|D|NR|NR|NR|C|C|C|C|C|D|C|C|D|C|C|C";
                // Terminal through Relationship Code, positions four to ten, are hidden, and so is
                // TokenNo at position fourteen; all the others are shown.
                lcGridColumnVisibility = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcGridColumnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility,
                    lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grBenToClientBranch, "");


                // Formula grid for the delivery-request layout, a wide margin and stock-position
                // sheet; it is the only place in this file where grBenToClientFormula gets this
                // layout.
                lcGridHeaderCaptions = "Client Code|Client Name|Branch Code|Family|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|CTCL Branch Code|CTCL IP Address|Product Code|Finance Dr/Cr|Today Dr/Cr|UnRealized Amt|MF Notional|Stock Position|Stk.-B-Hcut|Max Position Stock B HCut|Max Position Stock|POA Stocks|Free POA Stocks|POA-B-Hcut|Free POA-B-Hcut|MF Demat Stock|MF B:HCut|MF POA Stock|Free MF POA Stock|MF POA BHcut|Free MF POA BHcut|Collaterals|Collat:B-Hcut|Cash Margin|Min Date|Max Date|Total Days|Total Cheques|Span Margin|Total Span|F&O Notional|Net Margin|NM:B:HCut|Net Margin as per Max Stk Pos.|Net Margin as per Max Stk Pos. B HCut|F&O Exposure|O/S Sales|Gross Exposure|G.E-B Hair Cut|POA-B-Approved|Free POA-B-Approved|POA-B-Non-Approved|Free POA-B-Non Approved|POA-Approved|Free POA Approved|POA-Non Approved|Free POA-B-Non Approved|POA-B-Liquid|Free POA-B-Liquid|POA-B-Non Liquid|Free POA-B-Non Liquid|POA Liquid|Free POA Liquid|POA Non Liquid|Free POA-Non Liquid|Stk.-B-Approved|Stk.-B-Non Approved|Stk. Approved|Stk. Non Approved|Stk.B-Liquid|Stk.B-Non Liquid|Stk. Liquid|Stk. Non Liquid|Approved O/S Sales|Non Approved O/S Sales|Liquid O/S Sales|Non Liquid O/S Sales|Collat:B-Approved|Collat:B-Non Approved|Collat: Approved|Collat:Non Approved|Collat:B-Liquid|Collat:B-Non Liquid|Collat: Liquid|Collat:Non Liquid|Pay To Stop|Low Possible|Rem Percentage|Appreoved|Amount Request|Hair Cut Level-3|Mode of Transfer|% of Margin|% B:HCut|% of Margin as per Max Pos.|% of Margin as per Max Pos. B Cut|BH.Level|BHB Level|Till Date Finance|Till Date Margin|FD Exposure|Mode of Transfer|Demat Charges|NRI Client|Authorization Type|Ageing Client|Cusa Stocks|Cusa B Stocks|T+1 Balance|Cash Var Margin|Derivatives Span|Early Payin";
                // The field list is split over several concatenated literals, and every piece
                // except the last ends with a pipe, so joining them gives no merged or empty field
                // names; a new split must keep that trailing pipe.
                lcGridHeaderColumns = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CCTCLBRANCHCODE|CCTCLIPADDRESS|NPRODUCTCODE|NLEDBAL|NTODAYDRCR|NUNREALIZEDBAL|NMFNOTIONAL|NBENSTOCKS|NBENBSTOCKS|NMAXPOSBHCUTLIMIT|NMAXPOSSTOCKLIMIT|NPOASTOCKS|nFreePoavalue|NPOABSTOCKS|nFreePoabvalue|NMFSTOCKS|NMFBSTOCKS|NMFPOASTOCKS|nFreeMfpoastocks|NMFPOABSTOCKS|nFreeMfpoabstocks|NCOLLSTOCKS|NCOLLBSTOCKS|NCASHMARGIN|DMINDATE|DMAXDATE|NTOTALDAYS|NTOTALCHEQUES|NBILLMARGIN|NTOTALSPAN|NFONOTIONAL|NNETMARGIN|NNETBMARGIN|NNETMARGINSTOCKLIMIT|NNETMARGINSTOCKLIMITBHCUT|NFOEXPOSURE|NOSSALES|NGROSSEXPOSURE|NGEBHAIRCUT|NPOABAPPROVED|nFreePoabApproved|NPOABNONAPPROVED|nFreePoabnonApproved|NPOAAPPROVED|nFreePoaApproved|NPOANONAPPROVED|nFreePoaNonApproved|NPOABLIQUID|nFreePoabLiquid|NPOABNONLIQUID|nFreePoabnonLiquid|NPOALIQUID|nFreePoaLiquid|NPOANONLIQUID|nFreePoanonliquid|NBENBAPPROVED|" +
                    "NBENBNONAPPROVED|NBENAPPROVED|NBENNONAPPROVED|NBENBLIQUID|NBENBNONLIQUID|NBENLIQUID|NBENNONLIQUID|NAPPROVEDOSSALES|NNONAPPROVEDOSSALES|" +
                    "NLIQUIDOSSALES|NNONLIQUIDOSSALES|NCOLLBAPPROVED|NCOLLBNONAPPROVED|NCOLLAPPROVED|NCOLLNONAPPROVED|NCOLLBLIQUID|NCOLLBNONLIQUID|NCOLLLIQUID|NCOLLNONLIQUID|NPAYTOSTOP|NLOWPOSSIBLE|NREMPER|NCRAPPROVED|NAMTREQUEST|NAHAIRCUTLEVEL3|CBANKMODEOFTRANSFER|NPERMARGIN|NPERBMARGIN|NMAXSTOCKPER|NMAXSTOCKBHCUTPER|NBHLEVEL|NBHBLEVEL|" +
                    "NTILLDATEBAL|NTILLMARBAL|NFDEXPOSURE|CMODEOFTRANSFER|NDEMATCHARGES|NNRICLIENT|CAUTHORIZATIONTYPE|NAGEINGCLIENT|NCUSASTOCKS|NCUSABSTOCKS|NTDAYLEDBAL|NCASHVARMARGIN|NFOMARGIN|NEARLYCREDIT";

                lcGridWidths = "90|150|50|50|50|50|50|50|50|50|50|50|50|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|50|80|60|80|60|90|90|90|90|90|90";
                lcGridColumnAllowedTypes = "C|C|C|C|C|C|C|C|C|C|C|C|C|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|D|D|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|C|NR|NR|C|NR|N2|N2|N2|N2|N2|N2";
                // Positions four to thirteen (Family through CTCL IP Address) are hidden, and the
                // string ends with nine N entries, which hides the closing columns from NRI Client
                // to Early Payin.
                lcGridColumnVisibility = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|D|D|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                lcGridColumnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|D|D|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|Y|Y|Y|Y|Y|Y";
                lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility,
                    lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grBenToClientFormula, "");

            }
        }
        /// <summary>
        /// Entry point that builds every grid on the form; it reads the lcOption field, so lcOption
        /// must be set before this runs or the beneficiary layout is used.
        /// </summary>
        private void GridColumnGenerator()
        {
            // An exception from any Generate call is logged and swallowed, so the grids after the
            // failing one are left without their columns and the caller is not told.
            try
            {
                string lcGridHeaderCaptions = string.Empty, lcGridHeaderColumns = string.Empty, lcGridWidths = string.Empty, lcGridColumnAllowedTypes = string.Empty, lcGridColumnVisibility = string.Empty, lcGridColumnReadOnly = string.Empty;
                // Only grBenToClient is cleared here; grBenToClientImport, grPlDet1 and grPlDet2
                // get no Clear call in this method, and the branch and formula grids are cleared
                // by the string overload.
                grBenToClient.Columns.Clear();
                AppControls.SearchBox lcSerch = new AppControls.SearchBox();
                // "brDematStock2890" selects the pledge layout; any other value of lcOption,
                // including null, falls to the beneficiary layout in the else branch.
                if (lcOption == "brDematStock2890")
                {
                    // Pledge layout: CBENDPID and CBENDPCODE are captioned Pledge Id and Pledge
                    // Code, and it adds Payin-Shortage, In-Process Qty, SEBI MTF Pledge and a
                    // hidden Un Pledge Counter, none of which the beneficiary layout has.
                    lcGridHeaderCaptions = "Scrip Code|Security Name|Pledge Id|Pledge Code|Client Code|Client Name|Book Type|Settlement|Tran. Date|Finance Dr/Cr|DP Free Quantity|Curr. Pledge Stock|Payin-Shortage|In-Process Qty|SEBI MTF Pledge|Request Qty|Error Difference|Hold Amount|Stk Held Bk|Status|Permissible|Un Pledge Counter|Branch Code|Terminal Code|Internal Code|Family|Sub Family|Dealer Code|Teamleader|Introducer|Relationship|Payout Status|Demat Grade|Closing Rate|POA Account|Outward Restrict|ISIN Code|Receive Depository|Product Code|Transfer DP Code|Transfer DP Id|Give Depository|Margin Account|Demat Main No|Demat Receive Sub No|Demat Give Sub No|Transfer Allowed|Branch Name|Region Code|Region Name|Zone Code|Zone Name|DP In Active";
                    lcGridHeaderColumns = "COMPCODE|SCRIPNAME|CBENDPID|CBENDPCODE|OOWNCODE|FIBSACCT|CBOOKTYPECODE|VALLAN|DTRANSACTIONDATE|FINBALANCE|NFREEQUANTITY|QUANTITY|NSHORTAGE|NINPROCESSQTY|NSEBIMTFQTY|NREQUESTQTY|NSTKDIFFERENCE|OVERALLFIN|NSTOCKHELD|CPAYOUTSTATUSQUO1|PERMITQTY|nUnpledgecounter|BRCODE|CTERMCODE|CODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CPAYOUTSTATUSQUO|DEMATGRADE|CLOSINGRATE|CPOAACCOUNT|COUTWARDRESTRICT|ISINCODE|CRECDEPOSITORY|NPRODUCTCODE|CTRANSFERDPCODE|CTRANSFERDPID|CGIVDEPOSITORY|CMARGINACCOUNT|NDEMATMAINNUMBER|NDEMATRECSUBNUMBER|NDEMATGIVSUBNUMBER|CTRFALLOWED|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDPINACTIVE";
                    lcGridWidths = "80|150|80|80|90|180|80|80|110|110|100|110|110|110|110|110|110|110|110|60|110|80|50|70|70|70|70|70|70|70|70|50|50|70|50|70|70|70|50|70|70|70|70|70|70|70|50|90|50|50|50|50|50";
                    // N3 marks the quantity columns, NR the money columns Finance Dr/Cr and Hold
                    // Amount, and D the transaction date.
                    lcGridColumnAllowedTypes = "C|C|C|C|C|C|C|N|D|NR|N3|N3|N3|N3|N3|N3|N3|NR|N3|C|N3|N2|C|C|C|C|C|C|C|C|C|C|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";
                    lcGridColumnVisibility = "Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcGridColumnReadOnly = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    // Beneficiary layout: the same fields captioned Beneficiary Id and Code, plus
                    // a CUSA Stock Pickup column bound to NGRPSTKPICKUP in place of the
                    // pledge-only quantity columns.
                    lcGridHeaderCaptions = "Scrip Code|Security Name|Beneficiary Id|Beneficiary Code|Client Code|Client Name|Book Type|Settlement|Tran. Date|Finance Dr/Cr|DP Free Quantity|Curr. Stock|Request Qty|CUSA Stock Pickup|Error Difference|Hold Amount|Stk Held Bk|Status|Permissible|Branch Code|Terminal Code|Internal Code|Family|Sub Family|Dealer Code|Teamleader|Introducer|Relationship|Payout Status|Demat Grade|Closing Rate|POA Account|Outward Restrict|ISIN Code|Receive Depository|Product Code|Transfer DP Code|Transfer DP Id|Give Depository|Margin Account|Demat Main No|Demat Receive Sub No|Demat Give Sub No|Transfer Allowed|Branch Name|Region Code|Region Name|Zone Code|Zone Name|DP In Active";
                    lcGridHeaderColumns = "COMPCODE|SCRIPNAME|CBENDPID|CBENDPCODE|OOWNCODE|FIBSACCT|CBOOKTYPECODE|VALLAN|DTRANSACTIONDATE|FINBALANCE|NFREEQUANTITY|QUANTITY|NREQUESTQTY|NGRPSTKPICKUP|NSTKDIFFERENCE|OVERALLFIN|NSTOCKHELD|CPAYOUTSTATUSQUO1|PERMITQTY|BRCODE|CTERMCODE|CODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CPAYOUTSTATUSQUO|DEMATGRADE|CLOSINGRATE|CPOAACCOUNT|COUTWARDRESTRICT|ISINCODE|CRECDEPOSITORY|NPRODUCTCODE|CTRANSFERDPCODE|CTRANSFERDPID|CGIVDEPOSITORY|CMARGINACCOUNT|NDEMATMAINNUMBER|NDEMATRECSUBNUMBER|NDEMATGIVSUBNUMBER|CTRFALLOWED|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDPINACTIVE";
                    lcGridWidths = "80|150|80|80|90|180|80|80|110|110|100|110|110|110|110|110|110|60|110|50|70|70|70|70|70|70|70|70|50|50|70|50|70|70|70|50|70|70|70|70|70|70|70|50|90|50|50|50|50|50";
                    lcGridColumnAllowedTypes = "C|C|C|C|C|C|C|N|D|NR|N3|N3|N3|N3|N3|NR|N3|C|N3|C|C|C|C|C|C|C|C|C|C|C|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";
                    // By default Book Type, Settlement and Tran. Date, positions seven to nine,
                    // are hidden.
                    lcGridColumnVisibility = "Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    // When the application's license value equals this literal or
                    // Helper.MyCondition() returns true, the visibility string is swapped for one
                    // that also shows Book Type, Settlement and Tran. Date; the other flags are
                    // unchanged.
                    if (((App)System.Windows.Application.Current).lcLicVal == "CSL-000001" || Helper.MyCondition())
                        lcGridColumnVisibility = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcGridColumnReadOnly = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                }
                // A single Generate call serves both layouts, so the strings built in whichever
                // branch ran decide the main grid's columns.
                lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility,
                    lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grBenToClient, "");



                // Import grid with twelve columns; Exchange, Book Code, Settlement and the two
                // CUSA fields are hidden, and no column is flagged Y in the read-only string.
                lcGridHeaderCaptions = "Client Code|Scrip Code|DP Code|DP ID|Release Quantity|Exchange|Book Code|Settlement|Client DP Code|Client DP ID|CUSA Booktype|CUSA Vallan";
                lcGridHeaderColumns = "CCLIENTCODE|CSCRIPCODE|CBENDPCODE|CBENDPID|NRELEASEQUANTITY|CEXCHCODE|CBOOKTYPECODE|NSETTLEMENT|CCLIENTDPCODE|CCLIENTDPID|cCusaBooktypecode|nCusaVallan";
                lcGridWidths = "100|100|80|80|100|60|60|70|80|80|80|80";
                lcGridColumnAllowedTypes = "C|C|C|C|NR|C|C|NR|C|C|C|N";
                lcGridColumnVisibility = "Y|Y|Y|Y|Y|N|N|N|Y|Y|N|N";
                lcGridColumnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N";
                lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility,
                    lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grBenToClientImport, "");


                // Builds the branch and formula grids with the gross-notional layout; the
                // delivery-request layout is used only when the string overload is called with
                // "TBLDEMATDELREQ".
                GridColumnGenerator("TBLGROSSNOTIONDEL");
                // The pledge-detail grids get columns only in the pledge option; with any other
                // lcOption this method leaves grPlDet1 and grPlDet2 as they are.
                if (lcOption == "brDematStock2890")
                {
                    // Pledge-detail layout of client grouping fields, scrip, DP and pledgee
                    // identifiers, and transaction numbers; Stock Pickup is the only N3-typed
                    // column and the only one flagged Y in the read-only string.
                    lcGridHeaderCaptions = "Client Code|Client Name|Term Code|Family|Branch|Sub Family|Dealer|Teamleade|Introducer|Relationship|Scrip Code|Scrip Name|ISIN Code|DP Code|DP ID|Pledgee DP Code|Pledgee DP ID|PRF No.|Segment Id|Product|Stock Pickup|Transaction No|Main DP Transaction|Master Transaction|Master Sub Transaction|Re Pledge Main DP Transaction";
                    lcGridHeaderColumns = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CDPCODE|CDPID|CPLEDGEEDPCODE|CPLEDGEEDPID|CPRFNUMBER|NSEGMENTID|NPRODUCTCODE|NSTKPICKUP|NTRANSACTIONNO|NMAINDPTRANSACTIONNO|NMASTERTRANSACTIONNO|NMASTERSUBTRANSACTIONNO|NREPLEDGEMAINDPTRANSACTIONNO";
                    lcGridWidths = "100|150|80|80|80|80|80|80|80|80|100|150|100|90|90|90|90|90|80|80|100|90|90|90|90|90";
                    lcGridColumnAllowedTypes = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N3|N|N|N|N|N";
                    lcGridColumnVisibility = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N";
                    lcGridColumnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N";
                    // The same six strings go to grPlDet1 and grPlDet2, so both detail grids
                    // always get identical columns, and a change here affects both.
                    lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility,
                        lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grPlDet1, "");
                    lcSerch.Generate(lcGridHeaderCaptions, lcGridHeaderColumns, lcGridColumnVisibility,
                        lcGridWidths, lcGridColumnAllowedTypes, lcGridColumnReadOnly, grPlDet2, "");
                }
            }
            catch (Exception ex)
            {
                // Logs the message, the stack trace and the current method's name obtained by
                // reflection; nothing is shown to the user and nothing is rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Runs before a cell editor opens and cancels the edit for the PERMITQTY (Permissible)
        /// column when the selected row must not be changed.
        /// </summary>
        private void grVwBenToClient_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // In the DevExpress grid a negative row handle denotes a row that is not a data row,
            // such as a group row, so no check is made for it.
            if (e.RowHandle < 0) return;
            // The rule reads grBenToClient.SelectedItem, not the row at e.RowHandle, and cancels
            // when QUANTITY prints with a minus sign, when CPAYOUTSTATUSQUO1 (the Status column)
            // is "CH", or when CTRFALLOWED is "N"; for example, a QUANTITY of -5 prints as "-5",
            // which contains "-", so the Permissible cell stays closed for editing.
            if (e.Column.FieldName == "PERMITQTY" && ((grBenToClient.SelectedItem as Model.BenToClientSC).QUANTITY.ToString().Contains("-")
                || (grBenToClient.SelectedItem as Model.BenToClientSC).CPAYOUTSTATUSQUO1 == "CH"
                || (grBenToClient.SelectedItem as Model.BenToClientSC).CTRFALLOWED == "N"))
                e.Cancel = true;
        }
    }
}
