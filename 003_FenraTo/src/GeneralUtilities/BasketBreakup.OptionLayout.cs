/*
 * Sets the toolbar buttons, grid columns and layout items of the BasketBreakup screen from the
 * string code in OptionName. BtnEnableDissable matches OptionName against eight fixed codes in one
 * if/else chain and falls back to a default layout for any other value. For braddonpart22432 and
 * brperadd22946 it also switches the display from lyGrid1 to lyGrid2 and calls
 * GridColumnGenerator, which rebuilds the columns of grdScripDet from parallel pipe-delimited
 * lists. Both methods read OptionName, so it has to hold the intended code before either runs.
 * Each branch only assigns properties, so anything a branch leaves untouched keeps the value it
 * had before the call.
 */
using System;
using Model;
using System.Windows;
using AppControls;
using LD;
using DevExpress.Data.Filtering;
using DevExpress.XtraPrinting;
using System.IO;
using System.Windows.Controls;
using System.Data.SqlClient;
using DevExpress.Xpf.Editors;
using TalteTra;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting.Native;
using System.IO.Packaging;
using DevExpress.Utils.Controls;
using DevExpress.Office.Layout;
using System.Windows.Media.Media3D;
using DevExpress.ClipboardSource.SpreadsheetML;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Bars;
using DevExpress.XtraReports.UI;

namespace FenraTo.GeneralUtilities
{
    public partial class BasketBreakup : BaseControl
    {
        /// <summary>
        /// Shows, hides, enables or retitles controls for the current OptionName. The Import
        /// argument is not read here. Only Info is used, and it is applied before the branch is
        /// chosen.
        /// </summary>
        private void BtnEnableDissable(bool Import, bool Info)
        {
            // This runs ahead of the option chain, so the Info button takes the caller's value for
            // every option, including the default branch.
            btnbasic.EnableButton(ButtonType.Info, Info);

            if (OptionName == "brexpindfl2358")
            {
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                // This option and the default branch are the only ones that set ShowOk to true.
                // brexpindfl2473 leaves ShowOk as it was.
                btnbasic.ShowOk = true;
                btnbasic.ShowImport = false;
                gcFilePercSelection.Visible = false;
                gcFileSelectionBasket.Visible = false;
                gcClientCode.Visible = false;
                gcClientName.Visible = false;
                gcPurchaseMargin.Visible = false;
                gcFileType.Visible = false;
                gcSaleMargin.Visible = false;
                gcSSO3FileName.Visible = false;
                gcSSO3FileName1.Visible = false;
                gcSSO3FileName2.Visible = false;
                // The chained assignment sets gcDeliveryFileName to false and then assigns that
                // same false to gcSSO3FileName3.
                gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = false;
                gcISINCode.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible = false;
                gcClientCodeMF.Visible = false;
                gcMachineID.Visible = false;
                gcGROUPCODE.Visible = false;
                gcSolvaza.Visible = false;
                gcClientNameMF.Visible = false;
                // Hiding layoutItem4 removes the second date item. Only braddonpart22432 and
                // brperadd22946 make it visible again and give it a label.
                layoutItem4.Visibility = Visibility.Hidden;
            }

            // This `else if` continues the chain above, so option brexpindfl2358 does not also
            // run the final else block, which hides the date and pick columns.
            else if (OptionName == "brexpindfl2473")
            {
                // Unlike brexpindfl2358, this branch does not assign ShowOk, so the OK button
                // keeps the visibility it had before the call.
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                btnbasic.ShowImport = false;
                gcFilePercSelection.Visible = false;
                gcFileSelectionBasket.Visible = false;
                gcClientCode.Visible = false;
                gcClientName.Visible = false;
                gcPurchaseMargin.Visible = false;
                gcFileType.Visible = false;
                gcSaleMargin.Visible = false;
                gcSSO3FileName.Visible = false;
                gcSSO3FileName1.Visible = false;
                gcSSO3FileName2.Visible = false;
                // The delivery file column is reused under a "File Name" header instead of adding
                // a new column.
                gcDeliveryFileName.Visible = true;
                gcDeliveryFileName.Header = "File Name";
                gcMarketDate.Visible = gcdtOpening.Visible = false;
                // gcdtCloseOut and gcPickLTD are only retitled, not made visible. They show only
                // if nothing earlier hid them, while the market date and opening columns are
                // hidden outright.
                gcdtCloseOut.Header = "Auction Square Off Date";
                gcPickLTD.Header = "Include Internal Shortage";
                gcSSO3FileName3.Visible = false;
                gcISINCode.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible = false;
                gcClientCodeMF.Visible = false;
                gcMachineID.Visible = false;
                gcGROUPCODE.Visible = false;
                gcSolvaza.Visible = false;
                gcClientNameMF.Visible = false;
                layoutItem4.Visibility = Visibility.Hidden;
            }

            else if (OptionName == "braddonpart21908")
            {
                // This option leaves the file-selection and client code/name columns untouched and
                // hides the date and pick columns that brexpindfl2358 leaves alone.
                btnbasic.ShowOk = false;
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                gcdtCloseOut.Visible = false;
                gcdtOpening.Visible = false;
                gcPickLTD.Visible = false;
                gcMarketDate.Visible = false;
                gcFileType.Visible = false;
                gcPurchaseMargin.Visible = false;
                gcSaleMargin.Visible = false;
                gcSSO3FileName.Visible = false;
                gcSSO3FileName1.Visible = false;
                gcSSO3FileName2.Visible = false;
                gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = false;
                gcISINCode.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible = false;
                gcClientCodeMF.Visible = false;
                gcMachineID.Visible = false;
                gcGROUPCODE.Visible = false;
                gcSolvaza.Visible = false;
                gcClientNameMF.Visible = false;
                layoutItem4.Visibility = Visibility.Hidden;
            }
            else if (OptionName == "brImpindfile2406")
            {
                btnbasic.ShowOk = false;
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                gcPickLTD.Visible = false;
                gcMarketDate.Visible = false;
                gcClientCode.Visible = false;
                gcClientName.Visible = false;
                // In this import option the file-percentage, purchase and sale margin, file type
                // and sample file columns are all shown. The next two options show different file
                // columns instead.
                gcFilePercSelection.Visible = true;
                gcPurchaseMargin.Visible = true;
                gcdtCloseOut.Visible = false;
                gcdtOpening.Visible = false;
                gcFileType.Visible = true;
                gcSaleMargin.Visible = gcSampleFile.Visible = true;
                gcFileSelectionBasket.Visible = false;
                gcSSO3FileName.Visible = false;
                gcSSO3FileName1.Visible = false;
                gcSSO3FileName2.Visible = false;
                gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = false;
                gcISINCode.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible = false;
                gcClientCodeMF.Visible = false;
                gcMachineID.Visible = false;
                gcGROUPCODE.Visible = false;
                gcSolvaza.Visible = false;
                gcClientNameMF.Visible = false;
                layoutItem4.Visibility = Visibility.Hidden;
            }
            else if (OptionName == "brImpindfile2424")
            {
                btnbasic.ShowOk = false;
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                gcPickLTD.Visible = false;
                gcMarketDate.Visible = false;
                gcClientCode.Visible = false;
                gcClientName.Visible = false;
                // This option shows only the file-percentage column, under a "File Name" header,
                // plus the sample file column. Both margin columns and the file type column are
                // hidden.
                gcFilePercSelection.Visible = gcSampleFile.Visible = true;
                gcFilePercSelection.Header = "File Name";
                gcPurchaseMargin.Visible = false;
                gcdtCloseOut.Visible = false;
                gcdtOpening.Visible = false;
                gcFileType.Visible = false;
                gcSaleMargin.Visible = false;
                gcFileSelectionBasket.Visible = false;
                gcSSO3FileName.Visible = false;
                gcSSO3FileName1.Visible = false;
                gcSSO3FileName2.Visible = false;
                gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = false;
                gcISINCode.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible = false;
                gcClientCodeMF.Visible = false;
                gcMachineID.Visible = false;
                gcGROUPCODE.Visible = false;
                gcSolvaza.Visible = false;
                gcClientNameMF.Visible = false;
                layoutItem4.Visibility = Visibility.Hidden;
            }
            else if (OptionName == "brImpindfile2407")
            {
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                btnbasic.ShowOk = false;
                gcFilePercSelection.Visible = false;
                gcFileSelectionBasket.Visible = false;
                gcClientCode.Visible = false;
                gcClientName.Visible = false;
                gcPurchaseMargin.Visible = false;
                gcFileType.Visible = false;
                gcSaleMargin.Visible = false;
                // This option shows all four SSO3 file name columns together with the delivery
                // file and sample file columns.
                gcSSO3FileName.Visible = true;
                gcSSO3FileName1.Visible = true;
                gcSSO3FileName2.Visible = true;
                gcdtCloseOut.Visible = false;
                gcdtOpening.Visible = false;
                gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = gcSampleFile.Visible = true;
                // Only in this branch is the delivery file column made editable. The setting is
                // never reset, so it stays in force if the layout is later applied for another
                // option.
                gcDeliveryFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                gcPickLTD.Visible = false;
                gcMarketDate.Visible = false;
                gcISINCode.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
                layoutItem4.Visibility = Visibility.Hidden;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible = false;
                gcClientCodeMF.Visible = false;
                gcMachineID.Visible = false;
                gcGROUPCODE.Visible = false;
                gcSolvaza.Visible = false;
                gcClientNameMF.Visible = false;
            }
            else if (OptionName == "braddonpart22432")
            {
                // The scrip columns of grdScripDet are built first. OptionName is not
                // brperadd22946 here, so GridColumnGenerator takes its scrip branch. The
                // statements below then switch the display to the grid that holds them.
                GridColumnGenerator();
                lyGrid2.Visibility = Visibility.Visible;
                lyGrid1.Visibility = Visibility.Hidden;         
                gcFileType.Visible = gcFilePercSelection.Visible = gcFileSelectionBasket.Visible = false;
                gcSSO3FileName.Visible = gcSSO3FileName1.Visible = gcSSO3FileName2.Visible = gcSSO3FileName3.Visible = false;
                gcDeliveryFileName.Visible = gcClientCode.Visible = false;
                gcdtCloseOut.Visible = gcdtOpening.Visible = false;
                gcPickLTD.Visible = false;
                gcMarketDate.Visible = false;
                gcResult.Visible = false;
               // These VisibleIndex values set positions 2 to 7 on grdBasketBreakup: exchange
               // book, book type, ISIN, haircut, solvaza, approved. The two columns before them
               // keep whatever order they already have.
               gcExchBook.VisibleIndex = 2;
                gcBookType.VisibleIndex = 3;
                gcISINCode.VisibleIndex = 4;
                gcVarHairCut.VisibleIndex = 5;
                gcSolvaza.VisibleIndex = 6;
                gcApproved.VisibleIndex = 7;
                gcClientName.Visible = false;
                gcClientNameMF.Visible = false;
                gcExchBook.Visible = true;
                gcBookType.Visible = true;
                gcISINCode.Visible = true;
                gcVarHairCut.Visible = true;
                gcDateIll.Visible = true;
                layoutItem4.Visibility = Visibility.Visible;
                // layoutItem1 and layoutItem4 get the range labels "From Date " and "To Date ",
                // with trailing spaces. brperadd22946 uses "Start Date"/"End Date" for the same
                // items.
                layoutItem1.Label = "From Date ";
                layoutItem4.Label = "To Date ";
                lytmargin.Visibility = Visibility.Hidden;  
                Select.Visible = false;
                // The exchange book and book type columns are relabelled to hold scrip code and
                // name, and the name column is widened to 200.
                gcExchBook.Header = "Scrip Code";
                gcBookType.Header = "Scrip Name";
                gcBookType.Width = 200;
                gcPurchaseMargin.Visible = false;
                btnbasic.ShowExportToExcel = true;
                gcSaleMargin.Visible = false;
                gcSettlementNo.Visible = false;
                gcApproved.Visible = true;
                // Setting ItemsSource to null clears any rows already bound to grdBasketBreakup,
                // because this option shows its data in lyGrid2.
                grdBasketBreakup.ItemsSource = null;
                btnbasic.ShowImport = false;
                gcSolvaza.Visible = true;
                gcCModDate.Visible = false;
                gcGROUPNAME.Visible=false;
                gcClientCodeMF.Visible=false;
                gcMachineID.Visible=false;
                gcGROUPCODE.Visible=false;
            }
            else if (OptionName == "brperadd22946")
            {
                // The chained assignment makes lyGrid2 and both date items visible. Unlike
                // braddonpart22432, this branch changes no column on grdBasketBreakup.
                lyGrid2.Visibility = layoutItem4.Visibility = layoutItem1.Visibility = Visibility.Visible;
                lyGrid1.Visibility = Visibility.Hidden;
                layoutItem1.Label = "Start Date";
                layoutItem4.Label = "End Date";
                lytmargin.Visibility = Visibility.Hidden;
                btnbasic.ShowExport = btnbasic.ShowRefresh = true;
                btnbasic.ShowOk = btnbasic.ShowImport = false;
                // GridColumnGenerator runs last here and takes its voucher branch, because
                // OptionName is brperadd22946.
                GridColumnGenerator();
            }
            else
            {
                // This fallback is used for any code not matched above, including null or an empty
                // string, since every test is an equality check.
                btnbasic.EnableButton(ButtonType.Export, false);
                btnbasic.EnableButton(ButtonType.Open, false);
                btnbasic.ShowOk = true;
                btnbasic.ShowImport = false;
                gcFilePercSelection.Visible = false;
                gcFileSelectionBasket.Visible = false;
                gcClientCode.Visible = false;
                gcClientName.Visible = false;
                gcPurchaseMargin.Visible = false;
                gcFileType.Visible = false;
                gcSaleMargin.Visible = false;
                gcSSO3FileName.Visible = false;
                gcSSO3FileName1.Visible = false;
                gcSSO3FileName2.Visible = false;
                // Only this fallback and braddonpart22432 hide the close-out, opening, pick and
                // market date columns together, which brexpindfl2358 leaves as they were.
                gcdtCloseOut.Visible = false;
                gcdtOpening.Visible = false;
                gcSSO3FileName3.Visible = gcDeliveryFileName.Visible = false;
                gcPickLTD.Visible = false;
                gcMarketDate.Visible = false;
                gcCModDate.Visible = false;
                gcSolvaza.Visible = false;
                gcDateIll.Visible = false;
                gcApproved.Visible = false;
                gcVarHairCut.Visible = false;
            }
        }

        /// <summary>
        /// Rebuilds the columns of grdScripDet from six pipe-delimited strings whose entries pair
        /// up by position: header, field name, width, type code, edit flag and total-summary flag.
        /// brperadd22946 gets the voucher list, and every other OptionName gets the scrip list.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
               string vcFieldName = string.Empty;
                string vcFieldDataName = string.Empty;
                string vcFieldWidth = string.Empty;
                string vcFieldDataType = string.Empty;
                string vcFieldAllowEdit = string.Empty;
                string vcFieldTotalSummary = string.Empty;
                // The old columns are cleared first, so columns from an earlier call, for example
                // under another option, are not kept alongside the new set.
                grdScripDet.Columns.Clear();
                AppControls.SearchBox Searchbox = new AppControls.SearchBox();

                // Any OptionName other than brperadd22946 takes the scrip list. That includes
                // braddonpart22432, the other caller in BtnEnableDissable.
                if (OptionName == "brperadd22946")
                {
                    // Each of the six voucher lists has 29 entries. For example, entry 9 pairs
                    // header "Debit Amount" with field NDAMOUNT, width 100, type N2, edit Y and
                    // summary Y.
                    vcFieldName = "Voucher Date|Voucher No|Client Code|Client Name|Description 1|Description 2|Description 3|Description 4|Debit Amount|Credit Amount|Dr. Runnning |Cr.Running |Running Balance|Description|Exchange|Booktype code|Vallan|Book Type|Trans. Date|Special|Cheque No|Bank Code|Bank Reco|Product Code|Branch Code|Entry Code|DrCr|VC Number|Description Type";
                    vcFieldDataName = "DDTOFTRAN|CVOUCHER|CCLIENTCODE|CCLIENTNAME|CDESCRIPT1|CDESCRIPT2|CDESCRIPT3|CDESCRIPT4|NDAMOUNT|NCAMOUNT|NDRRUNNING|NCRRUNNING|NRUNNINGBALANCE|CDESCRIPT|CEXCHANGE|CBOOKTYPECODE|NVALLAN|CBOOKTYPE|DTRANSACTIONDATE|CSPECIAL|CCHEQUE|CBANKCODE|NBANKRECO|NPRODUCTCODE|CBRANCHCODE|NENTRYCODE|CDRCR|NVCNUMBER|NDESCRIPTTYPE";
                    vcFieldWidth = "90|100|100|200|150|150|150|150|100|100|100|100|100|150|80|90|90|100|90|100|100|100|100|100|100|100|100|100|100";
                    vcFieldDataType = "D|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|C|C|C|N|C|D|C|C|C|N|N|C|N|C|N|N";
                    // Edit flags are Y for the first 13 columns, from Voucher Date to Running
                    // Balance, and N for the remaining 16.
                    vcFieldAllowEdit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    // A total summary is requested only for entries 9 to 13: Debit Amount, Credit
                    // Amount, Dr. Runnning, Cr.Running and Running Balance, all with type N2.
                    vcFieldTotalSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    Searchbox.Generate(vcFieldName, vcFieldDataName, vcFieldAllowEdit, vcFieldWidth, vcFieldDataType, vcFieldTotalSummary, grdScripDet, "", false, "", "");
                }
                else
                {
                    // Each of the six scrip lists has 19 entries, matched only by position. The
                    // fourth header, "ISIN Code", therefore binds to field OPERATION, and "Val
                    // Factor" binds to TNEXTRAMARGIN.
                    vcFieldName = "Date|Scrip Code|Scrip Name|ISIN Code|Val Factor|MTF Val Factor|Illiquid|Approved|Corp. Factor|Master Val Factor|Personal Factor|ELM Rate|Additional Margin|NIFTY Scrip|NSE SEBI MTF Applicable|BSE SEBI MTF Applicable|SEBI MTF H. Cut|Market Rate|Impact Cost";
                    vcFieldDataName = "TDTRANSACTIONDATE|CSCRIPCODE|CSCRIPNAME|OPERATION|TNEXTRAMARGIN|mtfvalfactor|VALLAN|NVALUFACTR|corpfactor|nMasterValFactor|personalfactor|elmrate|nAdditionalmargin|niftyscrip|cSebimtfapplicable|cBSesebimtfapplicable|nSebiMtfHaircut|NMARKETRATE|nImpactcost";
                    vcFieldWidth = "90|90|200|110|90|90|80|80|80|80|80|80|80|90|96|70|80|80|80";
                    vcFieldDataType = "D|C|C|C|N4|N4|N|N|N4|N4|N4|N4|N4|N|C|C|N4|N4|N";
                    // Every scrip column is flagged editable and none asks for a total summary.
                    vcFieldAllowEdit = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    vcFieldTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    Searchbox.Generate(vcFieldName, vcFieldDataName, vcFieldAllowEdit, vcFieldWidth, vcFieldDataType, vcFieldTotalSummary, grdScripDet, "", false, "", "");
                }
            }
            catch (Exception exp)
            {
                // The exception is logged with its message, stack trace and method name, then
                // swallowed. If it came after the Clear call, grdScripDet can be left with no
                // columns or only some of them.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

    }
}
