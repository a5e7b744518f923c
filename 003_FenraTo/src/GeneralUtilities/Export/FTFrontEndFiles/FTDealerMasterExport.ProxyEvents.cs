/*
 * Handles the dealer-master export screen's UI events and the completions of its asynchronous
 * service calls. Checkbox and combo handlers switch inputs on or off and mark them required. The
 * date-search click loads settlement rows into the exchange/book combo, and PrepareExchangeOption
 * later splits that combo's text into a filter clause. Each Completed handler first detaches
 * itself from its proxy and then unpacks a compressed container into typed lists for the grid or
 * combos. The export completions re-enable the buttons, stop the busy timer and offer the returned
 * zip bytes through a save dialog.
 */
using AppControls;

using DevExpress.Data;
using DevExpress.Xpf.Editors;

using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using FenraTo.QueryDataProxy;


using Microsoft.Win32;

using Model;

using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    public partial class FTDealerMasterExport : BaseControl, IBaseControl
    {
        #region CheckBOX_Selection_CheckedChanged
        /// <summary>
        /// Clearing the time-selection box disables the start and end dates, but only for the
        /// option codes listed here; for any other code nothing changes. This handler never
        /// re-enables the dates.
        /// </summary>
        private void nchkTimeSelection_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_ReportData.COPTION == "brOmnesys1861" || _ReportData.COPTION == "brNOWFrontEn2452"
                || _ReportData.COPTION == "brOmnesys1865" || _ReportData.COPTION == "brNOWFrontEn2455" ||
                _ReportData.COPTION == "brOmnesys1591" || _ReportData.COPTION == "brNOWFrontEn2445" ||
                _ReportData.COPTION == "brOmnesys1599" || _ReportData.COPTION == "brNOWFrontEn2447" ||
                _ReportData.COPTION == "brOmnesys1601" || _ReportData.COPTION == "brOmnesys2546" ||
                _ReportData.COPTION == "brNOWFrontEn2449" || _ReportData.COPTION == "brAsianCERCF1537" ||
                _ReportData.COPTION == "brAsianCERCF1771" || _ReportData.COPTION == "brMoneyMaker2522" ||
                _ReportData.COPTION == "brMoneyMaker2523" || _ReportData.COPTION == "brBOLTWebFro2496" ||
                _ReportData.COPTION == "brBOLTWebFro2497" || _ReportData.COPTION == "brBOLTWebFro2496" ||
                _ReportData.COPTION == "brBOLTWebFro2497" || _ReportData.COPTION == "brBOLTWebFro2497" ||
                _ReportData.COPTION == "brNOWFrontEn2610" || _ReportData.COPTION == "brOmnesys2730" ||
                _ReportData.COPTION == "brexrupee2826" || _ReportData.COPTION == "brexrupee2830")
            {
                this.dtxtStartdate.IsEnabled = false;
                this.dtxtEnddate.IsEnabled = false;
            }
        }

        /// <summary>
        /// When focus leaves with nothing selected (SelectedIndex -1), the first item is chosen, so
        /// the combo does not stay empty.
        /// </summary>
        private void combo_LostFocus(object sender, RoutedEventArgs e)
        {
            var combo = sender as ComboBoxEdit;
            if (combo.SelectedIndex < 0) combo.SelectedIndex = 0;
        }
        /// <summary>
        /// Space opens the drop-down so the list can be reached without the mouse.
        /// </summary>
        private void combo_KeyDown(object sender, KeyEventArgs e)
        {
            var combo = sender as ComboBoxEdit;
            if (e.Key == Key.Space)
                combo.ShowPopup();
        }

        /// <summary>
        /// Ticking "entire exchange" selects every exchange and locks the combo, so the selection
        /// cannot be narrowed while the box is ticked.
        /// </summary>
        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            cboEntireExchange.SelectAllItems();
            this.cboEntireExchange.IsEnabled = false;
        }

        /// <summary>
        /// Clearing the box empties the selection (index -1) and unlocks the combo for a manual
        /// choice.
        /// </summary>
        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            cboEntireExchange.SelectedIndex = -1;
            this.cboEntireExchange.IsEnabled = true;
        }

        /// <summary>
        /// The branch code stops being required once all branches are covered; EnableDisableBranch
        /// runs first so the controls match the new state.
        /// </summary>
        private void nchkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            EnableDisableBranch();
            MyControlManager.SetIsRequired(this.txtBranchcode, false);
        }

        /// <summary>
        /// The branch code becomes mandatory again and gets focus so the user can enter it straight
        /// away.
        /// </summary>
        private void nchkEntireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            EnableDisableBranch();
            MyControlManager.SetIsRequired(this.txtBranchcode, true);
            this.txtBranchcode.Focus();
        }

        /// <summary>
        /// Fetches settlements only when needed. If the combo already holds rows for the chosen
        /// transaction date with group code NM, NN or RN, no call is made. A missing or empty
        /// source always triggers a fetch. Example: the combo holds only yesterday's rows, so
        /// SettCnt is 0 and a new request goes out.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // The cast expects ItemsSource to be the List<getSettlementMaster> set by
                // objQuanevo_getSettlementDetailsCompleted; any other type throws into the catch
                // below.
                if (cboExchangeBooktype.ItemsSource != null && ((List<getSettlementMaster>)this.cboExchangeBooktype.ItemsSource).Count > 0)
                {
                    var _ListSett = (List<getSettlementMaster>)this.cboExchangeBooktype.ItemsSource;
                    if (_ListSett.Count > 0)
                    {
                        // Only the date part of the editor value is compared, so the time of day
                        // does not affect the match.
                        int SettCnt = _ListSett.Where(p => p.OP_DATE.Equals(dtxtTransactionDate.DateTime.Date) && ((p.GROUPCODE == "NM") || (p.GROUPCODE == "NN") || (p.GROUPCODE == "RN"))).Count();
                        if (SettCnt == 0)
                            CallSettlementDetails();
                    }
                }
                else CallSettlementDetails();
            }
            catch (Exception ex)
            {
                // Failures are only logged; the user sees no message and the combo keeps its old
                // rows.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Creates a new client on each call and subscribes before starting the request, so the
        /// completion cannot fire unobserved; the completion handler removes the subscription
        /// itself. Of the arguments, only the transaction date comes from the screen.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += objQuanevo_getSettlementDetailsCompleted;
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtxtTransactionDate.DateTime, "", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Collects the rows whose NSelect is true and, if there are any, hands the combo to
        /// Helper.ExchBookSettle for formatting. With no rows or nothing selected, the combo text
        /// is cleared instead.
        /// </summary>
        private void FormatComboString()
        {
            List<getSettlementMaster> lstSettlementCodeString = new List<getSettlementMaster>();
            if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
            {
                lstSettlementCodeString = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            }
            if (lstSettlementCodeString != null && lstSettlementCodeString.Count > 0)
            {
                string sExch=string.Empty; int sBook=0;
                Helper.ExchBookSettle(cboExchangeBooktype, out sExch, out sExch, out sBook, string.Empty);
            }
            else
                this.cboExchangeBooktype.Text = string.Empty;
        }

        /// <summary>
        /// Runs after the user finishes ticking rows in the popup, so the text reflects the new
        /// selection.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }
        #endregion

        /// <summary>
        /// Builds a condition on the given alias from the combo text. The text is split on ';' into
        /// entries, and each entry is split on '-' into exchange, group and settlement number.
        /// Entries with fewer than three parts are skipped. For alias SAUDA, groups FU, YF, YE and
        /// FB are excluded; for any other alias only those groups are kept. Example:
        /// "AB-NM-123;CD-FU-45" with SAUDA gives " and ( ( SAUDA.Exchcode = 'AB' and SAUDA.Egroup =
        /// 'NM' and SAUDA.Vallan = 123 ) ) ".
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            // The working values live in the shared fields strInnerQuery, _Exchanges and _Values,
            // so each call overwrites what the previous call left there.
            strInnerQuery = string.Empty;
            _Exchanges = cboExchangeBooktype.Text.Split(';');
            // Split always returns at least one element, so this branch runs even for empty text.
            // Empty text produces no matching entry and the method returns an empty string.
            if (_Exchanges.Length > 0)
            {
                foreach (string strExchange in _Exchanges)
                {
                    _Values = strExchange.Split('-');
                    if (_Values.Length > 2)
                    {
                        if (_Alias.ToUpperInvariant() == "SAUDA")
                        {
                            if (_Values[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" && _Values[1].Trim().ToUpperInvariant() != "YF" && _Values[1].Trim().ToUpperInvariant() != "YE" && _Values[1].Trim().ToUpperInvariant() != "FB")
                            {
                                // Exchange and group are trimmed, upper-cased and quoted. The
                                // settlement number from _Values[2] is inserted as written without
                                // quotes, so it is compared as a number.
                                strInnerQuery += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, _Values[0].Trim().ToUpperInvariant(), _Alias, _Values[1].Trim().ToUpperInvariant(), _Alias, _Values[2]);
                            }
                        }
                        else
                        {
                            // This is the mirror of the SAUDA test: for other aliases only FU, YF,
                            // YE and FB entries produce a clause.
                            if (_Values[1].Trim().ToUpperInvariant() == "FU" || _Values[1].Trim().ToUpperInvariant() == "YF" || _Values[1].Trim().ToUpperInvariant() == "YE" || _Values[1].Trim().ToUpperInvariant() == "FB")
                            {
                                strInnerQuery += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                  _Alias, _Values[0].Trim().ToUpperInvariant(), _Alias, _Values[1].Trim().ToUpperInvariant(), _Alias, _Values[2]);
                            }
                        }
                    }
                }
                // Drops the trailing "or" (two characters) after the last clause and wraps
                // everything in " and ( ... ) " so it can be appended to an existing condition.
                // When no entry matched, the empty string is returned unchanged.
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }
        #region Proxy Events

        /// <summary>
        /// Expects the container to hold branches at index 0 and firms at index 1. Only the firms
        /// are bound to the firm combo, and all of them are preselected; the branches are kept in
        /// _listBranch.
        /// </summary>
        void loService_GetMasterDetailsCompleted(object sender, GetMasterDetailsCompletedEventArgs e)
        {
            loService.GetMasterDetailsCompleted -= loService_GetMasterDetailsCompleted;
            mContainer = new List<ListContainer>();
            if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                _listBranch = DeCompressor.Execute<List<GetBranchMaster>>(mContainer[0].ListItem, string.Empty);
                _listFirm = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[1].ListItem, string.Empty);
                this.ccboFirmnumber.ItemsSource = _listFirm;
                this.ccboFirmnumber.DisplayMember = "CUSERFIRMCODE";
                this.ccboFirmnumber.ValueMember = "CUSERFIRMCODE";
                this.ccboFirmnumber.SelectAllItems();
            }
            // Focus is deferred through DelayedExecute. The focus and the orange highlight are
            // applied even when the result failed to unpack.
            this.DelayedExecute(() => { this.nchkEntireFirmnumber.Focus(); });
            this.nchkEntireFirmnumber.BorderBrush = new SolidColorBrush(Colors.Orange);
        }
        /// <summary>
        /// Handles the export completion. The UI is restored before the result is inspected, so the
        /// screen is usable again even when the call failed. Container index 0 holds zipped chunks
        /// that are deserialized into _FTDelMastEntity for the grid. Index 1 holds the raw zip
        /// bytes that are offered for saving.
        /// </summary>
        private void loService_getFTDelMastExportCompleted(object sender, getFTDelMastExportCompletedEventArgs e)
        {
            IsLoading = false;
            loService.getFTDelMastExportCompleted -= loService_getFTDelMastExportCompleted;
            EnableDisableButtons(true);
            EnableDisable(true);
            myFlipper.StopTimer();
            // Cleared first so that a failed unpack cannot leave a container from an earlier call
            // in place.
            mContainer = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
            {
                byte[] bytResult = mContainer[1].ListItem;
                _loClsZip = DeCompressor.Execute<List<clsZipFile>>(mContainer[0].ListItem, string.Empty);
                // _FTDelMastEntity is replaced only when chunks arrive; otherwise the grid below
                // is bound to the value from the previous export.
                if (_loClsZip != null && _loClsZip.Count > 0)
                    _FTDelMastEntity = DeCompressor.DeSerializeLarge<FTDelMastEntity>(_loClsZip);
                // With the "Only File Download" criterion the grid is emptied and only the file is
                // offered.
                if (cboSeleCrit.Text.Contains("Only File Download"))
                    this.grdDelMastExport.ItemsSource = null;
                else
                    this.grdDelMastExport.ItemsSource = _FTDelMastEntity;

                // A null second item means there is nothing to save, and the user is told there
                // are no records.
                if (bytResult != null)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                    if (result == ErrorWindow.Result.Ok)
                    {
                        try
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.zip";
                            objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            // The GUID in the default name keeps repeated exports from proposing
                            // the same file name.
                            objSFD.DefaultFileName = "DealerMapping" + System.Guid.NewGuid().ToString() + ".zip";

                            objSFD.FilterIndex = 1;
                            if (objSFD.ShowDialog() == true)
                            {
                                // The service's bytes are written unchanged, so the saved file is
                                // the zip exactly as returned. Any error from the dialog or the
                                // write is shown in the catch below.
                                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                                writer.Write(bytResult);
                                writer.Close();

                                ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                if (res == ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
                else MessageHelper.Show("File do not have any record");
            }
        }

        /// <summary>
        /// Follows the same flow as the export completion above, but the grid row type depends on
        /// the option code. Example: brOmnesys1863 unpacks index 0 as ClientSegmentMappingSC rows.
        /// A code with no case leaves the grid as it was, while the zip at index 1 is still
        /// offered.
        /// </summary>
        void loService_GetDealerclmappingCompleted(object sender, GetDealerclmappingCompletedEventArgs e)
        {
            loService.GetDealerclmappingCompleted -= loService_GetDealerclmappingCompleted;
            IsLoading = false;
            EnableDisableButtons(true);
            EnableDisable(true);
            myFlipper.StopTimer();
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
            {
                byte[] bytResult = mContainer[1].ListItem;
                // Several option codes share one row type. For example, the nine codes grouped
                // before ClientInformationMappingSC all bind that type.
                switch (_ReportData.COPTION)
                {
                    case "brOmnesys1861":
                    case "brNOWFrontEn2452":
                    case "brMoneyMaker2526":
                    case "brMoneyMaker2527":
                    case "brBOLTWebFro2502":
                    case "br_4qt12dtru2580":
                    case "br_4qt12dtru2578":
                    case "brOmnesys1751":
                    case "brOmnesys1617":
                    case "brOmnesys1892":
                    case "brOmnesys2730":
                    case "brexrupee2824":
                    case "brexrupee2826":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List< ClientDealerMappingSC>>(mContainer[0].ListItem, string.Empty);
                        break;

                    case "br_4qt12dtru2992":                    
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ClientDPIDCreationSC>>(mContainer[0].ListItem, string.Empty);
                    break;
                    case "br_4qt12dtru2576":                    
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ModIntClientInfo>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brOmnesys1863":
                    case "brNOWFrontEn2454":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ClientSegmentMappingSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brOmnesys1865":
                    case "brNOWFrontEn2455":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ClientExchangeMappingSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brOmnesys1591":
                    case "brNOWFrontEn2445":
                    case "brOmnesys1601":
                    case "brOmnesys2546":
                    case "brNOWFrontEn2449":
                    case "brMoneyMaker2522":
                    case "brBOLTWebFro2496":
                    case "br_4qt12dtru2577":
                    case "brexrupee2830":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ClientInformationMappingSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brOmnesys1599":
                    case "brNOWFrontEn2447":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ProductActivatedSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brNOWFrontEn2547":
						this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<NowDelearInfoSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brOmnesys1598":
					this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ClientDealerMappingParamSC>>(mContainer[0].ListItem, string.Empty);
                        break;

                    case "brNOWFrontEn2610":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<ModNowClientSC>>(mContainer[0].ListItem, string.Empty); 
                        break;
					
					case "brOmnesys2747":
                    case "brOmnesys2748":
                        this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<BTSTDetailsSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                    case "brOmnesys2749":
					this.grdDelMastExport.ItemsSource = DeCompressor.Execute<List<BTSTDetailsSC>>(mContainer[0].ListItem, string.Empty);
                        break;
                }
                // A null second item means there is nothing to save, and the user sees the
                // no-record message instead of the dialog.
                if (bytResult != null)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                    if (result == ErrorWindow.Result.Ok)
                    {
                        try
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.zip";
                            objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            // The option code picks the default file name from this chain. A code
                            // with no entry falls through to the last branch, which builds a
                            // unique ClientInformation name.
                            objSFD.DefaultFileName =
                                _ReportData.COPTION == "brOmnesys1861" ? "OmnesysDealerMapping" :
                                _ReportData.COPTION == "brNOWFrontEn2452" ? "NowDealerMapping" :
                                _ReportData.COPTION == "brOmnesys1599" ? "OmnesysProductActivate" :
                                _ReportData.COPTION == "brNOWFrontEn2447" ? "NowProductActivate" :
                                _ReportData.COPTION == "brOmnesys1863" ? "OmnesysDealerSegment" :
                                _ReportData.COPTION == "brNOWFrontEn2454" ? "NowDealerSegment" :
                                _ReportData.COPTION == "brOmnesys1865" ? "OmnesysClientExchange" :
                                _ReportData.COPTION == "brNOWFrontEn2455" ? "NowClientExchange" :
                                _ReportData.COPTION == "brOmnesys1601" ? "OmnesysInvestorClient" :
                                _ReportData.COPTION == "brOmnesys2546" ? "OfflineOnline" :
                                _ReportData.COPTION == "brMoneyMaker2522" ? "MoneyClientInfo" :
                                _ReportData.COPTION == "brMoneyMaker2526" ? "MoneyDPIDmap" :
                                _ReportData.COPTION == "brMoneyMaker2524" ? "MoneyDPIDHold" :
                                _ReportData.COPTION == "brMoneyMaker2527" ? "MoneyFinPosi" :
                                _ReportData.COPTION == "brBOLTWebFro2496" ? "BoltWeb" :
                                _ReportData.COPTION == "brBOLTWebFro2502" ? "BolwebFinPosi" :
                                _ReportData.COPTION == "brOmnesys1598" ? "OmnesysDealerInfo" :
                                _ReportData.COPTION == "br_4qt12dtru2580" ? "IntellectFinalPosition" :
                                _ReportData.COPTION == "brNOWFrontEn2547" ? "NowDealerInfo" :
                                _ReportData.COPTION == "br_4qt12dtru2577" ? "BranchMasterInfo" :
                                _ReportData.COPTION == "br_4qt12dtru2578" ? "Clientbankcreation" : 
                                _ReportData.COPTION == "br_4qt12dtru2992" ? "ClientDpIdcreation" :
                                _ReportData.COPTION == "brOmnesys1751" ? "ClientMarginInformation" :
                                _ReportData.COPTION == "brOmnesys1617" ? "BeneficiaryHoldings" :
                                _ReportData.COPTION == "brOmnesys1892" ? "CommodityFinance" :
                                _ReportData.COPTION == "brOmnesys2730" ? "ClientRiskLimits" :
                                _ReportData.COPTION == "brexrupee2824" ? "RupeeSeedFinPosi" :
                                _ReportData.COPTION == "brexrupee2826" ? "RupeeSeedDealerMapping" :
                                _ReportData.COPTION == "brexrupee2830" ? "RupeeSeedClientInfo" : "ClientInformation" + System.Guid.NewGuid().ToString() + ".zip";

                            objSFD.FilterIndex = 1;
                            if (objSFD.ShowDialog() == true)
                            {
                                // Writes the zip bytes unchanged to the stream the dialog opened;
                                // errors go to the catch and are shown to the user.
                                BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                                writer.Write(bytResult);
                                writer.Close();

                                ErrorWindow.Result res = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                                if (res == ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(objSFD.FileName);
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
                else MessageHelper.Show("File do not have any record");
            }
        }

        /// <summary>
        /// Unlike the other completions, this one checks e.Error directly and reads the zip name
        /// and bytes from plain result properties rather than from a compressed container. Buttons,
        /// inputs, loading flag and timer are restored before anything else. Any exception,
        /// including one during the save, is shown to the user.
        /// </summary>
        private void loService_ExportClientAsianFilesCompleted(object sender, ExportClientAsianFilesCompletedEventArgs e)
        {
            try
            {
                loService.ExportClientAsianFilesCompleted -= loService_ExportClientAsianFilesCompleted;

                EnableDisableButtons(true);
                EnableDisable(true);
                IsLoading = false;
                myFlipper.StopTimer();
                if (e.Error == null)
                {
                    var res = MessageHelper.Show("Data successfully exported\nWould you Wish To Download DAT files?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (res == ErrorWindow.Result.Ok)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        // The zip name supplied by the service becomes the proposed file name.
                        objSFD.DefaultFileName = e.Result.ZipName;
                        objSFD.FilterIndex = 1;
                        if (objSFD.ShowDialog() == true)
                        {
                            // The stream bytes are written as received, so the file is the zip the
                            // service built.
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();
                            var res1 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                            if (res1 == ErrorWindow.Result.Yes)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                }
                else
                {
                    // A service error is shown with its message, and nothing is saved.
                    MessageHelper.Show(e.Error.Message, "Error");
                }

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "Error");
            }
        }

        /// <summary>
        /// Gates the screen on the first string in the result. Exactly "true" enables the Process
        /// button and the inputs; any other value disables them and tells the user. An error, a
        /// null result or an empty list changes nothing, so the controls keep their previous state.
        /// </summary>
        void locontract_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        // The comparison is case-sensitive, so "True" counts as no rights.
                        if (e.Result[0].Equals("true"))
                        {
                            navCrud.EnableButton(ButtonType.Process, true);
                            EnableDisable(true);
                            EnableDisableControls(true);
                        }
                        else
                        {
                            //For Disabling Exe.
                            navCrud.EnableButton(ButtonType.Process, false);
                            EnableDisable(false);
                            EnableDisableControls(false);
                            System.Windows.MessageBox.Show("User does not have rights to access this option");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Expects exchanges at index 0 and products at index 1. Exchanges are bound by CODE;
        /// products show their description and use the product code as value. SetExchangeStatus
        /// runs after the exchange list is bound, and with IsSingleExchange set the first exchange
        /// is preselected.
        /// </summary>
        void loService_GetFTDealerMastersCompleted(object sender, GetFTDealerMastersCompletedEventArgs e)
        {
            try
            {
                loService.GetFTDealerMastersCompleted -= loService_GetFTDealerMastersCompleted;
                // Cleared so an unpack failure leaves no container from an earlier call.
                lstFTDealerMaster = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstFTDealerMaster))
                {
                    lstExchange = DeCompressor.Execute<List<getExchangemaster>>(lstFTDealerMaster[0].ListItem, string.Empty);
                    lstProduct = DeCompressor.Execute<List<GetProductMaster>>(lstFTDealerMaster[1].ListItem, string.Empty);
                    this.cboEntireExchange.ItemsSource = lstExchange;
                    this.cboEntireExchange.DisplayMember = "CODE";
                    this.cboEntireExchange.ValueMember = "CODE";
                    this.SetExchangeStatus();
                    if (IsSingleExchange)
                    {
                        // If the exchange list is empty, FirstOrDefault returns null and the
                        // resulting exception goes to the catch, so the product combo below is not
                        // bound.
                        this.cboEntireExchange.EditValue = lstExchange.FirstOrDefault().CODE;
                    }
                    this.cboSebiProduct.ItemsSource = lstProduct;
                    this.cboSebiProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    this.cboSebiProduct.ValueMember = "NPRODUCTCODE";
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Unsubscribes before the try so the handler is detached even if processing throws. Every
        /// returned settlement is marked NSelect = true, so all start selected. The rows are then
        /// bound and the combo text is formatted. On failure the combo is cleared and focus goes
        /// back to the transaction date.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity, false))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        // Presetting NSelect makes FormatComboString treat every row as chosen
                        // until the user unticks some in the popup.
                        foreach (getSettlementMaster p in _listSettlementEntity)
                            p.NSelect = true;
                    }
                    this.cboExchangeBooktype.ItemsSource = this._listSettlementEntity;
                    // FormatComboString runs only when rows exist; an empty list is bound as is
                    // and the text stays unchanged.
                    if (_listSettlementEntity.Count > 0)
                        FormatComboString();
                }
                else
                {
                    this.cboExchangeBooktype.ItemsSource = null;
                    this.cboExchangeBooktype.Text = string.Empty;
                    // BeginInvoke queues the focus change to run after this handler returns.
                    this.Dispatcher.BeginInvoke(() => { dtxtTransactionDate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }

}
