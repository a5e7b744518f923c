/*
 * Exports dealer master data for the firms the user selects. The constructor asks a utility
 * service for the firm list. The Export button sends the chosen firms, transaction date and
 * surveillance flags to an export call. When that call completes, its handler fills an add/modify
 * grid and a deletion grid and offers the returned bytes to be saved as a zip. The option string
 * given to the constructor picks the grid columns, title and option-history entry, and for one
 * value it hides the deletion tab. The Excel button writes whichever grids hold rows into one
 * workbook, with a header built from the current filters. Dispose aborts any live clients and
 * clears fields and controls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    public partial class RelFTDealMastExp : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Variable Decalaration
        /// <summary>
        /// Utility service client. Each export replaces it with a new instance, so the completion
        /// handler and Dispose always act on the client from the most recent call.
        /// </summary>
        private UtilityServiceProxy.UtilityServiceClient loService = null;
        /// <summary>
        /// Add-on service client, used only to record an option-history entry when exporting to
        /// Excel. A new one is created on each Excel click.
        /// </summary>
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Option string from the constructor. It is compared with one fixed value to choose the
        /// grid columns, the title, the history entry and whether the deletion tab shows.
        /// </summary>
        private string tcOptionTyp = string.Empty;
        /// <summary>
        /// Comma-joined list of selected firm codes sent to the export service; firms 10 and 20
        /// give "10,20".
        /// </summary>
        private string tcFirmstring = string.Empty;
        /// <summary>
        /// Holds only the code of the firm last read in the selection loop; the full list is in
        /// tcFirmstring.
        /// </summary>
        private string lcFirmcode = string.Empty;
        private string tcFilepath = string.Empty;
        private string tcFilename = string.Empty;
        /// <summary>
        /// These pipe-separated strings, down to lcColumnSummary, are handed to SearchBox.Generate.
        /// Every list must hold one entry per column, in the same column order.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        /// <summary>
        /// Surveillance Yes/No text that is appended to the Excel report header.
        /// </summary>
        private string lcFilter = string.Empty;
        private string strReoprtHeader = string.Empty;
        private string MenuName = string.Empty;
        /// <summary>
        /// Numeric id sent with the option-history entry. It is always set together with MenuName.
        /// </summary>
        private int lnUniqID = 0;
        private List<AppControls.tbllds> lstShortcutInfo = null;
        /// <summary>
        /// ListGrid and ListsheetNames are passed together to the Excel export; the grid and the
        /// sheet name at the same index belong together.
        /// </summary>
        private List<DevExpress.Xpf.Grid.GridControl> ListGrid = null;
        private List<string> ListsheetNames = null;
        /// <summary>
        /// Containers unpacked from a service result. Both the master-details handler and the
        /// export handler write to it and read fixed indices from it.
        /// </summary>
        private List<Model.ListContainer> mContainer = null;        
        private AppControls.SearchBox grdColumnGenerate = null;
        private SaveFileDialog objSFD = null;
        #endregion

        #region Initalize
        /// <summary>
        /// A null OptionTyp throws at the first Equals call. The catch then logs it, and the grid
        /// columns and button handlers are never set up.
        /// </summary>
        public RelFTDealMastExp(string OptionTyp)
        {
            try
            {                
                InitializeComponent();
                tcOptionTyp = OptionTyp;
                _CurrActionControl = navCrud;
                // The date field starts at today. Formatting to a dd/MM/yyyy string and parsing it
                // back leaves the time at midnight.
                dtxtTransactiondate.EditValue =
             DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy",
             new System.Globalization.CultureInfo("en-GB"));
                loService = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                loService.GetMasterDetailsCompleted +=
                 new EventHandler<UtilityServiceProxy.GetMasterDetailsCompletedEventArgs>(loService_GetMasterDetailsCompleted);
                // The firm list arrives asynchronously. ccboFirmnumber stays empty until
                // loService_GetMasterDetailsCompleted fills it.
                loService.GetMasterDetailsAsync(null);

                // For this option only the add/modify grid is used, so the deletion tab is hidden.
                if (OptionTyp.Equals("br_4qt12dtru2582"))
                    tbDeletion.Visibility = Visibility.Collapsed;

                // Columns are built before any data arrives, so the grids show the layout for the
                // chosen option even while empty.
                GridColumnGenerator();                
                ButtonFuncCall();
                // Focus is queued on the dispatcher, so it runs after the constructor has returned
                // and the dispatcher reaches it.
                AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    dtxtTransactiondate.Focus();

                }));
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion  

        #region Static Button
        /// <summary>
        /// Wires the navCrud buttons to this screen's handlers. Each delegate calls its handler and
        /// then returns true.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.ExportFunc = () => { ExportClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExportDataGrid(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows of the shortcut-key panel: the name goes in STr1, the key combination in
        /// STr2 and the description in STr3.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Export", STr2 = "Alt + R", STr3 = "Export Data" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Select Rows", STr2 = "Shift + Down Arrow", STr3 = "Select Grid Rows" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region Export File
        /// <summary>
        /// Collects firms, date and surveillance flags and starts the export call. The results come
        /// back in loService_getRelFTDelMastExportCompleted, which re-enables the buttons.
        /// </summary>
        private void ExportClick()
        {
            try
            {
                // The displayed date text goes through Helper.year4Dig before it is parsed as
                // dd/MM/yyyy. If parsing fails, the catch logs the error and re-enables both
                // buttons, and no call is made.
                DateTime ldrFromDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy",
           new System.Globalization.CultureInfo("en-GB"));

                // Old results are cleared first, so an Excel click while this export is pending
                // finds no grid with data.
                grdDeletion.ItemsSource = null;
                grdAddModify.ItemsSource = null;
                tcFirmstring = string.Empty; lcFirmcode = string.Empty;
                int lcnAutoSur = 0, lcnSur = 0;

                // With no firm selected nothing is sent, and the buttons are left as they were.
                if (ccboFirmnumber.SelectedItems.Count == 0)
                {
                    AppControls.MessageHelper.Show("Please Select Firm number to Retrieve Data");
                    return;
                }

                System.Collections.IList lcarySelectedItems = (System.Collections.IList)ccboFirmnumber.SelectedItems;
                // Each selected item is cast to GetFirmMaster, and its trimmed code is added with
                // a trailing comma; codes 10 and 20 give "10,20," before the trim below.
                for (int i = 0; i <= (lcarySelectedItems.Count - 1); i++)
                {
                    var itm = (Model.GetFirmMaster)lcarySelectedItems[i];
                    lcFirmcode = itm.CUSERFIRMCODE.ToString().Trim();
                    tcFirmstring = tcFirmstring + lcFirmcode + ",";
                }

                // Drops the final comma. The length check keeps Substring from running on an empty
                // string.
                if (tcFirmstring.Length > 0)
                    tcFirmstring = tcFirmstring.Substring(0, tcFirmstring.Length - 1);

                // Surveillance flags are worked out from the checked items. Both checked gives
                // auto=1, sur=1. None checked gives 0, 0. With one checked, SelectedIndex 0 (Auto
                // Surveillance) gives auto=1, sur=0, and any other index gives auto=0, sur=1.
                if (ccboSurveillance.SelectedItems.Count == 2)
                {
                    lcnAutoSur = 1;
                    lcnSur = 1;
                }
                else if (ccboSurveillance.SelectedItems.Count == 0)
                {
                    lcnAutoSur = 0;
                    lcnSur = 0;
                }
                else
                {
                    if (ccboSurveillance.SelectedIndex == 0)
                    {
                        lcnAutoSur = 1;
                        lcnSur = 0;
                    }
                    else
                    {
                        lcnAutoSur = 0;
                        lcnSur = 1;
                    }
                }

                tcFilepath = string.Empty;
                // The name carries the current day, month, four-digit year, hour, minute and
                // second, so exports started in different seconds get different names.
                tcFilename = "DealMastExp" + DateTime.Now.ToString("ddMMyyyyHHmmss") + ".txt";

                // Both buttons are disabled for as long as the call runs, so no second export or
                // Excel click starts before the result arrives.
                IsLoading = true;
                EnableDisableButtons(false, false);

                // A fresh client is made for each export; the completion handler is attached to
                // this instance only.
                loService = FenraTo.ServiceFactory.CreateUtilityServiceClient();
                myFlipper.StartTimer();
                IsLoading = true;

                loService.getRelFTDelMastExportCompleted +=
                      new EventHandler<UtilityServiceProxy.getRelFTDelMastExportCompletedEventArgs>(loService_getRelFTDelMastExportCompleted);
                // tcFilepath is sent empty. The file name, firm list, both flags and the option
                // string go along with the date.
                loService.getRelFTDelMastExportAsync(ldrFromDate, tcFilepath, tcFilename, tcFirmstring, lcnAutoSur, lcnSur, tcOptionTyp, null);

            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisableButtons(true, true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Switches the Export and Excel buttons on or off. It is called with false, false while a
        /// call runs and with true, true when the call ends or fails.
        /// </summary>
        private void EnableDisableButtons(bool Export, bool Excel)
        {
            navCrud.EnableButton(AppControls.ButtonType.Export, Export);
            navCrud.EnableButton(AppControls.ButtonType.ExportToExcel, Excel);
        }
        #endregion

        #region GridFunction
        /// <summary>
        /// Clears grdAddModify and rebuilds its columns from the pipe lists. The nth entry of each
        /// list describes the same column.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty; lcFieldName = string.Empty; lnColumnWidth = string.Empty;
                lcDataType = string.Empty; lcColumnVisible = string.Empty; lcColumnSummary = string.Empty;


                this.grdAddModify.Columns.Clear();
                grdColumnGenerate = new AppControls.SearchBox();
                // This option gets its own add/modify layout and no deletion columns, which
                // matches the hidden deletion tab.
                if (tcOptionTyp.Equals("br_4qt12dtru2582"))
                {
                    lcFieldHeader = "Ind Flag|Op. Date|FO Front Code|Dealer Name|CTCL Br. Code|Br. Code|Pincode|Pan No.|DOB.|Email|Tel.|Fax|Del. CTCL Ip Add.|NSE Cash|NSE Cli. Front Code|NSE Exc. User ID|BSE Cash|BSE Cl. Front Code|Bse Exc. User ID|NSE Fo.|NSE Fo. Front Code|NSE Fo. Exch. User Id.|NSE Cur Fo.|NSE Cur. Fo Front Code|NSE Fo. Exch. User Id|CALTATRA Fo|CALTATRA Fo. Front Code|CALTATRA Fo. Exch. User ID|NCDX Fo.|NCDX Fo. Front Code|NCDX Fo. Exch. User ID";
                    lcFieldName = "CINDFLAG|COPENINGDATE|CFOFRONTCODE|CDEALERNAME|CCTCLBRANCHCODE|BRCODE|NPINCODE|CPANNUMBER|CDATEOFBIRTH|CEMAIL|CTELE|CFAX|CDEALERCTCLIPADDRESS|CNSECASH|CNSECLIENTFRONTCODE|CNSEEXCHANGEUSERID|CBSECASH|CBSECLIENTFRONTCODE|CBSEEXCHANGEUSERID|CNSEFO|CNSEFOFRONTCODE|CNSEFOEXCHANGEUSERID|CNSECURFO|CNSECURFOFRONTCODE|CNSECURFOEXCHANGEUSERID|CMCXFO|CMCXFOFRONTCODE|CMCXFOEXCHANGEUSERID|CNCDXFO|CNCDXFOFRONTCODE|CNCDXFOEXCHANGEUSERID";
                    lnColumnWidth = "70|80|90|150|100|60|60|100|90|100|90|90|90|90|100|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    lcDataType = "C|D|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    // The last argument is passed empty for every grid built here.
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdAddModify, "");
                }
                else
                {
                    lcFieldHeader = "Ind Flag|FO Front Code|CTCL Branch Code|Dealer Name|Password|Category|Address 1|Address 2|Address 3|Pincode|Telephone #|Fax #|Email ID|Status|Reserved|Surflag|Sur On Off|Reserved Dealer|NSE CP Code|Filler 1|Filler 2|Filler 3|Filler 4|TRD Allowed|Client Valid|Span On Off|Der Part Code|CTCL IP Address|Max No Order|Basket Scrips|Alias Dealer|Family Name|EQ Flag|Der Flag|Comb Flag|BSE EQ Flag|NSE BSE COM Flag|NSE BSE EQ Flag|NSE Cash CTCL Branch ID|NSE Cash CTCL ID|Branch Name|NSE FO CTCL Branch ID|NSE FO CTCL ID|Admin Group Code|BSE Cash CTCL Branch ID|BSE Cash CTCL ID|Login Allowed|Part Type|Conn Mode|Net Net|IWIN|LITE|CALTATRA FO CTCL Branch ID|CALTATRA FO CTCL ID|NCDX FO CTCL Branch ID|NCDX FO CTCL ID|Product Type|Sel. Branch ID|Sel. CTCL ID|CALTATRA FO CTCL Branch ID|CALTATRA FO CTCL ID|BSED Branch ID |BSED CTCL ID|MCEFO CTCL Branch ID|MCE FO CTCL ID|CALTATRA Cash CTCL Branch ID|CALTATRA Cash CTCL ID|MCXF FO CTCL Branch ID|MXCF FO CTCL ID|DSE Branch ID|DSE CTCL ID|Market Data Allowed|CALTATRA SX CUR Part Code|CALTATRA EQ Part Code|CALTATRA FO Part Code|DSE Part Code|CALTATRA Part Code|NSEC Part Code|NSED FO CTCL Branch ID |NSEC FO CTCL ID";
                    lcFieldName = "CINDFLAG|CFOFRONTCODE|CCTCLBRANCHCODE|CDEALERNAME|CPASSWORD|NCATEGORY|CADDR1|CADDR2|CADDR3|NPINCODE|CTELE|CFAX|CEMAIL|CSTATUS|CRESERVED|CSURFLAG|CSURONOFF|CRESERVEDEALER|CNSECPCODE|CFILLER1|CFILLER2|CFILLER3|CFILLER4|CTRDALLOWED|CCLIENTVALID|CSPANONOFF|DERPARTCODE|CCTCLIPADDRESS|NMAXNOORDER|NBASKETSCRIPS|CALIASDEALER|CFAMILYNAME|EQFLAG|DERFLAG|COMBFLAG|BSEEQFLAG|NSEBSECOMBFLAG|NSEBSEEQFLAG|NSECASHCTCLBRANCHID|NSECASHCTCLID|CBRANCHNAME|NSEFOCTCLBRANCHID|NSEFOCTCLID|CADMINGROUPCODE|BSECASHCTCLBRANCHID|BSECASHCTCLID|CLOGINALLOWED|PARTTYPE|CONNMODE|NETNET|IWIN|LITE|MCXFOCTCLBRANCHID|MCXFOCTCLID|NCDXFOCTCLBRANCHID|NCDXFOCTCLID|PRODUCTTYPE|NSELBRANCHID|NSELCTCLID|MCXCFOCTCLBRANCHID|MCXCFOCTCLID|BSEDBRANCHID|BSEDCTCLID|NMCEFOCTCLBRANCHID|NMCEFOCTCLID|MCXCASHCTCLBRANCHID|MCXCASHCTCLID|MCXFFOCTCLBRANCHID|MCXFFOCTCLID|DSEBRANCHID|DSECTCLTID|MARKETDATAALLOWED|MCXSXCURPARTCODE|MCXEQPARTCODE|MCXFOPARTCODE|DSEPARTCODE|MCXPARTCODE|NSECPARTCODE|NSECFOCTCLBRANCHID|NSECFOCTCLID";
                    lnColumnWidth = "70|100|100|150|100|100|100|100|100|70|100|100|100|70|70|70|70|70|100|100|100|100|100|70|70|70|100|100|70|70|100|100|70|70|70|70|70|70|100|100|150|100|100|100|100|100|70|70|100|70|70|70|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|N|C|C|C|N|C|C|C|C|N|N|N|C|C|C|C|C|C|N|N|N|C|C|N|N|C|C|N|N|N|N|N|N|C|C|C|C|C|C|C|C|N|N|C|N|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdAddModify, "");


                    // The deletion grid is given columns only in this branch; under the other
                    // option it keeps its existing columns.
                    this.grdDeletion.Columns.Clear();
                    lcFieldHeader = "FO Front Code|CTCL Branch Code|CTCL IP Address";
                    lcFieldName = "CFOFRONTCODE|CCTCLBRANCHCODE|CCTLIPADDRESS";
                    lnColumnWidth = "120|120|120";
                    lcDataType = "C|C|C";
                    // The third column is passed as N in the visibility list, while the first two
                    // are Y.
                    lcColumnVisible = "Y|Y|N";
                    lcColumnSummary = "N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDeletion, "");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion        

        #region Export Data
        /// <summary>
        /// Logs an option-history entry, then writes every grid that currently has rows into one
        /// Excel workbook, with a header that describes the filters.
        /// </summary>
        public void ExportDataGrid()
        {
            try
            {
                mOptionHistory = FenraTo.ServiceFactory.CreateAddonServiceClient();
                // The menu text and id are chosen as a pair for each option. The history call is
                // not awaited, and its handler only detaches itself.
                if (tcOptionTyp.Equals("br_4qt12dtru2582"))
                {
                    MenuName = "Export Utility - Intellect Front End Files - Dealer Master Export - Excel Click";
                    lnUniqID = 2582;
                }
                else
                {
                    MenuName = "Export Utility - FT Front End Files - Dalvezo FT Dealer Master Export - Excel Click";
                    lnUniqID = 2168;
                }

                mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.OptionHistoryAsync("GeneralUtilities", MenuName, lnUniqID, null);
                lcFilter = string.Empty;

                // Follows the same flag rules as ExportClick, so the header states the Yes/No pair
                // that was sent, as long as the selection has not changed since the export.
                if (ccboSurveillance.SelectedItems.Count == 2)
                {
                    lcFilter = " Auto Surveillance On Off : Yes Surveillance On Off : Yes ";
                }
                else if (ccboSurveillance.SelectedItems.Count == 0)
                {
                    lcFilter = " Auto Surveillance On Off : No Surveillance On Off : No ";
                }
                else
                {
                    if (ccboSurveillance.SelectedIndex == 0)
                    {
                        lcFilter = " Auto Surveillance On Off : Yes Surveillance On Off : No ";
                    }
                    else
                    {
                        lcFilter = " Auto Surveillance On Off : No Surveillance On Off : Yes ";
                    }
                }

                ListGrid = new List<DevExpress.Xpf.Grid.GridControl>();
                ListsheetNames = new List<string>();
                // Only grids with a loaded source are exported, and each adds its sheet name at
                // the same time so both lists stay aligned. When neither grid has data, both lists
                // are empty.
                if (grdAddModify.ItemsSource != null)
                {
                    ListGrid.Add(grdAddModify);
                    ListsheetNames.Add("AddModify");
                }

                if (grdDeletion.ItemsSource != null)
                {
                    ListGrid.Add(grdDeletion);
                    ListsheetNames.Add("Deletion");
                }

                // The header is read from the controls as they are now, not from the values used
                // in the last export call.
                strReoprtHeader = string.Format("FT Dealer Master Export for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                strReoprtHeader += string.Format("Transaction Date : {0}  ", dtxtTransactiondate.DateTime.ToString("dd/MM/yyyy"));
                strReoprtHeader += string.Format("Firm Number : {0}  ", ccboFirmnumber.EditValue);
                // lcFilter goes through string.Format with no arguments, so it is appended
                // unchanged as long as it holds no braces.
                strReoprtHeader += string.Format(lcFilter, new object[0]);

                // CFOFRONTCODE and CCTCLBRANCHCODE are paired with Cyan and Yellow by their
                // position in the two pipe lists.
                TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "FTDelMastExp", ListsheetNames, strReoprtHeader,
                    CurrentCompany.Telnofen, "CFOFRONTCODE|CCTCLBRANCHCODE", "Cyan|Yellow", AppResources.XLVersion);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region KeyDown
        /// <summary>
        /// Space opens the firm drop-down, so the user can pick firms from the keyboard.
        /// </summary>
        void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }

        /// <summary>
        /// Space opens the surveillance drop-down in the same way.
        /// </summary>
        void ccboSurveillance_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ccboSurveillance.ShowPopup();
            }
        }
        #endregion

        #region EventSection
        //Option History
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches from the client whose call has completed; the result is not otherwise used.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        //Export Click
        private void loService_getRelFTDelMastExportCompleted(object sender,
            UtilityServiceProxy.getRelFTDelMastExportCompletedEventArgs e)
        {
            // The busy flag, buttons and timer are reset before the result is checked, so the
            // screen is released even when the call fails.
            IsLoading = false;
            EnableDisableButtons(true, true);
            myFlipper.StopTimer();
            // Detaches from this client, so the handler runs once per export.
            loService.getRelFTDelMastExportCompleted -=
                new EventHandler<UtilityServiceProxy.getRelFTDelMastExportCompletedEventArgs>(loService_getRelFTDelMastExportCompleted);
            mContainer = null;

            // ErrorHandle runs first, and the result is unpacked into mContainer only when it
            // passes. Index 0 holds the add/modify rows, index 1 the file bytes and index 2 the
            // deletion rows.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mContainer))
            {
                byte[] byteResult = mContainer[1].ListItem;

                grdAddModify.ItemsSource = DeCompressor.Execute<List<Model.tblAddModification>>(mContainer[0].ListItem, "");
                grdDeletion.ItemsSource = DeCompressor.Execute<List<Model.tblDeletion>>(mContainer[2].ListItem, "");

                // The grids are filled before this check, so rows can show even when no file bytes
                // came back.
                if (byteResult != null)
                {
                    var ldrResult = AppControls.MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", AppControls.MsgBoxBtnType.Ok);
                    if (ldrResult == AppControls.ErrorWindow.Result.Yes)
                    {
                        try
                        {

                            // The bytes are offered as a zip file with a new GUID in the default
                            // name, so each save proposes a different name.
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.zip";
                            objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            objSFD.DefaultFileName = "RelDealerMapping" + Guid.NewGuid().ToString() + ".zip";
                            objSFD.FilterIndex = 1;
                            System.IO.BinaryWriter writer;
                            // If the dialog is cancelled, nothing is written.
                            if (objSFD.ShowDialog() == true)
                            {

                                // OpenFile gives the stream for the chosen path. All bytes are
                                // written in one call, and the writer is closed right after.
                                writer = new System.IO.BinaryWriter(objSFD.OpenFile());
                                writer.Write(byteResult);
                                writer.Close();
                                var ldres = AppControls.MessageHelper.Show("Files saved successfully", "Saved Completed", AppControls.MsgBoxBtnType.OkCancel);
                                // Choosing Cancel on this message opens the saved zip through
                                // DeCompressor.UnZipFileOpen, while OK just closes it.
                                if (ldres == AppControls.ErrorWindow.Result.Cancel)
                                    DeCompressor.UnZipFileOpen((objSFD.FileName));
                            }

                        }
                        catch (Exception ex)
                        {
                            // Save errors are shown to the user rather than written to the error
                            // log.
                            AppControls.MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
                else
                    AppControls.MessageHelper.Show("File do not have any record");
            }
        }

        /// <summary>
        /// Fills the firm drop-down. The handler is removed first, so it runs only for this
        /// request.
        /// </summary>
        private void loService_GetMasterDetailsCompleted(object sender,
            UtilityServiceProxy.GetMasterDetailsCompletedEventArgs e)
        {
            loService.GetMasterDetailsCompleted -= new EventHandler<UtilityServiceProxy.GetMasterDetailsCompletedEventArgs>(loService_GetMasterDetailsCompleted);
            mContainer = new List<Model.ListContainer>();

            // This Execute overload also takes the call's error. When it returns false, the firm
            // list stays empty.
            if (DeCompressor.Execute(e.Result, e.Error,out mContainer))
            {
                List<Model.GetFirmMaster> UserFirms = DeCompressor.Execute<List<Model.GetFirmMaster>>(mContainer[1].ListItem, "");
                // The current company's own firm number is left out of the choices.
                List<Model.GetFirmMaster> stateList = UserFirms.Where(x => x.CUSERFIRMCODE != CurrentCompany.Firmnumber).ToList();
                ccboFirmnumber.ItemsSource = stateList;

            }
        }
        #endregion

        #region Dispose
        /// <summary>
        /// The title depends on the option. Because it is declared new, it is used only when called
        /// through this type and not through the base class.
        /// </summary>
        public new string GetTitle()
        {
            if (tcOptionTyp.Equals("br_4qt12dtru2582"))
                return "Dealer Master Export";
            else
                return "FT Dealer Master Export";
        }

        /// <summary>
        /// The firm combo is the default focus target, while the constructor separately queues
        /// focus on the date field.
        /// </summary>
        public new System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ccboFirmnumber; }
        }

        /// <summary>
        /// Aborts the service clients and detaches their handlers, so a late completion cannot
        /// touch the controls. It then drops references to data and controls, after which the
        /// control cannot be used again.
        /// </summary>
        new public void Dispose()
        {
            if (loService != null)
            {
                loService.Abort();
                loService.getRelFTDelMastExportCompleted -=
                      new EventHandler<UtilityServiceProxy.getRelFTDelMastExportCompletedEventArgs>(loService_getRelFTDelMastExportCompleted);
                loService.GetMasterDetailsCompleted -=
                 new EventHandler<UtilityServiceProxy.GetMasterDetailsCompletedEventArgs>(loService_GetMasterDetailsCompleted);

                loService = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            tcOptionTyp = null; tcFirmstring = null; lcFirmcode = null; tcFilepath = null; tcFilename = null;
            lcFieldHeader = null; lcFieldName = null; lnColumnWidth = null; lcDataType = null; lcColumnVisible = null;
            lcColumnSummary = null; lcFilter = null; strReoprtHeader = null;
            lstShortcutInfo = null; ListGrid = null; ListsheetNames = null;
            mContainer = null;
            // The item sources are cleared before the control fields are set to null, because
            // those fields are the only way to reach the controls.
            ccboFirmnumber.ItemsSource = null;
            ccboSurveillance.ItemsSource = null;
            grdAddModify.ItemsSource = null;
            grdDeletion.ItemsSource = null;
            ccboFirmnumber.KeyDown -= new KeyEventHandler(ccboFirmnumber_KeyDown);
            ccboSurveillance.KeyDown -= new KeyEventHandler(ccboSurveillance_KeyDown);
            grdColumnGenerate = null; objSFD = null;

            // Named elements are set to null last. Any code that reaches them after Dispose gets
            // null.
            this.LayoutRoot = null;
            this.lyoutTop = null;
            this.lblFirmnumber = null;
            this.ccboFirmnumber = null;
            this.lblTransactionDate = null;
            this.dtxtTransactiondate = null;
            this.lblSurveillance = null;
            this.ccboSurveillance = null;
            this.navCrud = null;
            this._CurrActionControl = null;
            this.layoutFlip = null;
            this.lyoutGrid = null;
            this.tbIntroducerMISRpt = null;
            this.tbAddModify = null;
            this.grdAddModify = null;
            this.grvwAddModify = null;
            this.tbDeletion = null;
            this.grdDeletion = null;
            this.grvwDeletion = null;
            this.Content = null;
            this.DataContext = null;
        }
        #endregion
    }
}
