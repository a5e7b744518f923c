/*
 * Runs a bank receipt screen in two modes chosen by OptionName: "brPersonalAd2189" gives the Atom
 * Bank layout, and any other value gives the Yes Bank layout. A CSV file is uploaded through
 * UploadVar, and the upload-completed handler passes its name to the DayToDay service, whose reply
 * fills gcYesBankReceipt or gcAtomBankReceipt. In Yes mode, cheque images can then be uploaded and
 * tied to rows, either by their file name or from the row menu. The toolbar Export action
 * compresses the grid rows and uploads them with objUploader; that upload's completion calls the
 * add service, whose reply offers a voucher file download and opens a PaymentImport tab. Shared
 * fields such as _Proxy, fileName, currstate, FormStatus and YesBankFormStatus carry state between
 * these asynchronous steps, so each must be set before the call whose completion reads it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.LDErrorWriter;
using Model;
using System.IO;
using System.Globalization;
using FenraTo.Import;



namespace FenraTo.DayToDay
{
    public partial class YesBankReceipt : BaseControl, IBaseControl
    {
        /// <summary>
        /// Compared against FileInfo.Extension after upper-casing, so ".jpg" and ".Jpeg" match but
        /// ".tiff" does not, since only the three-letter ".TIF" is listed. In the name-matching
        /// image import, a file with any other extension is reported and skipped; the manual
        /// right-click import does not consult this list.
        /// </summary>
        public readonly List<string> ImageExtensions = new List<string> { ".JPG", ".JPE", ".JPEG", ".BMP", ".GIF", ".PNG", ".TIF" };
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;

        /// <summary>
        /// Proxy for connecting to the wcf service
        /// </summary>
        private FenraTo.DayToDayProxy.DayToDayServiceClient _Proxy = null;
        /// <summary>
        /// Addon service client, recreated for each option-history log and role query; Dispose
        /// aborts whichever one was created last and detaches its role handler.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient _proxyaddon = null;

        /// <summary>
        /// For load Varification file
        /// </summary>
        string lcVarFile = string.Empty;

        App app = (App)Application.Current;

        /// <summary>
        /// For save file dialouge
        /// </summary>
        SaveFileDialog objSFD = null;

        /// <summary>
        /// Define Uploader for Upload File
        /// </summary>
        AppControls.UploadControl UploadVar = new AppControls.UploadControl();

        /// <summary>
        /// Uploader object
        /// </summary>
        Uploader objUploader = null;

        /// <summary>
        /// A flag to determine button clicks
        /// </summary>
        string currstate = string.Empty;

        /// <summary>
        /// Filled by _Proxy_getAccountNumberCompleted, both from the load started in FillData and
        /// from the third-party account check, so the later reply replaces the earlier list. Client
        /// code edits check against it, and _Proxy_YesBankCompleted binds it as the account
        /// column's lookup source.
        /// </summary>
        List<modYesBankAccountNumber> _listAccount = new List<modYesBankAccountNumber>();
        /// <summary>
        /// Name of the last file sent by objUploader. ExportClick and pymentImport_importSaved set
        /// it before starting the upload, and objUploader_FileUploadCompleted passes it to the add
        /// service, so it must not change while an upload is in flight.
        /// </summary>
        string fileName = string.Empty;
        /// <summary>
        /// Lookup editor for the account number column; its items are set from _listAccount each
        /// time a Yes Bank CSV load returns rows.
        /// </summary>
        LookUpEditSettings leLookupEdit = new LookUpEditSettings();
        /// <summary>
        /// Client master list, loaded the first time a client code cell changes while this list is
        /// still empty; later edits check against the cached list.
        /// </summary>
        List<getClientlisttable> _listClient = new List<getClientlisttable>();
        /// <summary>
        /// Five-column error browse box configured by CreateErrorWindow in Yes mode;
        /// GridColumnGenerator builds the grids with its own local SearchBox instead.
        /// </summary>
        SearchBox browsebox = new SearchBox();
        #region "Common Definitions"

        Printingchrgjv pch = null;

        /// <summary>
        /// To import Another File
        /// </summary>
        FenraTo.Import.PaymentImport pymentImport = null;

        /// <summary>
        /// Organize Data for Import
        /// </summary>
        List<ScReciptImport> _receiptImport = new List<ScReciptImport>();
        #endregion

        #region "Base Page Properties"
        /// <summary>
        /// Set to "Exporting" by pymentImport_importSaved and read by
        /// objUploader_FileUploadCompleted; while it holds that value in Yes mode, an upload
        /// completion makes no add call. Only Dispose resets it.
        /// </summary>
        string FormStatus = string.Empty;

        /// <summary>
        /// "brPersonalAd2189" switches layout, grid, import and save paths to Atom Bank, and the
        /// constructor treats every other value as Yes Bank. ImportClick instead tests for
        /// "brPersonalAd2211" to run the Yes Bank import.
        /// </summary>
        string OptionName = string.Empty;

        /// <summary>
        /// Records which Yes Bank import started the last UploadVar upload, "ImageImport" or
        /// "CSVImport". UploadProgressBar_FileUploadCompleted calls the YesBank service only for
        /// "CSVImport", so image uploads end without a service call.
        /// </summary>
        string YesBankFormStatus = string.Empty;
        #endregion



        public YesBankReceipt(string OptionName)
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;

            //Unlimited elements in Gridview
            DevExpress.Xpf.Grid.DataControlBase.AllowInfiniteGridSize = true;

            // Stored before FillData and ShortCutBind run, since both branch on it.
            this.OptionName = OptionName;

            // Starts the asynchronous loads of lookups, accounts and, in Yes mode, payout dates;
            // the replies arrive after the constructor returns, so nothing below can rely on those
            // lists being filled.
            FillData();
            ShortCutBind();
            if (OptionName.Equals("brPersonalAd2189"))
            {
                base.TabHeader = "Atom Bank Receipt";
                // The label switches between Voucher Date and Short Date because the two modes
                // send their voucher date from different controls: dtVoucherdate in Atom mode,
                // cboShortDate in Yes mode.
                LayDate.Label = "Voucher Date";
                dtVoucherdate.DateTime = DateTime.Now;
                // Atom mode shows the apply-charges and third-party controls and a voucher date
                // starting at the current time, and it hides the short date combo, which only the
                // Yes mode payout date reply fills.
                lyApplychg.Visibility = lychkThirdparty.Visibility = lythirdpartacc.Visibility = Visibility.Visible;
                cTxtMerchant.Visibility = dtVoucherdate.Visibility = layMerchant.Visibility = Visibility.Visible;
                cboShortDate.Visibility = Visibility.Collapsed;

                // The third-party account box stays read-only until chkThirdpartycoll is checked;
                // the checkbox handlers toggle this flag.
                ctxtthirdpartyaccount.IsReadOnly = true;
            }
            else
            {
                base.TabHeader = "Yes Bank Receipt";
                LayDate.Label = "Short Date";
                // Yes mode hides the merchant ID, voucher date and apply-charges controls; the
                // date it sends when saving comes from the short date combo text.
                cTxtMerchant.Visibility = dtVoucherdate.Visibility = layMerchant.Visibility = chkApplyCh.Visibility = Visibility.Collapsed;
                cboShortDate.Visibility = Visibility.Visible;

                // * Apply role if Needed *\\
                CheckRole();
            }
          
            // Columns must exist before the index-based column settings at the end of the
            // constructor and in _Proxy_YesBankCompleted, so they are generated here first.
            GridColumnGenerator();

            // The toolbar import always resets currstate to "Import", so ImportClick takes the
            // match-by-file-name path for images rather than the manual one; the cheque, account,
            // date and bank arguments are read only by the manual path.
            btnBasic.ImportFunc = delegate()
            {
                currstate = "Import";
                ImportClick(null,  null, Convert.ToDateTime("01/01/0001"), null);
                return true;

            };
            // The Excel, export, clear and info actions are routed to the private click methods,
            // and each delegate reports success by returning true.
            btnBasic.ExportToExcelFunc = delegate()
            {
                ExcelClick();
                return true;
            };
            btnBasic.ExportFunc = delegate()
            {
                ExportClick();
                return true;
            };
            btnBasic.ClearDataFunc = delegate()
            {
                ClearClick();
                return true;
            };
            btnBasic.InfoFunc = delegate()
            {
                InfoClick();
                return true;
            };
            // Both modes start with Save, Delete and View disabled; they are enabled once a file
            // load fills a grid.
            if (this.OptionName == "brPersonalAd2189")
            {
                gvYesBankReceipt.Visibility = image1.Visibility = Visibility.Collapsed;
                layYes.Visibility = Visibility.Collapsed;
                layAtom.Visibility = Visibility.Visible;
                btnBasic.EnableButton(ButtonType.Save, false);
                btnBasic.EnableButton(ButtonType.Delete, false);
                btnBasic.EnableButton(ButtonType.View, false);
            }
            else
            {
                btnBasic.EnableButton(ButtonType.Save, false);
                btnBasic.EnableButton(ButtonType.Delete, false);
                btnBasic.EnableButton(ButtonType.View, false);

                layYes.Visibility = Visibility.Visible;
                layAtom.Visibility = Visibility.Collapsed;
                // The error browse box and the editable Client Name column apply only to the Yes
                // grid.
                CreateErrorWindow();
                // Index 15 is the sixteenth entry of the Yes field list, CCLIENTNAME, so this line
                // depends on the column order that GridColumnGenerator built above.
                gcYesBankReceipt.Columns[15].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            }
        }

        private void chkThirdpartycoll_ischecked(object sender, RoutedEventArgs e)
        {
            // Read-only mirrors the checkbox: checked lets the user type a third-party account,
            // unchecked locks the box. The Unchecked handler below has the same body, so either
            // event leaves the box in the state the checkbox shows.
            if (chkThirdpartycoll.IsChecked == true)
            {
                ctxtthirdpartyaccount.IsReadOnly = false;
            }
            else
            {
                ctxtthirdpartyaccount.IsReadOnly = true;
            }
        }
        private void chkThirdpartycoll_unchecked(object sender, RoutedEventArgs e)
        {
            if (chkThirdpartycoll.IsChecked == true)
            {
                ctxtthirdpartyaccount.IsReadOnly = false;
            }
            else
            {
                ctxtthirdpartyaccount.IsReadOnly = true;
            }
        }

        private void ctxtthirdpartyaccount_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Empty text makes no service call, so clearing the box leaves _listAccount as it was.
            if (!string.IsNullOrEmpty(ctxtthirdpartyaccount.Text))
            {
                // Only a lost-focus validation triggers the lookup, so individual keystrokes do
                // not each start a request.
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus && e.UpdateSource.ToString() == "LostFocus")
                {
                    // A fresh client replaces _Proxy, so any handler that later unsubscribes
                    // through _Proxy acts on this client. The final argument, "ThirdpartAc", is
                    // the tag that the completion handler checks to decide whether to report an
                    // empty reply.
                    _Proxy = ServiceFactory.CreateDayToDayClient();
                    _Proxy.getAccountNumberCompleted += new EventHandler<FenraTo.DayToDayProxy.getAccountNumberCompletedEventArgs>(_Proxy_getAccountNumberCompleted);
                    _Proxy.getAccountNumberAsync(ctxtthirdpartyaccount.Text, "1", "ThirdpartAc");


                }
            }

        }
        void _Proxy_getAccountNumberCompleted(object sender, FenraTo.DayToDayProxy.getAccountNumberCompletedEventArgs e)
        {
            // Shared completion handler for the initial account load in FillData and for the
            // third-party account check; in either case it replaces _listAccount with the reply.
            IsLoading = false;
            // Detaching first keeps a later request on the same client from running this handler
            // twice.
            _Proxy.getAccountNumberCompleted -= new EventHandler<FenraTo.DayToDayProxy.getAccountNumberCompletedEventArgs>(_Proxy_getAccountNumberCompleted);

            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modYesBankAccountNumber>>(e.Result, out _listAccount, false))
                {
                    // The first entry of the role flags on the reply enables or disables both
                    // AddNew and Save.
                    if (e.RoleButton != null && e.RoleButton.Count > 0)
                    {
                        btnBasic.EnableButton(ButtonType.AddNew, Convert.ToBoolean(e.RoleButton[0]));
                        btnBasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.RoleButton[0]));
                    }
                    // Only the third-party check reports an empty result; an initial load that
                    // finds no accounts stays silent.
                    if (e.UserState == "ThirdpartAc" && _listAccount.Count == 0)
                    {
                        MessageHelper.Show("Client Code does not exists in Master", "", ctxtthirdpartyaccount);
                    }

                }
            }
            catch (Exception ex)
            {
                // Exceptions raised while decoding the reply or updating the buttons are logged,
                // not shown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Cells are editable only while the focused row's CLOCATIONNAME, the Error Description
        /// column, is empty; any other value cancels the editor. AddImage_ItemClick applies the
        /// same test and treats such rows as saved.
        /// </summary>
        private void gvYesBankReceipt_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Negative row handles are left to the grid's default behaviour.
            if (e.RowHandle < 0) return;
            if (gcYesBankReceipt.View.FocusedRowHandle >= 0)
            {
                if ((gcYesBankReceipt.GetFocusedRowCellValue("CLOCATIONNAME")) == "")
                    e.Cancel = false;
                else
                    e.Cancel = true;
            }

        }

        private void leNarrationCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Copies the four narration lines of the chosen narration code into the text boxes
            // that the save call in objUploader_FileUploadCompleted sends.
            getNarrationmaster currentrecord = this.leNarrationCode.SelectedItem as getNarrationmaster;
            // When the selection is cleared, SelectedItem is null and the narrations are left as they are.
            if (currentrecord == null) return;
            cTxtNarr1.Text = currentrecord.NARRATION1;
            cTxtNarr2.Text = currentrecord.NARRATION2;
            cTxtNarr3.Text = currentrecord.NARRATION3;
            cTxtNarr4.Text = currentrecord.NARRATION4;
        }

        /// <summary>
        /// Validates a typed client code against the client master and the account list, then fills
        /// Client Name from FIBSACCT and Branch Code from BRCODE. If the client list is not loaded
        /// yet, it is fetched first and the same checks run inside the reply.
        /// </summary>
        private void gvYesBankReceipt_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            
                if (_listClient.Count > 0)
                {
                    string cloumnname = e.Column.FieldName;
                    // Committing first writes the pending edit into the row, so GetCellValue below
                    // reads the new value rather than the old one.
                    gvYesBankReceipt.CommitEditing();
                    if (cloumnname == "CCLIENTCODE")
                    {
                        var grdClientcode = Convert.ToString(gcYesBankReceipt.GetCellValue(e.RowHandle, "CCLIENTCODE"));
                        var grdAccountNumber = Convert.ToString(gcYesBankReceipt.GetCellValue(e.RowHandle, "CACCOUNTNUMBER"));

                        if (_listClient.Count > 0)
                        {
                            // Only the typed code is upper-cased, so master codes must already be
                            // in upper case: typing "ab12" matches OOWNCODE "AB12" but not "ab12".
                            // The first match supplies the name and branch.
                            var ItemSelected = _listClient.Where(p => p.OOWNCODE.Equals(grdClientcode.ToUpperInvariant())).ToList();
                            if (ItemSelected.Count > 0)
                            {
                                // With no account list loaded, a known client code leaves Client
                                // Name and Branch Code unchanged.
                                if (_listAccount.Count > 0)
                                {
                                    // An account matches only when its BankCode equals the client
                                    // code and its AccountNumber equals the row's account number,
                                    // with both values upper-cased on the typed side.
                                    var ListAccount = _listAccount.Where(p => p.BankCode.Equals(grdClientcode.ToUpperInvariant()) && p.AccountNumber.Equals(grdAccountNumber.ToUpperInvariant())).ToList();
                                    if (ListAccount.Count > 0)
                                    {
                                        gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", ItemSelected[0].FIBSACCT);
                                        gvYesBankReceipt.CommitEditing();
                                        gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", ItemSelected[0].BRCODE);
                                    }
                                    else
                                    {
                                        // On a mismatch the user decides: Yes fills in the name
                                        // and branch anyway, and No blanks both so the row shows
                                        // no client.
                                        var vResult = MessageHelper.Show("Account Number does not match with Client Code. Still You want to Continue ?", "Message", MsgBoxBtnType.YesNo);
                                        if (vResult == ErrorWindow.Result.Yes)
                                        {
                                            gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", ItemSelected[0].FIBSACCT);
                                            gvYesBankReceipt.CommitEditing();
                                            gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", ItemSelected[0].BRCODE);
                                        }
                                        else
                                        {
                                            gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", "");
                                            gvYesBankReceipt.CommitEditing();
                                            gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", "");
                                        }
                                    }
                                }
                            }
                            else
                            {
                                // An unknown code blanks the name and branch, so a row never keeps
                                // an earlier client's details.
                                MessageHelper.Show("Client Code does not Exists.");
                                gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", "");
                                gvYesBankReceipt.CommitEditing();
                                gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", "");
                            }
                        }
                        else
                            MessageHelper.Show("Client Code does not Exists.");
                    }
                }
                else
                {
                    // Each edit made while the cache is empty starts a new request on a new
                    // client; once a non-empty reply is stored in _listClient, later edits take
                    // the branch above.
                    IsLoading = true;
                    _Proxy = ServiceFactory.CreateDayToDayClient();

                    // The lambda captures the original event arguments, so the reply is checked
                    // against the same row and column that changed.
                    _Proxy.GetClientCodeCompleted += (src, e1) =>
                    {
                        IsLoading = false;
                        if (DeCompressor.ErrorHandle(e1.Error)
                                      && DeCompressor.Execute<List<getClientlisttable>>(e1.Result, out _listClient))
                        {
                            List<modYesBankAccountNumber> _listAccount = new List<modYesBankAccountNumber>();
                            string cloumnname = e.Column.FieldName;
                            gvYesBankReceipt.CommitEditing();
                            if (cloumnname == "CCLIENTCODE")
                            {
                                var grdClientcode = Convert.ToString(gcYesBankReceipt.GetCellValue(e.RowHandle, "CCLIENTCODE"));
                                var grdAccountNumber = Convert.ToString(gcYesBankReceipt.GetCellValue(e.RowHandle, "CACCOUNTNUMBER"));
                                if (_listClient.Count > 0)
                                {
                                    var ItemSelected = _listClient.Where(p => p.OOWNCODE.Equals(grdClientcode.ToUpperInvariant())).ToList();
                                    if (ItemSelected.Count > 0)
                                    {
                                        if (_listAccount.Count > 0)
                                        {
                                            var ListAccount = _listAccount.Where(p => p.BankCode.Equals(grdClientcode.ToUpperInvariant()) && p.AccountNumber.Equals(grdAccountNumber.ToUpperInvariant())).ToList();
                                            if (ListAccount.Count > 0)
                                            {
                                                gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", ItemSelected[0].FIBSACCT);
                                                gvYesBankReceipt.CommitEditing();
                                                gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", ItemSelected[0].BRCODE);
                                            }
                                            else
                                            {
                                                var vResult = MessageHelper.Show("Account Number does not match with Client Code. Still You want to Continue ?", "Message", MsgBoxBtnType.YesNo);
                                                if (vResult == ErrorWindow.Result.Yes)
                                                {
                                                    gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", ItemSelected[0].FIBSACCT);
                                                    gvYesBankReceipt.CommitEditing();
                                                    gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", ItemSelected[0].BRCODE);
                                                }
                                                else
                                                {
                                                    gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", "");
                                                    gvYesBankReceipt.CommitEditing();
                                                    gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", "");
                                                }
                                            }
                                        }
                                    }
                                    else
                                    {
                                        MessageHelper.Show("Client Code does not Exists.");
                                        gcYesBankReceipt.SetCellValue(e.RowHandle, "CCLIENTNAME", "");
                                        gvYesBankReceipt.CommitEditing();
                                        gcYesBankReceipt.SetCellValue(e.RowHandle, "CBRCODE", "");
                                    }
                                }
                                else
                                    MessageHelper.Show("Client does not Exists.");
                            }
                        }
                        else
                            MessageHelper.Show("Client does not Exists.");
                    };

                    // A null argument is sent, and the reply is decoded straight into the
                    // _listClient field.
                    _Proxy.GetClientCodeAsync(null);
                }
            
        }

        /// <summary>
        /// Double-clicking a row fetches its cheque image by ImageName; a row without an image name
        /// clears the image panel instead.
        /// </summary>
        private void gvYesBankReceipt_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (gvYesBankReceipt.FocusedRowHandle >= 0)
            {
                // The focused row is cast to modYesBank, so this handler serves only the Yes grid.
                var vReceipt = (modYesBank)((DevExpress.Xpf.Grid.TableView)sender).FocusedRow;
                var strImageName = vReceipt.ImageName;
                if (!string.IsNullOrEmpty(strImageName))
                {
                    IsLoading = true;
                    _Proxy = ServiceFactory.CreateDayToDayClient();
                    _Proxy.GetYesBankImageCompleted += new EventHandler<FenraTo.DayToDayProxy.GetYesBankImageCompletedEventArgs>(_Proxy_GetYesBankImageCompleted);
                    _Proxy.GetYesBankImageAsync(strImageName);
                }
                else
                {
                    image1.DataContext = null;
                    MessageHelper.Show("Image Not Assigned.");
                }
            }
        }

        void _Proxy_GetYesBankImageCompleted(object sender, FenraTo.DayToDayProxy.GetYesBankImageCompletedEventArgs e)
        {
            // Each double-click builds a new client and attaches this handler to it, so the
            // handler runs once per request.
            IsLoading = false;
            List<modYesBank> _listReceipt = new List<modYesBank>();
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<modYesBank>>(e.Result, out _listReceipt))
            {
                // Only the image of the first returned record is copied into a new modYesBank,
                // which becomes image1's DataContext for binding.
                modYesBank objModel = new modYesBank();
                objModel.image = _listReceipt[0].image;
                image1.DataContext = objModel;
            }
        }

        #region "Methods Region [ this point may not be altered if not needed ]"



        /// <summary>
        /// To clear data on browse
        /// </summary>
        private void ClearClick()
        {
            // Logs the action through the addon service, with a fixed screen label and number,
            // before clearing.
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.OptionHistoryAsync("Personal Addon I", "Yes Bank Receipt - ClearData Click", 2211);
            // Only the Yes grid, its filter and the image panel are cleared; gcAtomBankReceipt
            // keeps its rows.
            gcYesBankReceipt.ItemsSource = null;
            gcYesBankReceipt.FilterString = string.Empty;
            image1.DataContext = null;
        }

        /// <summary>
        /// Export Data to Text File
        /// </summary>
        private void ExportClick()
        {
            // Export sends the grid rows to the server to be saved: they are compressed into bytes
            // and uploaded under a new name, and objUploader_FileUploadCompleted then calls the
            // add service with that name.
            byte[] bytefile = null;
            if (OptionName == "brPersonalAd2189")
            {
                bytefile = DeCompressor.ExecuteCompressInByte(gcAtomBankReceipt.ItemsSource as List<modAtomBankReceipt>);
                // The GUID gives each export upload a different name, so repeated exports do not
                // share a file name.
                fileName = "AtomBank_" + Guid.NewGuid().ToString() + ".txt";
            }
            else
            {
                bytefile = DeCompressor.ExecuteCompressInByte(gcYesBankReceipt.ItemsSource as List<modYesBank>);
                fileName = "YesBank_" + Guid.NewGuid().ToString() + ".txt";
            }

            IsLoading = true;
            // A new Uploader is created for each export. Its completion handler reads fileName, so
            // fileName has to be assigned before this point.
            objUploader = new Uploader(fileName, bytefile);
            // Attach our UploadError and UploadCompleted events to our Uploader object.
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        /// <summary>
        /// Uploads the imported receipts once the import is saved
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void pymentImport_importSaved(object sender, EventArgs e)
        {
            // Runs when a PaymentImport tab raises importSaved. It detaches itself, so one save
            // triggers one upload.
            pymentImport.importSaved -= new EventHandler(pymentImport_importSaved);
            // "Exporting" makes the upload completion skip the add call in Yes mode; in Atom mode
            // the add call still runs.
            FormStatus = "Exporting";
            var vPaymentImport = (FenraTo.Import.PaymentImport)sender;
            // Only tabs created with "ImportUtil744", as this class creates them, are uploaded;
            // any other sender only changes FormStatus.
            if (vPaymentImport.lcOptionName == "ImportUtil744")
            {
                _receiptImport = vPaymentImport._ScReciptImport;
                IsLoading = true;
                // The uploaded rows are the tab's grid contents at save time, not the rows of this
                // screen's grid.
                byte[] bytefile = DeCompressor.ExecuteCompressInByte(vPaymentImport.grdPaymentImport.ItemsSource as List<ScReciptImport>);
                fileName = "ExportYesBank_" + Guid.NewGuid().ToString() + ".txt";
                objUploader = new Uploader(fileName, bytefile);
                // Attach our UploadError and UploadCompleted events to our Uploader object.
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }

        }

        /// <summary>
        /// Sets up the error browse box. The five pipe-separated lists line up by position, so
        /// adding a column means adding an entry to every list, including the summary string.
        /// </summary>
        public void CreateErrorWindow()
        {
            string strHeader = "Voucher|Description|Difference|Voucher Value|Success Status";


            string strWidth = "100|200|100|100|100";

            string strColType = "C|C|C|C|N";

            string strFieldName = "cVoucher|cDescription|Difference|cVouchervalue|CSTATUS";
            string strColVisibility = "Y|Y|Y|Y|Y";

            browsebox.SearchTitle = "Errors";
            browsebox.SetFieldHeader(strHeader);
            browsebox.SetDataType(strColType);
            browsebox.SetFieldName(strFieldName);
            browsebox.SetColumnVisible(strColVisibility);
            browsebox.SetColumnWidth(strWidth);
            browsebox.SetColumnSummary("N|N|N|N|N");
            browsebox.ShowColumnChooser(false);
        }

        /// <summary>
        /// Upload failures from objUploader are shown as a message; nothing else is changed here.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Handles the reply to the save that objUploader_FileUploadCompleted starts in Atom mode.
        /// It offers the generated voucher file for download, marks matching grid rows with a
        /// status, and hands the forwarded rows to a new PaymentImport tab.
        /// </summary>
        void _Proxy_AtomYesBankAddCompleted(object sender, FenraTo.DayToDayProxy.AtomYesBankAddCompletedEventArgs e)
        {
            // Detached first, so the next save on the same client runs this handler only once.
            _Proxy.AtomYesBankAddCompleted -= new EventHandler<FenraTo.DayToDayProxy.AtomYesBankAddCompletedEventArgs>(_Proxy_AtomYesBankAddCompleted);
            List<ScReciptImport> _pymentImportList = new List<ScReciptImport>();
            string strMergeSummaryImage = string.Empty;
            if (DeCompressor.ErrorHandle(e.Error)
                      && DeCompressor.Execute<List<ScReciptImport>>(e.Result, out _pymentImportList))
            {
                if (_pymentImportList.Count > 0)
                {
                    if (OptionName == "brPersonalAd2189")
                    {
                        // The voucher file arrives zipped in e.vFileDetail; it is unpacked to
                        // bytes here, and its text is written out only if the user chooses to
                        // download it.
                        MemoryStream stream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".dat", "", false));
                        StreamReader reader = new StreamReader(stream);

                        var vResult = MessageHelper.Show("Do you want to download voucher file?", "Message", MsgBoxBtnType.YesNo);

                        if (vResult == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog objSD = new SaveFileDialog();
                            objSD.DefaultExt = "*.dat";
                            objSD.Filter = "All files (*.dat)|*.dat";
                            // Backslashes are stripped from the zip name so that the suggested
                            // file name has no folder part.
                            objSD.DefaultFileName = e.vFileDetail.ZipName.Replace("\\", "");


                            // The check uses the bare default name, so it looks in the process
                            // working directory rather than in the folder the user picks later.
                            if (File.Exists(objSD.DefaultFileName))
                            {
                                File.Delete(objSD.DefaultFileName);
                            }
                            // Cancelling the dialog writes nothing; the import steps below run
                            // either way.
                            if (objSD.ShowDialog() == true)
                            {
                                System.IO.StreamWriter writer = new System.IO.StreamWriter(objSD.OpenFile());
                                writer.Write(reader.ReadToEnd());
                                writer.Close();
                                var vDownloadResult = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.OK);
                                // The saved file is opened only when the message box returns Open.
                                if (vDownloadResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(objSD.FileName);
                            }
                        }


                        List<ScReciptImport> newList = new List<ScReciptImport>();
                        List<ScReciptImport> duplicateList = new List<ScReciptImport>();
                        var _lstAtomreceipt = gcAtomBankReceipt.ItemsSource as List<modAtomBankReceipt>;
                        List<modAtomBankReceipt> _listTemp = new List<modAtomBankReceipt>();
                        if (DeCompressor.ErrorHandle(e.Error)
                            && DeCompressor.Execute<List<ScReciptImport>>(e.Result, out _pymentImportList))
                        {
                            if (_pymentImportList.Count > 0)
                            {
                                // Rows are split on icCheckedExist: those with a null value go to
                                // duplicateList and those with a value go to newList. Grid rows
                                // matching a newList item are flagged as already existing, rows
                                // matching a duplicateList item have their status cleared, and
                                // only duplicateList is sent on to PaymentImport.
                                duplicateList = _pymentImportList.Where(p => p.icCheckedExist == null).ToList();
                                newList = _pymentImportList.Where(p => p.icCheckedExist != null).ToList();
                                var lstReceiptimport = gcAtomBankReceipt.ItemsSource as List<modAtomBankReceipt>;
                                if (newList.Count > 0)
                                {
                                    List<modAtomBankReceipt> _lstCurrentStatus = new List<modAtomBankReceipt>();
                                    foreach (var item in newList)
                                    {
                                        // A grid row matches when its client code, cheque number,
                                        // account number, amount, bank name and branch code all
                                        // equal the reply item's fields; the comparison is exact,
                                        // with no trimming or case folding.
                                        _lstCurrentStatus = (from x in (gcAtomBankReceipt.ItemsSource as List<modAtomBankReceipt>).Where
                                                                (x => x.CClientCode == item.icclientcode &&
                                                                 x.cChequeno.Equals(item.icReChqNum) &&
                                                                 x.cAccountnumber.Equals(item.icAccountNumber) &&
                                       x.NINSTRUMENTAMOUNT.Equals(item.inAmount) &&
                                     x.CBankName.Equals(item.icBankName) && x.CBRCODE.Equals(item.icBranchCode))
                                                             select x).ToList();
                                        // The status text goes into icStatus, the last visible
                                        // grid column, so the user can see which cheques were
                                        // already entered.
                                        _lstCurrentStatus.ForEach(x => x.icStatus = "Entry for Cheque number and Amount for the Client already exists.");

                                    }
                                    foreach (var item in duplicateList)
                                    {
                                        _lstCurrentStatus = (from x in (gcAtomBankReceipt.ItemsSource as List<modAtomBankReceipt>).Where
                                                                (x => x.CClientCode == item.icclientcode &&
                                                                 x.cChequeno.Equals(item.icReChqNum) &&
                                                                 x.cAccountnumber.Equals(item.icAccountNumber) &&
                                       x.NINSTRUMENTAMOUNT.Equals(item.inAmount) &&
                                     x.CBankName.Equals(item.icBankName) && x.CBRCODE.Equals(item.icBranchCode))
                                                             select x).ToList();
                                        _lstCurrentStatus.ForEach(x => x.icStatus = "");

                                    }
                                    var mResult = MessageHelper.Show("Reqest have been sent. Please check the status for Clients.");
                                    if (duplicateList.Count > 0)
                                    {
                                        // Each forwarded row gets inSelected = 1 before it is
                                        // handed to the new tab.
                                        foreach (ScReciptImport item in duplicateList) item.inSelected = 1;

                                        pymentImport = null;
                                        pch = null;
                                        // "ImportUtil744" is the option name that
                                        // pymentImport_importSaved tests, which links a save in
                                        // that tab back to an upload from this screen; the reply's
                                        // ZipName is passed along with the rows.
                                        pymentImport = new FenraTo.Import.PaymentImport(duplicateList.Cast<object>().ToList(), "ImportUtil744", e.Result.ZipName, null);
                                        // In Atom mode the tab also receives the apply-charges
                                        // checkbox state and the Atom flag.
                                        pymentImport.tlApplyCharges = chkApplyCh.IsChecked == true ? true : false;
                                        pymentImport.tlAtomBank = true;
                                        // * Show the same in tab next to the import tab *\\
                                        base.AddTabItem(pymentImport, "Payment Import");

                                        IsLoading = false;
                                    }
                                    else
                                        gcAtomBankReceipt.ItemsSource = null;
                                    // After the loops, _lstCurrentStatus holds only the rows
                                    // matched by the last reply item processed, and that list
                                    // becomes the grid's source.
                                    gcAtomBankReceipt.ItemsSource = _lstCurrentStatus;
                                    IsLoading = false;
                                }
                                else
                                {
                                    // When no reply row has icCheckedExist set, the whole reply is
                                    // forwarded and the grid rows are left as they are.
                                    var mResult = MessageHelper.Show("Reqest have been sent. Please check the status for Clients.");

                                    foreach (ScReciptImport item in _pymentImportList) item.inSelected = 1;


                                    pymentImport = null;
                                    pymentImport = new FenraTo.Import.PaymentImport(_pymentImportList.Cast<object>().ToList(), "ImportUtil744", e.Result.ZipName, null);
                                    pymentImport.tlApplyCharges = chkApplyCh.IsChecked == true ? true : false;
                                    pymentImport.tlAtomBank = true;
                                    // * Show the same in tab next to the import tab *\\
                                    base.AddTabItem(pymentImport, "Payment Import");

                                    IsLoading = false;

                                }
                            }
                            else
                                IsLoading = false;
                        }
                        else
                        {
                            IsLoading = false;
                            MessageHelper.Show("No Data Exist for Client.");
                        }
                    }
                    else
                    {
                        foreach (ScReciptImport item in _pymentImportList) item.inSelected = 1;


                        pymentImport = null;
                        pymentImport = new FenraTo.Import.PaymentImport(_pymentImportList.Cast<object>().ToList(), "ImportUtil744", e.Result.ZipName, null);
                        // * Show the same in tab next to the import tab *\\
                        base.AddTabItem(pymentImport, "Payment Import");

                        IsLoading = false;
                    }
                }
                else
                {
                    IsLoading = false;
                    // An empty reply means no rows could be saved, so only this message is shown.
                    MessageHelper.Show("No Client Code Details found To Save data.");
                }

            }
            else
                IsLoading = false;
        }
        /// <summary>
        /// Handles the Yes Bank save reply, which carries the zipped voucher file in e.vFileDetail
        /// and, in its first container, the rows handed to a new PaymentImport tab.
        /// </summary>
        void _Proxy_YesBankAddCompleted(object sender, FenraTo.DayToDayProxy.YesBankAddCompletedEventArgs e)
        {
            string strMergeSummaryImage = string.Empty;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (OptionName == "brPersonalAd2189")
                {
                }
                else
                {
                    List<ListContainer> _lst = new List<ListContainer>();
                    if (DeCompressor.ErrorHandle(e.Error)
                        && DeCompressor.Execute<List<ListContainer>>(e.Result, out _lst))
                    {
                        // The download follows the same steps as the Atom reply: a prompt, the zip
                        // name with backslashes stripped, the existing-file check in the working
                        // directory, and then the write.
                        MemoryStream stream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".dat", "", false));
                        StreamReader reader = new StreamReader(stream);

                        var vResult = MessageHelper.Show("Do you want to download voucher file?", "Message", MsgBoxBtnType.YesNo);

                        if (vResult == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog objSD = new SaveFileDialog();
                            objSD.DefaultExt = "*.dat";
                            objSD.Filter = "All files (*.dat)|*.dat";
                            objSD.DefaultFileName = e.vFileDetail.ZipName.Replace("\\", "");


                            if (File.Exists(objSD.DefaultFileName))
                            {
                                File.Delete(objSD.DefaultFileName);
                            }

                            if (objSD.ShowDialog() == true)
                            {
                                System.IO.StreamWriter writer = new System.IO.StreamWriter(objSD.OpenFile());
                                writer.Write(reader.ReadToEnd());
                                writer.Close();
                                var vDownloadResult = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.OK);
                                if (vDownloadResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(objSD.FileName);
                            }
                        }
                        List<ScReciptImport> _pymentImportList = new List<ScReciptImport>();
                        // Rows come from the first container only; an empty list opens no tab.
                        _pymentImportList = DeCompressor.Execute<List<ScReciptImport>>(_lst[0].ListItem);
                        if (_pymentImportList.Count > 0)
                        {
                            foreach (ScReciptImport item in _pymentImportList) item.inSelected = 1;


                            pymentImport = null;
                            pymentImport = new FenraTo.Import.PaymentImport(_pymentImportList.Cast<object>().ToList(), "ImportUtil744", e.Result.ZipName, null);
                            // * Show the same in tab next to the import tab *\\
                            base.AddTabItem(pymentImport, "Payment Import");

                            IsLoading = false;
                        }
                    }
                }
            }
            else
            {
                // When ErrorHandle rejects the reply, loading ends and this message is shown.
                IsLoading = false;
                MessageHelper.Show("No Details found To Save data.");
            }
        }

        /// <summary>
        /// Asks the addon service for rights under "YESBANKRECEIPTIMP". Only Yes mode runs this
        /// check, and the reply drives the AddNew button.
        /// </summary>
        private void CheckRole()
        {
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            _proxyaddon.GetRolesDetailsAsync("YESBANKRECEIPTIMP", "", "");
        }

        /// <summary>
        /// Sets the base flag that shows the shortcut help grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// To Bind Short Cut Key for Help
        /// </summary>
        private void ShortCutBind()
        {
            // Each row holds a label, a key, a description and an optional rights key in STr4. The
            // Import row carries a rights key only for "brPersonalAd2211", and Atom mode adds an
            // Add/Modify row that has no shortcut.
            List<AppControls.tbllds> _ldslist = new List<AppControls.tbllds>();
            _ldslist.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            _ldslist.Add(new AppControls.tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            _ldslist.Add(new AppControls.tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import", STr4 = OptionName == "brPersonalAd2211" ? "YESBANKRECEIPTIMP" : "" });
            _ldslist.Add(new AppControls.tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export" });
            if (OptionName.Equals("brPersonalAd2189")) _ldslist.Add(new AppControls.tbllds { STr3 = "Add/Modify", STr4 = "CASHBANKRECEIPTREQUEST" });

            ShortcutKeyInfo.FillGrid(_ldslist, true);
        }

        /// <summary>
        /// All requests go through one client, so their completions share _Proxy, and the first
        /// reply to arrive clears IsLoading even while others are still pending.
        /// </summary>
        private void FillData()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.CashBankPayDetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(_Proxy_CashBankPayDetailsCompleted);
            _Proxy.CashBankPayDetailsAsync("YesBankReceipt", "");

            _Proxy.getAccountNumberCompleted += new EventHandler<FenraTo.DayToDayProxy.getAccountNumberCompletedEventArgs>(_Proxy_getAccountNumberCompleted);
            // Atom mode sends OptionName as the last argument and Yes mode sends an empty string,
            // so the completion's "ThirdpartAc" test is false here and an empty account list is
            // not reported.
            _Proxy.getAccountNumberAsync("", "", OptionName.Equals("brPersonalAd2189") ? OptionName : ""); ;
            if (!OptionName.Equals("brPersonalAd2189"))
            {
                _Proxy.getPayoutDateLimitCompleted += new EventHandler<FenraTo.DayToDayProxy.getPayoutDateLimitCompletedEventArgs>(_Proxy_getPayoutDateLimitCompleted);
                // cboExchange has no items yet, because they arrive with the CashBankPayDetails
                // reply, so this request carries whatever text the combo shows during
                // construction.
                _Proxy.getPayoutDateLimitAsync(cboExchange.Text);

            }
        }
        void _Proxy_getPayoutDateLimitCompleted(object sender, FenraTo.DayToDayProxy.getPayoutDateLimitCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.getPayoutDateLimitCompleted -= new EventHandler<FenraTo.DayToDayProxy.getPayoutDateLimitCompletedEventArgs>(_Proxy_getPayoutDateLimitCompleted);
            List<DateTime> _listData = new List<DateTime>();

            if (DeCompressor.ErrorHandle(e.Error))
            {
                _listData = e.Result;
                // The dates become dd/MM/yyyy strings with the first one preselected.
                // objUploader_FileUploadCompleted later turns the selected text back into a
                // DateTime with Convert.ToDateTime, which reads it according to the current
                // culture.
                cboShortDate.ItemsSource = _listData.Select(x => x.ToString("dd/MM/yyyy")).ToList();
                cboShortDate.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// The lookups arrive as a list of containers read by position: 0 series, 1 exchange, 4
        /// cash/bank accounts, 5 narration codes, 6 purpose codes; positions 2 and 3 are not read
        /// here. A reply with fewer than seven containers throws an index error, which is logged
        /// and leaves the later lookups empty.
        /// </summary>
        private void _Proxy_CashBankPayDetailsCompleted(object sender, FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.CashBankPayDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(_Proxy_CashBankPayDetailsCompleted);
            try
            {
                List<ListContainer> _lst = new List<ListContainer>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _lst))
                {
                    leSeries.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(_lst[0].ListItem);
                    // Preselection matters because the upload handlers read the selected series,
                    // cash/bank account and purpose directly.
                    leSeries.SelectedIndex = 0;

                    cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(_lst[1].ListItem);
                    cboExchange.SelectedIndex = 0;


                    leCashbank.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(_lst[4].ListItem);
                    leCashbank.SelectedIndex = 0;

                    leNarrationCode.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(_lst[5].ListItem);
                    leNarrationCode.SelectedIndex = 0;

                    lePurpose.ItemsSource = DeCompressor.Execute<List<Purposecode>>(_lst[6].ListItem);
                    // Purpose defaults to the third entry; its NCODE is sent as companyid when
                    // saving.
                    lePurpose.SelectedIndex = 2;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// To Generate Grid
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Columns are built from pipe-separated lists that must all have the same number
                // of entries and line up by position: 24 in Atom mode and 21 in Yes mode. The type
                // codes are passed to SearchBox.Generate unchanged.
                if (OptionName.Equals("brPersonalAd2189"))
                {
                    gcAtomBankReceipt.ShowLoadingPanel = true;
                    // A local SearchBox shadows the browsebox field here, so building the grid
                    // leaves the error box set up by CreateErrorWindow untouched.
                    SearchBox browsebox = new SearchBox();
                    string strHeader = "Merchant Name|Merchant ID|Client Code|Client Name|Cheque No|Merchant Txn ID|Amount|Txn Date|Product|Txn Type|File Bank Name|Bank Name|Txn Status|Recon Status|Bank Ref No|Customer Acc. No.|IFSC Code|Settlement Date|Merchant Type|Discriminator|EMI Tenure|Card Number|Branch Code|Status";


                    string strWidth = "200|100|100|100|200|100|150|100|100|100|200|200|100|100|100|100|100|100|100|100|100|100|100|200";

                    string strFieldName = "CMerchantName|NMerchantID|CClientCode|CClientName|cChequeno|CMerchantTxnID|NINSTRUMENTAMOUNT|DTxnDate|Product|CTxnType|CFileBankName|CBankName|CTxnStatus|CReconStatus|icBankCode|cAccountnumber|CIFSCCode|CSettlementDate|CMerchantType|CDiscriminator|CEMITenure|CCardNumber|CBRCODE|icStatus";


                    string strColType = "C|N|C|N|C|C|N2|DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

                    // Ten Atom columns are visible: client code and name, cheque number, amount,
                    // transaction date, file bank name, bank name, transaction status, account
                    // number and status. The remaining columns are generated hidden.
                    string strColVisibility = "N|N|Y|Y|Y|N|Y|Y|N|N|Y|Y|Y|N|N|Y|N|N|N|N|N|N|N|Y";

                    // A total summary is requested only at position 20, the CEMITenure column.
                    string strVGridTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
                    browsebox.Generate(strHeader, strFieldName, strColVisibility, strWidth, strColType, strVGridTotalSummary, gcAtomBankReceipt, "", false, "", "");
                    gcAtomBankReceipt.ShowLoadingPanel = false;
                }
                else
                {
                    gcYesBankReceipt.ShowLoadingPanel = true;
                    SearchBox browsebox = new SearchBox();
                    // Other code depends on these positions: 14 is CCLIENTCODE, 15 is CCLIENTNAME,
                    // 18 is CACCOUNTNUMBER, and 20 is CLOCATIONNAME, the Error Description column
                    // that ShowingEditor tests.
                    string strHeader = "Corporation Code|Firm Code|Pickup Location Code|Product Code|Product Description|Deposit Number|Deposit Date|Cheque Number|Request Date|Instrument Amount|Drawee Bank|Drawer Description|Location Description|Drawee Account Number|Client Code|Client Name|Branch Code|Client Bank Code|Account Number|Image Name|Error Description";


                    string strWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|200|100|100|100|200|200";


                    string strFieldName = "CCORPORATIONCODE|CFIRMCODE|CPICKUPLOCATIONCODE|CPRODUCTCODE|CPRODUCTDESCRIPTION|NDEPOSITNUMBER|DDEPOSITDATE|CCHEQUENO|DREQUESTDATE|NINSTRUMENTAMOUNT|CDRAWEEBANK|CDRAWERDESCRIPTION|CLOCATIONDESCRIPTION|CDRAWEEACCTNO|CCLIENTCODE|CCLIENTNAME|CBRCODE|CCLIBANKCODE|CACCOUNTNUMBER|ImageName|CLOCATIONNAME";


                    string strColType = "C|C|C|C|C|N|D|C|D|N2|C|C|C|C|C|C|C|C|C|C|C";

                    string strColVisibility = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    // Only position 19, the ImageName column, asks for a total summary.
                    string strVGridTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
                    browsebox.Generate(strHeader, strFieldName, strColVisibility, strWidth, strColType, strVGridTotalSummary, gcYesBankReceipt, "", false, "", "");
                    gcYesBankReceipt.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Check Yes Bank Receipt
        /// </summary>
        /// <param name="e"></param>
        void _Proxy_YesBankCompleted(object sender, FenraTo.DayToDayProxy.YesBankCompletedEventArgs e)
        {
            // Binds the rows returned for a Yes Bank CSV upload; an empty reply leaves the grid
            // and buttons as they were.
            IsLoading = false;
            _Proxy.YesBankCompleted -= new EventHandler<FenraTo.DayToDayProxy.YesBankCompletedEventArgs>(_Proxy_YesBankCompleted);
            List<modYesBank> _listReceipt = new List<modYesBank>();
            if (DeCompressor.ErrorHandle(e.Error)
                && DeCompressor.Execute<List<modYesBank>>(e.Result, out _listReceipt))
            {
                if (_listReceipt.Count > 0)
                {
                    // Clearing the source first makes the grid rebind fully to the new list.
                    gcYesBankReceipt.ItemsSource = null;
                    gcYesBankReceipt.ItemsSource = _listReceipt;
                    // Client Code (14) and Account Number (18) are locked once data loads, and the
                    // account column also gets the lookup editor over the current _listAccount.
                    gcYesBankReceipt.Columns[14].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gcYesBankReceipt.Columns[18].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    leLookupEdit.DisplayMember = "AccountNumber";
                    leLookupEdit.ValueMember = "AccountNumber";
                    // The lookup shows whichever account list was loaded last, from the initial
                    // load or from a third-party check.
                    leLookupEdit.ItemsSource = _listAccount;
                    leLookupEdit.AutoComplete = true;
                    leLookupEdit.PopupWidth = 500;
                    leLookupEdit.PopupHeight = 300;
                    leLookupEdit.ImmediatePopup = true;
                    gcYesBankReceipt.Columns[18].EditSettings = leLookupEdit;
                    // Save, Delete and View become available only after a non-empty load.
                    btnBasic.EnableButton(ButtonType.Save, true);
                    btnBasic.EnableButton(ButtonType.Delete, true);
                    btnBasic.EnableButton(ButtonType.View, true);
                }
            }
        }
        private void ExcelClick()
        {
            string strTitle = string.Empty;
            string strTitle1 = string.Empty;
            if (OptionName == "brPersonalAd2189")
            {
                strTitle = "Atom Bank receipt";
                if (gcAtomBankReceipt.ItemsSource != null)
                {
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.OptionHistoryAsync("Personal Addon I", "Atom Bank Receipt - Excel Click", 2189);
                    // Setting FilterString to null removes any grid filter, so the export contains
                    // every row rather than the filtered view; the action is logged first, and
                    // nothing happens when the grid has no source.
                    gcAtomBankReceipt.FilterString = null;
                    // A non-blank return value is shown to the user as the export result.
                    var vResult = TalteTra.ExportToExcel.ExportDataGrid(gcAtomBankReceipt, "AtomBankReceipt", "AtomBankReceipt", strTitle, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(vResult)) MessageHelper.Show(vResult, "Export Done");
                }
            }
            else
            {
                strTitle = "Yes Bank receipt";
                if (gcYesBankReceipt.ItemsSource != null)
                {
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.OptionHistoryAsync("Personal Addon I", "Yes Bank Receipt - Excel Click", 2211);
                    gcYesBankReceipt.FilterString = null;
                    var vResult = TalteTra.ExportToExcel.ExportDataGrid(gcYesBankReceipt, "YesBankReceipt", "YesBankReceipt", strTitle, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(vResult)) MessageHelper.Show(vResult, "Export Done");
                }
            }
        }

        void _proxyaddon_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Role reply for CheckRole. An error is shown; otherwise the first entry, read as a
            // boolean, enables or disables AddNew and, when it is false, tells the user that
            // access is denied.
            _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {

                btnBasic.EnableButton(ButtonType.AddNew, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
                else
                {
                }
            }
        }

        /// <summary>
        /// Handles both import kinds. In "brPersonalAd2211" mode an empty grid starts a CSV import
        /// and a filled grid starts an image import. Every other option name takes the Atom CSV
        /// import, so an option other than the two named ones gets the Yes layout but the Atom
        /// import.
        /// </summary>
        private void ImportClick(string ChequeNo, string AccountNumber, DateTime DepositDate, string DraweeBank)
        {
            try
            {
                if (OptionName.Equals("brPersonalAd2211"))
                {
                    if (gcYesBankReceipt.ItemsSource != null)
                    {
                        _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                        _proxyaddon.OptionHistoryAsync("Personal Addon I", "Yes Bank Receipt - Import Click", 2211);
                        // Set before any upload, so the upload completion knows these files are
                        // images and makes no YesBank call.
                        YesBankFormStatus = "ImageImport";
                        var vResult = MessageHelper.Show("Would you like to Import Image File ?", "File Import", MsgBoxBtnType.YesNo);
                        if (vResult == ErrorWindow.Result.Yes)
                        {
                            string strFileName = string.Empty;
                            Microsoft.Win32.OpenFileDialog oFDialog = new Microsoft.Win32.OpenFileDialog();
                            oFDialog.Filter = "All files (*.*)|*.*";
                            oFDialog.Multiselect = true;
                            if (gcYesBankReceipt.ItemsSource == null)
                            {
                                oFDialog.Multiselect = false;
                            }
                            if (oFDialog.ShowDialog() == true)
                            {
                                // Outside manual mode, each image is matched to grid rows by the
                                // parts of its own file name.
                                if (currstate != "ManualImportImage")
                                {
                                    var items = gcYesBankReceipt.ItemsSource as List<modYesBank>;
                                    List<modYesBank> checkItems = new List<modYesBank>();
                                    foreach (var file in oFDialog.FileNames)
                                    {
                                        FileInfo fi = new FileInfo(file);
                                        if (ImageExtensions.Contains(fi.Extension.ToUpperInvariant()))
                                        {
                                            // UploadFile returns the local file name as soon as
                                            // the upload starts. If it fails it returns null, and
                                            // the name split below then throws, which ends the
                                            // whole import in the outer catch.
                                            lcVarFile = UploadFile(fi, "test", UploadVar);
                                            string[] varSplitData = Path.GetFileNameWithoutExtension(lcVarFile).Split('_');
                                            // The image file name, without its extension, is split on '_' and read as
                                            // cheque number, then amount, then deposit date in
                                            // MMddyyyy form, so a name with fewer than three parts
                                            // throws here and the whole import stops in the outer
                                            // catch. The cheque number is kept as text, so leading
                                            // zeros remain when it is compared with CCHEQUENO.
                                            var chequeno = varSplitData[0];
                                            var amounttemp = varSplitData[1];

                                            string val, val1; val = val1 = string.Empty;
                                            double Amount = 0;
                                            // An amount segment with both '.' and 'E' is read as
                                            // scientific notation in paise, like the plain form
                                            // below. For example "1.5E7" gives 15000000 / 100 =
                                            // 150000. When that parse fails, Amount stays 0 and
                                            // the file matches no row.
                                            if (amounttemp.Contains('.') && amounttemp.Contains('E'))
                                            {
                                                string str = amounttemp;

                                                try
                                                {
                                                    Amount = Convert.ToDouble(str, CultureInfo.InvariantCulture) / 100;
                                                }
                                                catch (Exception ex)
                                                {
                                                    MessageHelper.Show("Invalid Input File");
                                                }

                                            }
                                            else
                                            {
                                                // In the plain form the last two characters of the
                                                // amount segment are dropped first, and the
                                                // remaining digits, in paise, are then joined back
                                                // with a decimal point before their last two, so
                                                // "150050.0" gives 1500.50.
                                                int i = varSplitData[1].Length;
                                                amounttemp = varSplitData[1].Substring(0, i - 2);
                                                val = amounttemp.Substring(amounttemp.Length - 2);
                                                val1 = amounttemp.Substring(0, amounttemp.Length - 2);
                                                val1 = val1 + "." + val;
                                                Amount = Convert.ToDouble(val1);
                                            }
                                            // A row matches when its cheque text, its amount and
                                            // its deposit date in MMddyyyy form all agree; the
                                            // amount is compared with == on doubles.
                                            var checkInList = items.Where(record => Convert.ToString(chequeno) == record.CCHEQUENO && Amount == record.NINSTRUMENTAMOUNT && varSplitData[2] == record.DDEPOSITDATE.ToString("MMddyyyy")).ToList();

                                            IsLoading = true;

                                            // A single match receives the file name. When several
                                            // rows match, each gets the name prefixed with
                                            // "Duplicate Images found ", which shows in the grid.
                                            // When nothing matches, the name is added to the list
                                            // reported after the loop.
                                            if (checkInList.Count == 1)
                                            {
                                                items.Where(p => p.CCHEQUENO == Convert.ToString(chequeno) && p.NINSTRUMENTAMOUNT == Amount && p.DDEPOSITDATE.ToString("MMddyyyy") == varSplitData[2]).ToList().ForEach(s => s.ImageName = lcVarFile);
                                            }
                                            else if (checkInList.Count > 1)
                                            {
                                                items.Where(p => p.CCHEQUENO == Convert.ToString(chequeno) && p.NINSTRUMENTAMOUNT == Amount && p.DDEPOSITDATE.ToString("MMddyyyy") == varSplitData[2]).ToList().ForEach(s => s.ImageName = "Duplicate Images found " + lcVarFile);
                                            }
                                            else
                                            {
                                                // The first unmatched name is added without a comma
                                                // and later ones with a trailing comma, so unmatched
                                                // files a, b and c give " a b, c,".
                                                if (strFileName == "")
                                                    strFileName = strFileName + " " + lcVarFile;
                                                else
                                                    strFileName = strFileName + " " + lcVarFile + ",";
                                            }



                                            // The same list is reassigned and refreshed so that
                                            // the grid shows the new ImageName values.
                                            gcYesBankReceipt.ItemsSource = items;
                                            gcYesBankReceipt.RefreshData();
                                            gvYesBankReceipt.CommitEditing();


                                            IsLoading = false;
                                        }
                                        else
                                            MessageHelper.Show("Please import a Image File.");
                                    }
                                    if (!string.IsNullOrEmpty(strFileName))
                                        MessageHelper.Show("No Match Found for " + strFileName);
                                    IsLoading = false;
                                }
                                else if (currstate == "ManualImportImage")
                                {
                                    // Manual mode, entered from the row menu, uploads every chosen
                                    // file without an extension check. It gives each file to all
                                    // rows that share the right-clicked row's deposit date, cheque
                                    // number, drawee bank and account number, so with several
                                    // files the last one's name wins.
                                    var items = gcYesBankReceipt.ItemsSource as List<modYesBank>;
                                    foreach (var file in oFDialog.FileNames)
                                    {
                                        // * Import file and no need to validate *\\

                                        FileInfo fi = new FileInfo(file);
                                        lcVarFile = UploadFile(fi, "test", UploadVar);
                                        var checkInList = items.Where(record => record.DDEPOSITDATE.Equals(DepositDate)
                                            && record.CCHEQUENO.Equals(ChequeNo) && record.CDRAWEEBANK.Equals(DraweeBank) && record.CACCOUNTNUMBER.Equals(AccountNumber)).ToList();

                                        IsLoading = true;
                                        if (checkInList.Count > 0)
                                        {
                                            items.Where(p => p.CCHEQUENO == ChequeNo && p.DDEPOSITDATE == DepositDate && p.CACCOUNTNUMBER == AccountNumber && p.CDRAWEEBANK == DraweeBank).ToList().ForEach(s => s.ImageName = lcVarFile);


                                            gcYesBankReceipt.ItemsSource = items;
                                            gcYesBankReceipt.RefreshData();
                                            gvYesBankReceipt.CommitEditing();
                                        }
                                    }
                                    IsLoading = false;
                                }
                            }
                        }
                    }
                    else
                    {
                        // With an empty grid the import is a CSV load; this flag tells the upload
                        // completion to call the YesBank service with the file name.
                        YesBankFormStatus = "CSVImport";
                        var vResult = MessageHelper.Show("Would you like to Import File ?", "File Import", MsgBoxBtnType.YesNo);
                        if (vResult == ErrorWindow.Result.Yes)
                        {
                            string strFileName = string.Empty;
                            Microsoft.Win32.OpenFileDialog oFDialog = new Microsoft.Win32.OpenFileDialog();
                            oFDialog.Filter = "(*.csv)|*.csv";
                            oFDialog.Multiselect = true;
                            // The grid is empty in this branch, so only one file can be picked,
                            // and only oFDialog.FileName is used.
                            if (gcYesBankReceipt.ItemsSource == null)
                            {
                                oFDialog.Multiselect = false;
                            }
                            if (oFDialog.ShowDialog() == true)
                            {

                                // UploadFile starts the upload right away; the extension test
                                // below only shows a message and does not stop the upload or its
                                // completion call.
                                string lcVarFile = UploadFile(new FileInfo(oFDialog.FileName), "test", UploadVar);
                                string extension = System.IO.Path.GetExtension(lcVarFile);
                                if (extension.ToUpper().Equals(".CSV"))
                                {
                                }
                                else
                                    MessageHelper.Show("Please Import CSV file.");
                            }
                        }

                    }
                }
                else
                {

                    // Atom import uploads one CSV file, and its completion calls AtomBankAdd with
                    // the selected series' BRCODE and the third-party settings.
                    var vResult = MessageHelper.Show("Would you like to Import File for Atom Bank Receipt?", "File Import", MsgBoxBtnType.YesNo);
                    if (vResult == ErrorWindow.Result.Yes)
                    {
                        Microsoft.Win32.OpenFileDialog oFDialog = new Microsoft.Win32.OpenFileDialog();
                        oFDialog.Filter = "(*.csv)|*.csv";
                        oFDialog.Multiselect = false;
                        if (oFDialog.ShowDialog() == true)
                        {
                            try
                            {
                                string lcVarFile = UploadFile(new FileInfo(oFDialog.FileName), "test", UploadVar);
                            }
                            catch (Exception e)
                            {

                                MessageHelper.Show("Invalid Input File");
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception, including a malformed image file name, clears IsLoading and is
                // logged; files handled before it keep the ImageName they were given.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }



        /// <summary>
        /// Handles the Atom file reply. Without a merchant ID only a prompt is shown. Otherwise the
        /// grid keeps only rows whose trimmed CTxnStatus is "OK" or "Force Success" and whose
        /// NMerchantID matches.
        /// </summary>
        void _Proxy_AtomBankAddCompleted(object sender, FenraTo.DayToDayProxy.AtomBankAddCompletedEventArgs e)
        {
            if (!string.IsNullOrEmpty(cTxtMerchant.Text))
            {
                IsLoading = false;
                List<ListContainer> _lst = new List<ListContainer>();
                List<modAtomBankReceipt> _listReceipt = new List<modAtomBankReceipt>();
                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out _lst))
                {
                    _listReceipt = DeCompressor.Execute<List<modAtomBankReceipt>>(_lst[0].ListItem);

                    int lnMerchentid = 0;
                    // A non-numeric merchant ID leaves lnMerchentid at 0, so only rows with
                    // NMerchantID 0 pass. With "1234", a row passes when its NMerchantID is 1234
                    // and its status reads " OK ", which trims to "OK".
                    int.TryParse(cTxtMerchant.Text, out lnMerchentid);
                    _listReceipt = (from x in (_listReceipt).Where
                                               (x => (x.CTxnStatus.Trim().Equals("OK") || x.CTxnStatus.Trim().Equals("Force Success")) && x.NMerchantID.Equals(lnMerchentid))
                                    select x).ToList();
                    gcAtomBankReceipt.ItemsSource = null;
                    gcAtomBankReceipt.ItemsSource = _listReceipt;

                    // Save and Delete are enabled only after a file has loaded; View stays as the
                    // constructor set it.
                    btnBasic.EnableButton(ButtonType.Save, true);
                    btnBasic.EnableButton(ButtonType.Delete, true);
                }
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("Please enter the Merchant ID.");
            }
        }
        /// <summary>
        /// Uploads one file through the given upload control to the ImportHairCut handler and
        /// returns the file's local name without waiting; the server-side work starts in
        /// UploadProgressBar_FileUploadCompleted. On any exception the error is shown and null is
        /// returned.
        /// </summary>
        private string UploadFile(FileInfo vFileInfo, string FileName, AppControls.UploadControl UploadProgressBar)
        {
            try
            {
                // Clearing first means each call uploads only this file, even when a loop calls
                // the method repeatedly with the same control.
                UploadProgressBar.Items.Clear();
                Stream fileStream = null;
                fileStream = vFileInfo.OpenRead();

                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, fileStream));

                // The handler address is the app's service URL with "/service1.svc" replaced; if
                // the URL does not contain that text, Replace leaves it unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));


                //define events for Uploader obj
                UploadProgressBar.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                // Removing each handler before adding it keeps exactly one subscription of each,
                // however many times this method runs.
                UploadProgressBar.UploadError -= new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();

                return vFileInfo.Name;

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex);
                return null;
            }

        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Runs when an UploadVar upload finishes. Blank names are ignored; Atom mode sends the
        /// file to AtomBankAdd, and Yes mode calls YesBank only for a CSV import.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(e.ItemInfo.Name))
            {
                IsLoading = true;
                _Proxy = ServiceFactory.CreateDayToDayClient();


                if (OptionName == "brPersonalAd2189")
                {

                    _Proxy.AtomBankAddCompleted += new EventHandler<FenraTo.DayToDayProxy.AtomBankAddCompletedEventArgs>(_Proxy_AtomBankAddCompleted);
                    // A series must be selected, since its BRCODE is read directly; the
                    // third-party flag is sent as 1 or 0, along with the account box text.
                    _Proxy.AtomBankAddAsync(e.ItemInfo.Name, (leSeries.SelectedItem as getSeriesmaster).BRCODE, chkThirdpartycoll.IsChecked == true ? 1 : 0, ctxtthirdpartyaccount.Text);




                }
                else
                {

                    // * Perform Import Operation *\\
                    if (YesBankFormStatus == "CSVImport")
                    {
                        _Proxy.YesBankCompleted += new EventHandler<FenraTo.DayToDayProxy.YesBankCompletedEventArgs>(_Proxy_YesBankCompleted);
                        _Proxy.YesBankAsync(e.ItemInfo.Name);
                    }

                }




            }
        }
        /// <summary>
        /// Runs when an objUploader upload of grid rows finishes, and starts the matching add call.
        /// It sends fileName and the voucher settings: series code, type "RE", the four narrations,
        /// the selected cash/bank OOWNCODE, the exchange text, the dates, OptionName and the
        /// purpose NCODE.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {

            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            // A Yes mode upload made after a PaymentImport save ends here with no add call.
            if (FormStatus == "Exporting" && OptionName != "brPersonalAd2189")
            {
            }
            else
            {
                // The purpose NCODE is sent as companyid. It is read before either branch, so a
                // purpose must be selected.
                int companyid = System.Convert.ToInt32((lePurpose.SelectedItem as Purposecode).NCODE);


                if (OptionName == "brPersonalAd2189")
                {
                    _Proxy.AtomYesBankAddCompleted += new EventHandler<FenraTo.DayToDayProxy.AtomYesBankAddCompletedEventArgs>(_Proxy_AtomYesBankAddCompleted);
                    // Atom mode sends the voucher date both as dd/MM/yyyy text and as a DateTime.
                    string voucherdate = dtVoucherdate.DateTime.ToString("dd/MM/yyyy");
                    _Proxy.AtomYesBankAddAsync(fileName, "", voucherdate, (leSeries.SelectedItem as getSeriesmaster).SERIESCODE, "RE", cTxtNarr1.Text, cTxtNarr2.Text, cTxtNarr3.Text, cTxtNarr4.Text, (leCashbank.SelectedItem as getClientlisttable).OOWNCODE, cboExchange.Text, "", "", dtVoucherdate.DateTime, OptionName, companyid);
                }
                else
                {

                    _Proxy.YesBankAddCompleted += new EventHandler<FenraTo.DayToDayProxy.YesBankAddCompletedEventArgs>(_Proxy_YesBankAddCompleted);
                    // Yes mode parses the short date text with Convert.ToDateTime, under the
                    // current culture, once for each of its two date arguments.
                    _Proxy.YesBankAddAsync(fileName, "", Convert.ToDateTime(cboShortDate.Text), (leSeries.SelectedItem as getSeriesmaster).SERIESCODE, "RE", cTxtNarr1.Text, cTxtNarr2.Text, cTxtNarr3.Text, cTxtNarr4.Text, (leCashbank.SelectedItem as getClientlisttable).OOWNCODE, cboExchange.Text, "", "", Convert.ToDateTime(cboShortDate.Text), OptionName, companyid);
                }
            }
        }

        /// <summary>
        /// Only detaches itself from _Proxy; no result is read.
        /// </summary>
        void _Proxy_PaymentImportDataCompleted(object sender, FenraTo.DayToDayProxy.PaymentImportDataCompletedEventArgs e)
        {

            // * Successfully Saved *\\
            _Proxy.PaymentImportDataCompleted -= new EventHandler<FenraTo.DayToDayProxy.PaymentImportDataCompletedEventArgs>(_Proxy_PaymentImportDataCompleted);

        }
        #endregion

        #region "RightClick Import Image to paired makeup"
        /// <summary>
        /// Right-click image import. currstate is set before the check so that ImportClick takes
        /// the manual path, and it stays set until the toolbar import resets it.
        /// </summary>
        private void AddImage_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            currstate = "ManualImportImage";

            var currentRec = gcYesBankReceipt.SelectedItem as modYesBank;
            // Rows with a non-empty CLOCATIONNAME count as saved and cannot take an image, the
            // same rule ShowingEditor uses.
            if (currentRec.CLOCATIONNAME == "")
                ImportClick(currentRec.CCHEQUENO, currentRec.CACCOUNTNUMBER, currentRec.DDEPOSITDATE, currentRec.CDRAWEEBANK);
            else
                MessageHelper.Show("Image cannot Import. Record already Saved");
        }
        /// <summary>
        /// Clears ImageName on every row that shares the selected row's deposit date, cheque
        /// number, drawee bank and account number, the same key the manual import uses.
        /// </summary>
        private void RemoveImage_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            var items = gcYesBankReceipt.ItemsSource as List<modYesBank>;
            var obj = gcYesBankReceipt.SelectedItem as modYesBank;

            IsLoading = true;

            if (obj.ImageName != "")
            {
                items.Where(p => p.DDEPOSITDATE.Equals(obj.DDEPOSITDATE) && p.CCHEQUENO.Equals(obj.CCHEQUENO) && p.CDRAWEEBANK.Equals(obj.CDRAWEEBANK) && p.CACCOUNTNUMBER.Equals(obj.CACCOUNTNUMBER)).ToList().ForEach(s => s.ImageName = "");
                gcYesBankReceipt.ItemsSource = items;
                gvYesBankReceipt.CommitEditing();
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("Image Name does not Exits.");
                IsLoading = false;
            }
        }
        #endregion

        /// <summary>
        /// Returns the same header text that the constructor sets for each mode.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brPersonalAd2189") return "Atom Bank Receipt";
            else return "Yes Bank Receipt";
        }

        /// <summary>
        /// Returns the Yes grid in both modes.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return gcYesBankReceipt; }
        }

        #region "Garbage Collection Region [ Nulling References as part of garbage collection ]"

        /// <summary>
        /// To Dispose object in memeory
        /// </summary>
        public void Dispose()
        {
            // Aborts the proxies and detaches the handlers this class attaches by name, then nulls
            // fields and controls. Any asynchronous reply that arrives afterwards finds these
            // references null, so Dispose must be the last call on the screen.
            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                // Only the role handler is detached from the addon client; the option-history
                // calls attach none.
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                _proxyaddon = null;
            }
            _CurrActionControl = null;
            _CurrCRUDControl = null;
            cboExchange.ItemsSource = cboShortDate.ItemsSource = null;
            cboExchange = cboShortDate = null;
            leNarrationCode.SelectedIndexChanged -= new RoutedEventHandler(leNarrationCode_SelectedIndexChanged);
            leCashbank.StyleSettings = leNarrationCode.StyleSettings = null;
            leCashbank.PopupContentTemplate = leNarrationCode.PopupContentTemplate = null;
            leCashbank.ItemsSource = leNarrationCode.ItemsSource = null;
            leCashbank = leNarrationCode = null;
            if (_Proxy != null)
            {
                // Handlers are detached from the latest _Proxy only; clients that were replaced
                // earlier, for example by a third-party check or a client code lookup, keep
                // theirs.
                _Proxy.AtomBankAddCompleted -= new EventHandler<FenraTo.DayToDayProxy.AtomBankAddCompletedEventArgs>(_Proxy_AtomBankAddCompleted);
                _Proxy.AtomYesBankAddCompleted -= new EventHandler<FenraTo.DayToDayProxy.AtomYesBankAddCompletedEventArgs>(_Proxy_AtomYesBankAddCompleted);
                _Proxy.CashBankPayDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(_Proxy_CashBankPayDetailsCompleted);
                _Proxy.getPayoutDateLimitCompleted -= new EventHandler<FenraTo.DayToDayProxy.getPayoutDateLimitCompletedEventArgs>(_Proxy_getPayoutDateLimitCompleted);
                _Proxy.GetYesBankImageCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetYesBankImageCompletedEventArgs>(_Proxy_GetYesBankImageCompleted);
                _Proxy.PaymentImportDataCompleted -= new EventHandler<FenraTo.DayToDayProxy.PaymentImportDataCompletedEventArgs>(_Proxy_PaymentImportDataCompleted);
                _Proxy.YesBankAddCompleted -= new EventHandler<FenraTo.DayToDayProxy.YesBankAddCompletedEventArgs>(_Proxy_YesBankAddCompleted);
                _Proxy.YesBankCompleted -= new EventHandler<FenraTo.DayToDayProxy.YesBankCompletedEventArgs>(_Proxy_YesBankCompleted);
                _Proxy.Abort();
                _Proxy = null;
            }
            // Grid events are detached before the grids are nulled, while the references still
            // exist.
            gvYesBankReceipt.CellValueChanged -= new CellValueChangedEventHandler(gvYesBankReceipt_CellValueChanged);
            gvYesBankReceipt.RowDoubleClick -= new RowDoubleClickEventHandler(gvYesBankReceipt_RowDoubleClick);
            gvYesBankReceipt.ShowingEditor -= new ShowingEditorEventHandler(gvYesBankReceipt_ShowingEditor);
            gvYesBankReceipt.DataContext = null;
            chkThirdpartycoll.Checked -= chkThirdpartycoll_ischecked;
            chkThirdpartycoll.Unchecked -= chkThirdpartycoll_unchecked;
            chkThirdpartycoll = chkApplyCh = null;
            UploadedSuccessfully = null;
            UploadVar = null;
            objUploader = null;
            _listAccount = null;
            leLookupEdit = null;
            _listClient = null;
            browsebox = null;
            pymentImport = null;
            _receiptImport = null;
            YesBankFormStatus = FormStatus = OptionName = lcVarFile = fileName = currstate = null;
            layoutItems = null;
            leSeries = null;
            dtVoucherdate = null;
            btnBasic = null;
            // Each screen holds its own ImageExtensions, so clearing it here leaves other open or
            // later screens' image imports as they were.
            if (ImageExtensions != null) ImageExtensions.Clear();
            // The validation handler is removed before the box is nulled, because detaching it
            // needs the reference.
            ctxtthirdpartyaccount.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtthirdpartyaccount_Validate); ctxtthirdpartyaccount = null;
            cTxtNarr4 = cTxtNarr3 = cTxtNarr2 = cTxtNarr1 = cTxtMerchant = null;
            imagebox1 = null;
            AddImage = RemoveImage = null;
            // Columns and sources are cleared on both grids before their references are dropped.
            gcYesBankReceipt.Columns.Clear();
            gcYesBankReceipt.ItemsSource = gcYesBankReceipt.DataContext = null;
            gcYesBankReceipt = null;
            lyoutTop = grpNarration = image1 = null;
            lythirdpartacc = lychkThirdparty = lyApplychg = layAtom = layMerchant = LayDate = layYes = null;
            gcAtomBankReceipt.Columns.Clear(); gcAtomBankReceipt.ItemsSource = null;
            gcAtomBankReceipt = null;
            gvYesBankReceipt = gvAtomBankReceipt = null;
            if (lePurpose != null)
            {
                lePurpose.ItemsSource = null;
                lePurpose = null;
            }
            this.DataContext = null;
            this.Content = null;
        }
        #endregion




    }
}
