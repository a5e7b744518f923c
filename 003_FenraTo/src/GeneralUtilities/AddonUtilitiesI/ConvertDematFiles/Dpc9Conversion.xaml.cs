/*
 * A WPF screen that uploads a chosen file to the server, asks a utility service to convert it for
 * a date range and an exchange/book choice, and shows the returned rows in a grid for the user to
 * mark and export as a text file. The constructor builds the grid columns, defaults the dates,
 * wires the button delegates and asks the addon service for rights to the "IMPDPC9FILE" option,
 * which decides whether Ok is enabled. Changing the transaction date loads the exchange list into
 * a combo whose text carries three ';'-separated values, and Ok reads those values back together
 * with the uploaded file name. The shared client in loObj is replaced on each service call, and
 * each completion handler resets the busy flag and flips the buttons between two states: Ok on
 * with Export off, or Ok off with Export on. In the grid the space bar toggles a row's RowState
 * between "U" and "A", GridRunTimeStatusConverter paints "U" rows green, and export sends only the
 * "A" rows.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DevExpress.XtraPrinting;
using System.IO;
using DevExpress.XtraReports.UI;
using System.Windows.Markup;
using DevExpress.XtraPrintingLinks;
using System.Net.NetworkInformation;

namespace FenraTo.GeneralUtilities.AddonUtilitiesI.ConvertDematFiles
{
    public partial class Dpc9Conversion : BaseControl, IBaseControl
    {
        /// <summary>
        /// Utility service client shared by the upload-independent calls (exchange list,
        /// conversion, export); each call creates a new one, and Dispose aborts whichever is
        /// current and removes its handlers.
        /// </summary>
        UtilityServiceClient loObj = null;
        AddonServiceClient loSrvAddon = null;
        /// <summary>
        /// Name of the uploaded file as returned by UploadFile (FileInfo.Name, without directory);
        /// empty or null here makes ValidateControls reject Ok.
        /// </summary>
        string lcDpc9File = string.Empty;
        string lcBooktypecode = string.Empty;
        string lcCdslBooktype = string.Empty;
        /// <summary>
        /// GROUPNAME of the exchange entry last chosen in the combo (or of the first entry after a
        /// date change), sent with the conversion request.
        /// </summary>
        string lcBooktype = string.Empty;
        string _Error = string.Empty;
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        List<getSettlementMaster> lstExchange;
        List<Booktype> _listBooktype;
        /// <summary>
        /// Rows returned by the conversion; export keeps only those whose RowState is "A".
        /// </summary>
        List<Dpc9fileconvert> _listDpc9;
        SearchBox grdColumnGenerate = new SearchBox();
        Microsoft.Win32.OpenFileDialog objDialog = null;
        UploadControl UploadVar1 = null;
        Dpc9fileconvert loRow = null;
        SaveFileDialog objSFD = null;
        // The grid's space-bar tip, a resource of grConDpc9 (SelectRecordTip).
        System.Windows.Controls.TextBlock txtselectrec = null;

        public Dpc9Conversion()
        {
            this.InitializeComponent();
            // The tooltip text block is taken from the grid's resources once and reused by the
            // mouse-over handler.
            txtselectrec = (System.Windows.Controls.TextBlock)grConDpc9.Resources["SelectRecordTip"];
            this._CurrActionControl = this.btnBasic;
            this.ShortCutBind();
            GridColumnGenerator();
            Pageload();
            // Formats today as dd/MM/yyyy and parses it back, giving today's date at midnight as
            // the initial transaction date.
            deTranDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Runs last so the rights reply can override the Ok state that Pageload set through
            // Actionfunction.
            CheckRole();
        }

        private void Pageload()
        {
            _listBooktype = new List<Booktype>();
            _listDpc9 = new List<Dpc9fileconvert>();
            Filldetails();

            _CurrActionControl = btnBasic;
            // Binds the Ok, Export and Info buttons to their handlers; each delegate returns true
            // after its handler runs, and the buttons start as Ok enabled, Export disabled.
            Actionfunction();
        }

        private void Actionfunction()
        {
            this.btnBasic.OkFunc = delegate
            {
                OkButton_Click();
                return true;
            };

            this.btnBasic.ExportFunc = delegate
            {
                ExportButton_click();
                return true;
            };

            this.btnBasic.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };

            EnableDisableButtons(true, false);
        }

        private void CheckRole()
        {
            loSrvAddon = ServiceFactory.CreateAddonServiceClient();
            loSrvAddon.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loSrvAddon_GetRolesDetailsCompleted);
            // Asks for rights on the same option key that the Ok shortcut is tagged with in
            // ShortCutBind.
            loSrvAddon.GetRolesDetailsAsync("IMPDPC9FILE", "","",null);
        }

        void loSrvAddon_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler is detached on arrival so the subscription does not stay attached to the
            // client after the reply.
            loSrvAddon.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loSrvAddon_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
                if (e.Result != null && e.Result.Count > 0)
                {
                    // The first result item converted to bool enables or disables Ok; false also
                    // tells the user they lack rights.
                    btnBasic.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
                    if (Convert.ToBoolean(e.Result[0]) == false)
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            List<tbllds> lstctrls = new List<tbllds>();
            lstctrls.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPDPC9FILE" });
            lstctrls.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            ShortcutKeyInfo.FillGrid(lstctrls, true);
        }

        private void EnableDisableButtons(bool lbOk, bool lbExport)
        {
            btnBasic.EnableButton(ButtonType.Ok, lbOk);
            btnBasic.EnableButton(ButtonType.Export, lbExport);
        }

        private void Filldetails()
        {
            try
            {
                // Company start and end dates are stored as dd/MM/yyyy strings and preset the
                // range pickers; if either fails to parse, the error is logged and the pickers
                // keep their current values.
                DateTime ldStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpfromDate.DateTime = ldStartDate;
                dtpToDate.DateTime = ldEndDate;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Queues the file as the only item of the given upload control and starts the upload,
        /// returning the bare file name at once, before the upload has finished; on any exception
        /// it logs and returns null, which later fails validation.
        /// </summary>
        private string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                System.IO.Stream oFilestream = null;
                oFilestream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, oFilestream, null));
                
                // The handler address is built from the application's service URL by replacing
                // "/service1.svc" with the handler path, so the service URL must contain that
                // segment for the upload to reach the handler.
                UploadProgressBar.WebHandlerUri = new Uri(((App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;

                // The busy flag set here is cleared by either FileUploadCompleted or UploadError.
                IsLoading = true;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                return null;
            }
        }

        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            IsLoading = false;
        }

        void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }

        private void Enabledisableconrol(bool lbbool)
        {
            dtpfromDate.IsEnabled = lbbool;
            dtpToDate.IsEnabled = lbbool;
        }

        /// <summary>
        /// Returns the first failing message, checked in order file name, start date, end date,
        /// range; an empty string means every check passed.
        /// </summary>
        private string ValidateControls()
        {
            _Error = string.Empty;

            try
            {
                if (string.IsNullOrEmpty(lcDpc9File))
                {
                    _Error = "File Name cannot be Left Empty";
                    return _Error;
                }

                if (string.IsNullOrEmpty(dtpfromDate.Text))
                {
                    _Error = "Transaction Start Date can not be blank";
                    return _Error;
                }

                if (string.IsNullOrEmpty(dtpToDate.Text))
                {
                    _Error = "Transaction Less Date can not be blank";
                    return _Error;
                }

                // DateTime.Compare is positive only when the start date is later than the end
                // date, so equal dates pass.
                int iCompare = DateTime.Compare(dtpfromDate.DateTime, dtpToDate.DateTime);
                if (iCompare > 0)
                {
                    _Error = "End Transaction date can not be less than Start date";
                    return _Error;
                }

                return _Error;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                // On an exception the message set so far is returned; if no check had failed yet,
                // that is an empty string.
                return _Error;
            }
        }

        #region GridColumnGenerate

        private void GridColumnGenerator()
        {
            try
            {
                // Each string holds pipe-separated values where position N describes grid column
                // N; headers, widths, type codes, field names, visibility and summary flags are
                // matched by position.
                lcFieldHeader = "Date|ISIN Code|Security Name|Client ID|Client Name|Tran. No.|Quantity|Exchange|Book Type|Settlement|CDSL Book|RowState";
                lnColumnWidth = "80|100|180|120|180|100|100|80|100|80|50";
                lcDataType = "D|C|C|C|C|NF|NF|C|C|NF|C";
                lcFieldName = "cDate|cIsincode|cScripname|cClientid|cClientname|nTransno|nQuantity|cExchange|cBooktype|nSettlement|cCdslbook";
                // The last column (cCdslbook) is hidden, and only the first column (cDate) has a
                // summary.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                lcColumnSummary = "Y|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConDpc9, "");
            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void cboExchangeBooktype_PopupClosed_1(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (cboExchangeBooktype.SelectedItem != null)
            {
                var loEx = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                // Rebuilds the combo text in the same "EXCHCODE;GROUPCODE;VALLAN" form that
                // OkButton_Click splits on ';'.
                if (loEx != null) cboExchangeBooktype.Text = loEx.EXCHCODE + ";" + loEx.GROUPCODE + ";" + loEx.VALLAN;
                lcBooktype = loEx.GROUPNAME;
            }
        }
        #region ExportButton_click
        private void ExportButton_click()
        {
            try
            {
                if (_listDpc9.Count > 0)
                {
                    // Only rows toggled to "A" with the space bar are exported; rows still "U" are
                    // left out.
                    var _Exportlist = _listDpc9.Where(p => p.RowState.Equals("A")).ToList();
                    loObj = ServiceFactory.CreateUtilityServiceClient();
                    loObj.Getdpc9fileCompleted += new EventHandler<Getdpc9fileCompletedEventArgs>(loObj_Getdpc9fileCompleted);
                    // The filtered list is sent even when no row is "A"; the reply is handled by
                    // loObj_Getdpc9fileCompleted.
                    loObj.Getdpc9fileAsync(_Exportlist);
                }
                else
                {
                    MessageHelper.Show("No Details Exist for Export", "Export", dtpfromDate);
                    EnableDisableButtons(true, false);
                }
            }
            catch (Exception e)
            {
                MessageHelper.Show("01~Error Description : " + e.Message + "Method : " + System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
         
        #region OKClick

        private void OkButton_Click()
        {
            try
            {
                // Validation runs first; any message is shown and no request is sent.
                _Error=ValidateControls();
                if (string.IsNullOrWhiteSpace(_Error))
                {
                    // Helper.year4Dig is applied to the displayed text before parsing it as
                    // dd/MM/yyyy.
                    DateTime ltFromDate = DateTime.ParseExact(Helper.year4Dig(dtpfromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime ltToDate = DateTime.ParseExact(Helper.year4Dig(dtpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // The combo text is split on ';', for example "P;Q;7" gives values[0] "P",
                    // values[1] "Q" and 7 as the third, integer argument.
                    string[] values = cboExchangeBooktype.Text.ToString().Split(';');
                    // With fewer than three parts the method returns silently, without a message
                    // or a request.
                    if (values.Length >= 3)
                    {
                        IsLoading = true;
                        // The date pickers stay disabled until the conversion fails or, after
                        // success, until the export reply arrives.
                        Enabledisableconrol(false);
                        loObj = ServiceFactory.CreateUtilityServiceClient();
                        loObj.GetDPc9convertCompleted += new EventHandler<GetDPc9convertCompletedEventArgs>(loObj_GetDPc9convertCompleted);
                        // A third value that is not an integer makes Convert.ToInt32 throw, which
                        // the catch below logs after clearing the busy flag.
                        loObj.GetDPc9convertAsync(values[0], values[1], Convert.ToInt32(values[2]), lcDpc9File, ltFromDate, ltToDate, lcBooktype, lcCdslBooktype);
                    }
                }
                else
                {
                    MessageHelper.Show(_Error);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region PATH OPENFILEDIALOG
        private void btnPath1_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A new file makes the previous grid results stale, so Export is turned off until
                // a new conversion returns.
                btnBasic.EnableButton(ButtonType.Export, false);
                objDialog = new Microsoft.Win32.OpenFileDialog();
                // A fresh upload control is created for every pick, so each upload uses its own
                // item list and handlers.
                UploadVar1 = new AppControls.UploadControl();
                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false; bool? userClickedOK = objDialog.ShowDialog();
                if ((userClickedOK == true))
                {
                    // Only when the user confirms the dialog is the file uploaded; cancelling
                    // keeps the previous file name.
                    lcDpc9File = UploadFile(new System.IO.FileInfo(objDialog.FileName), objDialog.FileName, UploadVar1, "btnPath1");
                    ctxtdpc9filename.Text = lcDpc9File;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GRCONDPC9_MOUSEOVER
        private void grConDpc9_Mouseover(object sender, MouseEventArgs e)
        {
            // The "select record" tip is shown only while the grid has rows to mark.
            if (grConDpc9.ItemsSource != null)
            {
                DevExpress.Xpf.Core.FrameworkElementExtensions.SetToolTip(grConDpc9, txtselectrec);
            }
            else
            {
                DevExpress.Xpf.Core.FrameworkElementExtensions.SetToolTip(grConDpc9, null);
            }
        }
        #endregion

        #region GRVWDATEINTIMATION_KEYDOWN
        private void grVwDpc9_keydown(object sender, KeyEventArgs e)
        {
            try
            {
                if (grConDpc9.ItemsSource != null)
                {
                    loRow = new Dpc9fileconvert();
                    // Reads the row the grid has focus on; the object created on the line above is
                    // replaced by it.
                    loRow = grVwDpc9.FocusedRowData.Row as Dpc9fileconvert;
                    // Space toggles the focused row: "U" becomes "A", and any other state,
                    // including empty, becomes "U".
                    if (e.Key == Key.Space)
                    {
                        if (loRow.RowState == "U")
                        {
                            loRow.RowState = "A";
                        }
                        else
                        {
                            loRow.RowState = "U";
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Trandate_Validate
        private void deTranDate_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Only an edit-time value change triggers the lookup, not other validation sources.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                // The first ten characters of the date's string form are parsed as dd/MM/yyyy, so
                // the current culture must print the date in that day/month/four-digit-year layout
                // first.
                DateTime ldTranDate = DateTime.ParseExact(Convert.ToString(deTranDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                IsLoading = true; loObj = ServiceFactory.CreateUtilityServiceClient();
                loObj.getExchDPC9Completed += new EventHandler<getExchDPC9CompletedEventArgs>(loObj_getExchDPC9Completed);
                // The reply in loObj_getExchDPC9Completed fills the exchange/book combo for this
                // date.
                loObj.getExchDPC9Async(ldTranDate);
            }
        }
        #endregion

        #region Gethaircutmaster
        /// <summary>
        /// Handles the export reply: unzips the returned file into memory, offers to save it as
        /// text, opens it after a confirmed save, and always restores the pickers and buttons at
        /// the end.
        /// </summary>
        void loObj_Getdpc9fileCompleted(object sender, Getdpc9fileCompletedEventArgs e)
        {
            try
            {
                loObj.Getdpc9fileCompleted -= new EventHandler<Getdpc9fileCompletedEventArgs>(loObj_Getdpc9fileCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (!string.IsNullOrWhiteSpace(e.tcdpc9file.ToString()))
                    {
                        // The unzipped bytes are read through a StreamReader so the whole text can
                        // be written out in one call if the user saves.
                        MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".txt", "", false));
                        StreamReader reader = new StreamReader(memoryStream);
                        string _dpc9File = e.tcdpc9file.ToString();
                        AppControls.ErrorWindow.Result result = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNo);
                        if (result == AppControls.ErrorWindow.Result.Yes )
                        {
                            objSFD = new SaveFileDialog();
                            objSFD.DefaultExt = "*.txt";
                            objSFD.Filter = "All files (*.txt)|*.txt";
                            // The suggested file name is the zip entry's name with backslashes
                            // removed.
                            objSFD.DefaultFileName = e.vFileDetail.ZipName.Replace(@"\", "");
                            // A file with the suggested name, resolved against the current working
                            // directory, is deleted before the dialog is shown.
                            if (System.IO.File.Exists(objSFD.DefaultFileName))
                            {
                                System.IO.File.Delete(objSFD.DefaultFileName);
                            }
                            if (objSFD.ShowDialog() == true)
                            {
                                StreamWriter writer = new StreamWriter(objSFD.OpenFile());
                                writer.Write(reader.ReadToEnd());
                                writer.Close();
                                AppControls.ErrorWindow.Result result1 = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.Ok);
                                // The saved file is opened only when the user acknowledges the
                                // success message with Ok.
                                if (result1 == AppControls.ErrorWindow.Result.Ok) DeCompressor.UnZipFileOpen(objSFD.FileName);
                                // Focus is deferred through the dispatcher so it runs after the
                                // dialogs have closed.
                                Dispatcher.BeginInvoke(() =>
                                {
                                    deTranDate.Focus();
                                });
                            }
                        }
                        else
                        {
                            deTranDate.Focus();
                        }
                    }
                }
                // Reached after every handled reply, including errors and a declined download, so
                // a new conversion can start.
                Enabledisableconrol(true);
                EnableDisableButtons(true, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Handles the conversion reply: on success binds the rows to the grid and switches to
        /// export mode; otherwise re-enables the pickers and Ok.
        /// </summary>
        void loObj_GetDPc9convertCompleted(object sender, GetDPc9convertCompletedEventArgs e)
        {
            loObj.GetDPc9convertCompleted -= new EventHandler<GetDPc9convertCompletedEventArgs>(loObj_GetDPc9convertCompleted);
            // The busy flag is cleared before the try block, so it is reset whatever happens next.
            IsLoading = false;
            try
            {
                // Both checks must pass; Execute fills _listDpc9 with the converted rows.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out _listDpc9))
                {
                    grConDpc9.ItemsSource = _listDpc9;   
                    // After a successful conversion Ok is disabled and Export enabled, so export
                    // works on this result set.
                    EnableDisableButtons(false, true);
                    Dispatcher.BeginInvoke(() =>
                    {
                        grConDpc9.Focus();
                    });
                }

                else
                {
                    Enabledisableconrol(true);
                    EnableDisableButtons(true, false);
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                EnableDisableButtons(true, false);
            }
        }

        #region GethaircutexchangeCompleted

        /// <summary>
        /// Handles the exchange lookup for a date: binds the entries to the combo, preselects the
        /// first one and tells the user when none came back.
        /// </summary>
        void loObj_getExchDPC9Completed(object sender, getExchDPC9CompletedEventArgs e)
        {
            IsLoading = false;
            lstExchange = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstExchange, true, "", ""))
                {
                    if(lstExchange != null)
                    {
                        if(lstExchange.Count > 0)
                        {
                            // ItemsSource is cleared before the new list is assigned so the combo
                            // rebinds even if the same list reference were reused.
                            cboExchangeBooktype.ItemsSource = null;
                            cboExchangeBooktype.ItemsSource = lstExchange;
                            // The first entry is preselected in the same
                            // "EXCHCODE;GROUPCODE;VALLAN" form that the popup handler writes.
                            cboExchangeBooktype.Text = lstExchange[0].EXCHCODE + ";" + lstExchange[0].GROUPCODE + ";" + lstExchange[0].VALLAN;
                            lcBooktype = lstExchange[0].GROUPNAME;

                            Dispatcher.BeginInvoke(() =>
                            {
                                cboExchangeBooktype.Focus();
                            });
                        }
                        else
                            MessageHelper.Show("No Details Exist for this criteria", "No Data Found", deTranDate); 
                    }
                    else
                        MessageHelper.Show("No Details Exist for this criteria", "No Data Found", deTranDate); 
                }
            }
        }
        #endregion
        #region IBaseControl Members

        public string GetTitle()
        {
            return "File to Convert to Regular Format";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The transaction date gets focus first, since changing it loads the exchange list
            // that Ok needs.
            get { return deTranDate; }
        }
        #endregion

        #region IDisposable Members

        /// <summary>
        /// Aborts both service clients, detaches every handler this class attaches or handles, and
        /// nulls fields and named controls; the control cannot be used after this runs.
        /// </summary>
        public void Dispose()
        {
            if (loObj != null)
            {
                // Aborting first stops a pending call before its completion handlers are removed.
                loObj.Abort();
                loObj.Getdpc9fileCompleted -= new EventHandler<Getdpc9fileCompletedEventArgs>(loObj_Getdpc9fileCompleted);
                loObj.GetDPc9convertCompleted -= new EventHandler<GetDPc9convertCompletedEventArgs>(loObj_GetDPc9convertCompleted);
                loObj.getExchDPC9Completed -= new EventHandler<getExchDPC9CompletedEventArgs>(loObj_getExchDPC9Completed);
                loObj = null;
            }
            if (loSrvAddon != null)
            {
                loSrvAddon.Abort();
                loSrvAddon.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loSrvAddon_GetRolesDetailsCompleted);
                loSrvAddon = null;
            }
            grConDpc9.MouseEnter -= new MouseEventHandler(grConDpc9_Mouseover);
            grConDpc9.KeyDown -= new KeyEventHandler(grVwDpc9_keydown);
            deTranDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(deTranDate_Validate);
            lcDpc9File = null;
            lcBooktypecode = null;
            lcBooktype = null;
            lcCdslBooktype = null;
            _Error = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            _listBooktype = null;
            _listDpc9 = null;
            lstExchange = null;
            objDialog = null;
            UploadVar1 = null;
            loRow = null;
            objSFD = null;
            grdColumnGenerate = null;
            grConDpc9.ItemsSource = null;
            _CurrActionControl = null;
            // Named XAML elements are released here too, so any later event reaching this control
            // would find them null.
            mainlayout = null;
            deTranDate = null;
            lblexchandbooktype = null;
            cboExchangeBooktype = null;
            ctxtdpc9filename = null;
            btnPath1 = null;
            lblStartDate = null;
            dtpfromDate = null;
            lblEndDate = null;
            dtpToDate = null;
            layoutGroup2 = null;
            btnBasic = null;
            grConDpc9 = null;
            txtselectrec = null;
            grVwDpc9 = null;
        }
        #endregion IDisposable Members
    }

    /// <summary>
    /// Value converter usable inline in XAML, because ProvideValue returns the instance itself and
    /// no resource entry is needed.
    /// </summary>
    public class GridRunTimeStatusConverter : MarkupExtension, System.Windows.Data.IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        /// <summary>
        /// Maps a RowState string to a row brush: "U" gives opaque green (alpha 255, green 255),
        /// and every other value, including "A", empty and null, gives transparent.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                // The cast assumes the bound value is a string; any other non-null type throws
                // InvalidCastException.
                if ((string)value == "U")
                {
                    return new SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 0, 255, 0));
                }
                else if ((string)value == "A")
                {
                    return new SolidColorBrush(Colors.Transparent);
                }
                else if ((string)value == "")
                {
                    return new SolidColorBrush(Colors.Transparent);
                }
                else return new SolidColorBrush(Colors.Transparent);
            }
            else return new SolidColorBrush(Colors.Transparent);
        }

        /// <summary>
        /// Conversion is one-way only; a two-way binding that writes back would throw here.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// These members return fixed values and do nothing, and none belongs to the two types this
        /// class derives from.
        /// </summary>
        public string GetTitle()
        {
            return "";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
        }
    }

}
