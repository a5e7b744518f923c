/*
 * Handles the end of the BTST details service call, maps the screen's option code to a window
 * title, names the default focus control, and tears the screen down. The completion handler
 * restores the UI first, then reads the result. Index 1 of the result is unpacked into list
 * containers for the grid. Index 0 carries a zip name and stream that the user may save to disk.
 * Dispose aborts each of the three service proxies before detaching its completion handlers, then
 * detaches control event handlers while the controls still exist, and only after that releases the
 * lists, editors and layout elements.
 */
#region using

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using System.Net.NetworkInformation;
using System.IO;
using AppControls;
using Model;

#endregion

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Class for FTDealerMasterExport.xaml
    /// </summary>
    public partial class FTDealerMasterExport : BaseControl
    {
        /// <summary>
        /// Runs when the asynchronous getBTSTDetails call returns. It re-enables the screen, offers
        /// to save the returned zip, deserializes the detail rows and binds them to
        /// grdDelMastExport.
        /// </summary>
        void loService_getBTSTDetailsCompleted(object sender, FenraTo.UtilityServiceProxy.getBTSTDetailsCompletedEventArgs e)
        {
            // The handler removes itself first, so each subscription produces one callback; if it
            // stayed attached, a later subscription would stack a second copy and the handler
            // would run twice.
            loService.getBTSTDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getBTSTDetailsCompletedEventArgs>(loService_getBTSTDetailsCompleted);
            // Loading state, the flipper timer and the controls are restored before any error
            // check, so the screen is usable again even when the call failed.
            this.IsLoading = false;

            myFlipper.StopTimer();
            EnableDisable(true);
            EnableDisableButtons(true);

            // Shared state from any earlier call is reset here. On an error, _lstBTSTDtls is left
            // as a new empty list, but the grid is not rebound and keeps its previous rows.
            _lstBTSTDtls = new List<BTSTDetailsSC>();
            result = null;
            mContainer = new List<ListContainer>();

            // e.Result is read only when there is no error, because the generated completion args
            // throw on Result when Error is set.
            if (e.Error == null)
            {
                result = e.Result;
            }

            // Everything below runs only when DeCompressor.ErrorHandle returns true for e.Error.
            // Otherwise the handler ends with result still null.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // result[1] holds the packed list data that fills mContainer. result[0] holds the
                // file name and bytes offered for saving. The grid is bound only when this
                // unpacking succeeds.
                if (DeCompressor.Execute(result[1], out mContainer))
                {
                    // The zip name doubles as a marker. When it contains "No Data Found", the save
                    // prompt is skipped, but the rows below are still deserialized and bound.
                    if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                    {
                        // The save dialog appears only when the user answers Yes; any other answer
                        // goes straight to binding the grid.
                        AppControls.ErrorWindow.Result msbRes = MessageHelper.Show("Do you want to Save ?", "Save", AppControls.MsgBoxBtnType.YesNo);

                        if (msbRes == AppControls.ErrorWindow.Result.Yes)
                        {
                            // FilterIndex is 1-based, so 1 selects the "zip File" entry. The
                            // suggested file name is the zip name returned by the service.
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.zip";
                            objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            objSFD.DefaultFileName = e.Result[0].ZipName;
                            objSFD.FilterIndex = 1;

                            // ShowDialog returns a nullable bool, so comparing it to true treats
                            // both cancel (false) and null as "do not write".
                            if (objSFD.ShowDialog() == true)
                            {
                                // The returned ZipStream value is written to the stream opened by
                                // the dialog. Closing the writer also closes that underlying file
                                // stream.
                                BinaryWriter binaryWriter = new BinaryWriter(objSFD.OpenFile());
                                binaryWriter.Write(e.Result[0].ZipStream);
                                binaryWriter.Close();

                                AppControls.ErrorWindow.Result msbRes1 = MessageHelper.Show("Files saved successfully", "Saved Completed", AppControls.MsgBoxBtnType.Ok);

                                // The saved file is passed to DeCompressor.UnZipFileOpen only when
                                // the message window returns Open. Any other result just closes
                                // the confirmation.
                                if (msbRes1 == AppControls.ErrorWindow.Result.Open)
                                {
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                                }
                            }
                        }
                    }

                    // The first container's ListItem is deserialized into the BTST rows. This
                    // happens whether or not the user saved the zip.
                    _lstBTSTDtls = DeCompressor.Execute<List<BTSTDetailsSC>>(mContainer[0].ListItem, "");

                    // LoadTemplate is turned on only when at least one row came back. A null or
                    // empty list leaves the button in whatever state it already had.
                    if (_lstBTSTDtls != null && _lstBTSTDtls.Count >0)
                    {
                        navCrud.EnableButton(ButtonType.LoadTemplate, true);
                    }

                    // The grid is rebound even when the list is null or empty, which clears the
                    // rows of any earlier load.
                    grdDelMastExport.ItemsSource = _lstBTSTDtls;
                }
            }
        }

        /// <summary>
        /// Returns the caption for the export chosen by _ReportData.COPTION. Several option codes
        /// share one caption, and any unmatched code gets the generic caption. _ReportData must be
        /// set before this is called. A null COPTION matches no case and falls to the default.
        /// </summary>
        public string GetTitle()
        {
            switch (_ReportData.COPTION)
            {
                // Five codes share this caption. For example, "brNOWFrontEn2452" and
                // "brexrupee2826" both return "Dealer Client Mapping".
                case "brOmnesys1861":
                case "brNOWFrontEn2452":
                case "brMoneyMaker2523":
                case "brBOLTWebFro2497":
                case "brexrupee2826":
                    {
                        return "Dealer Client Mapping";
                    }
                case "brOmnesys1863":
                case "brNOWFrontEn2454":
                    {
                        return "Dealer Segment Mapping";
                    }
                case "brOmnesys1865":
                case "brNOWFrontEn2455":
                    {
                        return "Client Exchange Mapping";
                    }
                // Seven option codes map to "Client Information", the largest group in this
                // switch.
                case "brOmnesys1591":
                case "brNOWFrontEn2445":
                case "brAsianCERCF1277":
                case "brMoneyMaker2522":
                case "brBOLTWebFro2496":
                case "br_4qt12dtru2576":
                case "brexrupee2830":
                    {
                        return "Client Information";
                    }
                case "brOmnesys1599":
                case "brNOWFrontEn2447":
                    {
                        return "Product Activation";
                    }
                case "brOmnesys2546":
                    {
                        return "Offline to Online";
                    }
                case "brOmnesys1601":
                case "brNOWFrontEn2449":
                    {
                        return "Investor Client Export";
                    }
                // From here most cases map one code to one caption and return directly, without
                // the braced blocks used above.
                case "brAsianCERCF1279":
                    return "Internet Trading Front End File";
                case "brAsianCERCF1423":
                    return "Credit For Clear Balance";
                case "brAsianCERCF1408":
                    return "BTST Details";
                case "brAsianCERCF1475":
                    return "Bank Information";
                case "brAsianCERCF1537":
                    return "Asian CRC Dealer Master Export";
                case "brAsianCERCF1579":
                    return "Hair-Cut Export";
                case "brAsianCERCF2003":
                    return "Internet Trading Cash Segment Front End File";
                case "brAsianCERCF1697":
                    return "Branch Upload";
                case "brAsianCERCF1684":
                    return "ISIN Master";
                case "brAsianCERCF1771":
                    return "NRI Master Details";
                case "brMoneyMaker2527":
                case "brBOLTWebFro2502":
                case "br_4qt12dtru2580":
                case "brexrupee2824":
                    return "Financial Position";
                case "brMoneyMaker2526":
                    return "DP ID Mapping";
                case "brOmnesys1598":
                    return "BO Dealer Master Export";
                case "brNOWFrontEn2547":
                    return "Dealer Information";
                case "br_4qt12dtru2577":
                    return "Branch Master Export";
                case "br_4qt12dtru2578":
                    return "Client Bank Details Export";
                case "br_4qt12dtru2992":
                    return "Client DP ID Export";
                // "Client Margin Information" is reached from two separate cases, this one and
                // "brNOWFrontEn2610" further down. Changing the caption means editing both.
                case "brOmnesys1751":
                    return "Client Margin Information";
                case "brOmnesys1617":
                    return "Beneficiary Holdings";
                case "brNOWFrontEn2610":
                    return "Client Margin Information";
                case "brOmnesys1892":
                    return "Commodity Financial Details";
                case "brOmnesys2730":
                    return "Client Risk Limits";
                case "brOmnesys2746":
                    return "RMS Limits";
                case "brOmnesys2747":
                    return "RMS Combined Limit";
                case "brOmnesys2748":
                    return "RMS Limits User ID";
                case "brOmnesys2749":
                    return "Investor Branch Change";
                case "brTradeLABSF2966":
                    return "Tradelabs Client Information";
                // Any code not listed, including one added elsewhere but not here, falls through
                // to this generic caption.
                default:
                    return "FT Dealer Master Export";
            }
        }

        /// <summary>
        /// Gives the host the control that should receive focus first. After Dispose the field is
        /// null, so this returns null.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return this.nchkEntireFirmnumber;
            }
        }

        #region IDisposable Members

        /// <summary>
        /// Releases the screen in a fixed order. The service proxies are aborted and unhooked
        /// first, then the control event handlers, then data fields, and last the editors and
        /// layout elements. The control unsubscriptions must stay above the lines that null those
        /// same controls, or they would throw.
        /// </summary>
        public void Dispose()
        {
            // Each proxy is aborted before its completion handlers are detached. Nulling the field
            // afterwards makes a second pass skip the block.
            if (loService != null)
            {
                // All six completion handlers wired to this proxy are detached, including the BTST
                // handler above. A handler added elsewhere for this proxy must also be removed
                // here, or it keeps the screen reachable from the proxy.
                loService.Abort();
                loService.GetMasterDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.GetMasterDetailsCompletedEventArgs>(loService_GetMasterDetailsCompleted);
                loService.getFTDelMastExportCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getFTDelMastExportCompletedEventArgs>(loService_getFTDelMastExportCompleted);
                loService.GetDealerclmappingCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.GetDealerclmappingCompletedEventArgs>(loService_GetDealerclmappingCompleted);
                loService.ExportClientAsianFilesCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.ExportClientAsianFilesCompletedEventArgs>(loService_ExportClientAsianFilesCompleted);
                loService.GetFTDealerMastersCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.GetFTDealerMastersCompletedEventArgs>(loService_GetFTDealerMastersCompleted);
                loService.getBTSTDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getBTSTDetailsCompletedEventArgs>(loService_getBTSTDetailsCompleted);
                loService = null;
            }
            // locontract is handled the same way: abort, detach RoleCheckCompleted, then drop the
            // reference.
            if (locontract != null)
            {
                locontract.Abort();
                locontract.RoleCheckCompleted -= new EventHandler<FenraTo.DayToDayProxy.RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract = null;
            }
            // objQuanevo follows the same sequence for the settlement details callback.
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo = null;
            }
            
            // Lists and column metadata are released next. Some of these fields are assigned null
            // again further down, which has no further effect.
            mVersion = null;
            lstExchange = null;
            lstProduct = null;
            lstProductClassification = null;

            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            strReoprtHeader = null;
            lcStr = null;
            
            // The checkbox, combo and key handlers are detached while the controls are still
            // referenced. These lines use the fields without a null check, so the controls must
            // still be set when Dispose runs.
            this.chkeditModifiedData.Loaded -= new RoutedEventHandler(this.chkeditModifiedData_Loaded);
            this.chkeditModifiedData.Checked -= new RoutedEventHandler(this.chkeditModifiedData_Checked);
            this.chkeditModifiedData.Unchecked -= new RoutedEventHandler(this.chkeditModifiedData_Unchecked );
            this.nchkDealerCodeTemplt.Loaded -= new RoutedEventHandler(nchkDealerCodeTemplt_Loaded);
            this.nchkDealerCodeTemplt.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.nchkDealerCodeTemplt_EditValueChanged);
            this.ccboFirmnumber.KeyDown -= new System.Windows.Input.KeyEventHandler(this.ccboFirmnumber_KeyDown);                                   
            this.nchkEntireFirmnumber.Checked -= new RoutedEventHandler(nchkEntireFirmnumber_Checked);
            this.nchkEntireFirmnumber.Unchecked -= new RoutedEventHandler(nchkEntireFirmnumber_Unchecked);
            this.nchkEntireClients.Checked -= new RoutedEventHandler(nchkEntireClients_Checked);
            this.nchkEntireClients.Unchecked -= new RoutedEventHandler(nchkEntireClients_Unchecked);
            this.nchkTimeSelection.Checked -= new RoutedEventHandler(nchkTimeSelection_Checked);
            this.nchkTimeSelection.Unchecked -= new RoutedEventHandler(nchkTimeSelection_Unchecked);                                                                      
            this.chkEntireExchange.Checked -=new RoutedEventHandler(chkEntireExchange_Checked);
            this.chkEntireExchange.Unchecked -= new RoutedEventHandler(chkEntireExchange_Unchecked);                                                                   
            this.nchkEntireBranch.Checked -= new RoutedEventHandler(nchkEntireBranch_Checked);
            this.nchkEntireBranch.Unchecked -= new RoutedEventHandler(nchkEntireBranch_Unchecked);                                                             
            this.cboExchangeBooktype.PopupClosed -=new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);                                   
            strRoleName = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            strInnerQuery = null;
            strMainFilter = null;
            lcFirmcode = null;
            strFirmNumList = null;
            strExchNumList = null;
            lcFirmstring = null;
            tcStartclientcode = null;
            tcFilepath = null;
            tcExportcriteria = null;
            tcFilename = null;
            // ItemsSource is cleared while the combo references are still set; the fields
            // themselves are set to null further down.
            cboEntireExchange.ItemsSource = null;
            cboSebiProduct.ItemsSource = null;
            lstSegment = null;
            lstShortcutInfo = null;
            lstFTDealerMaster = null;
            _listBranch = null;
            _listFirm = null;
            _loClsZip = null;
            _FTDelMastEntity = null;
            ob = null;
            _listSettlementEntity = null;
            _lstBTSTDtls = null;
            lstsequence = null;
            SelCri = null;
            mContainer = null;
            result = null;
            // Setting _ReportData to null means GetTitle can no longer be called after Dispose
            // without a NullReferenceException.
            if (this._ReportData != null)
            {
                _ReportData = null;
            }
            app = null;
            grdColumnGenerate = null;
            objSFD = null;            
            cboEntireExchange = null;
            cboSebiProduct = null;
            nchkEntireFirmnumber = null;
            nchkEntireClients = null;
            nchkDealerSelection = null;
            nchkModifiedData = null;
            LayoutRoot = null;
            // Clearing Content detaches the layout tree from this control before the individual
            // named elements are dropped below.
            this.Content = null;
            cbofmlyIDSelection = null;
            cboVersionControl = null;
            ccboExportcriteria = null;
            ccboFirmnumber = null;
            chkeditModifiedData = null;         
            ctxtstartclientcode = null;
            dtxtEnddate = null;
            dtxtStartdate = null;
            fmlyIDSelection = null;
            grdDelMastExport = null;
            grvwDelMastExportr = null;
            layoutFlip = null;
            lblClients = null;
            lblEndDate = null;
            lblEntireClients = null;
            lblFirmnumber = null;
            lblStartDate = null;
            lyoutGrid = null;
            lyoutTop = null;
            lytBranchId = null;
            lytBrokerID = null;
            lytClientType = null;
            lytDealerID = null;
            lytDecimalPref = null;
            lytfamilyAcnt = null;
            lytgDateCriteria = null;
            lytgFirmnumber = null;
            lytgrpDealerCode = null;
            lytgrpUserDefined = null;
            lytlblBranchRegionCriteria = null;
            lytlblExportCriteria = null;
            lytlblRegionBranchCriteria = null;
            lytlblversionControl = null;
            lytMarketWatch = null;
            lytPrdctEnabled = null;
            lytUserDefined7 = null;
            myFlipper = null;
            navCrud = null;
            nchkDealerCodeTemplt = null;
            rdobtnBranchRegionCriteria = null;
            rdoRegion = null;
            spinBranchId = null;
            spinBrokerID = null;
            spinClientType = null;
            spinDealerID = null;
            spinDecimalPref = null;
            spinFamilyAcnt = null;
            spinPrdctEnabled = null;
            spinUserDefined7 = null;
            spinUserDefined8 = null;
            txtFromDealerCode = null;
            txttoDealerCode = null;
            nchkTimeSelection = null;
            // The popup grid is reached through GetGridControl, which can return null. Its columns
            // are cleared only when both the editor and its grid exist.
            if (cboExchangeBooktype != null && cboExchangeBooktype.GetGridControl() != null)
            {
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.PopupContentTemplate = null;
                cboExchangeBooktype.GetGridControl().Columns.Clear();
            }
            cboExchangeBooktype = null;
            // Each lookup editor is emptied the same way: DataContext, ItemsSource and the display
            // and value member names are cleared before the field is nulled. The null check lets
            // this part tolerate an editor that is already gone.
            if (cboMapping != null)
            {
                cboMapping.DataContext = null;
                cboMapping.ItemsSource = null;
                cboMapping.DisplayMember = null;
                cboMapping.ValueMember = null;
            }
            cboMapping = null;
            if (cboProductClassification != null)
            {
                cboProductClassification.DataContext = null;
                cboProductClassification.ItemsSource = null;
                cboProductClassification.DisplayMember = null;
                cboProductClassification.ValueMember = null;
            }
            cboProductClassification = null;
            if (cboSegment != null)
            {
                cboSegment.DataContext = null;
                cboSegment.ItemsSource = null;
                cboSegment.DisplayMember = null;
                cboSegment.ValueMember = null;
            }
            cboSegment = null;
            if (cboSeleCrit != null)
            {
                cboSeleCrit.DataContext = null;
                cboSeleCrit.ItemsSource = null;
                cboSeleCrit.DisplayMember = null;
                cboSeleCrit.ValueMember = null;
            }
            cboSeleCrit = null;
            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = null;
                cboSelectionCriteria.ValueMember = null;
            }
            cboSelectionCriteria = null;
            if (ccboExportdatafor != null)
            {
                ccboExportdatafor.DataContext = null;
                ccboExportdatafor.ItemsSource = null;
                ccboExportdatafor.DisplayMember = null;
                ccboExportdatafor.ValueMember = null;
            }
            ccboExportdatafor = null;
            if (ccboFrequency != null)
            {
                ccboFrequency.DataContext = null;
                ccboFrequency.ItemsSource = null;
                ccboFrequency.DisplayMember = null;
                ccboFrequency.ValueMember = null;
            }
            ccboFrequency = null;
            if (ccboSequence != null)
            {
                ccboSequence.DataContext = null;
                ccboSequence.ItemsSource = null;
                ccboSequence.DisplayMember = null;
                ccboSequence.ValueMember = null;
            }
            ccboSequence = null;
            // Chained assignment sets all three checkbox fields to null in one statement, since
            // the assignment expression yields null.
            this.chkAdhocMar = this.chkAutotranpswreset = this.chkcashcomcombined = null;
            this.chkcboSelect = null;
            this.chkEntireExchange = null;
            this.chkExchangeMultiSelect = null;
            // The same chained form nulls five checkbox fields at once.
            this.chkIgnoreProvider = this.chkIgnoreTransaction = this.chkincludeNRI = this.chkResetansflag = this.chkSebiProduct = null;
            if (ctxtEventforsmsandemail != null)
            {
                ctxtEventforsmsandemail.DataContext = null;
                ctxtEventforsmsandemail.ItemsSource = null;
                ctxtEventforsmsandemail.DisplayMember = null;
                ctxtEventforsmsandemail.ValueMember = null;
            }
            ctxtEventforsmsandemail = null;          
            // EditValue, Mask and Text of the price editor are all set to null in one chain before
            // the field is dropped. ctxtLastPrice must be non-null here, since it has no guard.
            ctxtLastPrice.EditValue = ctxtLastPrice.Mask = ctxtLastPrice.Text = null;
            ctxtLastPrice = null;
            // Six date editor fields are released together through one chained assignment.
            this.deTransDate = this.dtxtFinUptodate = this.dtxtFndate = this.dtxtLogindate = this.dtxtTrandate = this.dtxtTransactionDate = null;
            // From here on, layout items are used without null checks. Each item's Content and
            // Label are cleared before its field is nulled, so these fields must still be set when
            // Dispose runs.
            layoutItem2.Content = null;
            layoutItem2.Label = null;
            layoutItem2 = null;
            lblBranch.Content = null;
            lblBranch.Label = null;
            lblBranch = null;
            lblTransactionDate.Content = null;
            lblTransactionDate.Label = null;
            lblTransactionDate = null;
            // Layout groups have their Children collection emptied and Header cleared before the
            // reference is dropped, so the child items are detached from the group.
            lgAsianClientUserDefined.Children.Clear();
            lgAsianClientUserDefined.Header = null;
            lgAsianClientUserDefined = null;
            lgBranch.Children.Clear();
            lgBranch.Header = null;
            lgBranch = null;
            lgExchange.Children.Clear();
            lgExchange.Header = null;
            lgExchange = null;
            lgOtherOptions.Children.Clear();
            lgOtherOptions.Header = null;
            lgOtherOptions = null;
            lgpBranchDec.Children.Clear();
            lgpBranchDec.Header = null;
            lgpBranchDec = null;
            lgResetFlag.Children.Clear();
            lgResetFlag.Header = null;
            lgResetFlag = null;
            lgSebiProduct.Children.Clear();
            lgSebiProduct.Header = null;
            lgSebiProduct = null;
            lgSeqFrequency.Children.Clear();
            lgSeqFrequency.Header = null;
            lgSeqFrequency = null;
            lgTransDate.Children.Clear();
            lgTransDate.Header = null;
            lgTransDate = null;
            liClientCategory.Content = null;
            liClientCategory.Label = null;
            liClientCategory = null;
            liClientCustId.Content = null;
            liClientCustId.Label = null;
            liClientCustId = null;
            liClientPrefix.Content = null;
            liClientPrefix.Label = null;
            liClientPrefix = null;
            liClientProfile.Content = null;
            liClientProfile.Label = null;
            liClientProfile = null;
            liProductClassification.Content = null;
            liProductClassification.Label = null;
            liProductClassification = null;
            liSegment.Content = null;
            liSegment.Label = null;
            liSegment = null;
            liTransDate.Content = null;
            liTransDate.Label = null;
            liTransDate = null;
            lyFreuency.Content = null;
            lyFreuency.Label = null;
            lyFreuency = null;
            lyHaricut.Content = null;
            lyHaricut.Label = null;
            lyHaricut = null;
            lyIgnoreTransaction.Content = null;
            lyIgnoreTransaction.Label = null;
            lyIgnoreTransaction = null;
            lyincludeNRI.Content = null;
            lyincludeNRI.Label = null;
            lyincludeNRI = null;
            lyResetansflag.Content = null;
            lyResetansflag.Label = null;
            lyResetansflag = null;
            lySequence.Content = null;
            lySequence.Label = null;
            lySequence = null;
            lytAccessType.Content = null;
            lytAccessType.Label = null;
            lytAccessType = null;
            // Both client info groups are emptied the same way as the groups above.
            lytClientInfo.Children.Clear();
            lytClientInfo.Header = null;
            lytClientInfo = null;
            lytClientInfo2.Children.Clear();
            lytClientInfo2.Header = null;
            lytClientInfo2 = null;
            lytExportDataFor.Content = null;
            lytExportDataFor.Label = null;
            lytExportDataFor = null;
            lytFinuptoDate.Content = null;
            lytFinuptoDate.Label = null;
            lytFinuptoDate = null;
            lytFnDate.Content = null;
            lytFnDate.Label = null;
            lytFnDate = null;
            // The mapping item is cleared here; the cboMapping editor it hosted was emptied and
            // nulled earlier in Dispose.
            lytitmMapping.Content = null;
            lytitmMapping.Label = null;
            lytitmMapping = null;
            lytLastPrice.Content = null;
            lytLastPrice.Label = null;
            lytLastPrice = null;
            // The remaining groups, other criteria and investor, are emptied last. This completes
            // the release of the layout tree.
            lytgOtherCriteria.Children.Clear();
            lytgOtherCriteria.Header = null;
            lytgOtherCriteria = null;
            lytInvestr.Children.Clear();
            lytInvestr.Header = null;
            lytInvestr = null;
        }

        #endregion
    }
}
