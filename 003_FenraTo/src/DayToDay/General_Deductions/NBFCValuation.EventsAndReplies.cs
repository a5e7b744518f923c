/*
 * Handles the UI events and asynchronous service replies of one NBFCValuation control that serves
 * several screens, chosen by OptionName. Most actions follow one pattern: create a service client,
 * subscribe a Completed handler, and start the Async call. The handler then unsubscribes itself,
 * clears IsLoading, checks the error, decompresses and deserializes the result, binds it to a grid
 * and sets the Save button from the first role flag. The settlement popups and date searches fill
 * shared fields (tcExchange, tcOperation, tnSettlement, tdTransactiondate and others), and the
 * upload-completed handler later reads those fields, so they must be set before the upload.
 */
using System;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using AppControls;
using FenraTo.QueryDataProxy;
using DevExpress.Printing.Core;
using DevExpress.Xpf.Charts;
using System.Data;
using System.Collections.Generic;
using Model;
using System.Windows.Controls;
using FenraTo.UploadProxy;
using System.Linq;
using System.Reflection;
using FenraTo.Common;
using System.Globalization;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Utils;
using DevExpress.Xpf.Ribbon;
using Microsoft.Win32;
using System.Windows.Media.Animation;
using System.Windows.Controls.Primitives;
using System.IO;
using FenraTo.Common;
using FenraTo.AddonProxy;

namespace FenraTo.DayToDay.General_Deductions
{
    public partial class NBFCValuation : BaseControl
    {
        /// <summary>
        /// The edit is committed before validation so that the value just typed is in the bound
        /// row. CheckValidation and CreateRow's sum then see that value. Only Enter in the
        /// NTOTALAMOUNT column triggers this.
        /// </summary>
        void grVwSebiMTF_KeyUp(object sender, KeyEventArgs e)
        {

            if (e.Key == Key.Return && (sender as TableView).Grid.CurrentColumn.FieldName == "NTOTALAMOUNT")
            {
                grVwSebiMTF.CommitEditing();
                if (CheckValidation(grVwSebiMTF.FocusedRowHandle))
                { CreateRow(); }

            }
        }

        void CreateRow()
        {
            try
            {
                double Tfund = Convert.ToDouble(txtTotalFunds.Content);
                double Ofund = loMTFData.Select(x => x.NTOTALAMOUNT).Sum();
                double BalFund = Tfund - Ofund;
                
                loMTFData.Add(new FinsourceSC { CCLIENTCODE = "OWN", CCLIENTNAME = " ", NTOTALAMOUNT = BalFund });

                // Reassigns the same list so the grid picks up the row that was just added.
                grdSebiMTF.ItemsSource = loMTFData;

                grdSebiMTF.View.CommitEditing();
                grVwSebiMTF.MoveLastRow();

                // The editor is opened through the dispatcher so that it runs after the grid has
                // processed the new row and moved to it.
                Dispatcher.BeginInvoke(() =>
                {
                    grVwSebiMTF.ShowEditor("CCLIENTCODE");
                });

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reads the client name cell of the given row handle. A null, empty or whitespace value
        /// shows a message tied to the CCLIENTNAME column and returns false, and any other value
        /// passes.
        /// </summary>
        bool CheckValidation(int lnFocusRowHandle)
        {
            if (string.IsNullOrWhiteSpace((string)grdSebiMTF.GetCellValue(lnFocusRowHandle, "CCLIENTNAME")))
            {
                AppControls.MessageHelper.Show("Client Name Cannot be Empty", "Client Name Problem", true, grdSebiMTF, grdSebiMTF.Columns["CCLIENTNAME"]);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Copies the chosen settlement into both the general fields and the buy-side fields that
        /// the upload handler sends to the server. The combo text becomes
        /// EXCHCODE-GROUPCODE-VALLAN; for example, "A", "B" and 5 show as "A-B-5". Nothing changes
        /// if no item is selected or the item is not a getSettlementMaster.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cboExchangeBooktype.SelectedItem != null)
            {
                getSettlementMaster lcItem = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                if (lcItem != null)
                {
                    cboExchangeBooktype.Text = lcItem.EXCHCODE + "-" + lcItem.GROUPCODE + "-" + lcItem.VALLAN;
                    tcBuyExchangecode = tcExchange = lcItem.EXCHCODE;
                    tcBuyBooktypecode = tcBookType = lcItem.GROUPCODE;

                    tnSettlement = tnBuySettlement = lcItem.VALLAN;
                    tcOperation = lcItem.OPERATION;
                    tcBookTypeName = lcItem.GROUPNAME;
                    tdFinanceplusdate = lcItem.PAYIN_DATE_F;
                }
            }
        }

        /// <summary>
        /// Works on the checked (NSelect) entries of a multi-select list. ItemsSource must be a
        /// List&lt;getSettlementMaster&gt;, because the cast throws for any other type. More than
        /// two checked entries show a message and return, leaving _Exch and _Settlement as they
        /// were. With one or two, both are reset and then refilled by Helper.ExchBookSettle.
        /// </summary>
        private void cboExchangeBooktype2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cboExchangeBooktype2.ItemsSource == null) return;

            _listselected = ((List<getSettlementMaster>)(cboExchangeBooktype2.ItemsSource)).Where(p => p.NSelect.Equals(true)).ToList<getSettlementMaster>();
            if (_listselected != null && _listselected.Count > 0)
            {
                
                if (_listselected.Count > 2)
                {
                    MessageHelper.Show("Settlement can not be select more than two", "Settlement Problem", cboExchangeBooktype2);
                    return;
                }
                _Exch = string.Empty;
                _Settlement = 0;
                Helper.ExchBookSettle(cboExchangeBooktype2, out _Exch, out _Exch, out _Settlement);
            }
            
        }

        /// <summary>
        /// Applies the same two-selection limit and refill as the second exchange-booktype popup,
        /// here for the SEBI MTF settlement combo.
        /// </summary>
        private void cboExchBkSebimtf_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboExchBkSebimtf.ItemsSource == null) return;

            _listselected = ((List<getSettlementMaster>)(cboExchBkSebimtf.ItemsSource)).Where(p => p.NSelect.Equals(true)).ToList<getSettlementMaster>();
            if (_listselected != null && _listselected.Count > 0)
            {

                if (_listselected.Count > 2)
                {
                    MessageHelper.Show("Settlement can not be select more than two", "Settlement Problem", cboExchBkSebimtf);
                    return;
                }
                _Exch = string.Empty;
                _Settlement = 0;
                Helper.ExchBookSettle(cboExchBkSebimtf, out _Exch, out _Exch, out _Settlement);
            }

        }

        /// <summary>
        /// Validates the transaction date, stores it in tdTransactiondate and requests settlement
        /// details for that date.
        /// </summary>
        private void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            if (OptionName == "brGeneralDed114")
            {
                // For option 114, the date must fall inside the current company's start and end
                // dates, or the search stops.
                if (!(Helper.DateCheck(dtTransaction, dtTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate))) return;
            }
            // The date is turned into text and its first ten characters are parsed as dd/MM/yyyy.
            // This only works when the current culture prints DateTime in that form; otherwise
            // ParseExact throws.
            tdTransactiondate = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // For the SEBI quarterly option, a ledger date earlier than tomorrow is rejected, so
            // today or any past date stops the search.
            if (OptionName == "brSEBIQtrlyR2667" && dtLedger.DateTime < DateTime.Today.AddDays(1))
            {
                MessageHelper.Show("Ledger Date cannot be less than t+1 or t+2 then Today", "Date Validation", dtTransaction);
                return;
            }
            tdTransactiondate = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            

            // A new client is created and subscribed on each click. This differs from the second
            // date search only in which date control is read and in the final "Exch1" argument.
            IsLoading = true;
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "","Exch1");
            

        }
        /// <summary>
        /// Performs the same settlement lookup as DateSearchClick_Click, but with no company-period
        /// or ledger-date checks. It reads dtxtTransactionDate and passes "Exch2" as the last
        /// argument.
        /// </summary>
        private void DateSearchClick_Click2(object sender, RoutedEventArgs e)
        {
            tdTransactiondate = DateTime.ParseExact(Convert.ToString(dtxtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));



            IsLoading = true;
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            objQuanevo.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtxtTransactionDate.DateTime, "", "Exch2");

        }

        private void grNBFCVal_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            var TView = e.NewItem as NBFCValData;
            if (TView == null)
                return;

            if (TView.isSelected)
            {
            }

        }

        /// <summary>
        /// For the inValFactor column, a negative value shows a message but stays in the row. A
        /// zero or positive value marks the row as selected. A null or non-numeric value throws
        /// inside the try and is only logged.
        /// </summary>
        private void VwgrNBFCVal_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column == null) return;

                var TView = e.Row as NBFCValData;
                if (TView == null) return;
                if (e.Column.FieldName == "inValFactor")
                {
                    if (Convert.ToDouble(e.Value.ToString()) < 0)
                    {
                        MessageHelper.Show("Value Factor cannot be less than Zero");
                    }
                    else
                    {
                        TView.isSelected = true;
                    }
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unsubscribes before showing the message so that a later upload attaches a single fresh
        /// handler.
        /// </summary>
        void oUpload_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            oUpload.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(oUpload_UploadError);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Applies the current selAll value to every row and then flips it, so clicks alternate.
        /// For example, when selAll is true, all rows are checked and the next click unchecks them.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            List<NBFCValData> lTemp = new List<NBFCValData>();

            if (grNBFCVal.ItemsSource != null)
            {
                lTemp = (List<NBFCValData>)grNBFCVal.ItemsSource;

                lTemp.ForEach(x => x.isSelected = selAll);

                // Setting the source to null before assigning the same list forces the grid to
                // rebind, so the changed flags are shown.
                grNBFCVal.ItemsSource = null;
                grNBFCVal.ItemsSource = lTemp;
                selAll = !selAll;

            }
            lTemp = null;

        }

        /// <summary>
        /// Enables Save, Excel and Print only when the first three role flags are all the string
        /// "true". Any other combination disables the three buttons and warns the user. IsLoading
        /// is cleared before the try so the busy state ends even if RoleButton has fewer than three
        /// entries and the indexing throws into the log.
        /// </summary>
        void AddonSrv_CommonRolesDetailsCompleted(object sender, CommonRolesDetailsCompletedEventArgs e)
        {
            AddonSrv.CommonRolesDetailsCompleted -= new EventHandler<CommonRolesDetailsCompletedEventArgs>(AddonSrv_CommonRolesDetailsCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    RolesList = e.RoleButton;
                    if (RolesList[0] == "true" && RolesList[1] == "true" && RolesList[2] == "true")
                    {
                        btnbasic.EnableButton(ButtonType.Save, true);
                        btnbasic.EnableButton(ButtonType.EXCEL, true);
                        btnbasic.EnableButton(ButtonType.Print, true);
                    }
                    else
                    {
                        btnbasic.EnableButton(ButtonType.Save, false);
                        btnbasic.EnableButton(ButtonType.EXCEL, false);
                        btnbasic.EnableButton(ButtonType.Print, false);
                        AppControls.MessageHelper.Show("You do not have rights to access this form");

                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On error it shows the error and stops. On success it confirms and calls RefreshClick so
        /// the grid is reloaded with the saved rates.
        /// </summary>
        void AddonSrv_SaveMarketRateCompleted(object sender, SaveMarketRateCompletedEventArgs e)
        {
            IsLoading = false;
            AddonSrv.SaveMarketRateCompleted -= new EventHandler<SaveMarketRateCompletedEventArgs>(AddonSrv_SaveMarketRateCompleted);

            if (e.Error != null)
            {
                MyMessageHelper.ShowError(e.Error);
                return;
            }
            MessageHelper.Show("Market Rate Saved Successfully", "Market Rate Insert");
            RefreshClick();
        }

        /// <summary>
        /// Loads market-rate rows into the shared grid and applies the returned save permission.
        /// </summary>
        void AddonSrv_RefreshMisMarketRateScCompleted(object sender, RefreshMisMarketRateScCompletedEventArgs e)
        {
            IsLoading = false;
            AddonSrv.RefreshMisMarketRateScCompleted -= new EventHandler<RefreshMisMarketRateScCompletedEventArgs>(AddonSrv_RefreshMisMarketRateScCompleted);

            List<clsZipFile> LcTemp = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                // The save permission is read from the first role flag once the call has
                // succeeded.
                btnSaveEnabled = Convert.ToBoolean(e.RoleButton[0]);
                BtnEnableDisable(true, true, btnSaveEnabled);

                if (DeCompressor.Execute(e.Result, e.Error, out LcTemp))
                {
                    lstMisMarketRate = DeCompressor.DeSerializeLarge<NBFCValData>(LcTemp);

                    grNBFCVal.ItemsSource = null;
                    VwgrNBFCVal.Visibility = Visibility.Visible;
                    grNBFCVal.ItemsSource = lstMisMarketRate;
                    grNBFCVal.Visibility = Visibility.Visible;
                    // Column 2 is locked by position, so reordering the grid columns changes which
                    // field is read-only.
                    grNBFCVal.Columns[2].AllowEditing = DefaultBoolean.False;

                }
            }
        }

        /// <summary>
        /// Dispatches on OptionName once the upload finishes. Some branches send lcXmlFileName and
        /// others send the uploaded item's name. Each branch that starts a call subscribes its own
        /// completion handler, and that handler clears IsLoading.
        /// </summary>
        void oUpload_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            IsLoading = true;

            oUpload.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(oUpload_FileUploadCompleted);

            if (OptionName == "brGeneralDed1875")
            {
                DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                DaytoDaySrv.NBFCDataSaveCompleted += new EventHandler<NBFCDataSaveCompletedEventArgs>(DaytoDaySrv_NBFCDataSaveCompleted);
                DaytoDaySrv.NBFCDataSaveAsync(lcXmlFileName, null);
            }
            else if (OptionName == "brAddonUtili1225") //Update Market rates
            {
                AddonSrv = ServiceFactory.CreateAddonServiceClient();
            }
            else if (OptionName == "brGeneralDed114") //Strike Price updation
            {

                // For strike price updation, the new price text must be numeric. A blank old price
                // or blank hawala rate is sent as 0.
                double lnNewSP = Convert.ToDouble(ntxtBonusMulti.Text);
                double lnOldSP = Convert.ToDouble(String.IsNullOrWhiteSpace(ntxtReduction.Text) ? "0" : ntxtReduction.Text);
                string lcTemp = e.ItemInfo.Name;

                double lnFutHawalaRt = String.IsNullOrWhiteSpace(ntxtFutHawalaRt.Text) ? 0 : Convert.ToDouble(ntxtFutHawalaRt.Text);

                DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                DaytoDaySrv.SaveStrikePriceCompleted += new EventHandler<SaveStrikePriceCompletedEventArgs>(DaytoDaySrv_SaveStrikePriceCompleted);
                DaytoDaySrv.SaveStrikePriceAsync(tdTransactiondate, lcTemp, lnNewSP, lnOldSP, tcOperation, lnFutHawalaRt);
            }
            else if (OptionName == "brexpindfl2541") //Repledge Valuation
            {
                // The repledge valuation export reads the total funds, the selected product and
                // the selection criteria. cboProduct must have a selection, or the property access
                // throws.
                double lnTransAmt = Convert.ToDouble(txtTotalFunds.Content);
                int lnProductCode = (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE;
                string lcInstType = (cboProduct.SelectedItem as GetProductMaster).CPRODTYPE;
                string lcTemp = e.ItemInfo.Name;
                IsLoading = true;
                int lcIsApplyELM;
                int lcIsNewFormat;
                int lcIsIncrepledgestocks;
                int lcIncActLedgerMtd;
                int lcIgnPreviousTrades;
                DateTime ldPreviousDt;
                int lcIsParSq;
                int lcIsIncludeAgreement;
                // Each option flag is 1 when the criteria text contains its caption as a substring
                // and 0 otherwise. For example, text containing "New Format" sets lcIsNewFormat to
                // 1.
                lcIsApplyELM = (cboSelectionCriteria.Text.Contains("Apply ELM Rate")) ? 1 : 0;
                lcIsNewFormat = (cboSelectionCriteria.Text.Contains("New Format")) ? 1 : 0;
                lcIsIncrepledgestocks = (cboSelectionCriteria.Text.Contains("Include Repledgestocks")) ? 1 : 0;
                lcIncActLedgerMtd = (cboSelectionCriteria.Text.Contains("Actual Ledger Method")) ? 1 : 0;
                lcIgnPreviousTrades = (cboSelectionCriteria.Text.Contains("Ignore Previous Trades")) ? 1 : 0;
                ldPreviousDt = dtPreviousDt.DateTime;
                lcIsParSq = (chkParSq.IsChecked == true) ? 1 : 0;
                lcIsIncludeAgreement = (cboSelectionCriteria.Text.Contains("Use Agreement Number")) ? 1 : 0;

                SysSupportSrv = ServiceFactory.CreateSystemSupportClient();
                SysSupportSrv.ExportSebiMTFDetailsCompleted += new EventHandler<ExportSebiMTFDetailsCompletedEventArgs>(SysSupportSrv_ExportSebiMTFDetailsCompleted);
                // The arguments are positional and must keep the service's order. The exchange,
                // booktype and settlement fields come from the earlier popup and date handlers.
                SysSupportSrv.ExportSebiMTFDetailsAsync(lnProductCode, lcInstType, tdTransactiondate, tcOperation, lcTemp, lnTransAmt,
                    tcBuyExchangecode, tcBuyBooktypecode, tnBuySettlement, tcSecOperation, tcBuySecExchangecode, tcBuySecBooktypecode, tnBuySecSettlement, dtMktDt.DateTime,
                    lcIsApplyELM, lcIsNewFormat, dtFinanceDt.DateTime, tdFinanceplusdate, lcIsIncrepledgestocks,
                    lcIncActLedgerMtd, tcFirstExchange, tcFirstBookType, tnFirstSettlement, lcIgnPreviousTrades, ldPreviousDt, lcIsParSq, lcIsIncludeAgreement,
                    tcT1Booktypecode, tnT1Settlement, tcT1SqBooktypecode, tnT1SqSettlement);
            }
            else if (OptionName == "brSEBIQtrlyR2667") //Sebi Qtrly
            {
                // The SEBI quarterly square-off needs a product and a first exchange booktype.
                // Without the booktype, it clears the busy state and shows a message.
                int lnProductCode = (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE;
                string lcInstType = (cboProduct.SelectedItem as GetProductMaster).CPRODTYPE;
                if (cboExchangeBooktype.SelectedItem == null)
                { IsLoading = false; AppControls.MessageHelper.Show("Exchange Booktype has not been selected"); return; }

                string lcExcBkSet = cboExchangeBooktype.Text;
                //Buyer Details of Selected Data
                string lcExchange = (cboExchangeBooktype.SelectedItem as getSettlementMaster).EXCHCODE;
                string lcBooktype = (cboExchangeBooktype.SelectedItem as getSettlementMaster).GROUPCODE;
                int lnsettno = (cboExchangeBooktype.SelectedItem as getSettlementMaster).VALLAN;
                tcBookTypeName = (cboExchangeBooktype.SelectedItem as getSettlementMaster).GROUPNAME;

                // A blank exchange, a blank booktype or a settlement of zero or less makes the
                // branch just clear IsLoading and send nothing.
                if (!(string.IsNullOrWhiteSpace(lcExchange)) && !(string.IsNullOrWhiteSpace(lcBooktype)) && lnsettno > 0)
                {
                    IsLoading = true;
                    // An existing client is reused. The completion handler removes itself, so
                    // repeated uploads do not stack duplicate subscriptions.
                    if (DaytoDaySrv == null) DaytoDaySrv = ServiceFactory.CreateDayToDayClient();
                    tcOperation = (cboExchangeBooktype.SelectedItem as getSettlementMaster).OPERATION;

                    // Takes the second settlement from the combo's selected item or, failing that,
                    // from the first checked entry in its list.
                    getSettlementMaster lcSecond = cboExchangeBooktype2.SelectedItem as getSettlementMaster;
                    if (lcSecond == null && cboExchangeBooktype2.ItemsSource != null)
                        lcSecond = ((List<getSettlementMaster>)(cboExchangeBooktype2.ItemsSource)).FirstOrDefault(p => p.NSelect.Equals(true));
                    // Uses the second settlement's exchange when it differs from the first.
                    // Otherwise the value comes from cboSquareOffExch, which must then have a
                    // selection. Example: with the same exchange on both, the square-off combo
                    // supplies it.
                    string lcExchangeRight = (lcSecond != null && lcExchange != lcSecond.EXCHCODE) ? lcSecond.EXCHCODE : (cboSquareOffExch.SelectedItem as getSettlementMaster).EXCHCODE;

                    // Chooses the operation the same way, taking the second settlement's operation
                    // only when it differs from tcOperation.
                    string lcoperation = (lcSecond != null && tcOperation != lcSecond.OPERATION) ? lcSecond.OPERATION : (cboSquareOffExch.SelectedItem as getSettlementMaster).OPERATION;
                    DaytoDaySrv.setSebiMtfSqrOffCompleted += new EventHandler<setSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_setSebiMtfSqrOffCompleted);
                    DaytoDaySrv.setSebiMtfSqrOffAsync(lcXmlFileName, lcExchange, lcBooktype, tcOperation, tcBookTypeName, lcInstType,
                        tdTransactiondate, lnsettno, lnProductCode, lcExchangeRight, lcoperation, null);
                }
                else
                {
                    IsLoading = false;
                }
            }
        }

        /// <summary>
        /// Any error is shown. On success, the SEBI quarterly option disables Excel and opens a
        /// download confirmation, and every other option just reports the save.
        /// </summary>
        void DaytoDaySrv_setSebiMtfSqrOffCompleted(object sender, setSebiMtfSqrOffCompletedEventArgs e)
        {
            IsLoading = false;
            DaytoDaySrv.setSebiMtfSqrOffCompleted -= new EventHandler<setSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_setSebiMtfSqrOffCompleted);
            if (e.Error != null)
            {
                MyMessageHelper.ShowError(e.Error);
            }
            else
            {
                if (OptionName == "brSEBIQtrlyR2667")
                {
                    btnbasic.EnableButton(ButtonType.EXCEL, false);

                    ConfirmationWindow lcConf = new ConfirmationWindow("Would you Wish To Download the File ?", "Confirmation Window");
                    lcConf.WorkDone += new FenraTo.Common.ConfirmationWindow.WorkDoneEventHandler(delegate(bool completedWork)
                    {
                    });
                    lcConf.Show();
                }
                else
                {
                    MessageHelper.Show("Record Saved successfully.", "Save");
                }
            }
        }

        /// <summary>
        /// Reports success of the value-factor save, or shows the error and stops.
        /// </summary>
        void DaytoDaySrv_NBFCDataSaveCompleted(object sender, NBFCDataSaveCompletedEventArgs e)
        {
            IsLoading = false;
            DaytoDaySrv.NBFCDataSaveCompleted -= new EventHandler<NBFCDataSaveCompletedEventArgs>(DaytoDaySrv_NBFCDataSaveCompleted);
            if (e.Error != null)
            {
                MyMessageHelper.ShowError(e.Error);
                return;
            }
            MessageHelper.Show("Value Factors Updated Successfully", "NBFC Value Factor");
        }

        /// <summary>
        /// Binds the NBFC value-factor rows. A missing or empty RoleButton list turns Save off
        /// instead of failing. Column 4 is locked by position.
        /// </summary>
        void DaytoDaySrv_RefreshNBFCValScCompleted(object sender, RefreshNBFCValScCompletedEventArgs e)
        {
            IsLoading = false;
            DaytoDaySrv.RefreshNBFCValScCompleted -= new EventHandler<RefreshNBFCValScCompletedEventArgs>(DaytoDaySrv_RefreshNBFCValScCompleted);
            List<clsZipFile> LcTemp = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, e.Error, out LcTemp))
                {
                    if (e.RoleButton != null && e.RoleButton.Count > 0)
                        btnSaveEnabled = Convert.ToBoolean(e.RoleButton[0]);
                    else btnSaveEnabled = false;

                    BtnEnableDisable(true, true, btnSaveEnabled);

                    lstNBFCVal = DeCompressor.DeSerializeLarge<NBFCValData>(LcTemp);
                    grNBFCVal.ItemsSource = null;

                    VwgrNBFCVal.Visibility = Visibility.Visible;
                    grNBFCVal.ItemsSource = lstNBFCVal;
                    grNBFCVal.Visibility = Visibility.Visible;
                    grNBFCVal.Columns[4].AllowEditing = DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// _listStrikePrice is cleared first, so a failed call leaves it null. On success the
        /// strike-price grid is bound and both price columns are made read-only.
        /// </summary>
        void DaytoDaySrv_getStrikePriceDtlsCompleted(object sender, getStrikePriceDtlsCompletedEventArgs e)
        {
            IsLoading = false;
            DaytoDaySrv.getStrikePriceDtlsCompleted -= new EventHandler<getStrikePriceDtlsCompletedEventArgs>(DaytoDaySrv_getStrikePriceDtlsCompleted);


            _listStrikePrice = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, e.Error, out _listStrikePrice))
                {
                    grdStrikePrice.ItemsSource = _listStrikePrice;
                    gcNewStrikePrice.AllowEditing = DefaultBoolean.False;
                    gcOldStrikePrice.AllowEditing = DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// The grid is cleared and the buttons are set from the previous btnSaveEnabled at the
        /// start. Only a successful result replaces the save permission with the first role flag,
        /// so on failure the earlier permission stays in force.
        /// </summary>
        void DaytoDaySrv_RefreshStrikePriceCompleted(object sender, RefreshStrikePriceCompletedEventArgs e)
        {
            IsLoading = false;
            grNBFCVal.ItemsSource = null;
            DaytoDaySrv.RefreshStrikePriceCompleted -= new EventHandler<RefreshStrikePriceCompletedEventArgs>(DaytoDaySrv_RefreshStrikePriceCompleted);
            BtnEnableDisable(true, true, btnSaveEnabled);

            _listStrikeData = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {

                if (DeCompressor.Execute(e.Result, e.Error, out _listStrikeData))
                {
                    grNBFCVal.ItemsSource = _listStrikeData;
                    btnSaveEnabled = Convert.ToBoolean(e.RoleButton[0]);
                    BtnEnableDisable(true, true, btnSaveEnabled);
                }
            }
        }

        /// <summary>
        /// A failed call shows the error text. A successful call clears grNBFCVal and confirms the
        /// save.
        /// </summary>
        void DaytoDaySrv_SaveStrikePriceCompleted(object sender, SaveStrikePriceCompletedEventArgs e)
        {
            IsLoading = false;
            DaytoDaySrv.SaveStrikePriceCompleted -= new EventHandler<SaveStrikePriceCompletedEventArgs>(DaytoDaySrv_SaveStrikePriceCompleted);

            if (!DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                MessageHelper.Show(e.Error.Message);
            }
            else
            {
                grNBFCVal.ItemsSource = null;
                MessageHelper.Show("Strike Price Saved Successfully", "Save Data");
            }
        }

        /// <summary>
        /// Binds the SEBI quarterly summary into the shared grid through the same _listStrikeData
        /// field the strike refresh uses. A failed call leaves that field null and leaves the grid
        /// as it was.
        /// </summary>
        void DaytoDaySrv_getSEBQtrlySummaryCompleted(object sender, getSEBQtrlySummaryCompletedEventArgs e)
        {
            IsLoading = false;
            DaytoDaySrv.getSEBQtrlySummaryCompleted -= new EventHandler<getSEBQtrlySummaryCompletedEventArgs>(DaytoDaySrv_getSEBQtrlySummaryCompleted);
            BtnEnableDisable(true, true, btnSaveEnabled);

            _listStrikeData = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {

                if (DeCompressor.Execute(e.Result, e.Error, out _listStrikeData))
                {
                    grNBFCVal.ItemsSource = _listStrikeData;
                }
            }
        }
    }
}
