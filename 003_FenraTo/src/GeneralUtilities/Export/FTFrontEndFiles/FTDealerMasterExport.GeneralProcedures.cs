/*
 * Sets up the dealer master export screen's inputs and grid according to the export option held in
 * _ReportData.COPTION. Check-box handlers write flags such as NMODIFIEDDATA, NENTIREFIRM,
 * NENTIREDEALERCODE and the client start code into _ReportData, and switch the inputs that depend
 * on them on or off. GridColumnGenerator picks a column layout for the option and builds the grid
 * from it. LoadMasters and CheckRole only start asynchronous service calls, and named completion
 * handlers receive the results later. ExcelClick exports the rows shown in the grid with a header
 * built from the company year and the two date inputs. Most branches compare COPTION with literal
 * codes, so a new option has to be added to each list that should include it.
 */
#region NameSpaces
using System;
using System.Data.SqlClient;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Xml.Serialization;
using System.ServiceModel;
using System.Reflection;
using System.Diagnostics;
using AppControls;
using FenraTo.DayToDayProxy;

using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.UtilityServiceProxy;
using TalteTra;
using FenraTo;
#endregion Namespaces


namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    public partial class FTDealerMasterExport : BaseControl, IBaseControl
    {       
        #region gerneral procedures

        /// <summary>
        /// Sets the selection inputs to p_Opt as a group, but an input behind an "entire" check box
        /// only follows p_Opt when that box leaves it needed. The client and time-selection group
        /// is skipped for two option codes. Any exception is logged and not rethrown, so a failure
        /// partway through can leave some inputs changed and others not.
        /// </summary>
        private void EnableDisable(Boolean p_Opt)
        {
            try
            {
                nchkEntireFirmnumber.IsEnabled = p_Opt;

                // IsChecked is a nullable bool, so only an explicit false enables the firm combo.
                // Both true and null take the else branch and select every firm.
                if (nchkEntireFirmnumber.IsChecked == false)

                    ccboFirmnumber.IsEnabled = p_Opt;
                else
                    ccboFirmnumber.SelectAll();

                // For the two listed option codes the client and time inputs keep whatever state
                // they already have.
                if (_ReportData.COPTION != "brOmnesys1863" && _ReportData.COPTION != "brNOWFrontEn2454")
                {
                    nchkEntireClients.IsEnabled = p_Opt;

                    if (nchkEntireClients.IsChecked == false)
                        ctxtstartclientcode.IsEnabled = p_Opt;

                    nchkTimeSelection.IsEnabled = p_Opt;

                    // The date inputs follow p_Opt only while time selection is checked. Otherwise
                    // they keep their current enabled state.
                    if (nchkTimeSelection.IsChecked == true)
                    {
                        dtxtStartdate.IsEnabled = p_Opt;
                        dtxtEnddate.IsEnabled = p_Opt;
                    }
                }

                // These inputs follow p_Opt for every option, whatever any check box says.
                ccboExportcriteria.IsEnabled = p_Opt;
                dtxtTransactionDate.IsEnabled = p_Opt;
                cboExchangeBooktype.IsEnabled = p_Opt;
                ccboExportdatafor.IsEnabled = p_Opt;
                cboSelectionCriteria.IsEnabled = p_Opt;
                cboSeleCrit.IsEnabled = p_Opt;
            }
            catch (Exception exp)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Only the Print button of the navigation bar is affected.
        /// </summary>
        private void EnableDisableButtons(bool p_Opt)
        {
            navCrud.EnableButton(ButtonType.Print, p_Opt);
        }

        /// <summary>
        /// Rebuilds the grid's columns from six parallel pipe-delimited strings chosen by COPTION.
        /// Position i in each string describes the same column, so all six strings in a branch must
        /// have the same number of entries. For example, in the final branch the twelfth entries
        /// pair the header "Client Type" with field NCLIENTTYPE, width 100, type N, visible Y and
        /// summary N. Errors are logged and swallowed, which leaves the grid with no columns if the
        /// failure comes after the clear.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Columns from an earlier call are removed first, and a new SearchBox is created,
                // so each call starts from an empty grid.
                grdDelMastExport.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                
                if (_ReportData.COPTION == "brAsianCERCF1408")
                {
                    // This layout has 27 columns. Pairing is by position, so the header
                    // "Settlement" maps to NVALLAN (type N) and "Transaction Date" maps to
                    // DDTOFTRAN (type D). Adding a column means inserting an entry at the same
                    // position in all six strings.
                    lcFieldHeader = "Client Code|Client Name|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Scrip Code|Scrip Name|Exchange|BookType|Booktype Code|Settlement|Transaction Date|Scrip Download Code|Operation|Purch Qty|Purch Value|Sales Qty|Sales Value|Net Qty|Net Value|Market Rate";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|DDTOFTRAN|CSCRIPDOWNLOADCODE|COPERATION|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NNETQTY|NNETVALUE|NMARKETRATE";
                    lnColumnWidth = "100|220|100|100|100|100|100|100|100|100|100|100|150|100|120|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|D|C|C|N2|N2|N2|N2|N2|N2|N2";
                    // Columns flagged N here are still generated and bound but are not shown. In
                    // this layout the terminal, family and hierarchy codes are hidden.
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (_ReportData.COPTION == "brTradeLABSF2966")
                {
                    // All 22 columns of this layout are character typed, visible and without
                    // summaries.
                    lcFieldHeader = "Account ID|Account Name|Client Code|Family|Branch|Termcode|Dealer|Client Address|Client Corr Address|Res Phone No|Tel.|Email ID|DP ID|DP Code|POA|Exch|City|State|Gender|PAN No|Brance|DOB";
                    lcFieldName = "CACCOUNTID|CACCOUNTNAME|CCLIENTCODE|CFAMILYCODE|CBRANCHID|CTERMCODE|CDEALERID|CCLIENTADDRESS|CCLIENTCORRADDRESS|CRESPHONENO|CTELEPHONE|CEMAILID|CDPID|CDPCODE|CPOWEROFATTORNEY|CEXCHANGE|CCITY|CSTATE|CGENDER|CPANNO|CBRCODE|DDATEOFBIRTH";
                    lnColumnWidth = "100|150|100|80|80|80|80|150|150|80|80|150|80|80|70|60|80|80|60|100|80|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (_ReportData.COPTION == "brOmnesys1751")
                {
                    // Numeric type is applied to the product code and the five figure columns. The
                    // remaining ten columns are character typed.
                    lcFieldHeader = "Client Code|Client Name|Product Code|Family|Termcode|SUB Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Net Figure|OSSALES|Trading NET Figure|FO Margin Net Figure|Cash Margin Net Figure|Asian Segment Account";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NNETFIGURE|NOSSALES|NTRADINGNETFIGURE|NFOMARGINNETFIGURE|NCASHMARGINNETFIGURE|CASIANSEGMENTACCOUNT";
                    lnColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|N|C|C|C|C|C|C|C|N|N|N|N|N|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }


                else if (_ReportData.COPTION == "brOmnesys1617")
                {
                    // QUANTITY is typed C here, and only NVALFACTOR carries a numeric type.
                    lcFieldHeader = "Client Code|Client Name|ISIN Code|Term Code|Family|Term Code1|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Margin Account|Quantity|Val Factor";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CISINCODE|CTERMCODE|CFAMILY|CTERMCODE1|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CMARGINACCOUNT|QUANTITY|NVALFACTOR";
                    lnColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|N";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (_ReportData.COPTION == "brOmnesys1892")
                {
                    lcFieldHeader = "Client Code|Client Name|Term Code|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Product Code|Led Bal";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|NLEDBAL";
                    lnColumnWidth = "100|200|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|N|N";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (_ReportData.COPTION == "brNOWFrontEn2610")
                {
                    // This is the only layout with Y summary flags. They are set on the five
                    // figure columns, from Net Figure through Cash Margin Figure.
                    lcFieldHeader = "Client Code|Client Name|Family|Term Code|Sub Family|Dealer Code|Product Code|Team Leader|Intro. Code|Rel. Code|Net Figure|OS Sales|Trad. Figure|FO Margin Net Figure|Cash Margin Figure|Asian Seg. Account";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|NPRODUCTCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NNETFIGURE|NOSSALES|NTRADINGNETFIGURE|NFOMARGINNETFIGURE|NCASHMARGINNETFIGURE|CASIANSEGMENTACCOUNT";
                    lnColumnWidth = "95|150|90|90|90|90|90|90|90|90|90|90|90|100|100|100";
                    lcDataType = "C|C|C|C|C|C||C|C|C|N2|N2|N2|N2|N2|C";
                    lcColumnVisible = "Y|Y|Y|Y|N|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N";
                }
                else if (_ReportData.COPTION == "brOmnesys2730")
                {
                    // Here the field names are assigned before the headers. The order of the
                    // assignments does not matter, because nothing reads the strings until the
                    // Generate call.
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSEGMENT|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|CCATEGORY|NFINALBALANCE|NFORTHDRCR";
                    lcFieldHeader = "Client Code|Client Name|Segment|Branch Code|Family|Sub Family|Sub Code|Terminal Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Category|Final Balance|Forth Dr/Cr";
                    lnColumnWidth = "90|200|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                else if (_ReportData.COPTION == "brOmnesys2746")
                {
                    // Same as the previous layout, with one extra column, cChildlevelcategory,
                    // inserted after Category at the same position in all six strings.
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSEGMENT|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|CCATEGORY|cChildlevelcategory|NFINALBALANCE|NFORTHDRCR";
                    lcFieldHeader = "Client Code|Client Name|Segment|Branch Code|Family|Sub Family|Sub Code|Terminal Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Category|Child Level category|Final Balance|Forth Dr/Cr";
                    lnColumnWidth = "90|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                else if (_ReportData.COPTION == "brOmnesys2747" || _ReportData.COPTION == "brOmnesys2748")
                {
                    // These two option codes share one layout of 18 columns, and its last four
                    // limit columns are numeric.
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSEGMENT|CBRCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|cAlllevelcategory|cUserlevelcategory|nExposurelimit|nTurnoverlimit|nGrossexposurederlimit|nCombinedlimit";
                    lcFieldHeader = "Client Code|Client Name|Segment|Branch Code|Family|Sub Family|Sub Code|Terminal Code|Dealer Code|Introducer Code|Team Leader|Relationship Code|Category|User Level  category|Exposure Limit|Turnover Limit|GrossExposureder Limit|Combined Limit";
                    lnColumnWidth = "90|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (_ReportData.COPTION == "brOmnesys2749")
                {
                    // A five-column layout for this option, with every column visible and no
                    // summaries.
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CSUBCODE|CBRCODE";
                    lcFieldHeader = "Client Code|Client Name|Terminal Code|Old Branch Code|New Branch Code";
                    lnColumnWidth = "150|200|150|150|150";
                    lcDataType = "C|C|C|C|C";
                    lcColumnVisible = "Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N";
                }
                else
                {
                    // Every option not matched above falls through to this layout, including the
                    // options that LoadMasters fetches data for.
                    lcFieldHeader = "Terminal Code|Client Name|Institute|FII|WareHousing|Internet Trading Client|Front Code|FO Front Code|Cur FO Front Code|CTCL Branch Code|CTCL IP Address|Client Type";
                    lcFieldName = "CTERMCODE|CCLIENTNAME|CINSTITUTE|CFII|CWAREHOUSING|CINTERNETTRADINGCLIENT|CFRONTCODE|CFOFRONTCODE|CCURFOFRONTCODE|CCTCLBRANCHCODE|CCTCLIPADDRESS|NCLIENTTYPE";
                    lnColumnWidth = "100|200|70|50|100|150|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // The argument order is header, field name, visible, width, data type, summary.
                // This differs from the order of the assignments above, so take care that the
                // visible and width strings are not swapped.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport, "", false, "", "");
            }

            catch (Exception exp)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only the listed options fetch dealer masters. Each call creates a new utility service
        /// client and attaches the completion handler to that client. There is no error handling
        /// here, so a failure creating the client reaches the caller.
        /// </summary>
        private void LoadMasters() 
        {   
            if (_ReportData.COPTION == "brAsianCERCF1279" || _ReportData.COPTION == "brAsianCERCF2003" || _ReportData.COPTION == "brAsianCERCF1684" || _ReportData.COPTION == "brMoneyMaker2527" || _ReportData.COPTION == "brBOLTWebFro2502" || _ReportData.COPTION == "br_4qt12dtru2580" || _ReportData.COPTION == "brOmnesys1751" || _ReportData.COPTION == "brNOWFrontEn2610" || _ReportData.COPTION == "brexrupee2824")
            {
                loService = ServiceFactory.CreateUtilityServiceClient();
                loService.GetFTDealerMastersCompleted += new EventHandler<UtilityServiceProxy.GetFTDealerMastersCompletedEventArgs>(loService_GetFTDealerMastersCompleted);
                // Returns immediately. The result arrives later in
                // loService_GetFTDealerMastersCompleted, and null is passed as the user state.
                loService.GetFTDealerMastersAsync(null);
            }
        }

        /// <summary>
        /// The role check is skipped entirely for the user id "LDBO". Any other user sends
        /// strRoleName as both arguments, and the result is handled in
        /// locontract_RoleCheckCompleted.
        /// </summary>
        public void CheckRole()
        {
            if (CurrentUser.Userid != "LDBO")
            {
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract.RoleCheckAsync(strRoleName, strRoleName, null);
            }
        }

        /// <summary>
        /// Toggles a different set of inputs from EnableDisable. ccboExportcriteria and cboSeleCrit
        /// appear in both methods, so whichever method runs last decides their state.
        /// </summary>
        private void EnableDisableControls(bool optVal)
        {
            chkeditModifiedData.IsEnabled = optVal;
            spinClientCategory.IsEnabled = optVal;
            spinClientProfile.IsEnabled = optVal;
            spinClientPrefix.IsEnabled = optVal;
            cboVersionControl.IsEnabled = optVal;
            ccboExportcriteria.IsEnabled = optVal;
            rdobtnBranchRegionCriteria.IsEnabled = optVal;
            rdoRegion.IsEnabled = optVal;
            cbofmlyIDSelection.IsEnabled = optVal;
            lytMarketWatch.IsEnabled = optVal;
            spinFamilyAcnt.IsEnabled = optVal;
            cboProductClassification.IsEnabled = optVal;
            cboSegment.IsEnabled = optVal;
            cboSeleCrit.IsEnabled = optVal;
            spinClientCustId.IsEnabled = optVal;
        }

        /// <summary>
        /// An nEntireExchange value of 1 selects every exchange and locks the combo. Any other
        /// value, zero included, clears the selection with index -1 and unlocks the combo for a
        /// manual choice.
        /// </summary>
        private void SetExchangeStatus()
        {
            if (_ReportData.nEntireExchange == 1)
            {
                cboEntireExchange.SelectAllItems();
                cboEntireExchange.IsEnabled = false;
            }
            else
            {
                cboEntireExchange.SelectedIndex = -1;
                cboEntireExchange.IsEnabled = true;
            }
        }
        private void EnableDisableBranch()
        {
            {
                // Reading .Value requires the check box to hold true or false. An indeterminate
                // (null) state would throw here.
                if (nchkEntireBranch.IsChecked.Value)
                {
                    txtBranchcode.IsEnabled = false;
                }
                else
                {
                    txtBranchcode.IsEnabled = true;
                }
            }
        }

        /// <summary>
        /// Exports only when the grid shows at least one row. IsLoading is raised for the duration
        /// of the export, and the empty case also resets it before telling the user that no data
        /// exists.
        /// </summary>
        private void ExcelClick()
        {
            if (grdDelMastExport.VisibleRowCount > 0)
            {
                this.IsLoading = true;
                // The header is built from two parts. The first part ends in "|" and the second
                // carries the start and end dates in dd/MM/yyyy form, the version control text,
                // and Yes or No for Ignore Provider.
                strReoprtHeader = string.Format("Client Risk Limits for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                this.strReoprtHeader = strReoprtHeader + string.Format("Todays Date : {0}    T+2 Date : {1}     Version Control : {2}  Ignore Provider : {3} ", dtxtStartdate.DateTime.ToString("dd/MM/yyyy"), dtxtEnddate.DateTime.ToString("dd/MM/yyyy"), cboVersionControl.Text, (chkIgnoreProvider.IsChecked == true ? "Yes" : "No"));
                lcStr = ExportToExcel.ExportDataGrid(grdDelMastExport, "ClRiskLimits", "ClRiskLimits", strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);

                // ExportDataGrid's returned text is shown to the user only when it is not blank.
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done");
                }
                this.IsLoading = false;
            }
            else
            {
                this.IsLoading = false;
                MessageHelper.Show("Data does not Exist");
            }
        }

        #endregion

        /// <summary>
        /// Modified-data selection and time selection are kept mutually exclusive. For three option
        /// codes time selection is allowed to stay checked as well. The date inputs are enabled
        /// except for two option codes, and NMODIFIEDDATA is set to 1 whatever the option is.
        /// </summary>
        private void chkeditModifiedData_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkTimeSelection.IsChecked == true)
            {
                if (_ReportData.COPTION != "brOmnesys1601" && _ReportData.COPTION != "brOmnesys1861" && _ReportData.COPTION != "brexrupee2826")
                nchkTimeSelection.IsChecked = false;
            }

            // For these two option codes the dates stay as they are, matching the same exception
            // in nchkTimeSelection_Checked.
            if (_ReportData.COPTION != "brAsianCERCF1277" && _ReportData.COPTION != "brAsianCERCF1475")
            {
                dtxtStartdate.IsEnabled = true;
                dtxtEnddate.IsEnabled = true;
            }           
            _ReportData.NMODIFIEDDATA = 1;
        }

        /// <summary>
        /// The flag is cleared first. Then the date inputs are locked for the listed options only,
        /// and any other option keeps its dates as they were.
        /// </summary>
        private void chkeditModifiedData_Unchecked(object sender, RoutedEventArgs e)
        {
            _ReportData.NMODIFIEDDATA = 0;
            if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brNOWFrontEn2452"
                || _ReportData.COPTION == "brOmnesys1865" || _ReportData.COPTION == "brNOWFrontEn2455"
                || _ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445"
                || _ReportData.COPTION == "brOmnesys1599" || _ReportData.COPTION == "brNOWFrontEn2447"
                || _ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys2546"|| _ReportData.COPTION == "brNOWFrontEn2449"
                || _ReportData.COPTION == "brAsianCERCF1537" || _ReportData.COPTION == "brAsianCERCF1771"
                || _ReportData.COPTION == "brMoneyMaker2522"
                || _ReportData.COPTION == "brMoneyMaker2523"
                || _ReportData.COPTION == "brBOLTWebFro2496"
                || _ReportData.COPTION == "brBOLTWebFro2497"
                || _ReportData.COPTION == "brMoneyMaker2527"
                || _ReportData.COPTION == "brBOLTWebFro2502"
                || _ReportData.COPTION == "brOmnesys2730"
                || _ReportData.COPTION == "brOmnesys2747"
                || _ReportData.COPTION == "brOmnesys2748"
                || _ReportData.COPTION == "brOmnesys2749"
                || _ReportData.COPTION == "brexrupee2824"
                || _ReportData.COPTION == "brexrupee2826"
                || _ReportData.COPTION == "brexrupee2830")
            {
                dtxtStartdate.IsEnabled = false;
                dtxtEnddate.IsEnabled = false;
            }
        }


        /// <summary>
        /// Keeps the check box that raised the event in nchkModifiedData, then makes it visible for
        /// the listed options. For other options its visibility is left as the markup set it.
        /// </summary>
        private void chkeditModifiedData_Loaded(object sender, RoutedEventArgs e)
        {
            nchkModifiedData = (CheckEdit)sender;
            if (_ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445"
                || _ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys2546"|| _ReportData.COPTION == "brNOWFrontEn2449"
                    || _ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brBOLTWebFro2496" || _ReportData.COPTION == "brexrupee2830")
            {
                nchkModifiedData.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Keeps the dealer check box that raised the event in nchkDealerSelection and checks it
        /// when it loads, so the screen starts with the dealer check box checked.
        /// </summary>
        private void nchkDealerCodeTemplt_Loaded(object sender, RoutedEventArgs e)
        {
            nchkDealerSelection = (CheckEdit)sender;
            nchkDealerSelection.IsChecked = true;
           
        }
        /// <summary>
        /// The cast expects a non-null bool in NewValue. True means all dealer codes: it sets
        /// NENTIREDEALERCODE to 1 and locks the from and to dealer code boxes. False sets the flag
        /// to 0 and unlocks them for a range.
        /// </summary>
        private void nchkDealerCodeTemplt_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if ((Boolean)e.NewValue == true)
            {
                _ReportData.NENTIREDEALERCODE = 1;
                txtFromDealerCode.IsEnabled = false;
                txttoDealerCode.IsEnabled = false;
            }
            else if ((Boolean)e.NewValue == false)
            {
                _ReportData.NENTIREDEALERCODE = 0;
                txtFromDealerCode.IsEnabled = true;
                txttoDealerCode.IsEnabled = true;
            }
        }
        #region Firm Selection
        private void ccboFirmnumber_KeyDown(object sender, KeyEventArgs e)
        {
            // The Space key opens the firm drop-down, so a firm can be chosen without the mouse.
            if (e.Key == Key.Space)
            {
                ccboFirmnumber.ShowPopup();
            }
        }

        /// <summary>
        /// Choosing entire firm sets NENTIREFIRM to 1 and clears any CFIRMFILTER left from an
        /// earlier choice. The text is cleared before every item is selected, so the combo ends up
        /// with all firms selected.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == true)
            {
                ccboFirmnumber.IsEnabled = false;
                _ReportData.NENTIREFIRM = 1;
                _ReportData.CFIRMFILTER = string.Empty;
                ccboFirmnumber.Text = string.Empty;
                ccboFirmnumber.SelectAllItems();
            }
        }

        /// <summary>
        /// Unlocks the combo with empty text and sets NENTIREFIRM to 0. CFIRMFILTER is not changed
        /// here.
        /// </summary>
        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                ccboFirmnumber.IsEnabled = true;
                 ccboFirmnumber.Text = string.Empty;
                _ReportData.NENTIREFIRM = 0;
            }
        }
        #endregion

        #region Client Selection
        /// <summary>
        /// Choosing all clients clears _ReportData.CSTARTDEALERCODE and the client code box, then
        /// disables the box. For the listed options the box also stops being required, so
        /// validation no longer asks for a code.
        /// </summary>
        private void nchkEntireClients_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireClients.IsChecked == true)
            {
                _ReportData.CSTARTDEALERCODE = string.Empty;
                ctxtstartclientcode.Text = string.Empty;
                ctxtstartclientcode.IsEnabled = false;
                if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brNOWFrontEn2452"
                               || _ReportData.COPTION == "brOmnesys1863" || _ReportData.COPTION == "brNOWFrontEn2454"
                || _ReportData.COPTION == "brOmnesys1865" || _ReportData.COPTION == "brNOWFrontEn2455"
                || _ReportData.COPTION == "brOmnesys1599" || _ReportData.COPTION == "brNOWFrontEn2447"
                || _ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445"
                || _ReportData.COPTION == "brAsianCERCF1277" || _ReportData.COPTION == "brAsianCERCF1279"
                || _ReportData.COPTION == "brAsianCERCF1423" || _ReportData.COPTION == "brAsianCERCF1408"
                || _ReportData.COPTION == "brAsianCERCF1475" || _ReportData.COPTION == "brAsianCERCF1537"
                || _ReportData.COPTION == "brAsianCERCF1579" || _ReportData.COPTION == "brAsianCERCF2003" || _ReportData.COPTION == "brAsianCERCF1771"
                || _ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brMoneyMaker2523" || _ReportData.COPTION == "brBOLTWebFro2496"
                || _ReportData.COPTION == "brBOLTWebFro2497" || _ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brexrupee2826" || _ReportData.COPTION == "brexrupee2830")
                {
                    MyControlManager.SetIsRequired(ctxtstartclientcode, false);
                }
            }
        }

        /// <summary>
        /// Reverses nchkEntireClients_Checked. For the same list of options the client code becomes
        /// required and receives focus. The two option lists are identical and must be kept in
        /// step.
        /// </summary>
        private void nchkEntireClients_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireClients.IsChecked == false)
            {
                ctxtstartclientcode.IsEnabled = true;
                if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brNOWFrontEn2452"
                               || _ReportData.COPTION == "brOmnesys1863" || _ReportData.COPTION == "brNOWFrontEn2454"
                    || _ReportData.COPTION == "brOmnesys1865" || _ReportData.COPTION == "brNOWFrontEn2455"
                    || _ReportData.COPTION == "brOmnesys1599" || _ReportData.COPTION == "brNOWFrontEn2447"
                    || _ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445"
                || _ReportData.COPTION == "brAsianCERCF1277" || _ReportData.COPTION == "brAsianCERCF1279"
                || _ReportData.COPTION == "brAsianCERCF1423" || _ReportData.COPTION == "brAsianCERCF1408"
                || _ReportData.COPTION == "brAsianCERCF1475" || _ReportData.COPTION == "brAsianCERCF1537"
                || _ReportData.COPTION == "brAsianCERCF1579" || _ReportData.COPTION == "brAsianCERCF2003" || _ReportData.COPTION == "brAsianCERCF1771"
                || _ReportData.COPTION == "brMoneyMaker2522" || _ReportData.COPTION == "brMoneyMaker2523" || _ReportData.COPTION == "brBOLTWebFro2496"
                || _ReportData.COPTION == "brBOLTWebFro2497" || _ReportData.COPTION == "brOmnesys2730" || _ReportData.COPTION == "brexrupee2826" || _ReportData.COPTION == "brexrupee2830")
                {
                    MyControlManager.SetIsRequired(ctxtstartclientcode, true);
                    ctxtstartclientcode.Focus();
                }
            }
        }

        /// <summary>
        /// Checking time selection clears modified data, except for the same three option codes
        /// that chkeditModifiedData_Checked exempts. It then enables both dates unless the option
        /// is one of the two excluded codes. No _ReportData flag is written here.
        /// </summary>
        private void nchkTimeSelection_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkTimeSelection.IsChecked == true)
            {
                if (chkeditModifiedData.IsChecked == true)
                {
                    if (_ReportData.COPTION != "brOmnesys1601" && _ReportData.COPTION != "brOmnesys1861" && _ReportData.COPTION != "brexrupee2826")
                    chkeditModifiedData.IsChecked = false;
                }

                if (_ReportData.COPTION != "brAsianCERCF1277" && _ReportData.COPTION != "brAsianCERCF1475")
                {
                    dtxtStartdate.IsEnabled = true;
                    dtxtEnddate.IsEnabled = true;
                }
            }
        }

        #endregion


    }
}
