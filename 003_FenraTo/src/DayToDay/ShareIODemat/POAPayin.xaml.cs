/*
 * Builds, checks and sends payin instructions for client delivery shortages, in one of two modes
 * picked by the constructor's option name, "brPowerofAtt1458" or "brPowerofAtt1460". Construction
 * lays out the screen and starts an async load of settlements, firms, reasons and saved settings.
 * Refresh sends the chosen settlements, dates, DP details and criteria flags to the day-to-day
 * service and shows the rows in grdAutoBen, where pickup quantities can be edited up to each row's
 * shortage. Save, Export and Print compress grid rows and upload them through objUploader, and the
 * shared Option field tells objUploader_FileUploadCompleted which service call to make with the
 * uploaded file name.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MainReport;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class POAPayin : BaseControl, IBaseControl
    {
        /// <summary>
        /// Raised from UploadProgressBar_FileUploadCompleted when a file sent by UploadFile
        /// finishes; the uploader's own sender and item arguments are passed on unchanged to
        /// whoever has subscribed.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;

        public POAPayin(string OptionName)
        {
            InitializeComponent();
            // Must be stored before PageLoad runs, because PageLoad, FillDetails and the first
            // POAPayinDetailsAsync call all branch on this mode string.
            this.OptionName = OptionName;
            ShortCutBind();
            AllowMultipleInstance = false;
            // Only the "brPowerofAtt1458" mode gets the Settings button, which runs
            // CommandSaveSetting; saved settings are also restored at load time only in that mode.
            if (this.OptionName == "brPowerofAtt1458")
            {
                crud.ShowSettings = true;
            }
            PageLoad();
            // When the licence value matches this string as it stands, the certificate group is
            // relabelled and lblCer is hidden; the rest of the screen does not read the licence
            // value.
            if (app.lcLicVal == "FIN-000001")
            {
                lygrpcert.Header = "NBFC Firm Details";
                lblCer.Visibility = Visibility.Collapsed;
            }
        }

        /// <summary>
        /// A ticked box arrives as a boxed bool whose string form is "True". If no firm is picked
        /// yet, the first firm is chosen, because CommandRefresh sends the NBFC flag only together
        /// with a selected firm and otherwise clears the flag and unticks the box.
        /// </summary>
        private void chkIgNBFC_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            string text = Convert.ToString(e.NewValue);
            if (text == "True" && ccboFirm.SelectedIndex == -1)
            {
                ccboFirm.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Acts only on validation raised by losing focus, not on each edit. The early payin date
        /// must be strictly before the transaction date: with a transaction date of the 10th, the
        /// 10th is rejected, while the 9th loads settlements for the 9th, tagged "dtpEarPaDate" so
        /// the completion fills leEarExchBookType.
        /// </summary>
        private void dtpEarPaDate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                if (DateTime.Compare(dtpEarPaDate.DateTime.Date, dtpTranDate.DateTime.Date) >= 0)
                {
                    MessageHelper.Show("Early payin Date cannot be greater than or equal to Transaction Date", "Earlypayin Date problem", dtpEarPaDate);
                }
                else
                {
                    CallSettlement(dtpEarPaDate.DateTime, "dtpEarPaDate");
                }
            }
        }

        private void dtpTranDate_LostFocus(object sender, ValidationEventArgs e)
        {
            // An empty entry defaults to the current date before the range check against the
            // company's start and end dates.
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                DateEdit dateEdit = sender as DateEdit;
                if (dateEdit.EditValue == null)
                {
                    dateEdit.DateTime = DateTime.Now;
                }
                if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                {
                    // Settlements are fetched when none are loaded yet. Otherwise the loaded list
                    // is reused if it already holds a settlement opening on the new date with
                    // group code "NM", "NN" or "RN". Example: the list was loaded for the 5th and
                    // the user types the 6th; no such row opens on the 6th, the count is 0, and
                    // the list is fetched again for the 6th.
                    if (leExchBookType.ItemsSource == null)
                    {
                        CallSettlement(dtpTranDate.DateTime, "dtpTranDate");
                    }
                    else
                    {
                        // getSettlement always assigns a List built by ToList, which is why this
                        // cast holds.
                        _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                        IEnumerable<getSettlementMaster> lcSin = _ListFilled;
                        Func<getSettlementMaster, bool> predicate = (getSettlementMaster p) => p.OP_DATE.Equals(dtpTranDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN");
                        int num = lcSin.Where(predicate).Count<getSettlementMaster>();
                        if (num == 0)
                        {
                            CallSettlement(dtpTranDate.DateTime, "dtpTranDate");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The editable pickup column is titled after the chosen destination, so with "Clearing
        /// House" selected its header reads "Clearing House". The over-shortage message in
        /// grdVwAutoBen_CellValueChanged uses the same text.
        /// </summary>
        private void cboTranto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(cboTranto.Text))
            {
                grdAutoBen.Columns["NSTKPICKUP"].Header = cboTranto.Text;
            }
        }

        private void txtDPID_Validate(object sender, ValidationEventArgs e)
        {
            // Looks up the depository of the typed DP ID once the field loses focus with text in
            // it. The handler is attached per call and detached in the completion, so each
            // finished lookup leaves no handler behind.
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(txtDPID.Text))
            {
                IsLoading = true;
                _DayToDayProxy.getDepositoryCompleted += new EventHandler<getDepositoryCompletedEventArgs>(_DayToDayProxy_getDepositoryCompleted);
                _DayToDayProxy.getDepositoryAsync(txtDPID.Text, null);
            }
        }

        /// <summary>
        /// The reasons list is cut to the returned depository. "NSDL" shows NSDL reasons, pins
        /// cboTranto to its first entry, "NSDL Pool", and disables it. Any other result shows CDSL
        /// reasons and lets the user choose the destination. Nothing changes when ErrorHandle
        /// reports an error.
        /// </summary>
        private void _DayToDayProxy_getDepositoryCompleted(object sender, getDepositoryCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.getDepositoryCompleted -= new EventHandler<getDepositoryCompletedEventArgs>(_DayToDayProxy_getDepositoryCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == "NSDL")
                {
                    leReasons.ItemsSource = (from x in _listReasons
                                             where x.CDepository == "NSDL"
                                             select x).ToList<GetBeneficiaryToPool>();
                    cboTranto.SelectedIndex = 0;
                    cboTranto.IsEnabled = false;
                }
                else
                {
                    leReasons.ItemsSource = (from x in _listReasons
                                             where x.CDepository == "CDSL"
                                             select x).ToList<GetBeneficiaryToPool>();
                    cboTranto.IsEnabled = true;
                }
                cboTranto.Focus();
            }
        }

        private void grdVwAutoBen_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Reacts only to edits of the pickup column whose text actually changed and whose new
            // value is not zero, so the zero written back below does not re-run these checks.
            if (e.Column.FieldName == "NSTKPICKUP" & e.OldValue.ToString() != e.Value.ToString())
            {
                if (!(Convert.ToDouble(e.Value) == 0.0))
                {
                    POAPayinGridEntity currentPOAGridEntity = grdAutoBen.CurrentItem as POAPayinGridEntity;
                    // With both "Offer for Buy" and "Only Ledger Credit" selected, a row whose
                    // finance balance is zero or negative may not take a quantity; the cell is put
                    // back to 0 and the handler stops.
                    if (cboSelectionCriteria.Text.Contains("Offer for Buy") && cboSelectionCriteria.Text.Contains("Only Ledger Credit"))
                    {
                        if (Convert.ToDouble(currentPOAGridEntity.NFINBALANCE) <= 0.0)
                        {
                            MessageHelper.Show("Quantity cannot update as Finance balance is 0 or Less than 0 ");
                            int rowHandle = e.RowHandle;
                            GridColumn column = grdAutoBen.Columns["NSTKPICKUP"];
                            int value = 0;
                            grdAutoBen.SetCellValue(rowHandle, column, value);
                            return;
                        }
                    }
                    // The shortage may be stored negative, so its minus sign is stripped and -150
                    // reads as 150. The entered value is read the same way, so an entry of -40
                    // counts as 40.
                    double num = bllBase.Double(grdAutoBen.GetCellValue(e.RowHandle, grdAutoBen.Columns["NTOTALSHORTAGE"]).ToString().Replace("-", ""));
                    double num2 = Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));
                    // A quantity above the shortage is clamped to it: with shortage 150, an entry
                    // of 200 writes 150 back into the cell, which raises this handler again with
                    // 150 and takes the message branch below. Refocusing the cell is queued on the
                    // dispatcher, so it runs after the current handler and the message have
                    // finished.
                    if (num2 > num)
                    {
                        int rowHandle2 = e.RowHandle;
                        GridColumn column2 = grdAutoBen.Columns["NSTKPICKUP"];
                        double value2 = num;
                        grdAutoBen.SetCellValue(rowHandle2, column2, value2);
                        ErrorWindow.Result result = MessageHelper.Show(cboTranto.Text + " Quantity cannot be greater than Shortage Quantity");
                        if (result == ErrorWindow.Result.OK)
                        {
                            Dispatcher dispatcher = Dispatcher;
                            Action action = delegate
                            {
                                grdAutoBen.Focus();
                                grdVwAutoBen.FocusedRowHandle = e.RowHandle;
                                grdAutoBen.CurrentColumn = grdAutoBen.Columns["NSTKPICKUP"];
                            };
                            MyExtendedMethods.BeginInvoke(dispatcher, action);
                        }
                    }
                    else
                    {
                        // The SMS text carries the quantity as plain digits and is updated by text
                        // replacement. On a row's first edit the old value is 0, so the shortage
                        // figure is replaced: with shortage 150, message "150 shares" and entry
                        // 100, it becomes "100 shares". A later edit from 100 to 80 replaces the
                        // old value, giving "80 shares". Replace changes every occurrence of that
                        // digit string in the message.
                        string value3 = string.Empty;
                        string text = grdAutoBen.GetCellValue(e.RowHandle, grdAutoBen.Columns["CSMSMESSAGE"]).ToString();
                        double num3 = Convert.ToDouble(e.OldValue);
                        if (num3 != 0.0 && num3 != num2)
                        {
                            value3 = text.Replace(Convert.ToString(num3), Convert.ToString(num2));
                        }
                        else
                        {
                            value3 = text.Replace(Convert.ToString(num), Convert.ToString(num2));
                        }
                        int rowHandle3 = e.RowHandle;
                        GridColumn column3 = grdAutoBen.Columns["CSMSMESSAGE"];
                        object value4 = value3;
                        grdAutoBen.SetCellValue(rowHandle3, column3, value4);
                    }
                }
            }
        }

        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Selecting "LAS Client" clears the NBFC flag and disables both the flag and the firm
            // choice. Leaving it unselected while they are disabled turns them back on and sets
            // the flag to 1.
            _POAPayinEntity.chkLASCl = (cboSelectionCriteria.Text.Contains("LAS Client") ? ((short)1) : ((short)0));
            if (_POAPayinEntity.chkLASCl == 1)
            {
                _POAPayinEntity.chkIgNBFC = 0;
                _POAPayinEntity.EnableFirm = (_POAPayinEntity.EnableIgNBFC = false);
            }
            else
            {
                if (_POAPayinEntity.chkLASCl == 0 && !_POAPayinEntity.EnableIgNBFC)
                {
                    _POAPayinEntity.chkIgNBFC = 1;
                    _POAPayinEntity.EnableFirm = (_POAPayinEntity.EnableIgNBFC = true);
                }
            }
            // lOffBuy latches. The first time "Offer for Buy" is found, the scrip search window
            // opens through ScripUDS and the flag stays true. Later closes of this popup never
            // open the window again, even if the criterion is dropped and picked again.
            if (!lOffBuy)
            {
                if (cboSelectionCriteria.Text.Contains("Offer for Buy"))
                {
                    lOffBuy = true;
                    ScripUDS();
                }
                else
                {
                    lOffBuy = false;
                }
            }
            // Runs only after a Yes answer. When the grid is filtered, the visible row count
            // differs from the list size and only the visible rows are zeroed; otherwise every row
            // in the list is. Resetting ItemsSource to null and back makes the grid show values
            // that were changed on the objects directly rather than through the grid.
            if (cboSelectionCriteria.Text.Contains("Mark Quantity As Zero"))
            {
                ErrorWindow.Result result = MessageHelper.Show("Do you want to Mark All Quantity to Zero", "Mark to Zero", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.OK)
                {
                    List<POAPayinGridEntity> list = grdAutoBen.ItemsSource as List<POAPayinGridEntity>;
                    if (list != null && list.Count != grdAutoBen.VisibleRowCount)
                    {
                        for (int i = 0; i < grdAutoBen.VisibleRowCount; i++)
                        {
                            POAPayinGridEntity poagridEntity = (POAPayinGridEntity)grdAutoBen.GetRow(i);
                            poagridEntity.NSTKPICKUP = 0.0;
                        }
                        grdAutoBen.RefreshData();
                    }
                    else
                    {
                        if (list != null && list.Count > 0)
                        {
                            list.ForEach(delegate (POAPayinGridEntity x)
                            {
                                x.NSTKPICKUP = 0.0;
                            });
                        }
                    }
                    grdAutoBen.ItemsSource = null;
                    grdAutoBen.ItemsSource = list;
                }
            }
            // "Only Ledger Credit" depends on the Offer for Buy latch and is removed from the text
            // without it. Otherwise, when saved settings lock the controls, the criteria may
            // change only in the three entries RemStr strips. Saved "NSDL-E-DPM;Direct Export;"
            // and current "NSDL-E-DPM;Check Holding;Direct Export;" both reduce to
            // "NSDL-E-DPMDirect Export" and pass. Adding "Spice" is refused and the saved text is
            // put back.
            if (cboSelectionCriteria.Text.Contains("Only Ledger Credit") && !lOffBuy)
            {
                MessageHelper.Show("Offer for Buy is not taken in selection criteria ", "Validation", cboSelectionCriteria);
                cboSelectionCriteria.Text = cboSelectionCriteria.Text.Replace("Only Ledger Credit", "");
            }
            else
            {
                if (_lstSavedSett.DisableCtrl && RemStr(cboSelectionCriteria.Text) != RemStr(_lstSavedSett.ccboSelectionCriteria))
                {
                    MessageHelper.Show("You Can not able to change selection criteria");
                    cboSelectionCriteria.Text = _lstSavedSett.ccboSelectionCriteria;
                }
            }
        }

        private string RemStr(string Param)
        {
            // Blank or null input gives an empty string, so a null saved criteria text compares
            // equal only to a current text made up of nothing but the stripped entries.
            bool flag = string.IsNullOrWhiteSpace(Param);
            string result;
            if (flag)
            {
                result = "";
            }
            else
            {
                result = Param.Replace("Mark Quantity As Zero", "").Replace("Offer for Buy", "").Replace("Check Holding", "").Replace(";", "");
            }
            return result;
        }

        private void leEarExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Both lookup popups rebuild the settlement summary from the ticks on lstStlemntMstr,
            // passing the tag of the date control whose lookup closed.
            FormatComboString("dtpEarPaDate");
        }

        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString("dtpTranDate");
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            // Focus is deferred so it lands on the output combo after the window content has been
            // shown.
            this.DelayedExecute(delegate
            {
                usrPrintOption.ccboOutput.Focus();
            });
        }

        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            // Clears the field when the print window closes; CommandPrint creates a new window on
            // each print.
            dxBillPrint = null;
        }

        private void usrPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // Runs when OK is pressed in the print options. The cheque number must be filled; it
            // goes into both print calls, joined to the series. The sender is the options object,
            // whose OutputIndex and file name are read later by objUploader_FileUploadCompleted
            // and the print completions.
            if (string.IsNullOrWhiteSpace(txtCheque.Text))
            {
                MessageHelper.Show("Cheque # can not be left Empty", "Cheque # Problem", usrPrintOption.ccboOutput);
            }
            else
            {
                _PrintOptionsSC = (PrintOptionsSC)sender;
                usrPrintOption = null;
                dxBillPrint.Content = null;
                dxBillPrint.Close();
                lnCopies = ((_PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1);
                // Set before the upload starts so that objUploader_FileUploadCompleted routes the
                // uploaded file to the print services.
                Option = "Print";
                // Only rows with a non-zero pickup are uploaded for printing. If none remain, a
                // message is shown, nothing is uploaded and the loading state is never set.
                List<POAPayinGridEntity> source = grdAutoBen.ItemsSource as List<POAPayinGridEntity>;
                List<POAPayinGridEntity> list = (from x in source
                                                 where x.NSTKPICKUP != 0.0
                                                 select x).ToList<POAPayinGridEntity>();
                if (list != null && list.Count > 0)
                {
                    objUploader = new Uploader(string.Empty, DeCompressor.ExecuteCompressInByte(list));
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
                else
                {
                    MessageHelper.Show("Quantity cannot be zero", "Quantity", dtpExec);
                    return;
                }
                IsLoading = true;
                myFlipper.StartTimer();
            }
        }

        private void txt99Rea_KeyDown(object sender, KeyEventArgs e)
        {
            // The space key opens the free-text reason popup.
            if (e.Key == Key.Space)
            {
                txt99Rea.ShowPopup();
            }
        }

        private void leReasons_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Reason code 99 is the one that takes a typed reason. The text box is cleared on
            // every change and is enabled and focused only for 99.
            txt99Rea.Text = string.Empty;
            if (((GetBeneficiaryToPool)leReasons.SelectedItem).NReasonCode.Equals(99))
            {
                txt99Rea.IsEnabled = true;
                txt99Rea.Focus();
            }
            else
            {
                txt99Rea.IsEnabled = false;
            }
        }

        private void PageLoad()
        {
            // Mode "brPowerofAtt1458" shows the early payin, finance, OTP date and DDPI parts.
            // Mode "brPowerofAtt1460" hides Save, Import and SMS and the date range and finance
            // parts. Any other option name keeps the layout as it is.
            if (OptionName == "brPowerofAtt1458")
            {
                lblFirm.Visibility = Visibility.Collapsed;
                layEarly.Visibility = Visibility.Visible;
                lblFinance.Visibility = Visibility.Visible;
                lyOtpdate.Visibility = Visibility.Visible;
                lyDDPI.Visibility = Visibility.Visible;
                dtpFinance.DateTime = DateTime.Now;
                tdOtpdate.DateTime = DateTime.Now;
                cboSelectionCriteria.Width = 100.0;
            }
            else
            {
                if (OptionName == "brPowerofAtt1460")
                {
                    laygDateHeader.Header = "NBFC Firm Selection";
                    crud.ShowSave = (crud.ShowImport = (crud.ShowSMS = false));
                    chkDedDay.Visibility = Visibility.Collapsed;
                    lblFinance.Visibility = Visibility.Collapsed;
                    lblFirm.Visibility = Visibility.Visible;
                    lblStart.Visibility = Visibility.Collapsed;
                    lblEnd.Visibility = Visibility.Collapsed;
                    lblNBFCFirm.Visibility = Visibility.Collapsed;
                    lblFirm.Height = 40.0;
                    lblCer.Height = 40.0;
                }
            }
            // Set-up order: handlers, toolbar actions and grid columns come first. FillDetails
            // then starts the async detail load. Last come a new entity bound to the selection
            // group and an empty row list for the grid.
            leExchBookType.ImmediatePopup = true;
            grdVwAutoBen.CellValueChanged += new CellValueChangedEventHandler(grdVwAutoBen_CellValueChanged);
            CrudAction();
            GridColumnGenerator();
            FillDetails();
            _POAPayinEntity = new POAPayinEntity();
            grpSelection.DataContext = _POAPayinEntity;
            List<POAPayinGridEntity> lscls = new List<POAPayinGridEntity>();
            grdAutoBen.ItemsSource = lscls;
            // Arguments are Add, Refresh, Excel, Print, Import, Export, SMS, so only Refresh and
            // Import are usable until a Refresh returns rows.
            ButtonEnable(false, true, false, false, true, false, false);
            leExchBookType.PopupClosed += new ClosePopupEventHandler(leExchBookType_PopupClosed);
            // Dispose detaches this handler and the popup handler above.
            txtDPID.Validate += new ValidateEventHandler(txtDPID_Validate);
            if (OptionName == "brPowerofAtt1458")
            {
                // In this mode the bound finance date also defaults to today.
                _POAPayinEntity.Financedate = DateTime.Now;
            }
        }

        /// <summary>
        /// Maps the seven flags onto the toolbar buttons in this fixed order; callers pass them by
        /// position.
        /// </summary>
        private void ButtonEnable(bool Add, bool Refresh, bool Excel, bool Print, bool Import, bool Export, bool SMS)
        {
            crud.EnableButton(ButtonType.AddButton, Add);
            crud.EnableButton(ButtonType.RefreshButton, Refresh);
            crud.EnableButton(ButtonType.ExcelButton, Excel);
            crud.EnableButton(ButtonType.PrintButton, Print);
            crud.EnableButton(ButtonType.ImportButton, Import);
            crud.EnableButton(ButtonType.ExportButton, Export);
            crud.EnableButton(ButtonType.SendSMSButton, SMS);
        }

        private void FillDetails()
        {
            // Criteria are shown by text and read back by text through Helper.ComboSelectedItem
            // and string Contains checks. Each string here must therefore match the lookups in
            // CommandRefresh, ExportData and the popup handler exactly.
            List<GetMarRiskMonitor> list = new List<GetMarRiskMonitor>();
            if (OptionName == "brPowerofAtt1458")
            {
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "NSDL-E-DPM"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Spice"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Product Holding Pickup"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Check Holding"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Direct Export"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Multi-DP"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "CDSL Settlement Pocket"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Prefix Format"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Physical Batch Transfer"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Mark Quantity As Zero"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "LAS Client"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Offer for Buy"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Ignore Client having Span Margin"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Direct Export to LDDP Software"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Only Ledger Credit"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Use All POA ID"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "EASI Format"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "EDIS Instruction"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Consider Deemed Payin"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Use Only Unpledge Qty"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Transnet Format"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Edis NSDL Earlypayin"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Check Segment"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Market Hours Payin"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Direct API"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "OTP Non-Confirmed clients"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Ucc Compulsory"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Encrypt File"
                });
                // Defaults are chosen by index: 0, 4 and 6 select "NSDL-E-DPM", "Direct Export"
                // and "CDSL Settlement Pocket", so inserting or reordering entries above changes
                // the defaults.
                cboSelectionCriteria.ItemsSource = list;
                cboSelectionCriteria.SelectedItems.Add(list[0]);
                cboSelectionCriteria.SelectedItems.Add(list[4]);
                cboSelectionCriteria.SelectedItems.Add(list[6]);
                crud.EnableButton(ButtonType.ImportButton, true);
            }
            else
            {
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "NSDL-E-DPM"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Check Holding"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Direct Export"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Multi-DP"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "CDSL Settlement Pocket"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Prefix Format"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Physical Batch Transfer"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "Mark Quantity As Zero"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "LAS Client"
                });
                list.Add(new GetMarRiskMonitor
                {
                    Criteria = "POA in NBFC"
                });
                // In the other mode, index 0 is "NSDL-E-DPM" and index 8 is "LAS Client"; these
                // two are selected by default.
                cboSelectionCriteria.ItemsSource = list;
                cboSelectionCriteria.SelectedItems.Add(list[0]);
                cboSelectionCriteria.SelectedItems.Add(list[8]);
            }
            // Destination order matters: an NSDL DP ID pins cboTranto to index 0, and saved
            // settings store and restore the destination by index, not by text.
            List<GetMarRiskMonitor> list2 = new List<GetMarRiskMonitor>();
            list2.Add(new GetMarRiskMonitor
            {
                Criteria = "NSDL Pool"
            });
            list2.Add(new GetMarRiskMonitor
            {
                Criteria = "Clearing House"
            });
            list2.Add(new GetMarRiskMonitor
            {
                Criteria = "Principal A/c"
            });
            list2.Add(new GetMarRiskMonitor
            {
                Criteria = "Early Payin"
            });
            cboTranto.ItemsSource = list2;
            // One call loads what the screen needs for the current transaction date and mode. The
            // completion reads its result containers in the order settlements, firms, reasons,
            // then saved settings.
            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            _DayToDayProxy.POAPayinDetailsCompleted += new EventHandler<POAPayinDetailsCompletedEventArgs>(_DayToDayProxy_POAPayinDetailsCompleted);
            _DayToDayProxy.POAPayinDetailsAsync(dtpTranDate.DateTime, OptionName, null);
        }

        private void CrudAction()
        {
            // Wires the toolbar buttons to the commands; commands that return nothing are wrapped
            // to report true.
            _CurrActionControl = crud;
            crud.SaveFunc = (() => CommandSave());
            crud.RefreshFunc = (() => CommandRefresh());
            crud.ExportFunc = (() => CommandExport());
            crud.ExportToExcelFunc = (() => CommandExcel());
            crud.ImportFunc = (() => CommandImport());
            crud.PrintFunc = delegate ()
            {
                CommandPrint();
                return true;
            };
            crud.SMSFunc = delegate ()
            {
                CommandSMS();
                return true;
            };
            crud.ClearDataFunc = delegate ()
            {
                CommandClear();
                return true;
            };
            crud.SettingsFunc = delegate ()
            {
                CommandSaveSetting();
                return true;
            };
            crud.InfoFunc = delegate ()
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Asks Yes, No or Cancel, treating Result.OK as Yes. Yes builds a new settings object from
        /// the controls, wraps it serialized in a layout record named "brPowerofAtt1458",
        /// compresses it and uploads it; objUploader_FileUploadCompleted_1 then asks the MIS
        /// service to store it. No deletes the stored default setting for that name, and Cancel
        /// does nothing. Only the Yes path returns true.
        /// </summary>
        private bool CommandSaveSetting()
        {
            if (OptionName == "brPowerofAtt1458")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin - Save Settings Click", 1458, null);
            }
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            bool flag2 = result == ErrorWindow.Result.OK;
            bool result2;
            if (flag2)
            {
                _lstSavedSett = new GetSaveSecFirmPOAPayIn();
                if (!string.IsNullOrWhiteSpace(this.txtBatchNo.Text))
                {
                    _lstSavedSett.ntxtBatchNo = Convert.ToDouble(this.txtBatchNo.Text);
                }
                if (!string.IsNullOrWhiteSpace(txtCerSub.Text))
                {
                    _lstSavedSett.ctxtCerSub = txtCerSub.Text;
                }
                _lstSavedSett.lchkIgNBFC = ((chkIgNBFC.IsChecked == true) ? true : false);
                if (ccboFirm.ItemsSource != null)
                {
                    _lstSavedSett.cccboFirm = ccboFirm.Text;
                }
                if (cboSelectionCriteria.ItemsSource != null)
                {
                    // Selected criteria are joined with a ";" after each, e.g. "NSDL-E-DPM;Direct
                    // Export;". The property starts null on the new object, and concatenation
                    // treats that as empty.
                    for (int i = 0; i <= cboSelectionCriteria.SelectedItems.Count - 1; i++)
                    {
                        _lstSavedSett.ccboSelectionCriteria = _lstSavedSett.ccboSelectionCriteria + (cboSelectionCriteria.SelectedItems[i] as GetMarRiskMonitor).Criteria.ToString() + ";";
                    }
                }
                if (!string.IsNullOrWhiteSpace(txtDPID.Text))
                {
                    _lstSavedSett.ctxtDPID = txtDPID.Text;
                }
                if (cboTranto.ItemsSource != null)
                {
                    _lstSavedSett.ncboTranto = this.cboTranto.SelectedIndex;
                }
                if (!string.IsNullOrWhiteSpace(txtCheque.Text))
                {
                    _lstSavedSett.ctxtCheque = Convert.ToDouble(this.txtCheque.Text);
                }
                if (!string.IsNullOrWhiteSpace(txtSeries.Text))
                {
                    _lstSavedSett.ctxtSeries = txtSeries.Text;
                }
                if (!string.IsNullOrWhiteSpace(txtPOACode.Text))
                {
                    _lstSavedSett.ctxtPOACode = txtPOACode.Text;
                }
                if (!string.IsNullOrWhiteSpace(txtPOAID.Text))
                {
                    _lstSavedSett.ctxtPOAID = txtPOAID.Text;
                }
                if (leReasons.ItemsSource != null)
                {
                    _lstSavedSett.cleReasons = leReasons.Text;
                }
                // Stored as 1.0 or 0.0; AssignSetting ticks the box only for exactly 1.0.
                _lstSavedSett.nchkDedDay = ((chkDedDay.IsChecked == true) ? 1.0 : 0.0);
                // Seven dates joined by "|" in this order: transaction, execution, POA, finance,
                // start, end, early payin. AssignSetting splits on "|" and reads them back by
                // position, so the order must change in both places together.
                _lstSavedSett.DateSetting = $"{Helper.DateFormat(dtpTranDate)}|{Helper.DateFormat(dtpExec)}|{Helper.DateFormat(dtpPOA)}|{Helper.DateFormat(dtpFinance)}|{Helper.DateFormat(dtpStart)}|{Helper.DateFormat(dtpEnd)}|{Helper.DateFormat(dtpEarPaDate)}";
                LayoutSC layoutSC = new LayoutSC();
                layoutSC.cSoftwaretype = "AS";
                layoutSC.gcUserName = app.gcUserid;
                layoutSC.NReportCode = 1;
                layoutSC.LayoutName = "brPowerofAtt1458";
                layoutSC.Status = "S";
                layoutSC.LayoutStream = ServerSerialization.Client.Serialize(_lstSavedSett);
                byte[] data = ServerSerialization.Client.Serialize(layoutSC);
                byte[] data2 = DeCompressor.GetCompressedByteArray(data);
                // The upload name is a random number from 1 to 999999 followed by the UTC time of
                // day with ":" and "." removed: 4821 at 13:05:09.1234567 gives
                // "48211305091234567.txt".
                string text = $"{new Random().Next(1, 1000000)}{Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")}" + ".txt";
                objUploader = new Uploader(text, data2);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader.StartUpload();
                result2 = true;
            }
            else
            {
                if (result == ErrorWindow.Result.No)
                {
                    new CommonAsyncMethods().DeleteeDefSetting("brPowerofAtt1458");
                }
                result2 = false;
            }
            return result2;
        }

        private void objUploader_FileUploadCompleted_1(object sender, UploadItemEventArgs e)
        {
            // The upload state is compared by its string form "Uploaded"; any other state is
            // passed over here. The layout service is then given only the uploaded file name to
            // store.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString(), null);
            }
        }

        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            // Shows the message text the service returns once ErrorHandle reports no error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }

        private void CommandSMS()
        {
            // A null grid source, as after Clear, shows the download prompt instead. The SMS list
            // is built from rows that have a mobile number, send flag "Y", a non-empty message and
            // a positive pickup, sorted by client name with every row preselected. Messages edited
            // through grdVwAutoBen_CellValueChanged are sent as edited.
            if (grdAutoBen.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (OptionName == "brPowerofAtt1458")
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin - SMS Click", 1458, null);
                }
                else
                {
                    if (OptionName == "brPowerofAtt1460")
                    {
                        mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - NBFC POA Payin - SMS Click", 1460, null);
                    }
                }
                gcSMS = new LDSendSMS();
                gcSMS.grdSMSDetails.Width = 1060.0;
                gcSMS.GridControl.Height = 600.0;
                gcSMS.nReportCode = 1;
                gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = new bool?(false);
                gcSMS.GridControl.ShowLoadingPanel = true;
                List<SMSSEND> itemsSource = (from a in (grdAutoBen.ItemsSource as List<POAPayinGridEntity>)
                                             where a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != "" && a.NSTKPICKUP > 0.0
                                             select new SMSSEND
                                             {
                                                 CCLIENTCODE = a.CCLIENTCODE,
                                                 CCLIENTNAME = a.CCLIENTNAME,
                                                 CMOBILE = a.CMOBILE,
                                                 CMESSAGE = a.CSMSMESSAGE,
                                                 CSTATUS = "",
                                                 NSelect = true
                                             } into a
                                             orderby a.CCLIENTNAME
                                             select a).ToList<SMSSEND>();
                gcSMS.GridControl.ItemsSource = itemsSource;
                gcSMS.GridControl.ShowLoadingPanel = false;
                gcSMS.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }

        private void CommandClear()
        {
            if (OptionName == "brPowerofAtt1458")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin -  Clear Data Click", 1458, null);
            }
            // Drops the rows and returns the toolbar to its start state, leaving only Refresh and
            // Import usable; selections and dates are kept.
            ButtonEnable(false, true, false, false, true, false, false);
            grdAutoBen.ItemsSource = null;
        }

        private bool CommandImport()
        {
            // With rows loaded, the picked file updates pickup quantities in place. With an empty
            // or null grid, the file is uploaded to the import handler instead, and its name is
            // kept in ImportFileName, which CommandRefresh and the print calls send to the server.
            // Returns false only for a file with no first line.
            if (OptionName == "brPowerofAtt1458")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin - Import Click", 1458, null);
            }
            UploadImport = new UploadControl();
            Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
            openFileDialog.Filter = "All files (*.*)|*.*";
            openFileDialog.Multiselect = false;
            bool? flag2 = openFileDialog.ShowDialog();
            // True only when the user confirmed a file; cancelling leaves everything unchanged and
            // still returns true.
            if (flag2.GetValueOrDefault() == true && flag2 != null)
            {
                List<POAPayinGridEntity> list = (List<POAPayinGridEntity>)grdAutoBen.ItemsSource;
                if (list != null && list.Count > 0)
                {
                    Stream stream = openFileDialog.OpenFile();
                    StreamReader streamReader = new StreamReader(stream);
                    string text = streamReader.ReadLine();
                    if (text == null)
                    {
                        return false;
                    }
                    do
                    {
                        string[] lcStr = text.Split(new string[]
                        {
                        "|"
                        }, StringSplitOptions.None);
                        // A line must have exactly six "|"-separated fields: exchange, book type
                        // code, settlement number, scrip code, client code and quantity; other
                        // lines are skipped. Reading stops at the end of the file or at the first
                        // blank line, so lines after a blank one are never read.
                        if (lcStr.Length == 6)
                        {
                            // A line updates every row that matches its first five fields after
                            // trimming. For example, "X|B|123|S1|C1|500" against a matching row
                            // with shortage -300 sets the pickup to 300. The settlement field goes
                            // through Convert.ToInt32, which throws on non-numeric text.
                            foreach (POAPayinGridEntity item in from y in list
                                                                where y.CEXCHCODE.Trim() == lcStr[0].Trim() && y.CBOOKTYPECODE.Trim() == lcStr[1].Trim() && y.NVALLAN == Convert.ToInt32(lcStr[2]) && y.CCLIENTCODE.Trim() == lcStr[4].Trim() && y.CSCRIPCODE.Trim() == lcStr[3].Trim()
                                                                select y)
                            {
                                // A quantity up to the absolute shortage is taken as given; a
                                // larger one is replaced by the absolute shortage.
                                if (Convert.ToDouble(lcStr[5]) <= Math.Abs(item.NTOTALSHORTAGE))
                                {
                                    item.NSTKPICKUP = Convert.ToDouble(lcStr[5]);
                                }
                                else
                                {
                                    item.NSTKPICKUP = Math.Abs(item.NTOTALSHORTAGE);
                                }
                            }
                        }
                        text = streamReader.ReadLine();
                    }
                    while (text != null && !string.IsNullOrWhiteSpace(text));
                    grdAutoBen.ItemsSource = list;
                }
                else
                {
                    ImportFileName = UploadFile(new FileInfo(openFileDialog.FileName), "test", UploadImport);
                }
            }
            return true;
        }

        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            // Starts sending the file to the import handler and returns its name at once, before
            // the upload completes. If opening the file or setting up the upload throws, the
            // exception is shown and null is returned, and that null ends up in ImportFileName.
            string result;
            try
            {
                UploadProgressBar.Items.Clear();
                Stream stream = null;
                stream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, stream, null));
                // The handler address comes from the running app's service URL, with its
                // "/service1.svc" part replaced by "/Handler/ImportHairCut.ashx", so the import
                // goes to the same host as the services.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                result = vFileInfo.Name;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex);
                result = null;
            }
            return result;
        }

        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
        }

        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Forwards the completion only when someone has subscribed.
            if (this.UploadedSuccessfully != null)
            {
                this.UploadedSuccessfully(sender, e);
            }
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Errors from the import upload are shown with the uploader's message as it stands.
            MessageHelper.Show(e.Message);
        }

        private void CommandPrint()
        {
            // Reports the click through OptionHistoryAsync by mode, then opens a modal
            // print-options window. Its output choices drop PDF export and e-mail, unrelated
            // groups are hidden, and the output file name defaults to "POAPRN". Pressing OK
            // continues in usrPrintOption_OkClickEvent.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brPowerofAtt1458")
            {
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin - Print Click", 1458, null);
            }
            else
            {
                if (OptionName == "brPowerofAtt1460")
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - NBFC POA Payin - Print Click", 1460, null);
                }
            }
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = "Power of Attorney Report";
            usrPrintOption = new BillPrintOption(" ");
            usrPrintOption.Loaded += delegate (object Src, RoutedEventArgs e)
            {
                usrPrintOption.ccboOutput.ItemsSource = (from Z in (from Y in (usrPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                                    select Y)
                                                         where Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()
                                                         select Z).ToList<ComboBoxData>();
                usrPrintOption.ccboOutput.Focus();
            };
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            usrPrintOption.ctxtFilename.Text = "POAPRN";
            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);
            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);
            dxBillPrint.Content = usrPrintOption;
            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;
            dxBillPrint.ShowDialog();
        }

        public void ScripColumnGenerator()
        {
            try
            {
                // Each pipe string holds one entry per column in the same order, twelve here, and
                // Generate builds the columns by position, so adding a column means extending all
                // six strings. Errors are written to the error log rather than shown.
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string lsHdType = "Select|Company Code|Company Name|Bond Scrip|Demat|Hair Cut|Value Factor|Book Date|NBFC Eligible|Record Date|Start Date|End Date";
                string lsFld = "NSelect|OOWNCODE|FIBSACCT|CBONDSCRIP|DEMAT|NHAIRCUT|NVALFACTOR|BOOK_DATE|CNBFCELIGIBLE|DRECORDDATE|DSTARTDATE|DENDDATE";
                string lsSortable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string lsGridCol = "70|80|100|70|70|80|80|80|80|80|80|80";
                string lsAlign = "K|C|C|C|C|N2|N2|C|N2|D|D|D";
                string lsFilterButton = "N|N|N|N|N|N|N|N|N|N|N|N";
                new SearchBox().Generate(lsHdType, lsFld, lsSortable, lsGridCol, lsAlign, lsFilterButton, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ScripUDS()
        {
            // Opens the company search modally, and the title set by ScripColumnGenerator is
            // replaced with "Account Search". Rows arrive only when a filter button in the window
            // is chosen, through mSearchBox_RadioButtonChecked.
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // The transaction date must display as dd/MM/yyyy, or ParseExact throws.
            DateTime casrepotdate = DateTime.ParseExact(this.dtpTranDate.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
            string tcSerch = string.Empty;
            string tcOrder = " order by fibsacct ";
            string content = ((ContentControl)sender).Content.ToString();
            // Builds a filter fragment from the clicked button's caption. "All" adds none. "0-9"
            // keeps names whose first character code is below 65 or above 90, that is, not an
            // upper-case A to Z. Any other caption becomes a name prefix with quotes doubled, so
            // "B" gives " and Company.fibsacct like 'B%' ". "Refresh" and "Confirm" fetch nothing.
            if (content != "Refresh" && content != "Confirm")
            {
                if (content == "All")
                {
                    tcSerch = string.Empty;
                }
                else
                {
                    if (content == "0-9")
                    {
                        tcSerch = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                    }
                    else
                    {
                        tcSerch = " and Company.fibsacct like '" + content.Replace("'", "''") + "%' ";
                    }
                }
                mSearchBox.GridControl.ShowLoadingPanel = true;
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                _DayToDayProxy.getcompaylistCompleted += new EventHandler<getcompaylistCompletedEventArgs>(_DayToDayProxy_getcompaylistCompleted);
                _DayToDayProxy.getcompaylistAsync(1, casrepotdate, tcOrder, tcSerch, null);
            }
        }

        private void _DayToDayProxy_getcompaylistCompleted(object sender, getcompaylistCompletedEventArgs e)
        {
            // ScripDetails is reset before the result is checked, so a failed call leaves it
            // empty. The grid gets a sorted view over the same objects, so ticks made in the
            // window show up in ScripDetails when mSearchBox_SearchDone reads them.
            _DayToDayProxy.getcompaylistCompleted -= new EventHandler<getcompaylistCompletedEventArgs>(_DayToDayProxy_getcompaylistCompleted);
            this.mSearchBox.GridControl.ShowLoadingPanel = false;
            this.ScripDetails = new List<GetCompanyList>();
            List<ListContainer> listItems = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out listItems, true))
            {
                this.ScripDetails = DeCompressor.Execute<List<GetCompanyList>>(listItems[0].ListItem, "");
                if (this.ScripDetails.Count == 0)
                {
                    MessageHelper.Show("No data found for selection");
                    this.mSearchBox.ItemsSource = null;
                }
                else
                {
                    this.mSearchBox.ItemsSource = this.ScripDetails.OrderBy((GetCompanyList x) => x.FIBSACCT);
                }
            }
        }

        private void mSearchBox_SearchDone(bool completedWork)
        {
            bool result = completedWork;
            if (result)
            {
                try
                {
                    // Ticked company codes are trimmed and joined with commas into tcScripfilter,
                    // e.g. "A1 " and "B2" give "A1,B2", which CommandRefresh sends. With nothing
                    // ticked the filter is empty. Exceptions are logged, not shown.
                    tcScripfilter = string.Join(",", from x in ScripDetails
                                                     where x.NSelect
                                                     select x.OOWNCODE.Trim());
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        }

        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            // Closing the window hides it and detaches the filter and close handlers; SearchDone
            // stays attached.
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Rows for the shortcut information panel, each with a label, a key combination and a
            // description; only Save carries a fourth value.
            List<tbllds> list = new List<tbllds>();
            list.Add(new tbllds
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data",
                STr4 = "POASTOCK"
            });
            list.Add(new tbllds
            {
                STr1 = "Refresh",
                STr2 = "Alt + R",
                STr3 = "Refresh Data"
            });
            list.Add(new tbllds
            {
                STr1 = "Export",
                STr2 = "Alt + U",
                STr3 = "Export to Database"
            });
            list.Add(new tbllds
            {
                STr1 = "Excel",
                STr2 = "Alt + Q",
                STr3 = "Export to Excel"
            });
            list.Add(new tbllds
            {
                STr1 = "Cancel",
                STr2 = "Alt + C",
                STr3 = "Cancel Data"
            });
            ShortcutKeyInfo.FillGrid(list, true);
        }

        private void GridColumnGenerator()
        {
            try
            {
                string lsHdType = string.Empty;
                string lsFld = string.Empty;
                string lsGridCol = string.Empty;
                string lsAlign = string.Empty;
                string lsSortable = string.Empty;
                string lsFilterButton = string.Empty;
                // Columns are built by position from six parallel pipe strings, so every string
                // must gain or lose an entry together. NSTKPICKUP starts with the header "Nsdl
                // Pool" and is retitled from cboTranto. Elsewhere the code finds NSTKPICKUP,
                // NTOTALSHORTAGE, CSMSMESSAGE and Status by field name, so those names must stay.
                grdAutoBen.Columns.Clear();
                SearchBox searchBox = new SearchBox();
                lsHdType = "Exch|Book Type|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|On Market|-Delivery|Shortage|Ben Alloc Qty|Nsdl Pool|Stock Available|Book Code|Operation|DP Code|DP Id|ISIN Code|Base Unit|Terminal Code|NSDL CMBP Id|CDSL DP Id|Member Code|Early Payin No.|Branch code|Send SMS|Indicator|Value|Total Shortage|Mobile No.|SMS Message|Ben Qty|NSDL Client Id|CDSL Booktype|CDSL Clearing Member ID|CDSL Principal|Clearing Code|DP Markettype|Exchange ID|Market Type|NSDL Booktype|NSDL Clearing ID|POA DP Code|SLBM Early Payin A/c No|CDSL USN|Market Rate|Serial No|STK Code|Buy Back Rate|Offer For Buy|Stock Value|Stock Running Bal.|Symbol|Series|CDSL Exchange Operation|CDSL Booktype|Status|DDPI Flag";
                lsFld = "CEXCHCODE|CBOOKTYPE|NVALLAN|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NEARLYPAYINQTY|NDELQTY|NMISMATCHQTY|NBENALLOCATEQTY|NSTKPICKUP|NSTKAVAILABLE|CBOOKTYPECODE|COPERATION|CDPCODE|CDPID|CISINCODE|NBASEUNIT|CTERMCODE|CNSDLCMBPID|CCDSLDPID|CMEMBERCODE|CEARLYPAYINNO|CBRANCHCODE|CSENDSMS|CINDICATOR|NVALUE|NTOTALSHORTAGE|CMOBILE|CSMSMESSAGE|NBENTOTALHOLDING|CNSDLCLIENTID|CCDSLBOOKTYPECODE|CCDSLCLEARINGMEMBERID|CCDSLPRINCIPAL|CCLEARINGCODE|CDPMARKETTYPE|CEXCHANGEID|CMARKETTYPE|CNSDLBOOKTYPECODE|CNSDLCLEARINGID|CPOADPCODE|CSLBMEARLYPAYINACCNUMBER|NCDSLUSN|NMARKETRATE|NSERIALNO|cstkcode|NBUYBACKRATE|NOFFERFORBUY|NSTOCKVALUE|NSTOCKRUNNINGVALUE|CSYMBOL|CSERIES|cCdslExchoperation|cCdslbookoperation|Status|cDdpiflag";
                lsGridCol = "60|120|90|80|150|90|250|90|90|90|90|110|90|60|60|70|70|70|70|70|70|70|70|70|70|70|70|70|70|90|200|90|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|90|90|120|120|90|90|90|90|120|50";
                lsAlign = "C|C|C|C|C|C|C|N3|N3|N3|N3|N3|N3|C|C|C|C|C|N3|C|C|C|C|C|C|C|C|N3|N3|C|C|N3|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N|C|N2|N2|N2|N2|C|C|C|C|C|C";
                lsSortable = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lsFilterButton = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|Y|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N";
                searchBox.Generate(lsHdType, lsFld, lsSortable, lsGridCol, lsAlign, lsFilterButton, grdAutoBen, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private bool CommandRefresh()
        {
            // Checks run in order, and each failure shows a message and returns false: the start
            // and end date range (only in mode "brPowerofAtt1458"), a non-empty settlement
            // selection, the execution date inside the first ticked settlement, and a DP ID. The
            // grid is cleared before the later checks, so a failed one also leaves it empty.
            bool flag = OptionName == "brPowerofAtt1458" && !Helper.DateCheck(dtpStart, dtpEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true);
            bool result;
            if (flag)
            {
                result = false;
            }
            else
            {
                grdAutoBen.ItemsSource = null;
                int nInterBranch = 0;
                string exchcode;
                string rookies;
                int a;
                // ExchBookSettle turns the ticked settlements into a clause and returns exchange,
                // group code and settlement number through the outs. A blank clause means nothing
                // is ticked.
                tcTempSettlement = Helper.ExchBookSettle(this.leExchBookType, out exchcode, out rookies, out a, "POAPAYIN");
                if (string.IsNullOrWhiteSpace(tcTempSettlement))
                {
                    MessageHelper.Show("Settlement Details cannot be left empty", "Message Box", this.leExchBookType);
                    result = false;
                }
                else
                {
                    List<getSettlementMaster> lscls = (from x in leExchBookType.ItemsSource as List<getSettlementMaster>
                                                       where x.NSelect
                                                       select x).ToList<getSettlementMaster>();
                    // Only the first ticked settlement is checked, and groups "LB" and "SR" skip
                    // the check. A settlement opening on the 1st with payout on the 3rd rejects an
                    // execution date of the 4th.
                    if (lscls[0].GROUPCODE != "LB" && lscls[0].GROUPCODE != "SR" && (DateTime.Compare(dtpExec.DateTime.Date, lscls[0].OP_DATE) < 0 || DateTime.Compare(lscls[0].PAYOUT_DATE_S, dtpExec.DateTime.Date) < 0))
                    {
                        MessageHelper.Show("Execution Date should be between Opening Date and Payout Date", "Message Box", this.dtpExec);
                        result = false;
                    }
                    else
                    {
                        // The clause is rewritten into three variants by text replacement.
                        // "Sauda.Vallan" becomes "Sauda.nClearvallan" in the CDSL control clause,
                        // "Shrinout.Vallan" in the Shrinout clause and "Demat.Vallan" in the Demat
                        // clause. The early payin lookup gives a fourth clause with the Demat
                        // prefix.
                        string tcCdslCtrlcode = tcTempSettlement;
                        tcCdslCtrlcode = tcCdslCtrlcode.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                        tcCdslCtrlcode = tcCdslCtrlcode.Replace("Sauda.Egroup", "Sauda.cClearbooktypecode");
                        tcCdslCtrlcode = tcCdslCtrlcode.Replace("Sauda.Vallan", "Sauda.nClearvallan");
                        string tcCdslSttlmnt = tcTempSettlement.Replace("Sauda", "Shrinout");
                        string tcSetWhrDemat = tcTempSettlement.Replace("Sauda.", "Demat.");
                        string tcSeFinWhrDemat = Helper.ExchBookSettle(this.leEarExchBookType, out exchcode, out rookies, out a, "POAPAYIN").Replace("Sauda.", "Demat.");
                        DateTime poaDate = _POAPayinEntity.POADate;
                        string ctxtDPID = _POAPayinEntity.txtDPID;
                        if (string.IsNullOrWhiteSpace(ctxtDPID))
                        {
                            MessageHelper.Show("DP details cannot left empty", "Message Box", this.txtDPID);
                            result = false;
                        }
                        else
                        {
                            int nProDHoldPck = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Product Holding Pickup");
                            string tcDepository = "CDSL";
                            // A DP ID beginning with "IN" is sent with depository "NSDL"; any
                            // other is sent as "CDSL".
                            if (!string.IsNullOrWhiteSpace(this.txtDPID.Text) && this.txtDPID.Text.Substring(0, 2) == "IN")
                            {
                                tcDepository = "NSDL";
                            }
                            string tcBenToPOO = cboTranto.Text;
                            string tcSoftware = "Oracle";
                            DateTime chkExecutiondate = _POAPayinEntity.ExecutionDate;
                            int nchkDedDay = _POAPayinEntity.chkDedDay;
                            DateTime startdate = _POAPayinEntity.StartDate;
                            DateTime enddate = _POAPayinEntity.EndDate;
                            DateTime financedate = _POAPayinEntity.Financedate;
                            int nchkIgNBFC = _POAPayinEntity.chkIgNBFC;
                            string ctxtFirmcode = string.Empty;
                            // The NBFC flag is sent only with a picked firm; otherwise it is
                            // forced to 0 and the box is unticked.
                            if (nchkIgNBFC == 1 && ccboFirm.SelectedIndex >= 0)
                            {
                                ctxtFirmcode = (ccboFirm.SelectedItem as GetFirmMaster).CUSERFIRMCODE;
                            }
                            else
                            {
                                nchkIgNBFC = 0;
                                chkIgNBFC.IsChecked = new bool?(false);
                            }
                            int nchkLasClient = Helper.ComboSelectedItem(this.cboSelectionCriteria, "LAS Client");
                            int nchkSpice = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Spice");
                            int nchkCheckHolding = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Check Holding");
                            int nchkMultDP = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Multi-DP");
                            int nNBFCPOA = Helper.ComboSelectedItem(this.cboSelectionCriteria, "POA in NBFC");
                            string cNBFCFirmCode = string.Empty;
                            // The NBFC firm code comes from the separate cboFirm lookup, and only
                            // in mode "brPowerofAtt1460".
                            if (OptionName == "brPowerofAtt1460" && this.cboFirm.SelectedItem != null)
                            {
                                cNBFCFirmCode = (this.cboFirm.SelectedItem as GetFirmMaster).CUSERFIRMCODE;
                            }
                            int nchkOffForBuy = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Offer for Buy");
                            int nchkOnlyLedger = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Only Ledger Credit");
                            int nchkSpan = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Ignore Client having Span Margin");
                            int nchkAllPOAID = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Use All POA ID");
                            string eXCHCODE = string.Empty;
                            int VALLAN = 0;
                            string OPERATION = string.Empty;
                            // Offer for Buy needs exactly one ticked settlement with group code
                            // "TE", "DL" or "OU". That settlement's exchange, group name, group
                            // code, settlement number and operation are sent, replacing what
                            // ExchBookSettle wrote into exchcode and rookies. Without Offer for
                            // Buy, "Only Ledger Credit" is sent as 0 even when it is selected.
                            if (nchkOffForBuy == 1)
                            {
                                List<getSettlementMaster> lscls2 = (from x in (List<getSettlementMaster>)this.leExchBookType.ItemsSource
                                                                    where x.NSelect
                                                                    select x).ToList<getSettlementMaster>();
                                if (lscls2.Count > 1)
                                {
                                    MessageHelper.Show("In Offer for buy you can able to select single Settlement", "Message Box", this.leExchBookType);
                                    result = false;
                                    return result;
                                }
                                if (lscls2[0].GROUPCODE == "TE" || lscls2[0].GROUPCODE == "DL" || lscls2[0].GROUPCODE == "OU")
                                {
                                    exchcode = lscls2[0].EXCHCODE;
                                    eXCHCODE = lscls2[0].GROUPNAME;
                                    rookies = lscls2[0].GROUPCODE;
                                    VALLAN = lscls2[0].VALLAN;
                                    OPERATION = lscls2[0].OPERATION;
                                }
                                else
                                {
                                    MessageHelper.Show("You are not selected the Offer for buy booktype", "Message Box", this.leExchBookType);
                                    result = false;
                                    return result;
                                }
                            }
                            else
                            {
                                nchkOnlyLedger = 0;
                            }
                            string cPoaid1 = this.txtPOAID.Text;
                            string cPoaCode = this.txtPOACode.Text;
                            int nchkPOAChecking = Helper.ComboSelectedItem(this.cboSelectionCriteria, "EDIS Instruction");
                            int nchkAssumeEarlypay = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Consider Deemed Payin");
                            int nchkunPledQty = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Use Only Unpledge Qty");
                            int nchksegment = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Check Segment");
                            int nchkConUCC = Helper.ComboSelectedItem(this.cboSelectionCriteria, "Market Hours Payin");
                            int nchkOTPnonconfirm = Helper.ComboSelectedItem(this.cboSelectionCriteria, "OTP Non-Confirmed clients");
                            // The loading state and timer are stopped in
                            // _DayToDayProxy_poatomarketinstructionCompleted; each Refresh creates
                            // a new client.
                            IsLoading = true;
                            myFlipper.StartTimer();
                            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                            _DayToDayProxy.poatomarketinstructionCompleted += new EventHandler<poatomarketinstructionCompletedEventArgs>(_DayToDayProxy_poatomarketinstructionCompleted);
                            _DayToDayProxy.poatomarketinstructionAsync(nInterBranch, tcCdslCtrlcode, tcCdslSttlmnt, tcSetWhrDemat, poaDate, ctxtDPID, nProDHoldPck, tcDepository, tcBenToPOO, tcSoftware, chkExecutiondate, nchkDedDay, startdate, enddate, nchkIgNBFC, ctxtFirmcode, nchkLasClient, nchkSpice, nchkCheckHolding, nchkMultDP, ImportFileName, nNBFCPOA, cNBFCFirmCode, OptionName, nchkOffForBuy, exchcode, eXCHCODE, rookies, VALLAN, OPERATION, nchkSpan, dtpTranDate.DateTime, tcScripfilter, cPoaid1, cPoaCode, nchkOnlyLedger, financedate, nchkAllPOAID, tcSeFinWhrDemat, nchkPOAChecking, nchkAssumeEarlypay, nchkunPledQty, nchksegment, nchkConUCC, nchkOTPnonconfirm, tdOtpdate.DateTime, null);
                            result = true;
                        }
                    }
                }
            }
            return result;
        }

        private bool CommandExport()
        {
            bool result;
            // All rows, not only those with a pickup, are uploaded as "POAExport_<guid>.txt", and
            // Option routes the completion to ExportData. With "Market Hours Payin" selected, the
            // Export button stays disabled until an upload error, a failed upload, a failed export
            // or the next successful Refresh turns it back on.
            if (grdAutoBen.ItemsSource == null)
            {
                MessageHelper.Show("No Data Exist For Export", "No Data");
                result = false;
            }
            else
            {
                if (cboSelectionCriteria.Text.Contains("Market Hours Payin"))
                {
                    crud.EnableButton(ButtonType.ExportButton, false);
                }
                IsLoading = true;
                myFlipper.StartTimer();
                Option = "EXPORT";
                List<POAPayinGridEntity> source = grdAutoBen.ItemsSource as List<POAPayinGridEntity>;
                byte[] array = DeCompressor.ExecuteCompressInByte(source);
                string srcFname = "POAExport_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(srcFname, array);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                result = true;
            }
            return result;
        }

        private bool CommandExcel()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brPowerofAtt1458")
            {
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin - Excel Click", 1458, null);
            }
            else
            {
                if (OptionName == "brPowerofAtt1460")
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - NBFC POA Payin - Excel Click", 1460, null);
                }
            }
            // The sheet gets the grid only when it has rows.
            List<GridControl> list = new List<GridControl>();
            List<string> list2 = new List<string>();
            if (grdAutoBen.ItemsSource != null)
            {
                list.Add(grdAutoBen);
                list2.Add("POAPayIn");
            }
            // tcTempSettlement is overwritten here with display text, one "EXCH-GROUPNAME-VALLAN,
            // " piece per ticked settlement, such as "X-G-123, ". CommandRefresh rebuilds it from
            // the lookup before using it.
            tcTempSettlement = string.Empty;
            foreach (getSettlementMaster getSettlementMaster in from obj in (leExchBookType.ItemsSource as List<getSettlementMaster>)
                                                                where obj.NSelect
                                                                select obj)
            {
                tcTempSettlement += $"{getSettlementMaster.EXCHCODE}-{getSettlementMaster.GROUPNAME}-{getSettlementMaster.VALLAN}, ";
            }
            string tcTitle = $"POA Payin for the Financial Year : {CurrentCompany.FinancialYear} |";
            tcTitle += $"Transaction Date : {dtpTranDate.DateTime.ToString("dd/MM/yyyy")}  ";
            tcTitle += $"Exchange Details : {tcTempSettlement}|";
            ExportToExcel.ExportDataGrids(list, "POAPayin", list2, tcTitle, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);
            return true;
        }

        private bool CommandSave()
        {
            // Treats Result.OK as Yes. The rows are uploaded as "POASave_<guid>.txt", and the
            // completion sends the file name and POA date to setPoastkupdateAsync. A No answer
            // uploads nothing, yet true is still returned.
            ErrorWindow.Result result = MessageHelper.Show("Do you want save?", "Save", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.OK)
            {
                IsLoading = true;
                myFlipper.StartTimer();
                List<POAPayinGridEntity> source = grdAutoBen.ItemsSource as List<POAPayinGridEntity>;
                byte[] array = DeCompressor.ExecuteCompressInByte(source);
                string srcFname = "POASave_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(srcFname, array);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                Option = "SAVE";
            }
            return true;
        }

        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Shared by every objUploader upload: turns Export back on, clears the loading state
            // and shows the message.
            crud.EnableButton(ButtonType.ExportButton, true);
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            myFlipper.StopTimer();
            MessageHelper.Show(e.Message);
        }

        private void ExportData(string FileName)
        {
            // Runs after the export upload, with the uploaded file name passed as the control
            // file. Each criterion becomes a 0 or 1 flag found by its text. Blank DDPI POA fields
            // are sent as a single space, a blank batch number as 0, and the operation of the
            // first ticked settlement as the group.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brPowerofAtt1458")
            {
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - Securities Firm POA Payin - Export Click", 1458, null);
            }
            else
            {
                if (OptionName == "brPowerofAtt1460")
                {
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Transfer - POWER OF ATTORNEY MENU - NBFC POA Payin - Export Click", 1460, null);
                }
            }
            int nInterBranch = 0;
            string tcCdslUsn = _POAPayinEntity.txtCerSub;
            string tcDPID = _POAPayinEntity.txtDPID;
            long tnChqNo = _POAPayinEntity.txtCheque;
            int nchkLasClient = Helper.ComboSelectedItem(cboSelectionCriteria, "LAS Client");
            string tcSoftware = "Oracle";
            int nchkCheckHolding = Helper.ComboSelectedItem(cboSelectionCriteria, "Check Holding");
            string insCtrlFile = FileName;
            DateTime CdslExeDate = dtpExec.DateTime;
            int nchkSpice = Helper.ComboSelectedItem(cboSelectionCriteria, "Spice");
            string ExcludeBookType = string.Empty;
            int nchkMultiDP = Helper.ComboSelectedItem(cboSelectionCriteria, "Multi-DP");
            int nchkDirectExport = Helper.ComboSelectedItem(cboSelectionCriteria, "Direct Export");
            int nchkNSDLDPM = Helper.ComboSelectedItem(cboSelectionCriteria, "NSDL-E-DPM");
            int nchkCDSLSettlPock = Helper.ComboSelectedItem(cboSelectionCriteria, "CDSL Settlement Pocket");
            string benToPOOOption = cboTranto.Text;
            // Here the depository is "NSDL" when the DP ID contains "IN" anywhere in it.
            string depository = tcDPID.Contains("IN") ? "NSDL" : "CDSL";
            int nchkPrefixFormat = Helper.ComboSelectedItem(cboSelectionCriteria, "Prefix Format");
            int nchkIrEPFormat = 0;
            string tcReasonRemarks = leReasons.Text;
            int nchPhyBatchTrans = Helper.ComboSelectedItem(cboSelectionCriteria, "Physical Batch Transfer");
            string poaid = this.txtPOAID.Text;
            string poacode = this.txtPOACode.Text;
            int BatchNo = (!string.IsNullOrWhiteSpace(this.txtBatchNo.Text)) ? Convert.ToInt32(this.txtBatchNo.Text) : 0;
            int chkoffebuy = Helper.ComboSelectedItem(cboSelectionCriteria, "Offer for Buy");
            int nchkDirExportLDDP = Helper.ComboSelectedItem(cboSelectionCriteria, "Direct Export to LDDP Software");
            int cEASI = Helper.ComboSelectedItem(cboSelectionCriteria, "EASI Format");
            int cEDIS = Helper.ComboSelectedItem(cboSelectionCriteria, "EDIS Instruction");
            int nTransnet = Helper.ComboSelectedItem(cboSelectionCriteria, "Transnet Format");
            int nEDISNSDLEP = Helper.ComboSelectedItem(cboSelectionCriteria, "Edis NSDL Earlypayin");
            int cDirApi = Helper.ComboSelectedItem(cboSelectionCriteria, "Direct API");
            int nMarHoursPayin = Helper.ComboSelectedItem(cboSelectionCriteria, "Market Hours Payin");
            string cUDDPIPOAID = (!string.IsNullOrWhiteSpace(txtDDPIPOAID.Text)) ? txtDDPIPOAID.Text : " ";
            string cUDDPIPOACode = (!string.IsNullOrWhiteSpace(txtDDPIPOACode.Text)) ? txtDDPIPOACode.Text : " ";
            DateTime tdpoaDate = _POAPayinEntity.POADate;
            int nUCCCompuls = Helper.ComboSelectedItem(cboSelectionCriteria, "Ucc Compulsory");
            string cGroup = string.Empty;
            List<getSettlementMaster> list = (from x in leExchBookType.ItemsSource as List<getSettlementMaster>
                                              where x.NSelect
                                              select x).ToList<getSettlementMaster>();
            if (list != null && list.Count > 0)
            {
                cGroup = list[0].OPERATION;
            }
            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            _DayToDayProxy.poaExportCompleted += new EventHandler<poaExportCompletedEventArgs>(_DayToDayProxy_poaExportCompleted);
            _DayToDayProxy.poaExportAsync(nInterBranch, tcCdslUsn, tcDPID, tnChqNo, nchkLasClient, tcSoftware, nchkCheckHolding, insCtrlFile, CdslExeDate, nchkSpice, ExcludeBookType, nchkMultiDP, nchkDirectExport, nchkNSDLDPM, nchkCDSLSettlPock, benToPOOOption, depository, nchkPrefixFormat, nchkIrEPFormat, tcReasonRemarks, nchPhyBatchTrans, poaid, poacode, this.txtSeries.Text, BatchNo, chkoffebuy, nchkDirExportLDDP, tdpoaDate, OptionName, cEASI, cEDIS, nTransnet, nEDISNSDLEP, cDirApi, nMarHoursPayin, cGroup, cUDDPIPOAID, cUDDPIPOACode, nUCCCompuls, null);
        }

        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OK);
            if (result == ErrorWindow.Result.Yes)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }
        }

        private void CallSettlement(DateTime TranDate, string OptionName)
        {
            // The date control's tag travels as the call's user state, so the completion fills the
            // matching lookup. The request itself names "brPowerofAtt1458" whatever the screen's
            // mode.
            IsLoading = true;
            _MainReportProxy = ServiceFactory.CreateMainReportsClient();
            _MainReportProxy.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
            _MainReportProxy.getSettlementmasterAsync(9, "brPowerofAtt1458", "", 0, TranDate, OptionName);
        }

        private void getSettlement(List<getSettlementMaster> lstStlemntMstr, string OptionName)
        {
            // Pre-ticks settlements whose group code is in the fixed list. Every settlement except
            // groups "FU", "YA", "YF" and "FB" is then shown in the lookup named by the tag, and
            // that lookup's summary is refreshed. An empty list changes nothing, so the lookup
            // keeps its earlier items.
            if (lstStlemntMstr.Count > 0)
            {
                foreach (getSettlementMaster item in from x in lstStlemntMstr
                                                     where x.GROUPCODE == "NN" || x.GROUPCODE == "RM" || x.GROUPCODE == "NW" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "TN" || x.GROUPCODE == "TW" || x.GROUPCODE == "TM" || x.GROUPCODE == "O"
                                                     select x)
                {
                    item.NSelect = true;
                }
                if (OptionName == "dtpTranDate")
                {
                    leExchBookType.ItemsSource = (from obj in lstStlemntMstr
                                                  where obj.GROUPCODE != "FU" && obj.GROUPCODE != "YA" && obj.GROUPCODE != "YF" && obj.GROUPCODE != "FB"
                                                  select obj).ToList<getSettlementMaster>();
                    FormatComboString("dtpTranDate");
                    leExchBookType.Focus();
                }
                else
                {
                    if (OptionName == "dtpEarPaDate")
                    {
                        leEarExchBookType.ItemsSource = (from obj in lstStlemntMstr
                                                         where obj.GROUPCODE != "FU" && obj.GROUPCODE != "YA" && obj.GROUPCODE != "YF" && obj.GROUPCODE != "FB"
                                                         select obj).ToList<getSettlementMaster>();
                        FormatComboString("dtpEarPaDate");
                        leEarExchBookType.Focus();
                    }
                }
            }
        }

        private void FormatComboString(string OptionName)
        {
            // Ticks are read from lstStlemntMstr, the list from the most recent fetch. With
            // nothing ticked, the lookup text is cleared. Otherwise ExchBookSettle rebuilds the
            // summary, and for the transaction date lookup its return value goes into the entity's
            // EXCHCODE.
            if (lstStlemntMstr != null)
            {
                _listselected = (from p in lstStlemntMstr
                                 where p.NSelect.Equals(true)
                                 select p).ToList<getSettlementMaster>();
                if (_listselected != null && _listselected.Count == 0)
                {
                    if (OptionName == "dtpTranDate")
                    {
                        leExchBookType.Text = string.Empty;
                    }
                    else if (OptionName == "dtpEarPaDate")
                    {
                        leEarExchBookType.Text = string.Empty;
                    }
                }
                else
                {
                    _Exch = string.Empty;
                    _Settlement = 0;
                    if (OptionName == "dtpTranDate")
                    {
                        _POAPayinEntity.EXCHCODE = Helper.ExchBookSettle(leExchBookType, out _Exch, out _Exch, out _Settlement, "");
                    }
                    if (OptionName == "dtpEarPaDate")
                    {
                        Helper.ExchBookSettle(leEarExchBookType, out _Exch, out _Exch, out _Settlement, "");
                    }
                }
            }
        }

        private void _MainReportProxy_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            // lstStlemntMstr is replaced before the result is checked, so a failed call leaves it
            // empty. After a fetch other than the early payin one, the second container may hold
            // saved settings; when it has bytes, they are deserialized and applied through
            // AssignSetting.
            _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
            IsLoading = false;
            lstStlemntMstr = new List<getSettlementMaster>();
            List<ListContainer> listItems = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out listItems, true))
            {
                lstStlemntMstr = DeCompressor.Execute<List<getSettlementMaster>>(listItems[0].ListItem, "");
                getSettlement(lstStlemntMstr, Convert.ToString(e.UserState));
                if (Convert.ToString(e.UserState) != "dtpEarPaDate" && listItems[1].ListItem != null && listItems[1].ListItem.Length > 0)
                {
                    _lstSavedSett = (ServerSerialization.Client.Deserialize(listItems[1].ListItem) as GetSaveSecFirmPOAPayIn);
                    AssignSetting();
                }
            }
        }

        private void _DayToDayProxy_POAPayinDetailsCompleted(object sender, POAPayinDetailsCompletedEventArgs e)
        {
            // Result containers are read by position: 0 settlements, 1 firms, 2 reasons, 3 saved
            // settings. The company's own firm number is dropped from the firms, and both firm
            // lookups share the rest. Reasons start filtered to CDSL, with NReasonCode as value
            // and CReasonName as text. Saved settings apply only in mode "brPowerofAtt1458". Focus
            // returns to the transaction date even after an error.
            _DayToDayProxy.POAPayinDetailsCompleted -= new EventHandler<POAPayinDetailsCompletedEventArgs>(_DayToDayProxy_POAPayinDetailsCompleted);
            IsLoading = false;
            List<ListContainer> listItems = null;
            _listReasons = new List<GetBeneficiaryToPool>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out listItems, true))
            {
                lstStlemntMstr = DeCompressor.Execute<List<getSettlementMaster>>(listItems[0].ListItem, "");
                getSettlement(lstStlemntMstr, "dtpTranDate");
                List<GetFirmMaster> list = DeCompressor.Execute<List<GetFirmMaster>>(listItems[1].ListItem, "");
                list = (from obj in list
                        where obj.CUSERFIRMCODE != CurrentCompany.Firmnumber
                        select obj).ToList<GetFirmMaster>();
                if (list != null && list.Count > 0)
                {
                    ccboFirm.ItemsSource = (cboFirm.ItemsSource = list);
                    List<GetFirmMaster> list2 = (List<GetFirmMaster>)ccboFirm.ItemsSource;
                    int num = ccboFirm.Items.Count;
                    if (list.Count > 0)
                    {
                        for (int i = 0; i <= list2.Count - 1; i++)
                        {
                            if (list2[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            {
                                ccboFirm.SelectedIndex = (cboFirm.SelectedIndex = i);
                            }
                        }
                    }
                    cboFirm.SelectedIndex = 0;
                }
                _listReasons = DeCompressor.Execute<List<GetBeneficiaryToPool>>(listItems[2].ListItem, "");
                leReasons.ItemsSource = (from x in _listReasons
                                         where x.CDepository == "CDSL"
                                         select x).ToList<GetBeneficiaryToPool>();
                leReasons.ValueMember = "NReasonCode";
                leReasons.DisplayMember = "CReasonName";
                if (OptionName == "brPowerofAtt1458" && listItems[3].ListItem != null)
                {
                    _lstSavedSett = (ServerSerialization.Client.Deserialize(listItems[3].ListItem) as GetSaveSecFirmPOAPayIn);
                    AssignSetting();
                }
            }
            dtpTranDate.Focus();
        }

        private void AssignSetting()
        {
            // Copies each saved value into its control, skipping null strings. Numbers are written
            // as text, so a batch number of 0 shows "0". When DisableCtrl is set, the listed
            // controls and those on the last line are locked, and cboSelectionCriteria_PopupClosed
            // then refuses criteria changes beyond the three optional entries.
            if (_lstSavedSett != null)
            {
                this.txtBatchNo.Text = Convert.ToString(_lstSavedSett.ntxtBatchNo);
                if (_lstSavedSett.ctxtCerSub != null)
                {
                    this.txtCerSub.Text = _lstSavedSett.ctxtCerSub;
                }
                chkIgNBFC.IsChecked = new bool?(_lstSavedSett.lchkIgNBFC);
                if (_lstSavedSett.cccboFirm != null)
                {
                    ccboFirm.Text = _lstSavedSett.cccboFirm;
                }
                if (_lstSavedSett.ccboSelectionCriteria != null)
                {
                    // The ";"-joined text written by CommandSaveSetting is set back as the combo
                    // text.
                    cboSelectionCriteria.Text = _lstSavedSett.ccboSelectionCriteria;
                }
                if (_lstSavedSett.ctxtDPID != null)
                {
                    txtDPID.Text = _lstSavedSett.ctxtDPID;
                }
                if (cboTranto.ItemsSource != null)
                {
                    cboTranto.SelectedIndex = Convert.ToInt32(_lstSavedSett.ncboTranto);
                }
                txtCheque.Text = Convert.ToString(_lstSavedSett.ctxtCheque);
                if (_lstSavedSett.ctxtSeries != null)
                {
                    txtSeries.Text = _lstSavedSett.ctxtSeries;
                }
                if (_lstSavedSett.ctxtPOACode != null)
                {
                    txtPOACode.Text = _lstSavedSett.ctxtPOACode;
                }
                if (_lstSavedSett.ctxtPOAID != null)
                {
                    txtPOAID.Text = _lstSavedSett.ctxtPOAID;
                }
                if (_lstSavedSett.cleReasons != null)
                {
                    leReasons.Text = _lstSavedSett.cleReasons;
                }
                chkDedDay.IsChecked = new bool?(_lstSavedSett.nchkDedDay == 1.0);
                string[] array = _lstSavedSett.DateSetting.Split(new char[]
                {'|'});
                if (array.Count<string>() >= 6)
                {
                    // Positions match the order CommandSaveSetting writes: 1 execution, 2 POA, 3
                    // finance, 4 start, 5 end, 6 early payin. Position 0, the transaction date, is
                    // left as it is.
                    Helper.DateAssign(dtpExec, array[1]);
                    Helper.DateAssign(dtpPOA, array[2]);
                    Helper.DateAssign(dtpFinance, array[3]);
                    Helper.DateAssign(dtpStart, array[4]);
                    Helper.DateAssign(dtpEnd, array[5]);
                    Helper.DateAssign(dtpEarPaDate, array[6]);
                }
                DisableCtrl(this, _lstSavedSett.DisableCtrl, "brPowerofAtt1458", "dtpTranDate,dtpExec,dtpPOA,leExchBookType,ccboSelectionCriteria,txtDPID,cboTranto,txtCheque,txtPOACode,txtPOAID,dtpEarPaDate");
                txtBatchNo.IsEnabled = (txtCerSub.IsEnabled = (chkIgNBFC.IsEnabled = (txtSeries.IsEnabled = (chkDedDay.IsEnabled = (leReasons.IsEnabled = (ccboFirm.IsEnabled = !_lstSavedSett.DisableCtrl))))));
            }
        }

        private void _DayToDayProxy_poatomarketinstructionCompleted(object sender, poatomarketinstructionCompletedEventArgs e)
        {
            // On success the grid shows the returned rows. In mode "brPowerofAtt1458" the pickup
            // column also becomes editable, with a numeric mask and three decimals. All seven
            // ButtonEnable buttons except Refresh are then enabled. On error, the buttons stay as
            // they were and the grid stays null, since CommandRefresh cleared it.
            IsLoading = false;
            myFlipper.StopTimer();
            _DayToDayProxy.poatomarketinstructionCompleted -= new EventHandler<poatomarketinstructionCompletedEventArgs>(_DayToDayProxy_poatomarketinstructionCompleted);
            List<POAPayinGridEntity> lscls = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<POAPayinGridEntity>>(e.Result, out lscls, true))
            {
                grdAutoBen.ItemsSource = lscls;
                if (OptionName == "brPowerofAtt1458")
                {
                    grdAutoBen.Columns["NSTKPICKUP"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    TextEditSettings editSettings = new TextEditSettings
                    {
                        MaskType = MaskType.Numeric,
                        Mask = "#,##,##,##,##0.000;",
                        DisplayFormat = "n3"
                    };
                    grdAutoBen.Columns["NSTKPICKUP"].EditSettings = editSettings;
                }
                ButtonEnable(true, false, true, true, true, true, true);
            }
        }

        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Routes a finished upload by Option: "SAVE" goes to setPoastkupdateAsync, "EXPORT" to
            // ExportData and "Print" to a print call. Output index 2 goes to the report service
            // and shows a report; other indexes go to the day-to-day service. A failed upload
            // clears the loading state and, for an export, turns the Export button back on.
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                if (Option == "SAVE")
                {
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                    _DayToDayProxy.setPoastkupdateCompleted += new EventHandler<setPoastkupdateCompletedEventArgs>(_DayToDayProxy_setPoastkupdateCompleted);
                    _DayToDayProxy.setPoastkupdateAsync(e.ItemInfo.Name, dtpPOA.DateTime, null);
                }
                else
                {
                    if (Option == "EXPORT")
                    {
                        ExportData(e.ItemInfo.Name);
                    }
                    else
                    {
                        if (Option == "Print")
                        {
                            if (this._PrintOptionsSC.OutputIndex != 2)
                            {
                                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                                _DayToDayProxy.getDospoatomarketinstructionCompleted += new EventHandler<DayToDayProxy.getDospoatomarketinstructionCompletedEventArgs>(_DayToDayProxy_getDospoatomarketinstructionCompleted);
                                // Series and cheque number are sent joined by "~", so series "A"
                                // and cheque "12" give "A~12".
                                _DayToDayProxy.getDospoatomarketinstructionAsync(e.ItemInfo.Name, this._POAPayinEntity.POADate, this._POAPayinEntity.txtDPID, Convert.ToString(this.cboTranto.Text), this._POAPayinEntity.ExecutionDate, this.txtSeries.Text + "~" + this.txtCheque.Text, this._PrintOptionsSC.OutputIndex, this.lnCopies, this._PrintOptionsSC.cFileName, this.ImportFileName);
                            }
                            else
                            {
                                _WindowRep = ServiceFactory.CreateMyReportsClient();
                                _WindowRep.getDospoatomarketinstructionCompleted += new EventHandler<ReportDataProxy.getDospoatomarketinstructionCompletedEventArgs>(_WindowRep_getDospoatomarketinstructionCompleted);
                                _WindowRep.getDospoatomarketinstructionAsync(e.ItemInfo.Name, this._POAPayinEntity.POADate, this._POAPayinEntity.txtDPID, Convert.ToString(this.cboTranto.Text), this._POAPayinEntity.ExecutionDate, this.txtSeries.Text + this.txtCheque.Text, this._PrintOptionsSC.OutputIndex, this.lnCopies, this._PrintOptionsSC.cFileName, this.ImportFileName);
                            }
                        }
                    }
                }
            }
            else
            {
                if (Option == "EXPORT")
                {
                    crud.EnableButton(ButtonType.ExportButton, true);
                }
                IsLoading = false;
                myFlipper.StopTimer();
                MessageHelper.Show("File has not been uploaded");
            }
        }

        private void _DayToDayProxy_poaExportCompleted(object sender, poaExportCompletedEventArgs e)
        {
            // With a certificate subject set, the returned files are signed and nothing else
            // follows: no download offer and no JV tab. Otherwise "Direct API" replaces the grid
            // with the returned rows and shows their Status column, a download of the zip is
            // offered, and in mode "brPowerofAtt1458" with Offer for Buy a "JV for Block Finance"
            // tab opens over the grid rows. A failed call turns the Export button back on.
            _DayToDayProxy.poaExportCompleted -= new EventHandler<poaExportCompletedEventArgs>(_DayToDayProxy_poaExportCompleted);
            IsLoading = false;
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                if (!string.IsNullOrWhiteSpace(e.WarningMsg))
                {
                    MessageHelper.Show(e.WarningMsg);
                }
                if (!string.IsNullOrWhiteSpace(_POAPayinEntity.txtCerSub))
                {
                    new Verysign().VerysignFiles(e.Result);
                }
                else
                {
                    if (Helper.ComboSelectedItem(cboSelectionCriteria, "Direct API") == 1 && e.loGrid != null)
                    {
                        List<POAPayinGridEntity> lscls = null;
                        DeCompressor.Execute<List<POAPayinGridEntity>>(e.loGrid, out lscls, true);
                        grdAutoBen.ItemsSource = lscls;
                        grdAutoBen.Columns["Status"].Visible = true;
                        MessageHelper.Show("Data Uploaded successfully thru DP Secure API Please check the status Column");
                    }
                    byte[] array = e.Result.ZipStream;
                    // The zip is written locally, and its files are then read from the folder
                    // named after the written path with ".zip" removed, so "abc.zip" gives "abc\".
                    // Each file whose path lacks "CLNTEPI" is run through Encrypt.exe from the
                    // system folder, waiting up to 60 seconds per file. The folder is then shown
                    // and opened.
                    if (Helper.ComboSelectedItem(cboSelectionCriteria, "Encrypt File") == 1 && e.loGrid != null)
                    {
                        string text = PrintFactory.WriteTextFile(e.Result.ZipStream, e.Result.ZipName, true);
                        if (File.Exists(Environment.SystemDirectory + "\\Encrypt.exe"))
                        {
                            string[] files = Directory.GetFiles(text.Replace(".zip", "\\"));
                            string[] array2 = files;
                            for (int i = 0; i < array2.Length; i++)
                            {
                                string str = array2[i];
                                Process process = null;
                                if (!str.Contains("CLNTEPI"))
                                {
                                    ProcessStartInfo startInfo = new ProcessStartInfo(Environment.SystemDirectory + "\\Encrypt.exe");
                                    string arguments = "\"" + str + "\"";
                                    startInfo.Arguments = arguments;
                                    process = Process.Start(startInfo);
                                    process.EnableRaisingEvents = true;
                                    process.WaitForExit(60000);
                                    process.Exited += delegate (object sender1, EventArgs e1)
                                    {
                                        process.Close();
                                    };
                                }
                            }
                            if (files != null && files.Length != 0)
                            {
                                MessageHelper.Show("Encrypted file save on this folder " + Path.GetDirectoryName(files[0]));
                                Process.Start(Path.GetDirectoryName(files[0]) ?? "");
                            }
                        }
                    }
                    // Treats Result.OK as Yes; the raw ZipStream bytes are written to the chosen
                    // file.
                    ErrorWindow.Result result = MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.OK)
                    {
                        SaveFileDialog fileDialog = new SaveFileDialog();
                        fileDialog.DefaultExt = "*.zip";
                        fileDialog.Filter = "All files (*.Zip)|*.Zip";
                        fileDialog.DefaultFileName = e.Result.ZipName;
                        fileDialog.FilterIndex = 1;
                        bool? flag9 = fileDialog.ShowDialog();
                        if (flag9.GetValueOrDefault() == true && flag9 != null)
                        {
                            BinaryWriter binaryWriter = new BinaryWriter(fileDialog.OpenFile());
                            binaryWriter.Write(array);
                            binaryWriter.Close();
                            ErrorWindow.Result result2 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.OK);
                            if (result2 == ErrorWindow.Result.Yes)
                            {
                                DeCompressor.UnZipFileOpen(fileDialog.FileName);
                            }
                        }
                    }
                    if (OptionName == "brPowerofAtt1458" && Helper.ComboSelectedItem(cboSelectionCriteria, "Offer for Buy") == 1)
                    {
                        if (grdAutoBen.ItemsSource != null)
                        {
                            List<POAPayinGridEntity> list = grdAutoBen.ItemsSource as List<POAPayinGridEntity>;
                            PrintingCharges ctrl = new PrintingCharges("jvforblockfinance", list);
                            ctrl.dtJVdate.DateTime = this.dtpTranDate.DateTime;
                            ctrl.lygDate.Visibility = Visibility.Collapsed;
                            ctrl.TabHeader = "JV for Block Finance";
                            base.AddTabItem(ctrl, "JV for Block Finance");
                        }
                    }
                }
            }
            else
            {
                crud.EnableButton(ButtonType.ExportButton, true);
            }
        }

        private void _DayToDayProxy_setPoastkupdateCompleted(object sender, setPoastkupdateCompletedEventArgs e)
        {
            // On success the toolbar returns to its start state, leaving only Refresh and Import,
            // and the server's message is shown; the grid keeps its rows.
            _DayToDayProxy.setPoastkupdateCompleted -= new EventHandler<setPoastkupdateCompletedEventArgs>(_DayToDayProxy_setPoastkupdateCompleted);
            IsLoading = false;
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ButtonEnable(false, true, false, false, true, false, false);
                MessageHelper.Show(e.Result);
            }
        }

        private void _WindowRep_getDospoatomarketinstructionCompleted(object sender, ReportDataProxy.getDospoatomarketinstructionCompletedEventArgs e)
        {
            // The report gets the returned output type, the screen's DP ID, dates as dd/MM/yyyy
            // and the series and cheque joined by "~". The depository follows the same "IN" prefix
            // rule as CommandRefresh. A null result shows a no-data message.
            _WindowRep.getDospoatomarketinstructionCompleted -= new EventHandler<ReportDataProxy.getDospoatomarketinstructionCompletedEventArgs>(_WindowRep_getDospoatomarketinstructionCompleted);
            IsLoading = false;
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    string outputtype = e.p_OutputType;
                    ReportPreviewModel rptM = new ReportPreviewModel
                    {
                        ReportName = "LDMain.Web.Reports.POApayinRpt",
                        ServiceClientFactory = ReportServiceFactory.Instance
                    };
                    rptM.Parameters["XMLPOApayin"].Value = outputtype;
                    rptM.Parameters["DPID"].Value = this.txtDPID.Text;
                    rptM.Parameters["MARKETtyp"].Value = "";
                    rptM.Parameters["ExcDt"].Value = dtpExec.DateTime.ToString("dd/MM/yyyy");
                    rptM.Parameters["POADt"].Value = dtpPOA.DateTime.ToString("dd/MM/yyyy");
                    rptM.Parameters["Series"].Value = txtSeries.Text + "~" + txtCheque.Text;
                    string depository = "CDSL";
                    if (!string.IsNullOrWhiteSpace(txtDPID.Text) && txtDPID.Text.Substring(0, 2) == "IN")
                    {
                        depository = "NSDL";
                    }
                    rptM.Parameters["Depository"].Value = depository;
                    rptM.Parameters["Criteria"].Value = cboTranto.Text;
                    ReportProgressBar.ShowReport(rptM, this, null, true);
                }
                else
                {
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input", this.dtpExec);
                }
            }
        }

        private void _DayToDayProxy_getDospoatomarketinstructionCompleted(object sender, DayToDayProxy.getDospoatomarketinstructionCompletedEventArgs e)
        {
            // Output index 0 prints through PrintFactory.PrintData with mode 1, index 1 with mode
            // 2 and index 3 with mode 4; any other index returns without output.
            IsLoading = false;
            myFlipper.StopTimer();
            _DayToDayProxy.getDospoatomarketinstructionCompleted -= new EventHandler<DayToDayProxy.getDospoatomarketinstructionCompletedEventArgs>(_DayToDayProxy_getDospoatomarketinstructionCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (this._PrintOptionsSC.OutputIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null, true);
                    }
                    else
                    {
                        if (!(this._PrintOptionsSC.OutputIndex == 1))
                        {
                            if (!(this._PrintOptionsSC.OutputIndex == 3))
                            {
                                return;
                            }
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                        }
                        else
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null, true);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", this.dtpExec);
                }
            }
        }

        public string GetTitle()
        {
            // Any option name other than "brPowerofAtt1458" gets the LAS client title.
            bool flag = OptionName == "brPowerofAtt1458";
            string result;
            if (flag)
            {
                result = "Power of Attorney";
            }
            else
            {
                result = "Power of Attorney for LAS Client";
            }
            return result;
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return dtpTranDate;
            }
        }

        public void Dispose()
        {
            // Aborts each live service client and detaches its completion handlers, then detaches
            // the control and window handlers and drops references. Controls are null afterwards,
            // so no handler that touches them may run after Dispose.
            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.Abort();
                _DayToDayProxy.getDepositoryCompleted -= new EventHandler<getDepositoryCompletedEventArgs>(_DayToDayProxy_getDepositoryCompleted);
                _DayToDayProxy.POAPayinDetailsCompleted -= new EventHandler<POAPayinDetailsCompletedEventArgs>(_DayToDayProxy_POAPayinDetailsCompleted);
                _DayToDayProxy.getcompaylistCompleted -= new EventHandler<getcompaylistCompletedEventArgs>(_DayToDayProxy_getcompaylistCompleted);
                _DayToDayProxy.poatomarketinstructionCompleted -= new EventHandler<poatomarketinstructionCompletedEventArgs>(_DayToDayProxy_poatomarketinstructionCompleted);
                _DayToDayProxy.poaExportCompleted -= new EventHandler<poaExportCompletedEventArgs>(_DayToDayProxy_poaExportCompleted);
                _DayToDayProxy.setPoastkupdateCompleted -= new EventHandler<setPoastkupdateCompletedEventArgs>(_DayToDayProxy_setPoastkupdateCompleted);
                _DayToDayProxy.getDospoatomarketinstructionCompleted -= new EventHandler<DayToDayProxy.getDospoatomarketinstructionCompletedEventArgs>(_DayToDayProxy_getDospoatomarketinstructionCompleted);
                _DayToDayProxy = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (_MainReportProxy != null)
            {
                _MainReportProxy.Abort();
                _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(_MainReportProxy_getSettlementmasterCompleted);
                _MainReportProxy = null;
            }
            if (_WindowRep != null)
            {
                _WindowRep.Abort();
                _WindowRep.getDospoatomarketinstructionCompleted -= new EventHandler<ReportDataProxy.getDospoatomarketinstructionCompletedEventArgs>(_WindowRep_getDospoatomarketinstructionCompleted);
                _WindowRep = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }
            UploadImport = null;
            if (usrPrintOption != null)
            {
                usrPrintOption.OkClickEvent -= new EventHandler(usrPrintOption_OkClickEvent);
            }
            if (dxBillPrint != null)
            {
                dxBillPrint.Closed -= new EventHandler(dxBillPrint_Closed);
            }
            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox = null;
            }
            grdVwAutoBen.CellValueChanged -= new CellValueChangedEventHandler(grdVwAutoBen_CellValueChanged);
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            txtDPID.Validate -= new ValidateEventHandler(txtDPID_Validate);
            dtpTranDate.Validate -= new ValidateEventHandler(dtpTranDate_LostFocus);
            dtpEarPaDate.Validate -= new ValidateEventHandler(dtpEarPaDate_LostFocus);
            cboTranto.SelectedIndexChanged -= new RoutedEventHandler(cboTranto_SelectedIndexChanged);
            cboSelectionCriteria.PopupClosed -= new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
            txt99Rea.KeyDown -= new KeyEventHandler(txt99Rea_KeyDown);
            leReasons.SelectedIndexChanged -= new RoutedEventHandler(leReasons_SelectedIndexChanged);
            if (chkIgNBFC != null)
            {
                chkIgNBFC.EditValueChanged -= new EditValueChangedEventHandler(chkIgNBFC_EditValueChanged);
            }
            this.dtpTranDate = (this.dtpExec = (this.dtpPOA = (this.dtpStart = (this.dtpEnd = null))));
            this.txtBatchNo = (this.txtCerSub = (this.txtDPID = (this.txtCheque = (this.txtSeries = (this.txtPOACode = (this.txtPOAID = null))))));
            this.chkDedDay = (this.chkIgNBFC = null);
            this.cboFirm = null;
            this.cboTranto = null;
            this.leReasons = null;
            this.txt99Rea = null;
            this.leExchBookType = null;
            this.dxBillPrint = null;
            this.crud = null;
            this.myFlipper = null;
            this.gcSMS = null;
            this.grdAutoBen = null;
            this.grdVwAutoBen = null;
            this.layOutMain = null;
            base.DataContext = null;
        }

        /// <summary>
        /// Created anew by each CommandImport; UploadFile attaches its handlers to it.
        /// </summary>
        private UploadControl UploadImport = null;
        /// <summary>
        /// Name of the last file sent by CommandImport, or null if that upload threw.
        /// CommandRefresh and both print calls send it; it stays empty until an import.
        /// </summary>
        private string ImportFileName = string.Empty;
        /// <summary>
        /// DataContext of the selection group; its dates, DP ID, flags and cheque feed Refresh,
        /// Export and Print.
        /// </summary>
        private POAPayinEntity _POAPayinEntity = null;
        private DayToDayServiceClient _DayToDayProxy = null;
        private BaseDXWindow dxBillPrint = null;
        private BillPrintOption usrPrintOption = null;
        private MainReportsServiceClient _MainReportProxy = null;
        private MISReportsServiceClient _MISReportProxy = null;
        /// <summary>
        /// Settlement clause built by CommandRefresh, later replaced by display text in
        /// CommandExcel.
        /// </summary>
        private string tcTempSettlement = string.Empty;
        /// <summary>
        /// Replaced by the options object from the print window; its OutputIndex picks the print
        /// path.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        private MyServiceClient _WindowRep = null;
        private Uploader objUploader = null;
        /// <summary>
        /// Copy count sent with the day-to-day print call, set by usrPrintOption_OkClickEvent.
        /// </summary>
        private int lnCopies = 0;
        private LDSendSMS gcSMS = null;
        private List<getSettlementMaster> _listselected = null;
        private List<getSettlementMaster> _ListFilled = null;
        /// <summary>
        /// Settlements from the latest fetch; getSettlement ticks rows on it and FormatComboString
        /// reads the ticks from it.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = null;
        private string _Exch = string.Empty;
        private int _Settlement = 0;
        /// <summary>
        /// Mode string given to the constructor; most branches compare it with "brPowerofAtt1458"
        /// or "brPowerofAtt1460".
        /// </summary>
        private string OptionName;
        /// <summary>
        /// Created once with the screen and reused for every scrip search.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Comma list of ticked company codes from the scrip search; empty until a search is
        /// confirmed.
        /// </summary>
        private string tcScripfilter = string.Empty;
        /// <summary>
        /// Set once Offer for Buy has opened the scrip search; nothing in the class sets it back to
        /// false after that.
        /// </summary>
        private bool lOffBuy = false;
        private List<GetCompanyList> ScripDetails = null;
        private List<GetBeneficiaryToPool> _listReasons = null;
        /// <summary>
        /// Starts as an empty object, so DisableCtrl reads false before anything loads. It is
        /// replaced by CommandSaveSetting or by deserialized saved settings.
        /// </summary>
        private GetSaveSecFirmPOAPayIn _lstSavedSett = new GetSaveSecFirmPOAPayIn();
        /// <summary>
        /// "SAVE", "EXPORT" or "Print": the command that started the current objUploader upload.
        /// </summary>
        private string Option = string.Empty;
        private AddonServiceClient mOptionHistory = null;
        private App app = (App)Application.Current;
    }
}
