/*
 * Runs a two-sided fund transfer screen between an NBFC firm and a securities firm, in a mode set
 * by the constructor's option string: "SECURITY" reshapes the layout and uses the
 * securities-to-NBFC grid, and every other value uses the NBFC-to-securities grid. Construction
 * loads lookups from the day-to-day service, and the receiving firm's own lookups load once a firm
 * is chosen. Refresh copies the form into the shared _Nbfctosecurity model through Assign,
 * validates it, and fetches grid rows for the active mode. Save validates those rows, uploads them
 * as a compressed file, and after a successful upload posts the voucher and bank details with the
 * file name. The service's reply names a zip file the user can then download. Every service call
 * is asynchronous, so results and the busy flag are handled in completion handlers.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using TalteTra;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using MessageBox = AppControls.MessageHelper;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using Microsoft.VisualBasic;

namespace FenraTo.DayToDay.CBPayment.NBFCFundTransfer
{
    public partial class NBFCtoSecurity : BaseControl, IBaseControl
    {
        /// <summary>
        /// 1 when the selected series has NCORRELATE "Y", otherwise 0. It is set in
        /// SeriesTagSeriesSetting and decides whether the exchange and bank are auto-selected from
        /// the series.
        /// </summary>
        private int lnCorrelate;
        /// <summary>
        /// Next voucher number for the last series handled, computed as the series' LASTSERIESNO
        /// plus one.
        /// </summary>
        private int lnSeries;
        /// <summary>
        /// Replaced by a new client on every service call, so only the latest client is held here.
        /// Completion handlers detach from this field, and Dispose aborts only the client it holds.
        /// </summary>
        private DayToDayServiceClient _DayToDayProxy = null;
        /// <summary>
        /// Last receiving cash/bank row selected; its FIBSACCT value fills the receiving bank name
        /// box.
        /// </summary>
        private getClientlisttable getclient = new getClientlisttable();
        /// <summary>
        /// Shared request model. Assign writes the form into it, Refresh sends it to the service,
        /// Excel reads its dates for the report header, and FillDetails binds layoutRoot to it.
        /// </summary>
        private ModNBFCtoSecurities _Nbfctosecurity = new ModNBFCtoSecurities();
        /// <summary>
        /// Rows from the latest successful grid load. It is the same list object as the grid's
        /// ItemsSource, so edits made in the grid are what CheckValidationSave inspects.
        /// </summary>
        private List<ModNBFCtoSecuritiesGrid> _nbfcsecuritygrid = new List<ModNBFCtoSecuritiesGrid>();
        /// <summary>
        /// Setup values from the details load. Only element 0 is read: for net worth, client limit,
        /// the epay number, the breakup value and the minimum balance. It stays empty until that
        /// load completes.
        /// </summary>
        private List<GetSetupParameters> nbfcSetupParameter = new List<GetSetupParameters>();
        private Uploader upload = null;
        /// <summary>
        /// Role flags from the details load. Element 0, parsed as a boolean, gates the Save and
        /// export buttons.
        /// </summary>
        private List<String> Roles = new List<string>();
        /// <summary>
        /// "NBFC" or "SECURITY". Most branches test only for "SECURITY" and treat every other value
        /// as the NBFC path.
        /// </summary>
        private String OptionType = string.Empty;
        private String _title = String.Empty;

        /// <summary>
        /// Records Excel export clicks in option history.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// With the NBFC option and one specific license value, the constructor only shows a
        /// message. It skips InitializeComponent and all setup, so the control is left without its
        /// layout or handlers.
        /// </summary>
        public NBFCtoSecurity(String _OptionType)
        {
            this.AllowMultipleInstance = false;
         
            if (_OptionType == "NBFC" && (((App)Application.Current).lcLicVal == "TBS-000001"))
            {
                MessageBox.Show("NBFC Product has been disabled at your end");
            }
            else
            {
                // InitializeComponent must run first because every later step touches named
                // controls.
                InitializeComponent();
                OptionType = _OptionType;
                _CurrActionControl = this.crud;
                // Starts the asynchronous lookup load. The series, bank and firm lists arrive
                // later, in _DayToDayProxy_getNBFCtoSecuritiesDetailsCompleted.
                FillDetails();
                Events();
                CrudAction();
                bindtblld();
                ShortCutBind();
                LoadingForm();
                // Attached here in code rather than in markup; Dispose detaches it.
                this.grvviewNBFCtoSecurity.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvviewNBFCtoSecurity_CellValueChanged);
            }
        }

        /// <summary>
        /// Adjusts the layout to the mode. SECURITY hides the date, limit, net worth, check-edit
        /// and fund transfer items, relabels the firm item, hides the NBFC grid and shows the
        /// purpose item. The NBFC path only swaps which grid is visible.
        /// </summary>
        private void LoadingForm()
        {
            if (OptionType == "SECURITY")
            {
                lyGroupPayout.Header = "Securities Funds Movement for Pay-Out";
                lytitmdate.Visibility = System.Windows.Visibility.Collapsed;
                lyitemCLLimit.Visibility = System.Windows.Visibility.Collapsed;
                lyitemNBFCnetworth.Visibility = System.Windows.Visibility.Collapsed;
                lytchkedit.Visibility = System.Windows.Visibility.Collapsed;
                lytitemFundtransfer.Visibility = System.Windows.Visibility.Collapsed;
                lyitemSecuritiesfirm.Label = "NBFC Firm";
                lygNBFCfundtransfer.Header = "Securities Funding Transfer";
                grvNBFCtoSecurity.Visibility = System.Windows.Visibility.Collapsed;
                // Fixed widths for the narrower SECURITY layout, once the hidden items are gone.
                lygtransaction.Width = 570;
                lytcheckDD.Width = 190;
                lyitmpurpose.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                grvNBFCtoSecurity.Visibility = System.Windows.Visibility.Visible;
                grvSecuritytoNBFC.Visibility = System.Windows.Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Turns on the base control's shortcut key panel, which ShortCutBind fills.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row gives an action, its key chord and a description. The Save row also carries a
        /// fourth value, "NBFCFUNDSTRANSFER".
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _tbll = new List<tbllds>();
            _tbll.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            _tbll.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "NBFCFUNDSTRANSFER" });
            ShortcutKeyInfo.FillGrid(_tbll, true);
        }

        /// <summary>
        /// Fills the three local combos. The amount rounding combo is filled only in NBFC mode. In
        /// SECURITY mode it stays empty, so Assign stores an empty string for the fund transfer
        /// option.
        /// </summary>
        private void bindtblld()
        {
            List<tblld> tempTblld = new List<tblld>();

            if (OptionType == "NBFC")
            {
                tempTblld.Add(new tblld { Str1 = "Exact Amount" });
                tempTblld.Add(new tblld { Str1 = "Nearest 100" });
                tempTblld.Add(new tblld { Str1 = "Nearest 1000" });
                cboFundTransfer.ItemsSource = tempTblld;
                cboFundTransfer.DisplayMember = "Str1";
                cboFundTransfer.ValueMember = "Str1";
                cboFundTransfer.SelectedIndex = 0;
            }


            // Assign detects checklist choices by searching CheckOption.Text for these labels, so
            // any change to a label here must also be made in Assign.
            tempTblld = new List<tblld>();
            tempTblld.Add(new tblld { Str1 = "Include Margin Account" });
            tempTblld.Add(new tblld { Str1 = "Include Future and Option" });
            // SECURITY mode adds the exchange balance and paisa options. In NBFC mode, Assign's
            // "Ignore Paisa" test can never match.
            if (OptionType == "SECURITY")
            {
                tempTblld.Add(new tblld { Str1 = "Exchange Balance" });
                tempTblld.Add(new tblld { Str1 = "Ignore Paisa" });
            }

            CheckOption.ItemsSource = tempTblld;
            CheckOption.DisplayMember = "Str1";
            CheckOption.ValueMember = "Str1";
            // Index 0 preselects "Include Margin Account", so a fresh form sends
            // IncludeMarginAccount = 1.
            CheckOption.SelectedIndex = 0;

            // List order matters. cboBankFormat_SelectedIndexChanged works by position (0, 1, 2
            // and 6 editable, 5 keeps its text), and SaveDetailsParameters sends the selected
            // label itself.
            tempTblld = new List<tblld>();
            tempTblld.Add(new tblld { Str1 = "Axis Bank" });
            tempTblld.Add(new tblld { Str1 = "Axis Online" });
            tempTblld.Add(new tblld { Str1 = "ICICI Bank" });
            tempTblld.Add(new tblld { Str1 = "HDFC Bank" });
            tempTblld.Add(new tblld { Str1 = "HDFC Bank-Epay" });
            tempTblld.Add(new tblld { Str1 = "ObreTro" });
            tempTblld.Add(new tblld { Str1 = "IndusInd Bank" });

            cboBankFormat.ItemsSource = tempTblld;
            cboBankFormat.DisplayMember = "Str1";
            cboBankFormat.ValueMember = "Str1";
            cboBankFormat.SelectedIndex = 0;

        }


        /// <summary>
        /// Resets the dates to now and reloads the main lookups. Mode "s", used after a download,
        /// keeps the existing DataContext binding; any other mode rebinds layoutRoot to
        /// _Nbfctosecurity.
        /// </summary>
        private void FillDetails(String mode = null)
        {
            dtFinUpto.EditValue = DateTime.Now;
            dtVoucherDate.EditValue = DateTime.Now;
            dtSecVoucherDate.EditValue = DateTime.Now;
            cboFundTransfer.SelectedIndex = 0;
            cboBankFormat.SelectedIndex = 0;
            // The busy state stays on until the details completion handler clears it.
            IsLoading = true;
            // A new client is created and subscribed on every call. The user state is null because
            // only the filter load uses one.
            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            _DayToDayProxy.getNBFCtoSecuritiesDetailsCompleted += new EventHandler<getNBFCtoSecuritiesDetailsCompletedEventArgs>(_DayToDayProxy_getNBFCtoSecuritiesDetailsCompleted);
            _DayToDayProxy.getNBFCtoSecuritiesDetailsAsync(null);
            grvNBFCtoSecurity.ItemsSource = null;
            if (mode != "s")
            layoutRoot.DataContext = _Nbfctosecurity;

        }

        /// <summary>
        /// Loads the receiving firm's series, cash/bank, narration and exchange lists. userstate
        /// comes back in the completion handler: "Loaded" moves focus to the transaction date, and
        /// any other value moves it to the receiving series.
        /// </summary>
        private void FillDetailsFilter(String firm, String userstate)
        {
            IsLoading = true;
            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            _DayToDayProxy.getNBFCtoSecuritiesDetailsFilterCompleted += new EventHandler<getNBFCtoSecuritiesDetailsFilterCompletedEventArgs>(_DayToDayProxy_getNBFCtoSecuritiesDetailsFilterCompleted);
            _DayToDayProxy.getNBFCtoSecuritiesDetailsFilterAsync(firm, userstate);
        }

        /// <summary>
        /// Computes the next voucher number, selects the exchange and bank tied to a correlated
        /// series, and builds the document number. Mode "s" (series changed) writes the next number
        /// into the voucher box. Mode "v" (voucher edited) keeps the typed number. Any exception,
        /// such as having no selected series, is only logged, and the fields stay as they were.
        /// </summary>
        private void SeriesTagSeriesSetting(LookupEditSeriesMaster series, TextEdit txtvou, ComboExchangeMaster cmexchage, MyLookUp mylook, TextEdit txtdoc, String lcSeriesCode, String mode)
        {
            try
            {
                int number = 0;
                String Exch = String.Empty;
                String Bank = String.Empty;

                // Example: LASTSERIESNO 41 gives lnSeries 42. In mode "s" the voucher box then
                // shows "42".
                number = Convert.ToInt32((series.SelectedItem as getSeriesmaster).LASTSERIESNO);
                lnCorrelate = (series.SelectedItem as getSeriesmaster).NCORRELATE == "Y" ? 1 : 0;
                Exch = (series.SelectedItem as getSeriesmaster).EXCHCODE;
                Bank = (series.SelectedItem as getSeriesmaster).BANKCODE;
                lnSeries = number + 1;
                if (mode == "s")
                    txtvou.Text = lnSeries.ToString();
                // For a correlated series, the first exchange whose CODE equals the series'
                // EXCHCODE is selected, and the first bank whose OOWNCODE equals its BANKCODE. If
                // nothing matches, the current selection is left unchanged.
                if (lnCorrelate == 1)
                {
                    int no = 0;
                    if (cmexchage.ItemsSource != null)
                    {
                        List<Model.getExchangemaster> Exchange = (List<getExchangemaster>)cmexchage.ItemsSource;
                        foreach (getExchangemaster Exch1 in Exchange)
                        {
                            if (Exch1.CODE == Exch)
                            {
                                cmexchage.SelectedIndex = no;
                                break;
                            }
                            no++;
                        }
                    }
                    if (mylook.ItemsSource != null)
                    {
                        List<getClientlisttable> _Clientname = (List<getClientlisttable>)mylook.ItemsSource;
                        no = 0;
                        foreach (getClientlisttable Bnk in _Clientname)
                        {
                            if (Bnk.OOWNCODE == Bank)
                            {
                                mylook.SelectedIndex = no;
                                break;
                            }
                            no++;
                        }
                    }
                }
                // Prefix, then the series code trimmed and right-padded to 5, then the voucher
                // left-padded with zeros to 7. Example: "PY", series "AB" and voucher "42" give
                // "PYAB   0000042". A code longer than 5 is not cut.
                lcSeriesCode += (series.SelectedItem as getSeriesmaster).SERIESCODE.ToString().Trim().PadRight(5, ' ');
                lcSeriesCode += txtvou.Text.Trim().PadLeft(7, '0');
                txtdoc.Text = lcSeriesCode;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Writes a value into the label as two-decimal text with a Dr or Cr suffix. Blank input
        /// leaves the label unchanged, and unparsable input is only logged. Traces: "1500" has no
        /// "-", giving "1,500.00 Cr". "1500-" has "-" after the first character, so it is stripped,
        /// giving "1,500.00 Dr". "-1500" has "-" at position 0, giving Cr with the sign kept, as in
        /// "-1,500.00 Cr".
        /// </summary>
        private void NetValueSettingCommon(String netValue, MyCrocine crocin)
        {
            try
            {
                if (!string.IsNullOrWhiteSpace(netValue))
                {
                    string lcTransind = String.Empty;
                    if (netValue.IndexOf("-") != 0)
                    {
                        if (netValue.IndexOf("-") > 0)
                            lcTransind = " Dr";
                        else
                            lcTransind = " Cr";
                    }
                    else
                        lcTransind = " Cr";

                    if (netValue.IndexOf("-") > 0)
                    {
                        // Here "-" is not the first character; every "-" is removed before
                        // parsing, and the suffix is already " Dr".
                        crocin.Content = Convert.ToDouble(netValue.Replace("-", "")).ToString("n2") + lcTransind;
                    }
                    else
                    {
                        // Group separators follow the current culture, because of the "n2" format.
                        crocin.Content = Convert.ToDouble(netValue).ToString("n2") + lcTransind;
                    }
                }
            }
            catch
                (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When a bank is selected, asks the service for the next cheque number and the bank's cash
        /// balance. The request uses the bank's FIBSTYPE and OOWNCODE, the selected series code,
        /// and the number in txtVoucher whichever controls are passed. Non-numeric voucher text or
        /// no series selection throws, and the exception is only logged.
        /// </summary>
        public void selectedIndexChanged(LookupEditSeriesMaster getseries, MyLookUp mylookup, MyCrocine crocin)
        {
            try
            {
                if (mylookup.ItemsSource != null && mylookup.SelectedIndex >= 0)
                {

                    List<getClientlisttable> _Banklist = (List<getClientlisttable>)mylookup.ItemsSource;
                    List<getSeriesmaster> _Series = (List<getSeriesmaster>)getseries.ItemsSource;

                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                    // The handler detaches itself on completion, so repeated bank changes do not
                    // stack handlers on one client.
                    _DayToDayProxy.GetChequeDDCompleted += new EventHandler<GetChequeDDCompletedEventArgs>(_DayToDayProxy_GetChequeDDCompleted);
                    _DayToDayProxy.GetChequeDDAsync(_Banklist[mylookup.SelectedIndex].FIBSTYPE, _Banklist[mylookup.SelectedIndex].OOWNCODE, _Series[getseries.SelectedIndex].SERIESCODE, Convert.ToInt32(txtVoucher.Text));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Action Control General

        /// <summary>
        /// Toolbar delegates. Refresh and Save always return true because their real work finishes
        /// asynchronously, and failures are reported by message boxes instead.
        /// </summary>
        public void CrudAction()
        {
            this.crud.RefreshFunc = () =>
            {
                return Refresh(); ;
            };
            this.crud.SaveFunc = () =>
            {
                return Save();
            };

            this.crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            this.crud.ExportToExcelFunc = () =>
            {
                Excel();
                return true;
            };
        }
        /// <summary>
        /// Enables or disables the Save and export buttons together; the grid load handlers call it
        /// with the role flag.
        /// </summary>
        public void ButtonVisible(bool save, bool export)
        {
            crud.EnableButton(ButtonType.Save, save);
            crud.EnableButton(ButtonType.ExportToExcel, export);
        }
        #endregion

        #region Excel Click

        /// <summary>
        /// Exports only when the active mode's grid has rows bound. It first logs the click with a
        /// description and a numeric id that differ by mode.
        /// </summary>
        private void Excel()
        {
            if ((this.OptionType.Equals("SECURITY") ? grvSecuritytoNBFC : grvNBFCtoSecurity).ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (this.OptionType.Equals("SECURITY"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CASH BANK PAYMENTS - NBFC FUNDS TRANSFER - Securities to NBFC - Excel Click", 1515);
                else
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "CASH BANK PAYMENTS - NBFC FUNDS TRANSFER - NBFC to Securities - Excel Click", 1513);
                this.Cursor = Cursors.Wait;
                DevExpress.Xpf.Grid.GridControl print = this.OptionType.Equals("SECURITY") ? this.grvSecuritytoNBFC : this.grvNBFCtoSecurity;
                // The dates come from _Nbfctosecurity, which Assign sets during Refresh or Save.
                // The header therefore shows the dates of the last refresh, not the pickers'
                // current values. "|" separates header lines.
                String reportHeader = "NBFC Funds Movement for Payin For Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " + _Nbfctosecurity.TransactionDate.ToString() + " Financial Date : " + _Nbfctosecurity.FinancialUpto.ToString() + "|";
                String reportFooter = "clientName";
                String fontcolor = "Cyan";
                String result = ExportToExcel.ExportDataGrid(
                                   print,
                                   "NBFCtoSecurity",
                                   "NBFCtoSecurity",
                                   reportHeader,
                                    CurrentCompany.Telnofen,
                                    reportFooter,
                                    fontcolor,
                                    AppResources.XLVersion);
                // A non-empty result from the export is shown to the user as a message.
                if (!string.IsNullOrWhiteSpace(result))
                {
                    MessageBox.Show(result, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
        }

        #endregion

        #region Save And Refresh Methods

        /// <summary>
        /// Assign runs first so the model matches the form; it throws if a required lookup has no
        /// selection. CheckValidationSave checks only the rows from the last grid load.
        /// </summary>
        public bool Save()
        {
            Assign();
            if (CheckValidationSave())
            {
                IsLoading = true;

                List<ModNBFCtoSecuritiesGrid> nbfcsec = new List<ModNBFCtoSecuritiesGrid>();

                if (OptionType == "SECURITY")
                {
                    // The `as` cast gives null when the grid has not been loaded yet. Both null
                    // and empty lists show "No records found to save" and clear the busy state.
                    nbfcsec = grvSecuritytoNBFC.ItemsSource as List<ModNBFCtoSecuritiesGrid>;
                }
                else
                {
                    nbfcsec = grvNBFCtoSecurity.ItemsSource as List<ModNBFCtoSecuritiesGrid>;
                }


                if (nbfcsec != null)
                {
                    if (nbfcsec.Count > 0)
                    {
                        // A fresh GUID in the name gives each save its own upload file.
                        string fileName = "Security" + Guid.NewGuid().ToString() + ".txt";
                        // The rows are serialized, then compressed, before upload.
                        byte[] array = ServerSerialization.Client.Serialize(nbfcsec);
                        array = DeCompressor.GetCompressedByteArray(array);
                        upload = new Uploader(fileName, array);
                        upload.UploadError += new EventHandler<UploadErrorEventArgs>(upload_UploadError);
                        upload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(upload_FileUploadCompleted);
                        // The busy state stays on after this point; the upload error handler or
                        // the insert completion handler clears it.
                        upload.StartUpload();
                    }
                    else
                    {
                        MessageBox.Show("No records found to save");
                        IsLoading = false;
                    }
                }
                else
                {
                    MessageBox.Show("No records found to save");
                    IsLoading = false;
                }
            }
            return true;
        }
        /// <summary>
        /// Called only after a successful upload, with the uploaded file name. It gathers the
        /// payment voucher on the NBFC side, the receipt voucher on the receiving firm, and the
        /// bank details, then posts them all in one insert call. The posted, JV and cancel flags go
        /// out as empty strings.
        /// </summary>
        public void SaveDetailsParameters(string lcJustfilename)
        {
            String lcPostedFlag = string.Empty;
            String lcJv = string.Empty;
            String lcCancel = string.Empty;
            //Payment Voucher
            String lcSeriescode = (leSeriesFundTransfer.SelectedItem as Model.getSeriesmaster).SERIESCODE.ToString().Trim().PadRight(5, ' ');
            String lcExchange = (cboExchange.SelectedItem as Model.getExchangemaster).CODE.ToString();
            // Padding and then parsing as a number drops the zeros again, so "42" is sent as 42.
            double lnVono = Convert.ToDouble((txtVoucher.Text).Trim().PadLeft(7, '0'));
            DateTime lnDate = Convert.ToDateTime(dtVoucherDate.EditValue);
            String lcBankcode = (leCashBankFundTransfer.SelectedItem as Model.getClientlisttable).OOWNCODE.ToString();
            String lcChequebno = txtCheque.Text;
            Model.getNarrationmaster getnarrationtag = new getNarrationmaster();
            // With no narration source or empty text, a fresh narration object is used, so its
            // four lines go out with their default values.
            if (leNarrationFundTransfer.ItemsSource != null & leNarrationFundTransfer.Text != "")
            {
                getnarrationtag = ((Model.getNarrationmaster)leNarrationFundTransfer.SelectedItem);
            }
            String lcNarration1 = getnarrationtag.NARRATION1;
            String lcNarration2 = getnarrationtag.NARRATION2;
            String lcNarration3 = getnarrationtag.NARRATION3;
            String lcNarration4 = getnarrationtag.NARRATION4;

            //Receipt Voucher
            String lcFirmNo = (cboSecFirm.SelectedItem as GetFirmMaster).CUSERFIRMCODE;
            String lcSeriesCode = (cboSecCBSeries.SelectedItem as getSeriesmaster).SERIESCODE.ToString().Trim().PadRight(5, ' ');
            String lcReciptExchCode = (cboSecExchange.SelectedItem as getExchangemaster).CODE.ToString();
            double recieptRFnNo = Convert.ToDouble((txtSecVoucher.Text).Trim().PadLeft(7, '0'));
            DateTime recieptDate = Convert.ToDateTime(dtSecVoucherDate.EditValue);
            // The receipt-side values come from the receiving firm's lookups, which
            // FillDetailsFilter loaded.
            String lcRecieptCode = (cboSecCashBank.SelectedItem as getClientlisttable).OOWNCODE.ToString();

            Model.getNarrationmaster getnarrationtagy = new getNarrationmaster();
            if (cboSecNarration.ItemsSource != null & cboSecNarration.Text != "")
            {
                getnarrationtagy = ((Model.getNarrationmaster)cboSecNarration.SelectedItem);
            }
            String lcNarration1y = getnarrationtagy.NARRATION1;
            String lcNarration2y = getnarrationtagy.NARRATION2;
            String lcNarration3y = getnarrationtagy.NARRATION3;
            String lcNarration4y = getnarrationtagy.NARRATION4;

            //Bank Details
            String lcBankFormat = (cboBankFormat.SelectedItem as Model.tblld).Str1;
            // Requires at least one setup row; if the setup list is empty, this line throws.
            String lcChsdPepayNo = nbfcSetupParameter[0]._CHDFCepay;
            String lcNBFCBankAccno = txtNbfcBankAcc.Text;
            String lcNBFCBankBranchCode = txtNbfcBankBranch.Text;
            // A blank receiving bank account is sent as an empty string.
            string lcNBFCBankBA = String.IsNullOrWhiteSpace(txtSecBankAcc.Text) ? string.Empty : txtSecBankAcc.Text;
            String lcMarkOnBRec = "Y";
            // 1 when auto-mark on bank reconciliation is ticked, otherwise 0.
            int lcAutoMark = chkAutoMrkBRec.IsChecked == true ? 1 : 0;
            int purposeCode = Convert.ToInt32((lePurpose.SelectedItem as Model.Purposecode).NCODE);

            // The mark-on-bank-reconciliation flag is "Y" for the NBFC path and "N" in SECURITY
            // mode.
            if (OptionType == "SECURITY")
            {
                lcMarkOnBRec = "N";
            }

            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            _DayToDayProxy.insertNBFCtoSecurityCompleted += new EventHandler<insertNBFCtoSecurityCompletedEventArgs>(_DayToDayProxy_insertNBFCtoSecurityCompleted);
            // Also sends the breakup value and minimum balance from setup row 0, plus the mode
            // string, so the service can tell the two directions apart.
            _DayToDayProxy.insertNBFCtoSecurityAsync(lcJustfilename, lcPostedFlag, lcJv, lcCancel, lcSeriescode, lcExchange, lnVono, lnDate, lcBankcode, lcChequebno, lcNarration1, lcNarration2, lcNarration3, lcNarration4, lcFirmNo, lcSeriesCode, lcReciptExchCode, recieptRFnNo, recieptDate, lcRecieptCode, lcNarration1y, lcNarration2y, lcNarration3y, lcNarration4y, lcBankFormat, lcChsdPepayNo, lcNBFCBankAccno, lcNBFCBankBranchCode, lcNBFCBankBA, lcMarkOnBRec, nbfcSetupParameter[0].NNbfcBreakupValue, nbfcSetupParameter[0].NNbfcMinimumBalance, OptionType, purposeCode, lcAutoMark);

        }
        /// <summary>
        /// Detaches itself, clears the busy state and shows the upload error. No insert is posted.
        /// </summary>
        void upload_UploadError(object sender, UploadErrorEventArgs e)
        {
            upload.UploadError -= new EventHandler<UploadErrorEventArgs>(upload_UploadError);
            IsLoading = false;
            MessageBox.Show(e.Message);
        }
        /// <summary>
        /// Copies the form into the model, validates it, and then requests grid rows for the active
        /// mode, sending the whole model. If validation fails, a message has been shown and nothing
        /// is requested.
        /// </summary>
        public bool Refresh()
        {
            Assign();
            if (CheckValidation())
            {
                IsLoading = true;
                _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                if (OptionType == "SECURITY")
                {
                    // SECURITY mode fills grvSecuritytoNBFC through getSecuritytoNBFC; the other
                    // path fills grvNBFCtoSecurity.
                    _DayToDayProxy.getSecuritytoNBFCCompleted += new EventHandler<getSecuritytoNBFCCompletedEventArgs>(_DayToDayProxy_getSecuritytoNBFCCompleted);
                    _DayToDayProxy.getSecuritytoNBFCAsync(_Nbfctosecurity);
                }
                else
                {
                    _DayToDayProxy.GetNBFCtoSecurityCompleted += new EventHandler<GetNBFCtoSecurityCompletedEventArgs>(_DayToDayProxy_GetNBFCtoSecurityCompleted);
                    _DayToDayProxy.GetNBFCtoSecurityAsync(_Nbfctosecurity);
                }
            }
            return true;
        }
        /// <summary>
        /// Copies the form into _Nbfctosecurity. Checklist flags are set by searching
        /// CheckOption.Text for each label: "Include Margin Account, Ignore Paisa" gives margin 1,
        /// futures and options 0, paisa 1. Casts without a null check require the payment series,
        /// exchange, POA bank, cash/bank, narration, receiving firm, receiving exchange and bank
        /// format to be selected.
        /// </summary>
        public void Assign()
        {
            _Nbfctosecurity.IncludeMarginAccount = (short)(this.CheckOption.Text.Contains("Include Margin Account") ? 1 : 0);
            _Nbfctosecurity.IncludeFutureAndOption = (short)(this.CheckOption.Text.Contains("Include Future and Option") ? 1 : 0);
            // Only SECURITY mode takes the exchange balance flag from the checklist. On the NBFC
            // path it keeps whatever the chkExchangeBalance handlers last set.
            if (OptionType == "SECURITY")
            {
                _Nbfctosecurity.NBFCFundTrasnferExchangeBalance = (short)(this.CheckOption.Text.Contains("Exchange Balance") ? 1 : 0);
            }

            _Nbfctosecurity.IgnorePaisa = (short)(this.CheckOption.Text.Contains("Ignore Paisa") ? 1 : 0);
            // The CB series field receives the series' EXCHCODE, not its series code.
            _Nbfctosecurity.NBFCFundTrasnferCBSeries = (leSeriesFundTransfer.SelectedItem as Model.getSeriesmaster).EXCHCODE;
            _Nbfctosecurity.NBFCFundTrasnferExchange = (cboExchange.SelectedItem as Model.getExchangemaster).CODE;
            _Nbfctosecurity.NBFCFundTrasnferFundTranfer = !string.IsNullOrWhiteSpace(this.cboFundTransfer.Text) ? (cboFundTransfer.SelectedItem as Model.tblld).Str1 : string.Empty;
            _Nbfctosecurity.NBFCFundTrasnferPOABankCode = (cboPoaBankCode.SelectedItem as Model.BankDetails).Bankcode;
            _Nbfctosecurity.NBFCFundTrasnferCashBank = (leCashBankFundTransfer.SelectedItem as Model.getClientlisttable).OOWNCODE;
            _Nbfctosecurity.NBFCFundTrasnferNarration = (leNarrationFundTransfer.SelectedItem as Model.getNarrationmaster).CODE;
            // Stores the balance label's displayed text, for example "1,500.00 Dr".
            _Nbfctosecurity.NBFCFundTrasnferCashBankBalance = Convert.ToString(NBFCFundTranferCashBankBalance.Content);
            // SecurityFirm holds the firm name, and SecurityFirmNumber below holds the firm code.
            _Nbfctosecurity.SecurityFirm = (cboSecFirm.SelectedItem as Model.GetFirmMaster).CFIRMNAME;
            // The optional receiving series, cash/bank and narration fall back to empty strings
            // when nothing is selected.
            _Nbfctosecurity.SecurityFirmCBSeries = cboSecCBSeries.SelectedItem != null ? (cboSecCBSeries.SelectedItem as Model.getSeriesmaster).EXCHCODE : string.Empty;
            _Nbfctosecurity.SecurityFirmExchange = (cboSecExchange.SelectedItem as Model.getExchangemaster).CODE;
            _Nbfctosecurity.SecurityFirmCashBank = !string.IsNullOrWhiteSpace(this.cboSecCashBank.Text) ? (cboSecCashBank.SelectedItem as Model.getClientlisttable).OOWNCODE : string.Empty;
            _Nbfctosecurity.SecurityFirmNarration = cboSecNarration.SelectedItem != null ? (cboSecNarration.SelectedItem as Model.getNarrationmaster).CODE : string.Empty;
            _Nbfctosecurity.BankFormatToBeUsed = (cboBankFormat.SelectedItem as Model.tblld).Str1;
            _Nbfctosecurity.TransactionDate = Convert.ToDateTime(dtTransactionDate.EditValue);
            _Nbfctosecurity.FinancialUpto = Convert.ToDateTime(dtFinUpto.EditValue);
            _Nbfctosecurity.SecurityFirmNumber = cboSecFirm.SelectedItem != null ? (cboSecFirm.SelectedItem as Model.GetFirmMaster).CUSERFIRMCODE : string.Empty;
        }
        /// <summary>
        /// Checks run in order, and the first failure shows its message and returns false. The
        /// order is: both voucher dates, matching exchanges for exchange balance, transaction date,
        /// ledger balance date, the two limits, the series type rules for both series, voucher
        /// numbers, and the cheque number. Non-numeric limit, voucher or cheque text throws from
        /// here into Refresh.
        /// </summary>
        private Boolean CheckValidation()
        {
            // DateDiff("d", a, b) counts days from a to b. A voucher 3 days before the financial
            // start gives +3 and is rejected. One day after the financial end gives -1 and is
            // rejected. Both end days are accepted.
            if (DateAndTime.DateDiff("d", dtVoucherDate.DateTime, Convert.ToDateTime(CurrentCompany.FinStartdate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 || DateAndTime.DateDiff("d", dtVoucherDate.DateTime, Convert.ToDateTime(CurrentCompany.FinEnddate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
            {
                MessageBox.Show("Cash/Bank Voucher Date should be between " + CurrentCompany.FinStartdate + " and " + CurrentCompany.FinEnddate);
                return false;
            }
            else if (DateAndTime.DateDiff("d", dtSecVoucherDate.DateTime, Convert.ToDateTime(CurrentCompany.FinStartdate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 || DateAndTime.DateDiff("d", dtSecVoucherDate.DateTime, Convert.ToDateTime(CurrentCompany.FinEnddate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
            {
                MessageBox.Show("Cash/Bank Voucher Date should be between " + CurrentCompany.FinStartdate + " and " + CurrentCompany.FinEnddate);
                return false;
            }

            // The exchange balance option needs the payment exchange code and the receiving
            // exchange code to be equal.
            if (chkExchangeBalance.IsChecked == true && (cboExchange.SelectedItem as Model.getExchangemaster).CODE != (cboSecExchange.SelectedItem as Model.getExchangemaster).CODE)
            {
                MessageBox.Show("For Exchange Balance both Securities and NBFC exchange has to be Same");
                return false;
            }

            else if (DateAndTime.DateDiff("d", dtTransactionDate.DateTime, Convert.ToDateTime(CurrentCompany.FinStartdate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 || DateAndTime.DateDiff("d", dtTransactionDate.DateTime, Convert.ToDateTime(CurrentCompany.FinEnddate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
            {
                MessageBox.Show("Transaction Date should be between" + CurrentCompany.FinStartdate + " and " + CurrentCompany.FinEnddate);
                return false;
            }
            else if (DateAndTime.DateDiff("d", dtFinUpto.DateTime, Convert.ToDateTime(CurrentCompany.FinStartdate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0 || DateAndTime.DateDiff("d", dtFinUpto.DateTime, Convert.ToDateTime(CurrentCompany.FinEnddate), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
            {
                MessageBox.Show("Ledger Balance Date should be between" + CurrentCompany.FinStartdate + " and " + CurrentCompany.FinEnddate);
                return false;
            }
            else if (Convert.ToInt32(txtClLimit.Text) < 0)
            {
                MessageBox.Show("Per Client Limit cannot be Less than or Equal to Zero");
                return false;

            }
            else if (Convert.ToInt64(txtNBFCNetWorth.Text) < 0)
            {
                MessageBox.Show("Networth Per Client Limit cannot be Less than or Equal to Zero");
                return false;

            }
            else
            {
                // A daily series accepts only a voucher date equal to its series date. The
                // comparison is on the date part only.
                if ((leSeriesFundTransfer.SelectedItem as getSeriesmaster).SERIESTYPE == "Daily")
                {
                    if ((leSeriesFundTransfer.SelectedItem as getSeriesmaster).SERIESDATE?.Date != dtVoucherDate.DateTime.Date)
                    {
                        MessageBox.Show("Series not available for the Series date selected");
                        return false;
                    }
                }

                // A monthly series compares only the month number. SERIESMONTH "4" with a voucher
                // dated in month 5 is rejected, and the year is not compared.
                if ((leSeriesFundTransfer.SelectedItem as getSeriesmaster).SERIESTYPE == "Monthly")
                {
                    if (Convert.ToInt32((leSeriesFundTransfer.SelectedItem as getSeriesmaster).SERIESMONTH) != dtVoucherDate.DateTime.Month)
                    {
                        MessageBox.Show("Series not available for the month selected");
                        return false;
                    }
                }

                // The receiving series rules apply only when a receiving series is selected.
                if (cboSecCBSeries.SelectedItem != null && (cboSecCBSeries.SelectedItem as getSeriesmaster).SERIESTYPE == "Monthly")
                {
                    if (Convert.ToInt32((cboSecCBSeries.SelectedItem as getSeriesmaster).SERIESMONTH) != dtSecVoucherDate.DateTime.Month)
                    {
                        MessageBox.Show("Series not available for the month selected");
                        return false;
                    }
                }


                if (cboSecCBSeries.SelectedItem != null && (cboSecCBSeries.SelectedItem as getSeriesmaster).SERIESTYPE == "Daily")
                {
                    // A null SERIESDATE never equals a date, so a daily series with no date is
                    // always rejected.
                    if ((cboSecCBSeries.SelectedItem as getSeriesmaster).SERIESDATE?.Date != dtSecVoucherDate.DateTime.Date)
                    {
                        MessageBox.Show("Series not available for the Series date selected");
                        return false;
                    }
                }

                // A voucher number that parses to zero is rejected.
                if (Convert.ToInt32(txtVoucher.Text) == 0)
                {
                    MessageBox.Show("Payment Voucher number cannot be Left Empty");
                    return false;
                }
                else if (Convert.ToInt32(txtSecVoucher.Text) == 0)
                {
                    MessageBox.Show("Receipt Voucher number cannot be Left Empty");
                    return false;
                }
                else if (String.IsNullOrEmpty(txtCheque.Text) || Convert.ToInt32(txtCheque.Text) == 0)
                {
                    MessageBox.Show("Cheque No. cannot be Left Empty or it's numerical value cannot be zero");
                    return false;
                }
                else return true;
            }
        }
        /// <summary>
        /// Checks every row from the last grid load, in both modes, and fails on the first bad
        /// limitAllowed. Example: sanctioned 50000 and allowed 60000 is rejected; allowed 0 passes.
        /// </summary>
        private Boolean CheckValidationSave()
        {
            foreach (ModNBFCtoSecuritiesGrid _temp in _nbfcsecuritygrid)
            {

                if (_temp.limitAllowed < 0)
                {
                    MessageBox.Show("Fund Transfer Amount cannot be Less than Zero");
                    return false;
                }
                else if (_temp.limitAllowed > _temp.limitSanctioned)
                {
                    MessageBox.Show("Funds Transfer Amount cannot be Greater than Sanctioned Limit");
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// Runs when the download finishes. Answering No unzips and opens the file, and Yes leaves
        /// it as it is. Both then reload the lookups with mode "s", which keeps the current
        /// DataContext.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result _result = MessageBox.Show("File Downloaded Successfully", "File Download", MsgBoxBtnType.YesNo);
            if (_result == ErrorWindow.Result.No)   // for unzipping
                DeCompressor.UnZipFileOpen(DownloadFile);
            FillDetails("s");
        }
        /// <summary>
        /// Detaches itself and clears the busy state. On success, it offers to save the result as a
        /// zip, with e.Result as the base name. Cancelling the file dialog skips the download.
        /// </summary>
        void _DayToDayProxy_insertNBFCtoSecurityCompleted(object sender, insertNBFCtoSecurityCompletedEventArgs e)
        {
            _DayToDayProxy.insertNBFCtoSecurityCompleted -= new EventHandler<insertNBFCtoSecurityCompletedEventArgs>(_DayToDayProxy_insertNBFCtoSecurityCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result _result = MessageBox.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OKCancel);
                try
                {
                    DownloadEngine download = new DownloadEngine();
                    download.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    // The same name serves as the file to fetch and as the dialog's default file
                    // name.
                    String FileName = e.Result + ".zip";
                    SaveFileDialog _dialog = new SaveFileDialog();
                    _dialog.DefaultFileName = FileName;
                    bool? _saveDialog = _dialog.ShowDialog();
                    if (_saveDialog == true)
                    {
                        // The stream is opened from the dialog before the download starts, and the
                        // engine writes into it.
                        download.fileStream = _dialog.OpenFile();
                        download.fileDialog = _dialog;
                        download.DownloadFile(FileName, _dialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    // Errors from the dialog or from starting the download are shown but not
                    // logged.
                    MessageBox.Show(ex.Message, "Error");
                }
                IsLoading = false;
            }
        }
        /// <summary>
        /// Detaches itself. Only the Success state goes on to post the insert, using the uploaded
        /// file name; any other state ends the save here.
        /// </summary>
        void upload_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            upload.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(upload_FileUploadCompleted);
            if (e.ItemInfo.State == UploadDataState.Success)
            {
                SaveDetailsParameters(e.ItemInfo.Name);

            }
        }
        /// <summary>
        /// Unpacks the main lookups by container position: 0 series, 1 payment cash/bank, 2
        /// narrations, 3 exchanges, 4 firms, 5 POA bank codes, 6 setup, 7 roles, 8 purpose codes.
        /// These positions must match the service's order.
        /// </summary>
        void _DayToDayProxy_getNBFCtoSecuritiesDetailsCompleted(object sender, getNBFCtoSecuritiesDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> _container = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _container))
            {
                leSeriesFundTransfer.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(_container[0].ListItem);
                leSeriesFundTransfer.SelectedIndex = 0;
                leCashBankFundTransfer.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(_container[1].ListItem);
                leCashBankFundTransfer.SelectedIndex = 0;
                leNarrationFundTransfer.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(_container[2].ListItem);
                leNarrationFundTransfer.SelectedIndex = 0;
                cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(_container[3].ListItem);
                cboExchange.SelectedIndex = 0;
                cboPoaBankCode.ItemsSource = DeCompressor.Execute<List<BankDetails>>(_container[5].ListItem);
                cboPoaBankCode.SelectedIndex = 0;
                nbfcSetupParameter = DeCompressor.Execute<List<GetSetupParameters>>(_container[6].ListItem);
                Roles = DeCompressor.Execute<List<String>>(_container[7].ListItem);
                // Save and export are set from the role flag, then ButtonVisible(false, false)
                // turns off Save and ExportToExcel until a grid load enables them again from the
                // role.
                bool save = Convert.ToBoolean(Roles[0]);
                crud.EnableButton(ButtonType.Save, save);
                crud.EnableButton(ButtonType.Excel, save);
                ButtonVisible(false, false);
                // The net worth and client limit boxes come from setup row 0, and CheckValidation
                // later parses them.
                txtNBFCNetWorth.Text = Convert.ToString(nbfcSetupParameter[0]._NNbfcNetWorth);
                txtClLimit.Text = Convert.ToString(nbfcSetupParameter[0]._NNbfcClientLimit);
                List<GetFirmMaster> firm = DeCompressor.Execute<List<GetFirmMaster>>(_container[4].ListItem);
                // The current company's own firm is excluded, so the receiving firm is always a
                // different firm.
                cboSecFirm.ItemsSource = firm.Where(x => x.CUSERFIRMCODE != CurrentCompany.Firmnumber);
                cboSecFirm.SelectedIndex = 0;
                GetFirmMaster _temp = cboSecFirm.SelectedItem as GetFirmMaster;
                if (_temp != null)
                {
                    // Loads the receiving firm's lookups for the first firm. "Loaded" sends focus
                    // to the transaction date when they arrive.
                    FillDetailsFilter(_temp.CUSERFIRMCODE, "Loaded");
                }
                lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(_container[8].ListItem);
                lePurpose.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Unpacks the receiving firm's lookups: 0 series, 1 cash/bank, 2 narrations, 3 exchanges.
        /// Focus then moves according to the user state, even when the load failed.
        /// </summary>
        void _DayToDayProxy_getNBFCtoSecuritiesDetailsFilterCompleted(object sender, getNBFCtoSecuritiesDetailsFilterCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.ListContainer> _container1 = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _container1))
            {
                cboSecCBSeries.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(_container1[0].ListItem);
                cboSecCBSeries.SelectedIndex = 0;
                cboSecCashBank.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(_container1[1].ListItem);
                cboSecCashBank.SelectedIndex = 0;
                cboSecNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(_container1[2].ListItem);
                cboSecNarration.SelectedIndex = 0;
                cboSecExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(_container1[3].ListItem);
                cboSecExchange.SelectedIndex = 0;
            }

            if (e.UserState == "Loaded")
            {
                // BeginInvoke delays the focus until the current binding work has finished.
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.dtTransactionDate.Focus();
                });
            }
            else
            {
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.cboSecCBSeries.Focus();
                });
            }
        }
        /// <summary>
        /// Clears the NBFC grid first, so a failed load leaves it empty with Save and export off.
        /// On success, the rows are bound and kept for save validation, and the buttons follow role
        /// flag 0.
        /// </summary>
        void _DayToDayProxy_GetNBFCtoSecurityCompleted(object sender, GetNBFCtoSecurityCompletedEventArgs e)
        {
            IsLoading = false;
            grvNBFCtoSecurity.ItemsSource = null;
            List<ListContainer> _container = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _container))
            {
                grvNBFCtoSecurity.ItemsSource = DeCompressor.Execute<List<Model.ModNBFCtoSecuritiesGrid>>(_container[0].ListItem);
                ButtonVisible(Convert.ToBoolean(Roles[0]), Convert.ToBoolean(Roles[0]));
                _nbfcsecuritygrid = grvNBFCtoSecurity.ItemsSource as List<ModNBFCtoSecuritiesGrid>;
            }
            else
            {
                grvNBFCtoSecurity.ItemsSource = null;
                ButtonVisible(false, false);
            }
        }
        /// <summary>
        /// Detaches itself. On success, fills the cheque number and shows the bank's cash balance
        /// with a Dr or Cr suffix.
        /// </summary>
        void _DayToDayProxy_GetChequeDDCompleted(object sender, GetChequeDDCompletedEventArgs e)
        {
            _DayToDayProxy.GetChequeDDCompleted -= new EventHandler<GetChequeDDCompletedEventArgs>(_DayToDayProxy_GetChequeDDCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                txtCheque.Text = e.chequeno;
                NetValueSettingCommon(Convert.ToString(e.cashamount), NBFCFundTranferCashBankBalance);
            }
        }
        /// <summary>
        /// Same flow as the NBFC grid load, but for the securities-to-NBFC grid; this handler also
        /// detaches itself.
        /// </summary>
        void _DayToDayProxy_getSecuritytoNBFCCompleted(object sender, getSecuritytoNBFCCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDayProxy.getSecuritytoNBFCCompleted -= new EventHandler<getSecuritytoNBFCCompletedEventArgs>(_DayToDayProxy_getSecuritytoNBFCCompleted);
            grvSecuritytoNBFC.ItemsSource = null;
            List<ListContainer> _container = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _container))
            {
                grvSecuritytoNBFC.ItemsSource = DeCompressor.Execute<List<Model.ModNBFCtoSecuritiesGrid>>(_container[0].ListItem);
                ButtonVisible(Convert.ToBoolean(Roles[0]), Convert.ToBoolean(Roles[0]));
                _nbfcsecuritygrid = grvSecuritytoNBFC.ItemsSource as List<ModNBFCtoSecuritiesGrid>;
            }
            else
            {
                grvSecuritytoNBFC.ItemsSource = null;
                ButtonVisible(false, false);
            }
        }
        #endregion

        #region Text Box Events
        /// <summary>
        /// A positive voucher number rebuilds the payment document number in mode "v", which keeps
        /// the typed number. Non-numeric text throws from the conversion.
        /// </summary>
        private void txtVoucher_LostFocus(object sender, RoutedEventArgs e)
        {
            if (Convert.ToDouble(txtVoucher.Text) > 0)
            {
                SeriesTagSeriesSetting(leSeriesFundTransfer, txtVoucher, cboExchange, leCashBankFundTransfer, txtDocument, "PY", "v");
            }
        }
        /// <summary>
        /// The same for the receipt side, which uses the "RE" prefix and the receiving firm's
        /// lookups.
        /// </summary>
        private void txtSecVoucher_LostFocus(object sender, RoutedEventArgs e)
        {
            if (Convert.ToDouble(txtSecVoucher.Text) > 0)
            {
                SeriesTagSeriesSetting(cboSecCBSeries, txtSecVoucher, cboSecExchange, cboSecCashBank, txtSecDocument, "RE", "v");
            }
        }

        /// <summary>
        /// Warns when a changed limitAllowed is negative or above the row's limitSanctioned. The
        /// value is not reverted; Save checks it again through CheckValidationSave.
        /// </summary>
        private void grvviewNBFCtoSecurity_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column.FieldName == "limitAllowed" && e.OldValue.ToString() != e.Value.ToString())
                {
                    double AllowedBalance = bllBase.Double(grvNBFCtoSecurity.GetCellValue(e.RowHandle, grvNBFCtoSecurity.Columns["limitAllowed"]));
                    double SanctionedBalance = bllBase.Double(grvNBFCtoSecurity.GetCellValue(e.RowHandle, grvNBFCtoSecurity.Columns["limitSanctioned"]));
                    if (AllowedBalance < 0)
                    {
                        MessageBox.Show("Fund Transfer Amount cannot be Less than Zero");
                        return;
                    }
                    else if (AllowedBalance > SanctionedBalance)
                    {
                        MessageBox.Show("Funds Transfer Amount cannot be Greater than Sanctioned Limit");
                        return;
                    }
                }       
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Space opens or closes the checklist popup. With Shift+Tab both Tab branches match, so
        /// two focus requests are queued; the later one runs last, so dtFinUpto keeps the focus.
        /// </summary>
        private void CheckOption_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (CheckOption.IsPopupOpen)
                    CheckOption.ClosePopup();
                else
                    CheckOption.ShowPopup();
            }
            if (e.Key == Key.Tab)
            {
                this.Dispatcher.BeginInvoke(() =>
                {
                    chkExchangeBalance.Focus();
                });
            }
            if (Keyboard2.IsShiftPressed && e.Key == Key.Tab)
            {
                this.Dispatcher.BeginInvoke(() =>
                {
                    dtFinUpto.Focus();
                });
            }
        }
        
        #endregion

        #region events

        /// <summary>
        /// Both series lookups call SeriesTagSeriesSetting in mode "s", so choosing a series resets
        /// its voucher to the last number plus one.
        /// </summary>
        public void Events()
        {
            leSeriesFundTransfer.SelectedIndexChangedHandler += new LookupEditSeriesMaster.SeriesLookupEditRowSelected(leSeriesFundTransfer_SelectedIndexChangedHandler);
            cboSecCBSeries.SelectedIndexChangedHandler += new LookupEditSeriesMaster.SeriesLookupEditRowSelected(cboSecCBSeries_SelectedIndexChangedHandler);
        }

        void cboSecCBSeries_SelectedIndexChangedHandler(Object SelectedRecordNo)
        {
            SeriesTagSeriesSetting(cboSecCBSeries, txtSecVoucher, cboSecExchange, cboSecCashBank, txtSecDocument, "RE", "s");
        }

        void leSeriesFundTransfer_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            SeriesTagSeriesSetting(leSeriesFundTransfer, txtVoucher, cboExchange, leCashBankFundTransfer, txtDocument, "PY", "s");
        }

        /// <summary>
        /// Reloads the receiving firm's lookups for the newly chosen firm. "IndexChanged" sends
        /// focus to the receiving series.
        /// </summary>
        private void cboSecFirm_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            GetFirmMaster _temp = cboSecFirm.SelectedItem as GetFirmMaster;
            if (_temp != null)
            {
                FillDetailsFilter(_temp.CUSERFIRMCODE, "IndexChanged");
            }
        }

        /// <summary>
        /// A change of payment bank fetches that bank's next cheque number and cash balance.
        /// </summary>
        private void leCashBankFundTransfer_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            selectedIndexChanged(leSeriesFundTransfer, leCashBankFundTransfer, NBFCFundTranferCashBankBalance);
        }

        /// <summary>
        /// Shows the chosen receiving bank's FIBSACCT text and keeps the row in getclient.
        /// </summary>
        private void cboSecCashBank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getclient = (Model.getClientlisttable)cboSecCashBank.SelectedItem;
            txtSecBankName.Text = getclient.FIBSACCT;
        }

        /// <summary>
        /// The firm change handler is attached only once the combo has loaded. The first firm's
        /// lookups are requested directly from the details completion handler instead.
        /// </summary>
        private void cboSecFirm_Loaded(object sender, RoutedEventArgs e)
        {
            cboSecFirm.SelectedIndexChanged += new RoutedEventHandler(cboSecFirm_SelectedIndexChanged);
        }

        /// <summary>
        /// Attached on load. These handlers write the exchange balance flag straight into the
        /// model; on the NBFC path it is the only source of that flag.
        /// </summary>
        private void chkExchangeBalance_Loaded(object sender, RoutedEventArgs e)
        {
            chkExchangeBalance.Checked += new RoutedEventHandler(CheckEditBalance_Checked);
            chkExchangeBalance.Unchecked += new RoutedEventHandler(CheckEditBalance_Unchecked);
        }

        void CheckEditBalance_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkExchangeBalance.IsChecked == false)
                _Nbfctosecurity.NBFCFundTrasnferExchangeBalance = (short)0;
        }

        void CheckEditBalance_Checked(object sender, RoutedEventArgs e)
        {
            if (chkExchangeBalance.IsChecked == true)
                _Nbfctosecurity.NBFCFundTrasnferExchangeBalance = (short)1;
        }

        /// <summary>
        /// Defaults the transaction date to now and focuses it after layout.
        /// </summary>
        private void dtTransactionDate_Loaded(object sender, RoutedEventArgs e)
        {
            dtTransactionDate.EditValue = DateTime.Now;
            this.Dispatcher.BeginInvoke(() =>
           {
               dtTransactionDate.Focus();
           });
        }

        /// <summary>
        /// Bank format positions 0, 1, 2 and 6 make the NBFC account, branch and receiving account
        /// editable. Other formats make them read-only; positions 3 and 4 also clear the NBFC
        /// account and branch, and position 5 keeps them.
        /// </summary>
        private void cboBankFormat_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboBankFormat.SelectedIndex == 0 || cboBankFormat.SelectedIndex == 1 || cboBankFormat.SelectedIndex == 2 || cboBankFormat.SelectedIndex == 6)
            {
                txtNbfcBankAcc.IsReadOnly = false;
                txtNbfcBankBranch.IsReadOnly = false;
                txtSecBankAcc.IsReadOnly = false;
            }
            else
            {
                txtNbfcBankAcc.IsReadOnly = true;
                txtNbfcBankBranch.IsReadOnly = true;
                txtSecBankAcc.IsReadOnly = true;
                if (cboBankFormat.SelectedIndex != 5)
                {
                    txtNbfcBankAcc.Text = string.Empty;
                    txtNbfcBankBranch.Text = string.Empty;
                }
            }
        }

        /// <summary>
        /// Caps the securities grid's balance pickup by comparing absolute values, first with
        /// paymentRatio and then with NMAXIMUMALLOWED. Example: ratio 8000, maximum 5000, entry
        /// 9000 is set to 8000 with one message, then to 5000 with a second. The value comes from
        /// CurrentItem, not e.RowHandle.
        /// </summary>
        void grvviewSecuritytoNBFC_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "totalDrBalance")
            {
                ModNBFCtoSecuritiesGrid _temp = grvSecuritytoNBFC.CurrentItem as ModNBFCtoSecuritiesGrid;
                if (_temp == null) return;
                if (Math.Abs(_temp.totalDrBalance) > Math.Abs(_temp.paymentRatio))
                {
                    MessageBox.Show("Balance Pickup cannot be greater than Payment Ratio Rs. " + _temp.paymentRatio, "Error", grvSecuritytoNBFC, grvSecuritytoNBFC.Columns["totalDrBalance"]);
                    _temp.totalDrBalance = _temp.paymentRatio;
                }
                if (Math.Abs(_temp.totalDrBalance) > Math.Abs(_temp.NMAXIMUMALLOWED))
                {
                    MessageBox.Show("Balance Pickup cannot be greater than Max. Allowed Rs. " + _temp.NMAXIMUMALLOWED, "Error", grvSecuritytoNBFC, grvSecuritytoNBFC.Columns["totalDrBalance"]);
                    _temp.totalDrBalance = _temp.NMAXIMUMALLOWED;
                }
            }
        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Aborts the current client before detaching its completion handlers, so callbacks are no
        /// longer routed here. Each list control's ItemsSource is cleared before its field is
        /// nulled, because after that the control can no longer be reached.
        /// </summary>
        public void Dispose()
        {
            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.Abort();
                _DayToDayProxy.insertNBFCtoSecurityCompleted -= new EventHandler<insertNBFCtoSecurityCompletedEventArgs>(_DayToDayProxy_insertNBFCtoSecurityCompleted);
                _DayToDayProxy.getNBFCtoSecuritiesDetailsFilterCompleted -= new EventHandler<getNBFCtoSecuritiesDetailsFilterCompletedEventArgs>(_DayToDayProxy_getNBFCtoSecuritiesDetailsFilterCompleted);
                _DayToDayProxy.getNBFCtoSecuritiesDetailsCompleted -= new EventHandler<getNBFCtoSecuritiesDetailsCompletedEventArgs>(_DayToDayProxy_getNBFCtoSecuritiesDetailsCompleted);
                _DayToDayProxy.GetNBFCtoSecurityCompleted -= new EventHandler<GetNBFCtoSecurityCompletedEventArgs>(_DayToDayProxy_GetNBFCtoSecurityCompleted);
                _DayToDayProxy.GetChequeDDCompleted -= new EventHandler<GetChequeDDCompletedEventArgs>(_DayToDayProxy_GetChequeDDCompleted);
                _DayToDayProxy.getSecuritytoNBFCCompleted -= new EventHandler<getSecuritytoNBFCCompletedEventArgs>(_DayToDayProxy_getSecuritytoNBFCCompleted);
                _DayToDayProxy = null;
            }
            this.CheckOption.KeyDown -= new KeyEventHandler(CheckOption_KeyDown);
            this.cboSecCBSeries.SelectedIndexChangedHandler -= new LookupEditSeriesMaster.SeriesLookupEditRowSelected(cboSecCBSeries_SelectedIndexChangedHandler);
            this.leSeriesFundTransfer.SelectedIndexChangedHandler -= new LookupEditSeriesMaster.SeriesLookupEditRowSelected(leSeriesFundTransfer_SelectedIndexChangedHandler);
            this.cboSecFirm.SelectedIndexChanged -= new RoutedEventHandler(cboSecFirm_SelectedIndexChanged);
            this.leCashBankFundTransfer.SelectedIndexChanged -= new RoutedEventHandler(leCashBankFundTransfer_SelectedIndexChanged);
            this.cboSecCashBank.SelectedIndexChanged -= new RoutedEventHandler(cboSecCashBank_SelectedIndexChanged);
            this.cboSecFirm.Loaded -= new RoutedEventHandler(cboSecFirm_Loaded);
            this.chkExchangeBalance.Loaded -= new RoutedEventHandler(chkExchangeBalance_Loaded);
            chkExchangeBalance.Checked -= new RoutedEventHandler(CheckEditBalance_Checked);
            chkExchangeBalance.Unchecked -= new RoutedEventHandler(CheckEditBalance_Unchecked);
            this.dtTransactionDate.Loaded -= new RoutedEventHandler(dtTransactionDate_Loaded);
            this.cboBankFormat.SelectedIndexChanged -= new RoutedEventHandler(cboBankFormat_SelectedIndexChanged);
            this.grvviewNBFCtoSecurity.CellValueChanged -= new CellValueChangedEventHandler(grvviewNBFCtoSecurity_CellValueChanged);
            this.txtVoucher.LostFocus -= new RoutedEventHandler(txtVoucher_LostFocus);
            this.txtSecVoucher.LostFocus -= new RoutedEventHandler(txtSecVoucher_LostFocus);
            this.grvviewSecuritytoNBFC.CellValueChanged -= new CellValueChangedEventHandler(grvviewSecuritytoNBFC_CellValueChanged);
            getclient = null;
            _Nbfctosecurity = null;
            _nbfcsecuritygrid = null;
            nbfcSetupParameter = null;
            upload = null;
            Roles = null;
            cboBankFormat.ItemsSource = null;
            cboBankFormat = null;
            cboExchange.ItemsSource = null;
            cboExchange = null;
            cboFundTransfer.ItemsSource = null;
            cboFundTransfer = null;
            cboPoaBankCode.ItemsSource = null;
            cboPoaBankCode = null;
            cboSecCashBank.ItemsSource = null;
            cboSecCashBank = null;
            cboSecCBSeries.ItemsSource = null;
            cboSecCBSeries = null;
            cboSecExchange.ItemsSource = null;
            cboSecExchange = null;
            cboSecFirm.ItemsSource = null;
            cboSecFirm = null;
            cboSecNarration.ItemsSource = null;
            cboSecNarration = null;
            grvNBFCtoSecurity.ItemsSource = null;
            grvNBFCtoSecurity.Columns.Clear();
            grvNBFCtoSecurity = null;
            grvSecuritytoNBFC.ItemsSource = null;
            grvSecuritytoNBFC.Columns.Clear();
            grvSecuritytoNBFC = null;
            grvviewNBFCtoSecurity = null;
            grvviewSecuritytoNBFC = null;
            _title = null;
            CheckOption = null;
            chkExchangeBalance = null;
            crud = null;
            dtFinUpto = null;
            dtSecVoucherDate = null;
            dtTransactionDate = null;
            dtVoucherDate = null;
            gcSaveFlag = null;
            leCashBankFundTransfer = null;
            leNarrationFundTransfer = null;
            leSeriesFundTransfer = null;
            lnCorrelate = 0;
            lnSeries = 0;
            lygNBFCfundtransfer = null;
            lyGroupPayout = null;
            lygtransaction = null;
            lyitemCLLimit = null;
            lyitemNBFCnetworth = null;
            lyitemSecuritiesfirm = null;
            lytcheckDD = null;
            lytchkedit = null;
            lytitemFundtransfer = null;
            lytitmdate = null;
            NBFCFundTranferCashBankBalance = null;
            OptionType = null;
            txtCheque = null;
            txtClLimit = null;
            txtDocument = null;
            txtNbfcBankAcc = null;
            txtNbfcBankBranch = null;
            txtNBFCNetWorth = null;
            txtSecBankAcc = null;
            txtSecBankName = null;
            txtSecDocument = null;
            txtSecVoucher = null;
            txtVoucher = null;
            this.layoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            // The purpose lookup is the only control checked for null before it is cleared.
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }

        }

        /// <summary>
        /// "NBFC" gives "NBFC To Securities", and any other mode gives "Securities To NBFC".
        /// </summary>
        public string GetTitle()
        {
            if (OptionType == "NBFC") _title = "NBFC To Securities"; else _title = "Securities To NBFC";
            return _title;
        }

        /// <summary>
        /// The transaction date receives focus by default, the same control
        /// dtTransactionDate_Loaded focuses.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.dtTransactionDate; }
        }

        #endregion
    }
}
