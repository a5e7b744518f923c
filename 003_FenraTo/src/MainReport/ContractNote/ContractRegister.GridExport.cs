/*
 * Builds grid layouts for the contract register screen, exports the rows of the SEBI MTF
 * square-off grid as an upload, and starts an asynchronous role lookup. GenerateGrid picks six
 * pipe-separated strings according to OptionTyp and hands them, with a target grid, to
 * mGridGenrater.Generate. CommandExport copies the visible rows of grdSebiMtfSqrOff into a list,
 * turns the list into bytes and starts an upload through the objUploader field. The upload's
 * outcome comes back through event handlers of this class. CheckRole reuses or creates the
 * _OptionHistory service client, whose result arrives through its completed event. GenerateGrid
 * and CheckRole call OptionTyp.Equals, so OptionTyp must be non-null before either runs.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.AddonProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.MainReport.ContractNote
{
    /// <summary>
    /// Interaction logic for ContractRegister.xaml
    /// </summary>
    public partial class ContractRegister : BaseControl
    {
        /// <summary>
        /// Lays out one or more grids for the current OptionTyp. When called with a grid, it lays
        /// out that grid, and only brVallanWise2656 supplies columns for it. When called with no
        /// argument, it lays out grdContractReg, except for brVallanWise2656, which lays out
        /// grdSebimtfctrl and grdSebimtfBreak instead.
        /// </summary>
        void GenerateGrid(GridControl vGridControl = null)
        {
            // Entry i of each of the six strings describes the same column: caption, data type
            // code, field name, width, editable flag and visible flag. If OptionTyp matches no
            // branch, all six stay empty and Generate still receives the empty strings.
            string vConstantSting = string.Empty;
            string vColWidth = string.Empty;
            string vDataType = string.Empty;
            string vIsEditable = string.Empty;
            string vIsVisible = string.Empty;
            string vColumns = string.Empty;
            // A caller-supplied grid takes this path only, so its layout never reaches
            // grdContractReg.
            if (vGridControl != null)
            {
                // Worked example: entry 18 of each string gives caption Net Qty, type N2, field
                // NNETQTY, width 90, editable Y and visible Y. Each string has 21 entries, and the
                // visible flag is Y only for Net Qty, Net Value and Sell Qty.
                if (OptionTyp.Equals("brVallanWise2656"))
                {
                    vConstantSting = "Client Code|Client Name|Family|Term Code|Br.Code|Sub.Code|Family1|Sub.Family|Dealer Code|Team Leader|Intro.Code|Rela. Code|Scrip Code|Scrip Name|Stk Code|Symbol|Series|Net Qty|Market Rate|Net Value|Sell Qty";
                    vDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    vColumns = "CCLIENTCODE|CCLIENTNAME|CFAMILY|CTERMCODE|CBRCODE|CSUBCODE|CFAMILY1|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CSTKCODE|CSYMBOL|CSERIES|NNETQTY|NMARKETRATE|NNETVALUE|NSELLQTY";
                    vColWidth = "77|270|60|60|60|60|60|60|60|60|60|60|70|160|70|95|50|90|90|90|90";
                    vIsEditable = "Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y";
                }
                // Runs for every OptionTyp on this path; for any option other than
                // brVallanWise2656 the six strings are still empty here.
                mGridGenrater.Generate(vConstantSting, vColumns, vIsEditable, vColWidth, vDataType, vIsVisible, vGridControl, "", false, "", "");
            }
            else
            {
                // With no grid argument, the options are tested in turn and the first match sets
                // the strings. An option that matches none leaves them empty for the
                // grdContractReg call at the end.
                if (OptionTyp.Equals("brContractNo1708"))
                {
                    // Worked example: entry 29 gives caption CGST Charges, type N2, field
                    // NCGSTCHARGES, width 90, editable Y and visible Y. Entries 29 to 32 are the
                    // CGST, IGST, SGST and UGST charge columns, all flagged Y in vIsVisible.
                    vConstantSting = "Client Code|Client Name|Scrip Code|Scrip Name|Strike Price|OT|Download Code|Family Code|Exchange|BookType|Settlement#|Txn Date|Contract #|Invoice No.|Qty.|Buy / Sell|Market|Market Value|Net Rate|Net Value|Total Brokerage|Brok/Share|STT|Service Tax|SBC Cess|KKC cess|Rel. Code|Sub Family|CGST Charges|IGST Charges|SGST Charges|UGST Charges|Turnover Tax|Stamp Charg.|Other Charg.|Net Brokerage|Gr Brk - Stt+St|Contract Value|Incl. STT|Incl. Serv. Tax|Incl. Turn Tax|Incl. Stamp|Custodian|Institutional Maker|BookType Code|BLOOMBERG Code|CUSIP Code|Seedol Code|Reuters Code|Instrument|Expiry Date|Acknowledgement|Txn Type|Multiplier|Service Tax|Stamp Charg.|Turnover Tax|Other Charg.|Selected Flag|STT Charges|Bond Scrip|Selected CB|Payment Receipt|Voucher No.#|Branch Code|Dealer Code|Team Leader|Introducer|ISIN Code|Turnover|STP Provider";
                    vDataType = "C|C|C|C|N2|C|C|C|C|C|N|D|C|C|N|C|N4|N2|N4|N2|N2|N4|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N|N2|C|C|C|C|C|N|C|C|C|C|C|C|D|K|C|N|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|N4|C";
                    vColumns = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|CDOWNLOADCODE|FAMILY|CEXCHCODE|CBOOKTYPE|NVALLAN|DTRANDATE|CCONTRACT|CINVOICENUMBER|NQUANTITY|CBUYSELL|NMARKET|NMARKETVALUE|NNETRATE|NNETVALUE|NTOTBROK|NBROKPERSHARE|NSTT|NSERVICE|NCESSCHARGES|NKKCESSCHARGES|CRELATIONSHIPCODE|CSUBFAMILY|NCGSTCHARGES|NIGSTCHARGES|NSGSTCHARGES|NUGSTCHARGES|NTURNTAX|NSTAMPTAX|NOTHERTAX|NNETBROK|NGSBRKLESSSTTST|NFINALEVALUE|CINCLSTT|CINCLSTAX|CINCLTTAX|CINCLSTAMP|CCUSTODIAN|NINSTITUTIONALMARKER|CBOOKTYPECODE|CBLOOMBERGCODE|CCUSIPCODE|CSEEDOLCODE|CREUTERSCODE|CINSTRUMENT|DEXPIRYDATE|NCONTRACTACKNOWLEDGE|CSAUDATYPE|NMULTIPLIER|CSERVICETAX|CSTAMPCHARGE|CTURNOVERTAX|COTHERCHARGES|CSELECTEDFLAG|CCHARGESTT|CEXCLUDESTT|NSELECTFORCB|CPAYMENTRECEIPT|CVOUCHERNUMBER|CBRCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CISINCODE|NTOTALTURNOVER|CSTPPROVIDER";
                    vColWidth = "80|180|80|180|80|50|100|80|70|80|80|80|80|80|80|60|80|110|110|80|80|80|80|80|80|80|80|80|90|90|90|90|80|80|80|80|80|110|50|80|80|80|90|80|80|80|80|80|80|80|95|90|70|70|70|70|70|80|70|80|70|80|80|80|65|70|80|70|110|90|80";
                    vIsEditable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|N|N|Y|Y|Y|Y|N|Y|Y|N|N|Y|Y|N|N|N|Y|Y|N";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
                }
                else if (OptionTyp.Equals("brContractNo1732"))
                {
                    // In this layout every vIsVisible flag is N. Inst. Marker
                    // (NINSTITUTIONALMARKER) is the only entry with N in vIsEditable. The type
                    // codes here include K, which stands as written.
                    vConstantSting = "Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Book type|Settelment|Contact #|Cont. Date|Acknowledgement|Acknowledgement Date|Cancel|Cancellation|DIP/DIS #|DIP/DIS Date|Omgeo Status|STP Status|Inst. Marker";
                    vDataType = "C|C|C|C|C|C|N|N|D|K|D|K|C|C|D|K|K|N";
                    vColumns = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHCODE|CBOOKTYPE|NVALLAN|NCONTRACT|DCONTRACTDATE|NCONTRACTACKNOWLEDGE|DACKNOWLEDGEMENTDATE|NCANCELLED|CREASONFORREJECTION|CDIPDISNUMBER|DDIPDISDATE|NOMGEOACKNOWLEDGE|NEXPORTSTP|NINSTITUTIONALMARKER";
                    vColWidth = "80|180|80|180|70|100|90|90|90|60|90|60|120|90|90|60|60|90";
                    vIsEditable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionTyp.Equals("brzonebrok1931"))
                {
                    // The first six entries are zone, region and branch codes and names; they are
                    // flagged N in vIsVisible. Every later entry is flagged Y, and every
                    // vIsEditable flag is Y.
                    vConstantSting = "Zone Code|Zone Name|Region code|Region Name|Branch Code|Branch Name|BSE Exch.|NSE Exch.|NSEF Exch.|BSEF Exch.|CALTATRA Exch.|NCDEX Exch.|CALTATRA Curr. Exch.|NSE Curr. Exch.|USE Curr. Exch.|ACE Exch.|Other Exch.|Total Brok.|Inc./Dec.|Cash Exch.|Comm. Exch.|Curr. Exch.|Der. Exch.|BSE Exch. (P)|NSE Exch. (P)|NSEF Exch. (P)|BSEF Exch. (P)|CALTATRA Exch. (P)|NCDEX Exch. (P)|CALTATRA Curr. Exch. (P)|NSE Curr. Exch. (P)|USE Curr. Exch. (P)|ACE Exch. (P)|Other Exch. (P)|Total Brok. (P)|Cash Exch. (P)|Comm. Exch. (P)|Curr. Exch. (P)|Derv. Exch. (P)|Total Days";
                    vDataType = "C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N";
                    vColumns = "CZOCODE|CZONAME|CROCODE|CRONAME|CBRCODE|CBRANCHNAME|NBSEEXCHANGE|NNSEEXCHANGE|NNSEFEXCHANGE|NBSEFEXCHANGE|NMCXEXCHANGE|NNCDEXEXCHANGE|NMCXCUREXCHANGE|NNSECUREXCHANGE|NUSECUREXCHANGE|NACEEXCHANGE|NOTHEREXCHANGE|NTOTALBROK|CINCDEC|NCASHEXCHANGE|NCOMMEXCHANGE|NCURREXCHANGE|NDEREXCHANGE|NBSEPEXCHANGE|NNSEPEXCHANGE|NNSEFPEXCHANGE|NBSEFPEXCHANGE|NMCXPEXCHANGE|NNCDEXPEXCHANGE|NMCXCURPEXCHANGE|NNSECURPEXCHANGE|NUSECURPEXCHANGE|NACEPEXCHANGE|NOTHERPEXCHANGE|NTOTALPBROK|NCASHPEXCHANGE|NCOMMPEXCHANGE|NCURRPEXCHANGE|NDERPEXCHANGE|NTOTALDAYS";
                    vColWidth = "80|150|80|150|80|150|95|95|95|95|95|95|95|95|95|95|95|95|60|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95";
                    vIsEditable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    vIsVisible = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if (OptionTyp.Equals("brVallanWise1780"))
                {
                    // The N2 columns from Sec. Ledger Balance to Interest Applied carry Y in
                    // vIsVisible, while the code and name columns around them carry N. Client Code
                    // and Client Name are the only non-numeric entries marked editable.
                    vConstantSting = "Client Code|Client Name|Branch Code|Family|Term Code|Sub Family|Dealer Code|Team Leader|Intro. Code|Relat. Code|Sec. Ledger Balance|Cash Margin|Approved NBFC Collateral Stock|Unapproved NBFC Collateral Stock|NBFC Firm's Approved Stock|NBFC Firm's Unapproved Stock|Approved Collateral Stock|Unapproved Collateral Stock|Sec. Firm's Approved Stock|Sec. Firm's Unapproved Stock|Approved POA Stock|Unapproved POA Stock|Total Approved Stock |Total Unapproved Stock |Total Stock |Loan Limit|Loan Utilised|O/ S Loan|Approved Exposure %|Total Exposure %|Interest Applied|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                    vDataType = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    vColumns = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NSECLEDBAL|NCASHMARGIN|NNBFCAPPROVEDCOLLAT|NNBFCUNAPPROVEDCOLLAT|NNBFCSECAPPBENSTK|NNBFCSECUNAPPBENSTK|NAPPROVEDCOLLAT|NUNAPPROVEDCOLLAT|NSECAPPBENSTK|NSECUNAPPBENSTK|NCLIAPPPOASTOCK|NCLIUNAPPPOASTK|NTOTALAPPSTK|NTOTALUNAPPSTK|NTOTALSTK|NTOTALLIMIT|NLOANUTILISED|NNETLOANOS|NAPPEXPOSURE|NTOTALEXPOSURE|NINTEREST|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                    vColWidth = "95|150|60|60|60|60|60|60|60|60|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    vIsEditable = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionTyp.Equals("brInternalMa1272"))
                {
                    // Only entry 14, Buy Short (NINTBUYSHORT, type N2), is flagged Y in
                    // vIsVisible.
                    vConstantSting = "Exch.|BookType|Settlement|Scrip Code|Product Code|Scrip Name|Branch Code|Product Type|ISIN Code|Buy. Client Code|Buy. Client Name|Sel. Client Code|Sel. Client Name|Buy Short|Stk. Pickup|Ben DP Id|Ben DP Code|SEBI MTF Ben DP ID|SEBI MTF Ben DP Code";
                    vDataType = "C|C|N|C|N|C|C|C|C|C|C|C|C|N2|N|C|C|C|C";
                    vColumns = "CEXCHCODE|CBOOKTYPECODE|NSETTLEMENT|CSCRIPCODE|NPRODUCTCODE|CSCRIPNAME|CBRCODE|CPRODTYPE|CISINCODE|CBUYERCODE|CBUYERCLINAME|CSELLERCODE|CSELLERCLINAME|NINTBUYSHORT|NSTKPICKUP|CBENDPID|CBENDPCODE|CSEBIMTFBENDPID|CSEBIMTFBENDPCODE";
                    vColWidth = "60|90|90|90|60|150|60|90|90|90|150|90|150|90|90|90|90|90|90";
                    vIsEditable = "Y|Y|Y|Y|N|Y|N|N|Y|Y|Y|N|N|Y|Y|N|N|N|N";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N";
                }
                else if (OptionTyp.Equals("brInternalMa1148"))
                {
                    // Entries 18 to 23, Mkt. Sell Short through Pickup Rate (all N2), are the ones
                    // flagged Y in vIsVisible. Operation, the last entry, is flagged N.
                    vConstantSting = "Exch.|BookType|BookType Code|Settlement|Client Code|Client Name|Term Code|Family|Branch Code|Sub Family|Dealer Code|Team Lead.|Intro. Code|Relation. Code|Scrip Code|Scrip Name|Prod. Code|Mkt. Sell Short|Sale Rate|Mkt. Rate|Havala Rate|Markup Rate|Pickup Rate|Operation";
                    vDataType = "C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|C";
                    vColumns = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|NMKTSELLSHORT|NSALESRATE|NMARKETRATE|NHAVALARATE|NMARKUPRATE|NPICKUPRATE|CEXCHOPERATION";
                    vColWidth = "60|90|90|90|90|150|80|80|80|80|80|80|80|80|90|150|80|80|80|80|80|80|80|80";
                    vIsEditable = "Y|Y|N|Y|Y|Y|N|N|Y|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|N";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N";
                }
                else if (OptionTyp.Equals("brVallanWise2656"))
                {
                    // Reached only without a grid argument, this branch lays out two grids in
                    // sequence, each from its own values of the same six variables. Each Generate
                    // call must therefore run before the next assignments overwrite the strings it
                    // needs.
                    vConstantSting = "Client Code|Client Name|Br. Code|Family|Term Code|Sub Family|Dealer Code|T.L.|Intro. Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Br. Name|Family Name|Sub Family Name|Dealer Name|T.L. Name|Intro. Name|Relation. Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang.Code|Reg. Mang.Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Cluster Head Code|Cluster Head Name|Team Mang. Code|Team Mang. Name|MTF Bal.|Oth. Bal.|Total Margin|Final Bal.|SEBI MTF Coll.|SEBI MTF Coll. Bal. Val.|SEBI MTF Demat Stk.|SEBI MTF Demat B.Val.|Collateral|Collateral B. Val.|Demat Stk.|Eligible Stocks For Transfer|Demat B. Val.|POA Stk|POA B. Val.|MTF POA Stk|MTF POA B. Val.|Tot. MTF Stk.|Tot. MTF Bal. stk.|Tot. Normal Stk.|Tot. B. Normal. Stk.|Total Stk.|Total B. Stk.|Apper|Short Exc.|Short X. Amt.|Funded Stock|Funded Stock %|Funded Stock at cost|SEBI MTF Funded %|Var Margin|Shortfall Amount|Reverse Collateral|Reverse Finance|Demat Stk Movement |POA Stk Movement|Short Fin Movement|Today Cash Balance|Today MTF Balance";
                    vDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    vColumns = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NMTFBALANCE|NOTHERBALANCE|NTOTALMARGIN|NFINALBALANCE|NSEBIMTFCOLLATERAL|NSEBIMTFCOLLATBVAL|NSEBIMTFDEMATSTK|NSEBIMTFDEMATBVAL|NCOLLATERAL|NCOLLATBVAL|NDEMATSTK|NDEMATSTKTRF|NDEMATBVAL|nPoaStk|nPoabVal|nSebiMtfPoaStk|nSebiMtfPoabVal|NTOTALMTFSTK|NTOTALMTFBSTK|NTOTALNORMALSTK|NTOTALBNORMALSTK|NTOTALSTK|NTOTALBSTK|NAPPPER|NSHORTEXCESSPER|NSHORTEXAMT|nFundedstock|NFUNDEDSTOCKPER|NFUNDEDSTOCKATCOST|NSEBIMTFFUNDEDSTOCKPER|NVARMARGIN|NSHORTFALLAMT|nReversecollateral|nReversefinance|NSHORTDEMATSTK|NSHORTPOASTOCK|NSHORTLEDBALANCE|nTodaycashbalance|nTodayMtfbalance";
                    vColWidth = "100|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|100|100|100|100";
                    vIsEditable = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N";
                    // Lays out grdSebimtfctrl from the first set, before the variables are reused.
                    mGridGenrater.Generate(vConstantSting, vColumns, vIsEditable, vColWidth, vDataType, vIsVisible, grdSebimtfctrl, "", false, "", "");

                    // The six variables now get the grdSebimtfBreak layout; the call above has
                    // already consumed the first set.
                    vConstantSting = "Client Code|Client Name|Br. Code|Family|Term Code|Sub Family|Dealer Code|T.L. |Intro. Code|Relation. Code|Scrip Code|Scrip Name|Market Rate|Cost Price|Ben Factor|Elm. Rate|Funded Qty|Region Code|Region Name|Zonal Code|Zonal Name|Br. Name|Family Name|Sub Family Name|Dealer Name|T.L. Name|Intro. Name|Relation. Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mgr. Code|Reg. Mgr. Name|Area Mgr. Code|Area Mgr. Name|Br. Mgr. Code|Br. Mgr. Name|Cluster Head Code|Cluster Head Name|Team Mgr. Code|Team Mgr. Name|SEBI MTF To Deliver|Normal To Deliver|SEBI MTF Margin Quantity|SEBI MTF Collateral|SEBI MTF Collateral B Val|SEBI MTF Demat STK|SEBI MTF Demat B Val.|Collateral Quantity|Collateral|Collateral B Val|Demat Stk.|Demat B Val|Total MTF Stk.|Total MTF B Stk.|Total Normal Stk.|Total B Normal Stk.|Total Stk.|Total B Stk.|Funded Stock|Funded Stock %|Funded Stock at cost|MTf Scrip Valuation|Var Margin";
                    vDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N4|N4|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N3|N3|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N2|N2|N2";
                    vColumns = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NOSSTOCKAVG|NBENFACTOR|NELMRATE|NFUNDEDQTY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NSEBIMTFTODEL|NTODELIVER|NSEBIMTFQUANTITY|NSEBIMTFCOLLATERAL|NSEBIMTFCOLLATBVAL|NSEBIMTFDEMATSTK|NSEBIMTFDEMATBVAL|NCOLLATQUANTITY|NCOLLATERAL|NCOLLATBVAL|NDEMATSTK|NDEMATBVAL|NTOTALMTFSTK|NTOTALMTFBSTK|NTOTALNORMALSTK|NTOTALBNORMALSTK|NTOTALSTK|NTOTALBSTK|nFundedstock|NFUNDEDSTOCKPER|NFUNDEDSTOCKATCOST|nMtfbenfactor|NVARMARGIN";
                    vColWidth = "90|150|90|90|90|90|90|90|90|90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    vIsEditable = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y";
                    vIsVisible = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y|Y";
                    // Lays out grdSebimtfBreak; the strings keep these values after this branch
                    // ends.
                    mGridGenrater.Generate(vConstantSting, vColumns, vIsEditable, vColWidth, vDataType, vIsVisible, grdSebimtfBreak, "", false, "", "");
                }
                // brVallanWise2656 is excluded because the strings now hold the grdSebimtfBreak
                // layout; without this test, grdContractReg would also be built from them. Every
                // other option, including an unmatched one, generates grdContractReg here.
                if (!OptionTyp.Equals("brVallanWise2656"))
                    mGridGenrater.Generate(vConstantSting, vColumns, vIsEditable, vColWidth, vDataType, vIsVisible, grdContractReg, "", false, "", "");
            }
        }

        //SEBI MTF Square-Off Export
        void CommandExport()
        {
            // Nothing is exported unless the square-off grid exists and has an ItemsSource bound.
            if (grdSebiMtfSqrOff != null && grdSebiMtfSqrOff.ItemsSource != null)
            {
                // Uses == rather than Equals, so a null OptionTyp simply skips the export instead
                // of throwing. An option other than brVallanWise2656, or a grid showing no rows,
                // also exports nothing.
                if (OptionTyp == "brVallanWise2656" && grdSebiMtfSqrOff.VisibleRowCount > 0)
                {
                    List<modSebiMtfSqrOff> lstSebiMTFSquareOff = new List<modSebiMtfSqrOff>();
                    // Copies rows by passing indexes 0 to VisibleRowCount - 1 to GetRow. The as
                    // cast yields null for a row that is not a modSebiMtfSqrOff, and that null is
                    // still added to the list.
                    for (int i = 0; i < grdSebiMtfSqrOff.VisibleRowCount; i++)
                    {
                        modSebiMtfSqrOff rowRecord = grdSebiMtfSqrOff.GetRow(i) as modSebiMtfSqrOff;
                        lstSebiMTFSquareOff.Add(rowRecord);
                    }

                    if (lstSebiMTFSquareOff.Count > 0)
                    {


                        // The whole row list becomes one byte array via
                        // DeCompressor.ExecuteCompressInByte; that array is the upload payload.
                        byte[] compressedBytes = DeCompressor.ExecuteCompressInByte(lstSebiMTFSquareOff);

                        // Guid.NewGuid gives each export a distinct file name: SebiMtfSqrOffExp_
                        // followed by a 36-character hyphenated GUID and .txt.
                        string strFileName = "SebiMtfSqrOffExp_" + Guid.NewGuid().ToString() + ".txt";

                        // Each export replaces objUploader with a new Uploader holding the name
                        // and bytes. Both handlers are attached before StartUpload, so an error or
                        // completion raised by the upload reaches them.
                        objUploader = new Uploader(strFileName, compressedBytes);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }
        }
        /// <summary>
        /// Starts a role lookup only when OptionTyp is brContractNo1732; for any other option it
        /// does nothing. The answer is not returned here but arrives later in
        /// _OptionHistory_GetRolesDetailsCompleted.
        /// </summary>
        void CheckRole()
        {
            if (OptionTyp.Equals("brContractNo1732"))
            {
                // The service client is created once and kept in _OptionHistory, so later calls
                // reuse the same instance.
                if (_OptionHistory == null)
                    _OptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The handler is attached before the async call so the completed event is
                // observed. Because += runs on every call, a reused client gets one more
                // subscription of the same handler each time CheckRole runs.
                _OptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_OptionHistory_GetRolesDetailsCompleted);
                // Sends the key "CONTRACTCANCEL" with two empty strings for the other parameters.
                // The trailing null is the user-state argument of the event-based async pattern.
                _OptionHistory.GetRolesDetailsAsync("CONTRACTCANCEL", "", "", null);
            }
        }
    }
}
