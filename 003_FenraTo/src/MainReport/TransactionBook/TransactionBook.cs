/*
 * Builds the column layout of a report grid from one of six fixed layouts: four chosen by
 * tnSummary, and two for any other tnSummary value, picked by the new-format checkbox. Each layout
 * is six pipe-delimited strings (headers, data types, field names, widths, visibility and summary
 * flags). These are written into class fields and then passed together to mGridGenrater.Generate,
 * which builds the columns.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using System;
using System.Windows;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Transaction Book
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// The default tnSummary of 0, and any value other than 1 to 4, both fall through to the
        /// final else branch.
        /// </summary>
        void GridColGen_2871(GridControl loGrid, int tnSummary = 0)
        {
            // Removes the previous columns so that calling this again for another layout replaces
            // the columns instead of adding to them.
            loGrid.Columns.Clear();

            // Entries in all six strings are matched by position, so an edit must change the same
            // position in every string. In this branch, the fourth entry of each string describes
            // the NCREDITORS column, which is the only one flagged for a summary.
            if (tnSummary == 1)
            {
                lcFieldHeader = "Pan No|Tran Date|Description Type|Amout";
                lcDataType = "C|D|C|N2";
                lcFieldName = "CPANGIR|DTRANSACTIONDT|CESINFOTYPE|NCREDITORS";
                lnColumnWidth = "120|100|200|100";
                lcColumnVisible = "Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|Y";
            }
            else if (tnSummary == 2)
            {
                // The first 11 columns are text fields and the last 4 are balances.
                lcFieldHeader = "Client Code|Client Name|Product Type|Branch|Family|Sub Family|Sub Code|Dealer Code|Introducer Code|Teamleader|Relationshipcode|Finance Balance|FD Balance|EPI Balance|Final Balance";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                lcFieldName = "OOWNCODE|CCLIENTNAME|CPRODTYPE|BRCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NLEDBALANCE|NFDBALANCE|NEPIBALANCE|NFINALBALANCE";
                lnColumnWidth = "100|150|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Branch through Relationshipcode are built but hidden, so three text columns and
                // the four balance columns are shown.
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
            }
            else if (tnSummary == 3)
            {
                // One column per exchange value, with seven amount columns.
                lcFieldHeader = "Exchange|CM Deposit|TM Deposit|CM Stock Value|TM Stock Value|Cover BG Amount|CM Used|TM Used";
                lcDataType = "C|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CEXCHCODE|NEXCHCMDEPOSIT|NEXCHTMDEPOSIT|NEXCHCMSTOCKVALE|NEXCHTMSTOCKVALE|NEXCHCOVERBGAMT|NEXCHCMUNUSED|NEXCHTMUNUSED";
                lnColumnWidth = "70|100|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                // "N|Y|..." means only the Exchange column has no summary; the other seven each
                // do.
                lcColumnSummary = "N|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (tnSummary == 4)
            {
                // This layout uses the same 11 client columns as layout 2, followed by seven
                // balance and margin amounts.
                lcFieldHeader = "Client Code|Client Name|Product Type|Branch|Family|Sub Family|Sub Code|Dealer Code|Introducer Code|Teamleader|Relationshipcode|Finance Balance|FO Client Margin Used|MTM Value|Cash Margin Used|Client Margin|EPI Balance|Client Margin Used";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "OOWNCODE|CCLIENTNAME|CPRODTYPE|BRCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NLEDBALANCE|NFOCLIENTMARGINUSED|NMTMVALUE|NCASHMARGINUSED|NCLIENTMARGIN|NEPIBALANCE|NCLIENTMARGINUSED";
                lnColumnWidth = "100|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
            }
            else
            {
                // IsChecked is a nullable bool, so an unchecked or indeterminate (null) box both
                // select the older 14-column layout.
                if (this.chkNewFormat.IsChecked == true)
                {
                    // This is a 28-column layout, and each of the six strings has 28 entries.
                    lcFieldHeader = "Trading member PAN|Trans. Date|Unique Client Code|Client PAN|Client Name|Segment Indicator|Financial Ledger Balance-A|Financial Ledger Balance (Clear)-B|Peak Financial Ledger Balance|Financial Ledger Balance-CALTATRA|Financial Ledger Balance-NCDEX|Financial Ledger Balance-ICEX|Bankg Guarantee (BG)|Fixed deposit Receipt (FDR)|Government of India Securities|Gilt Funds|Credit entry in Ledger in lieu of EPI|Pool Account|Uncleared Cheques|Value of Commodities|Last Settlement Date|Cash Collateral for MTF Positions|Unclaimed/Unsettled Client Funds|Client Bank Account No.|ES Information Type|Value|UCC Category|Status";
                    lcDataType = "C|D|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|N2|N2|C|C|N2|C|C"; 
                    lcFieldName = "CPANGIR|DTRANSDATE|CTERMCODE|CCLIENTPAN|CCLIENTNAME|CMTFFG|NLEDBALANCE|NCLEARBALANCE|NPEAKCLEARCREDIT|NMCXLEDBALANCE|NNCDXLEDBALANCE|NICXLEDBALANCE|NBANKG|NFDR|NGSEC|NGILT|NEPIAMOUNT|NPOOLAMOUNT|NUNCLEARCHQ|NCOMMVALUE|DLASTSETTLEDT|NMTFCASHCOLL|NBALANCE|CBANKACCOUNTNUMBER|CESINFO|NESVALUE|CUCCCATEGORY|Status";

                    lnColumnWidth = "120|100|100|120|180|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|100|80|80|80|90|150";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                    // Summaries are turned on only at positions 7, 22 and 23 (NLEDBALANCE,
                    // NMTFCASHCOLL and NBALANCE).
                    lcColumnSummary = "N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N";
                }
                else
                {
                    // This is a 14-column subset of the new format. Its shared columns use the
                    // same field names, and it has no summary columns.
                    lcFieldHeader = "Trading member PAN|Trans. Date|Unique Client Code|Client PAN|Client Name|Segment Indicator|Financial Ledger Balance-A|Financial Ledger Balance (Clear)-B|Bankg Guarantee (BG)|Fixed deposit Receipt (FDR)|Government of India Securities|Gilt Funds|Last Settlement Date|UCC Category";
                    lcDataType = "C|D|C|C|C|C|N2|N2|N2|N2|N2|N2|C|C";
                    lcFieldName = "CPANGIR|DTRANSDATE|CTERMCODE|CCLIENTPAN|CCLIENTNAME|CMTFFG|NLEDBALANCE|NCLEARBALANCE|NBANKG|NFDR|NGSEC|NGILT|DLASTSETTLEDT|CUCCCATEGORY";
                    lnColumnWidth = "120|100|100|120|180|80|100|100|100|100|100|100|80|90";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
            }
            // This is the only place where the field strings built above are used, so every branch
            // must set all six before this call.
            mGridGenrater.Generate(
                 lcFieldHeader,
                 lcFieldName,
                 lcColumnVisible,
                 lnColumnWidth,
                 lcDataType,
                 lcColumnSummary,
                 loGrid,
                 "",
                 false,
                 "",
                 ""
                );
        }
    }
}
