/*
 * Lets a checker review in-person verification records: it loads the records for a date range and
 * a status into grdIpvDetails, shows one record's video and uploaded documents, and saves the
 * checker's edits after a one-time-password check. On save, the grid list goes out as a
 * serialized, compressed file through Uploader, and the day-to-day service is then called with
 * that file's name. Each service call follows the same pattern: attach the completed handler,
 * start the async call, and detach the handler inside the callback. The Loaded handler must run
 * before any toolbar action, because it creates the day-to-day proxy and wires the toolbar
 * functions. Fields carry state between steps: the OTP the service returned, the save permission
 * from the role check, and the bytes or path of the documents last shown.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Xml.Linq;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;


namespace FenraTo.DayToDay.General_Deductions
{
    public partial class frmIpvDetails : BaseControl, IBaseControl
    {
        #region Global Variable's

        /// <summary>
        /// Created in frmIpvDetails_Loaded, not in the constructor, so Refresh_Click,
        /// GetDocumentDetails and the upload callback all depend on Loaded having run first.
        /// </summary>
        DayToDayServiceClient _DayToDayProxy = null;
        /// <summary>
        /// Created by CheckRole during construction, with its endpoint replaced by app.Current_Url;
        /// _ButtonSave_Click creates a new client only if this is still null.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Replaced by a new Uploader on every save whose OTP matches; Dispose detaches from and
        /// disposes only the last one.
        /// </summary>
        Uploader objUploader = null;
        App app = System.Windows.Application.Current as App;
        SearchBox _GridColumnGenerate = null;
        /// <summary>
        /// First entry of CurrentUser.MyIpAddress, stamped onto a row as the checker IP address
        /// when the row is double-clicked.
        /// </summary>
        string _IpAddress = string.Empty;
        /// <summary>
        /// The OTP dialog and the controls below are built once by GenerateOtpWindow and then
        /// hidden and shown again, so they stay alive until Dispose.
        /// </summary>
        BaseDXWindow _OtpWindow = null;
        RadioButton _rdoMobile = null;
        DevExpress.Xpf.LayoutControl.LayoutItem _lytItmMobile = null;
        RadioButton _rdoEmail = null;
        DevExpress.Xpf.LayoutControl.LayoutItem _lytItmEmail = null;
        RadioButton _rdoBoth = null;
        DevExpress.Xpf.LayoutControl.LayoutItem _lytItmBoth = null;
        DevExpress.Xpf.LayoutControl.LayoutItem _lytItmOtp = null;
        DevExpress.Xpf.Editors.TextEdit _TextOtp = null;
        Button _ButtonSave = null;
        /// <summary>
        /// OTP text returned by the SendOTP call; _ButtonSave_Click compares the typed value with
        /// it, and clicking "Send O.T.P." again clears it.
        /// </summary>
        string _Otp = string.Empty;

        /// <summary>
        /// Two-pane document window built lazily by GenerateKycWindow; its Closing handler hides it
        /// instead of closing it, so it can be reused.
        /// </summary>
        BaseDXWindow _KycDocWindow = null;
        Image _ImgKycDoc = null;
        DevExpress.Xpf.PdfViewer.PdfViewerControl _PDFClientDoc = null;
        Image _ImgClientDoc = null;
        DevExpress.Xpf.LayoutControl.LayoutGroup _ClientPdfContainer = null;
        DevExpress.Xpf.LayoutControl.LayoutGroup _ClientImageContainer = null;

        /// <summary>
        /// Image bytes for the right-hand pane of the document window; GenerateKycWindow shows them
        /// only when the array is non-null and non-empty.
        /// </summary>
        byte[] _KycDocSource = null;
        public byte[] KycDocSource
        {
            get { return _KycDocSource; }
            set { _KycDocSource = value; }
        }
        /// <summary>
        /// Local path of the PDF last written by ShowDocument; GenerateKycWindow loads it into
        /// _PDFClientDoc when it is not blank.
        /// </summary>
        string _ClientDocSource = string.Empty;
        public string ClientDocSource
        {
            get { return _ClientDocSource; }
            set { _ClientDocSource = value; }
        }
        /// <summary>
        /// Image bytes for the left-hand pane of the document window, used when the current row's
        /// file type is not PDF.
        /// </summary>
        byte[] _ClientDocImageSource = null;
        public byte[] ClientDocImageSource
        {
            get { return _ClientDocImageSource; }
            set { _ClientDocImageSource = value; }
        }

        /// <summary>
        /// Rows for the shortcut-key help grid, filled by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Result of the role check; the Save button is enabled with this value only after a
        /// refresh returns at least one row.
        /// </summary>
        bool _IsSaveAllowed = false;

        #endregion

        #region Constructor
        /// <summary>
        /// The constructor prepares everything that needs no proxy: default dates, status lists,
        /// shortcut help, the questions-grid columns and the async role check. The work that needs
        /// the proxy is left to the Loaded handler.
        /// </summary>
        public frmIpvDetails()
        {
            InitializeComponent();
            // Both dates default to today, so the first refresh covers a single day and passes the
            // From-not-after-To check.
            dtFromDate.DateTime = System.DateTime.Now;
            dtToDate.DateTime = System.DateTime.Now;
            if (_GridColumnGenerate == null) _GridColumnGenerate = new SearchBox();
            FillStatus();
            ShortCutBind();
            // Asynchronous: _IsSaveAllowed stays false until _AddonProxy_GetRolesDetailsCompleted
            // runs.
            CheckRole();

            // Only the questions grid gets generated columns here; the columns of grdIpvDetails
            // come from its own markup.
            this.GridColumnGenerate("QuestionsIpvDetails", grdQuestions);


            // Proxy creation and toolbar wiring wait for Loaded, when the named layout items have
            // real sizes.
            this.Loaded += new RoutedEventHandler(frmIpvDetails_Loaded);
        }


        #region Loaded
        void frmIpvDetails_Loaded(object sender, RoutedEventArgs e)
        {
            // Unsubscribing first makes the setup run only once, even if the control is loaded
            // again.
            this.Loaded -= frmIpvDetails_Loaded;

            if (!string.IsNullOrWhiteSpace(CurrentUser.MyIpAddress))
            {
                // Keeps only the text before the first comma, e.g. "a,b" gives "a"; a value with
                // no comma is used whole, and a blank value leaves _IpAddress empty.
                if (CurrentUser.MyIpAddress.Contains(","))
                    _IpAddress = CurrentUser.MyIpAddress.Split(new string[] { "," }, StringSplitOptions.None)[0];
                else
                    _IpAddress = CurrentUser.MyIpAddress;
            }
            if (_DayToDayProxy == null) _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            // Wires the toolbar's Refresh, Save and Info functions; from here on those buttons
            // reach the proxy created just above.
            this.CrudNavigation();

            // Cell navigation lets the checker move between individual cells, which is needed to
            // edit single values such as remarks and status.
            vwIpvDetails.NavigationStyle = GridViewNavigationStyle.Cell;

            vwIpvDetails.CellValueChanged += vwIpvDetails_CellValueChanged;
            vwIpvDetails.RowDoubleClick += vwIpvDetails_RowDoubleClick;

            // The PDF viewer copies the height and width of its layout item once, at load time;
            // ShowDocument later sets its height to 100.
            pdfViewer.Height = lytItmPdfVwer.ActualHeight;
            pdfViewer.Width = lytItmPdfVwer.Width;
        }

        #endregion

        /// <summary>
        /// Any edit to a cell marks the focused row as modified, which is what IsPageValid counts
        /// when deciding whether there is anything to save.
        /// </summary>
        void vwIpvDetails_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            modIpvDetails objPefIpvDet = this.grdIpvDetails.CurrentItem as modIpvDetails;

            if (objPefIpvDet != null)
            {
                objPefIpvDet.IsModified = true;
            }
        }

        /// <summary>
        /// A double-click counts as a review: it marks the row modified and stamps the checker IP,
        /// user id and current time before loading the row's documents, so opening a row is enough
        /// to make it savable.
        /// </summary>
        void vwIpvDetails_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            modIpvDetails objPefIpvDet = this.grdIpvDetails.CurrentItem as modIpvDetails;

            if (objPefIpvDet != null)
            {
                objPefIpvDet.IsModified = true;
                objPefIpvDet.cCheckerIpAddress = _IpAddress;
                objPefIpvDet.cCheckerName = CurrentUser.Userid;
                objPefIpvDet.dCheckerDate = DateTime.Now;

                int rowHandle = vwIpvDetails.FocusedRowHandle;
                // The focused row handle goes along as user state, so the completed handler can
                // read cells from the same row.
                GetDocumentDetails(objPefIpvDet, rowHandle, objPefIpvDet.cDocumentType);
            }
        }

        #endregion

        #region Objuploader Events

        /// <summary>
        /// Detaches itself first, so an Uploader instance reports at most one error through this
        /// handler; it turns the loading indicator off and shows the upload message.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            this.objUploader.UploadError -= objUploader_UploadError;
            try
            {
                this.IsLoading = false;
                MessageHelper.Show(e.Message);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs once per Uploader; it turns the upload into a server-side save by passing the
        /// uploaded file name to SetIpvDetailsAsync.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                // The state is compared as text; any state other than "Uploaded" just stops the
                // loading indicator, with no message.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    _DayToDayProxy.SetIpvDetailsCompleted += new EventHandler<SetIpvDetailsCompletedEventArgs>(_DayToDayProxy_SetIpvDetailsCompleted);
                    // Same date range as the refresh, an empty third argument and the uploaded
                    // item's name; the loading indicator stays on until
                    // _DayToDayProxy_SetIpvDetailsCompleted.
                    _DayToDayProxy.SetIpvDetailsAsync(dtFromDate.DateTime, dtToDate.DateTime, string.Empty, e.ItemInfo.Name.ToString());
                }
                else this.IsLoading = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Events

        /// <summary>
        /// Cancelling the close and hiding the window keeps its built content, so GenerateKycWindow
        /// can show it again without rebuilding.
        /// </summary>
        private void _KycDocWindow_Closing(object sender, CancelEventArgs e)
        {
            e.Cancel = true;
            _KycDocWindow.Hide();
        }

        /// <summary>
        /// Shows whichever document the checker picks from the list that
        /// _DayToDayProxy_GetIpvDocumentDetailsCompleted filled.
        /// </summary>
        private void cboDocDtsls_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            modIpvDocument modDocument = this.cboDocDtsls.SelectedItem as modIpvDocument;

            if (modDocument != null)
            {
                ShowDocument(modDocument);
            }
        }

        /// <summary>
        /// Opens the larger two-pane document window only after a row's documents have loaded and
        /// one is selected.
        /// </summary>
        private void pdfViewer_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if (this.cboDocDtsls.ItemsSource != null && this.cboDocDtsls.SelectedItem != null)
                GenerateKycWindow();
        }

        #endregion

        #region Method

        /// <summary>
        /// Builds grid columns from pipe-separated lists passed to SearchBox.Generate. Position n
        /// in each list describes column n, e.g. position 2 in the "IpvDetails" lists is header
        /// "Client Code", field cClientCode, visible "Y", width 100, type "C", not read-only. The
        /// lists must have the same number of entries. An unknown ForGrid value passes six empty
        /// strings.
        /// </summary>
        private void GridColumnGenerate(string ForGrid, DevExpress.Xpf.Grid.GridControl vGridControl)
        {
            string _ColumnHeaders = string.Empty;
            string _FieldNames = string.Empty;
            string _Visibles = string.Empty;
            string _Width = string.Empty;
            string _Type = string.Empty;
            string _IsReadOnly = string.Empty;
            // A null grid returns before its columns are cleared.
            if (vGridControl == null) return;
            vGridControl.Columns.Clear();
            if (ForGrid == "IpvDetails")
            {
                // Fifteen columns; the Visibles list hides the firm number, questions, video clip,
                // uploaded document and save-status columns.
                _ColumnHeaders = "Select|Firm Number|Client Code|Mobile|Questions|Video Clip|Document Type|Document |Date of Receipt|Checker Name|Remarks|Date|IP Address|Status|Save Status";
                _FieldNames = "NSelect|cFirmNumber|cClientCode|cMobile|cQuestions|pVedioClip,|cDocumentType|pUploadedDoc|dDateofReceipt|cCheckerName|cCheckerRemarks|dCheckerDate|cCheckerIpAddress|cStatus|cAction";
                _Visibles = "Y|N|Y|Y|N|N|Y|N|Y|Y|Y|Y|Y|Y|N";
                _Width = "70|100|100|100|200|100|150|100|90|200|250|90|100|120|200";
                _Type = "K|C|C|C|C|B|C|B|D|C|C|D|C|C|C";
                _IsReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (ForGrid == "QuestionsIpvDetails")
            {
                // Two columns, each 250 and 100 wide, bound to the question and answer of each
                // entry in a record's cQuestions list.
                _FieldNames = "cQuestion|cAnswer";
                _ColumnHeaders = "Question|Answer";
                _Type = "C|C";
                _Width = "250|100";
                _Visibles = "Y|Y";
                _IsReadOnly = "N|N";
            }
            _GridColumnGenerate.Generate(_ColumnHeaders,
                                         _FieldNames,
                                         _Visibles,
                                         _Width,
                                         _Type,
                                         _IsReadOnly,
                                         vGridControl,
                                         string.Empty);
        }

        /// <summary>
        /// Hooks the shared toolbar's button functions to this screen's handlers; each lambda
        /// returns true whatever the handler did.
        /// </summary>
        void CrudNavigation()
        {
            this.btnBasic.RefreshFunc = () =>
            {
                this.Refresh_Click();
                return true;
            };

            this.btnBasic.SaveFunc = () =>
            {
                this.Save_Click();
                return true;
            };

            this.btnBasic.InfoFunc = () =>
            {
                this.Info_Click();
                return true;
            };
        }

        /// <summary>
        /// Starts a new search: it clears the grids, media, cached document data and the document
        /// list, disables Save, and asks the service for the records in the date range with the
        /// chosen status.
        /// </summary>
        private void Refresh_Click()
        {
            if (MyValidationHelper.IsValid(LayoutRoot) && this.IsPageValid(false))
            {
                // The save-result column is hidden again, so it shows only after
                // _DayToDayProxy_SetIpvDetailsCompleted.
                this.colAction.Visible = false;
                grdIpvDetails.ItemsSource = grdQuestions.ItemsSource = null;

                _ClientDocImageSource = null;
                _ClientDocSource = null;
                _KycDocSource = null;
                // Stops and clears the media player, so the previous record's video does not keep
                // playing over the new results.
                this.mdeIpvDtls.Stop = true;
                this.mdeIpvDtls.Source = string.Empty;
                this.btnBasic.EnableButton(ButtonType.Save, false);
                string _Status = "PENDING";
                // Falls back to "PENDING" when nothing is selected; "ALL" is sent to the service
                // as the literal text.
                if (this.cboVerfyStatus.SelectedItem != null) _Status = (this.cboVerfyStatus.SelectedItem as tbllds).STr1;

                cboDocDtsls.IsEnabled = false;
                cboDocDtsls.ItemsSource = null;
                // Passing null resets the document area to an empty image pane and hides the PDF
                // viewer.
                ShowDocument(null);

                this.IsLoading = true;
                _DayToDayProxy.GetIpvDetailsCompleted += new EventHandler<GetIpvDetailsCompletedEventArgs>(_DayToDayProxy_GetIpvDetailsCompleted);
                // The empty string fills the same third argument that the save call leaves empty.
                _DayToDayProxy.GetIpvDetailsAsync(dtFromDate.DateTime, dtToDate.DateTime, string.Empty, _Status);
            }
        }

        /// <summary>
        /// Save does not write right away: it validates and then opens the OTP dialog, and the real
        /// save starts in _ButtonSave_Click once the OTP matches.
        /// </summary>
        private void Save_Click()
        {
            if (MyValidationHelper.IsValid(LayoutRoot) && this.IsPageValid(true))
            {
                this.GenerateOtpWindow();
            }
        }

        /// <summary>
        /// One button with two modes, chosen by its caption: "Send O.T.P." requests a code, and any
        /// other caption (set to "Save" after a code arrives) checks the typed code and uploads the
        /// data.
        /// </summary>
        void _ButtonSave_Click(object sender, RoutedEventArgs e)
        {
            if ((sender as Button).Content == "Send O.T.P.")
            {
                _Otp = string.Empty;
                // Mobile is the default; "Both" is tested first, so that radio button wins if
                // several states were somehow checked.
                OtpMedium otpMedium = OtpMedium.Mobile;
                if (_rdoBoth.IsChecked == true)
                    otpMedium = OtpMedium.Both;
                else if (_rdoMobile.IsChecked == true)
                    otpMedium = OtpMedium.Mobile;
                else if (_rdoEmail.IsChecked == true)
                    otpMedium = OtpMedium.Email;

                this.IsLoading = true;
                if (_AddonProxy == null) _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.SendOTPCompleted += new EventHandler<SendOTPCompletedEventArgs>(_AddonProxy_SendOTPCompleted);
                // The chosen medium is passed in both medium arguments, along with the user id and
                // firm number; the dialog stays open until the reply arrives.
                _AddonProxy.SendOTPAsync(CurrentUser.Userid, CurrentCompany.Firmnumber, otpMedium, otpMedium);

            }
            else
            {
                // A blank entry and a wrong entry give the same message, and the dialog stays open
                // for another try.
                if (string.IsNullOrWhiteSpace(_TextOtp.Text))
                    MyMessageHelper.ShowMessage("Invalid OTP !!!");
                else if (_Otp.Equals(_TextOtp.Text))
                {

                    // Hiding the dialog ends its ShowDialog call, so GenerateOtpWindow and
                    // Save_Click return while the upload continues.
                    _OtpWindow.Hide();

                    // The whole bound list is serialized, not only the rows IsPageValid counted as
                    // modified.
                    List<modIpvDetails> lstIpvDetails = grdIpvDetails.ItemsSource as List<modIpvDetails>;

                    this.IsLoading = true;
                    byte[] _IpvDetailsByte = ServerSerialization.Client.Serialize(lstIpvDetails);

                    // The serialized bytes are compressed before upload; the name below is what
                    // the save call passes on to the service.
                    byte[] _CompressFilebytes = DeCompressor.GetCompressedByteArray(_IpvDetailsByte);

                    Random rndnum = new Random();
                    // Name = prefix + random number from 1 to 999999 + time of day with ":" and
                    // "." removed; e.g. 4521 and 10:15:30.1234567 give
                    // "IpvDetails_45211015301234567.txt".
                    string _FileName = string.Format("IpvDetails_{0}{1}",
                                                    rndnum.Next(1, 1000000),
                                                    Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

                    // Handlers are attached before StartUpload, so even an immediate error or
                    // completion is caught.
                    this.objUploader = new Uploader(_FileName, _CompressFilebytes);
                    this.objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    this.objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

                    this.objUploader.StartUpload();
                }
                else MyMessageHelper.ShowMessage("Invalid OTP !!!");
            }
        }

        /// <summary>
        /// Sets the base control's flag that shows the shortcut help grid filled by ShortCutBind.
        /// </summary>
        private void Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Two help entries for the Alt+S save and Alt+O retrieve shortcuts; the Save entry also
        /// carries a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "IPVDETAILS/SENDSMS" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Retrieve Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Collects every error into one message instead of stopping at the first, e.g. a blank To
        /// date and an empty grid give two lines. IsSaving adds the "something to save" checks.
        /// Returns false whenever any text was gathered.
        /// </summary>
        bool IsPageValid(bool IsSaving)
        {
            bool valid = true;
            string _Err = string.Empty;

            if (string.IsNullOrWhiteSpace(this.dtFromDate.DisplayText)) _Err = "Invalid From Date !!!" + Environment.NewLine;
            if (string.IsNullOrWhiteSpace(this.dtToDate.DisplayText)) _Err += "Invalid To Date !!!" + Environment.NewLine;
            // Compares dates only, so the same day with different times passes; From the 5th with
            // To the 3rd fails.
            if (dtFromDate.DateTime.Date > dtToDate.DateTime.Date)
                _Err += "Invalid Start Date should be less than To Date" + Environment.NewLine;

            if (IsSaving)
            {
                if (grdIpvDetails.ItemsSource == null)
                    _Err += "Nothing to Save !!!" + Environment.NewLine;

                // When saving, at least one row must have IsModified set by a cell edit or a
                // double-click.
                if (grdIpvDetails.ItemsSource != null)
                {
                    List<modIpvDetails> lstIpvDetails = grdIpvDetails.ItemsSource as List<modIpvDetails>;
                    List<modIpvDetails> lstIpvDetailsToSave = (from x in lstIpvDetails
                                                               where x.IsModified == true
                                                               select x).ToList();

                    // ToList never returns null, so in practice only the zero-count branch adds
                    // the message.
                    if (lstIpvDetailsToSave == null) _Err += "Nothing to Save !!!" + Environment.NewLine;
                    else if (lstIpvDetailsToSave != null && lstIpvDetailsToSave.Count == 0) _Err += "Nothing to Save !!!" + Environment.NewLine;
                }
            }

            if (!string.IsNullOrWhiteSpace(_Err))
            {
                valid = false;
                MyMessageHelper.ShowMessage(_Err);
            }
            return valid;
        }

        /// <summary>
        /// Clears whatever media and documents were shown before, then asks the service for one
        /// record's documents, using the receipt date, client code, mobile, a document code and the
        /// status filter. Rows without a client code are ignored.
        /// </summary>
        void GetDocumentDetails(modIpvDetails modPefIpvDet, int vRowHanle, string vDocumentType)
        {
            if (modPefIpvDet != null && !string.IsNullOrWhiteSpace(modPefIpvDet.cClientCode))
            {
                // Maps the row's document type to the code the service expects: "Aadhar Card",
                // "Voter Id", "PAN Card" and "Passport" each have their own code, and any other
                // type, null included, uses "02".
                string _DocumentCode = "02";
                switch (vDocumentType)
                {
                    case "Aadhar Card":
                        _DocumentCode = "04";
                        break;
                    case "Voter Id":
                        _DocumentCode = "07";
                        break;
                    case "PAN Card":
                        _DocumentCode = "03";
                        break;
                    case "Passport":
                        _DocumentCode = "05";
                        break;
                }

                // The cached document data is cleared here, so the document window cannot show the
                // previous client's files while the new request is running.
                imgClientPhoto.ImageSource = null;
                _ClientDocSource = null;
                _KycDocSource = null;
                if (_ImgClientDoc != null) _ImgClientDoc.Source = null;
                this.mdeIpvDtls.Stop = true;
                this.mdeIpvDtls.Source = null;
                this.mdeIpvDtls.mePlayer.Source = null;
                string _Status = "PENDING";
                if (this.cboVerfyStatus.SelectedItem != null) _Status = (this.cboVerfyStatus.SelectedItem as tbllds).STr1;

                cboDocDtsls.IsEnabled = false;
                cboDocDtsls.ItemsSource = null;
                imgClientPhoto.ImageSource = null;
                lytItmPdfVwer.Visibility = Visibility.Collapsed;

                this.IsLoading = true;
                _DayToDayProxy.GetIpvDocumentDetailsCompleted += new EventHandler<GetIpvDocumentDetailsCompletedEventArgs>(_DayToDayProxy_GetIpvDocumentDetailsCompleted);
                // The row handle goes as the last argument and comes back as e.UserState in the
                // completed handler.
                _DayToDayProxy.GetIpvDocumentDetailsAsync(modPefIpvDet.dDateofReceipt,
                                                            modPefIpvDet.cClientCode,
                                                            modPefIpvDet.cMobile,
                                                            _DocumentCode,
                                                            _Status,
                                                            vRowHanle);
            }
        }

        /// <summary>
        /// Fills the two status lists: cboStatus gets three values, and the filter list adds "ALL"
        /// in front of them.
        /// </summary>
        void FillStatus()
        {
            List<tbllds> lstStatus = new List<tbllds>();
            lstStatus.Add(new tbllds() { STr1 = "PENDING" });
            lstStatus.Add(new tbllds() { STr1 = "ACCEPTED" });
            lstStatus.Add(new tbllds() { STr1 = "REJECTED" });
            cboStatus.ItemsSource = lstStatus;

            List<tbllds> lstVerfyStatus = new List<tbllds>();
            lstVerfyStatus.Add(new tbllds() { STr1 = "ALL" });
            lstVerfyStatus.Add(new tbllds() { STr1 = "PENDING" });
            lstVerfyStatus.Add(new tbllds() { STr1 = "ACCEPTED" });
            lstVerfyStatus.Add(new tbllds() { STr1 = "REJECTED" });
            cboVerfyStatus.ItemsSource = lstVerfyStatus;
            // Index 1 selects "PENDING", the same value Refresh_Click uses when nothing is
            // selected.
            cboVerfyStatus.SelectedIndex = 1;
        }

        /// <summary>
        /// On first use, builds a modal dialog with three radio buttons, a hidden OTP field and one
        /// button. Later calls reset it to the send-code state: OTP field hidden, medium choice
        /// enabled, caption "Send O.T.P.". The IsDispose argument is not read.
        /// </summary>
        void GenerateOtpWindow(bool IsDispose = false)
        {
            if (_OtpWindow == null)
            {
                _OtpWindow = new BaseDXWindow
                {
                    Title = "O.T.P. Verfication",
                    Height = 220,
                    KeepPosition = true
                };

                DevExpress.Xpf.LayoutControl.LayoutGroup _LytOtp = new DevExpress.Xpf.LayoutControl.LayoutGroup
                {
                    Orientation = Orientation.Vertical,
                    Width = 280,
                    Margin = new Thickness(10, 10, 10, 0)
                };

                // The Closing handler cancels and hides, so closing the dialog keeps its controls
                // for the next Save.
                _OtpWindow.Closing += _OtpWindow_Closing;

                // All three radio buttons share GroupName "OTP", so only one can be checked;
                // mobile starts checked.
                _rdoMobile = new System.Windows.Controls.RadioButton
                {
                    Name = "rdoMobile",
                    Width = 30,
                    Height = 25,
                    GroupName = "OTP",
                    IsChecked = true
                };

                _lytItmMobile = new DevExpress.Xpf.LayoutControl.LayoutItem
                {
                    Label = "Send OTP on Mobile",
                    Height = 25,
                    Content = _rdoMobile
                };


                _rdoEmail = new RadioButton
                {
                    Name = "rdoEmail",
                    Width = 30,
                    Height = 25,
                    GroupName = "OTP",
                };

                _lytItmEmail = new DevExpress.Xpf.LayoutControl.LayoutItem
                {
                    Label = "Send OTP on Email  ",
                    Height = 25,
                    Content = _rdoEmail
                };

                _rdoBoth = new RadioButton
                {
                    Name = "rdoEmail",
                    Width = 30,
                    Height = 25,
                    GroupName = "OTP",
                };


                _lytItmBoth = new DevExpress.Xpf.LayoutControl.LayoutItem
                {
                    Label = "Send OTP on Both    ",
                    Height = 25,
                    Content = _rdoBoth
                };

                // Numeric mask, at most 10 characters; what is typed is compared as text with
                // _Otp.
                this._TextOtp = new DevExpress.Xpf.Editors.TextEdit
                {
                    Name = "txtOtp",
                    Width = 120,
                    Height = 25,
                    MaxLength = 10,
                    Mask = "n0",
                    MaskUseAsDisplayFormat = true
                };

                // Starts collapsed and is shown by _AddonProxy_SendOTPCompleted once a code has
                // been sent.
                _lytItmOtp = new DevExpress.Xpf.LayoutControl.LayoutItem
                {
                    Label = "O.T.P.",
                    Width = 200,
                    Height = 25,
                    Content = _TextOtp,
                    Visibility = Visibility.Collapsed
                };

                _ButtonSave = new Button
                {
                    Name = "btnSave",
                    Width = 100,
                    Height = 30,
                    Content = "Send O.T.P.",
                    HorizontalAlignment = HorizontalAlignment.Right,
                    Margin = new Thickness(0, 10, 5, 5)
                };

                // The same handler serves both button modes; Dispose detaches it.
                _ButtonSave.Click += new RoutedEventHandler(_ButtonSave_Click);

                _LytOtp.Children.Add(_lytItmMobile);
                _LytOtp.Children.Add(_lytItmEmail);
                _LytOtp.Children.Add(_lytItmBoth);
                _LytOtp.Children.Add(_lytItmOtp);
                _LytOtp.Children.Add(_ButtonSave);

                _OtpWindow.Content = _LytOtp;
                // Passing true enables the medium choice; the OTP callback passes false to lock it
                // once a code is out.
                DisableOtpOptions(true);
                // ShowDialog blocks until the dialog is hidden, either by a matching OTP or an
                // error reply, or by the user closing it.
                _OtpWindow.ShowDialog();
            }
            else
            {
                _lytItmOtp.Visibility = Visibility.Collapsed;
                DisableOtpOptions(true);
                _ButtonSave.Content = "Send O.T.P.";
                _OtpWindow.ShowDialog();
            }
        }

        /// <summary>
        /// Cancelling and hiding keeps the dialog for reuse; Dispose removes this handler before it
        /// calls Close, so that close is not cancelled.
        /// </summary>
        private void _OtpWindow_Closing(object sender, CancelEventArgs e)
        {
            e.Cancel = true;
            _OtpWindow.Hide();
        }

        /// <summary>
        /// Shows the checker's uploaded document next to the KYC image in one large window. The
        /// window, its images and the PDF viewer are created on first use; the layout is built only
        /// while the window has no content. Each call then picks the PDF or the image pane for the
        /// current row and loads whatever cached data is present.
        /// </summary>
        void GenerateKycWindow()
        {
            modIpvDetails objIpvDetails = grdIpvDetails.CurrentItem as modIpvDetails;

            if (_KycDocWindow == null)
            {
                _KycDocWindow = new BaseDXWindow();
                _KycDocWindow.Title = "Document Verfication";
                _KycDocWindow.ResizeMode = ResizeMode.CanResize;
                _KycDocWindow.HorizontalAlignment = HorizontalAlignment.Center;
                _KycDocWindow.VerticalAlignment = VerticalAlignment.Center;
                _KycDocWindow.Closing += _KycDocWindow_Closing;
            }

            // The image controls are kept across calls, so the layout built once below keeps
            // pointing at these same instances.
            if (_ImgKycDoc == null) _ImgKycDoc = new Image();
            if (_ImgClientDoc == null) _ImgClientDoc = new Image();

            DevExpress.Xpf.PdfViewer.PdfOutlinesViewerSettings viewerSettings = new DevExpress.Xpf.PdfViewer.PdfOutlinesViewerSettings();
            viewerSettings.OutlinesViewerState = DevExpress.Xpf.PdfViewer.PdfOutlinesViewerState.Expanded;

            if (_PDFClientDoc == null)
            {
                _PDFClientDoc = new DevExpress.Xpf.PdfViewer.PdfViewerControl
                {
                    CommandBarStyle = DevExpress.Xpf.DocumentViewer.CommandBarStyle.Bars,
                    ZoomMode = DevExpress.Xpf.DocumentViewer.ZoomMode.FitToWidth,
                    ResetSettingsOnDocumentClose = false,
                };
            }
            // The outline settings are replaced on every call, with the outline panel expanded.
            _PDFClientDoc.OutlinesViewerSettings = viewerSettings;

            // A null Content marks first use; after that the same 1200 by 600 layout is reused.
            if (_KycDocWindow.Content == null)
            {
                DevExpress.Xpf.LayoutControl.LayoutControl _LytMain = new DevExpress.Xpf.LayoutControl.LayoutControl();
                _LytMain.Width = 1200;
                _LytMain.Height = 600;

                DevExpress.Xpf.LayoutControl.LayoutGroup _MainGroup = new DevExpress.Xpf.LayoutControl.LayoutGroup();
                _MainGroup.Header = "Client uploaded document";
                _MainGroup.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.GroupBox;

                _ClientPdfContainer = new DevExpress.Xpf.LayoutControl.LayoutGroup();
                _ClientPdfContainer.Children.Add(_PDFClientDoc);

                _ClientImageContainer = new DevExpress.Xpf.LayoutControl.LayoutGroup
                {
                    Visibility = Visibility.Collapsed
                };
                _ClientImageContainer.Children.Add(_ImgClientDoc);

                _MainGroup.Children.Add(_ClientPdfContainer);
                _MainGroup.Children.Add(_ClientImageContainer);

                _LytMain.Children.Add(_MainGroup);

                DevExpress.Xpf.LayoutControl.LayoutGroup _KycDocument = new DevExpress.Xpf.LayoutControl.LayoutGroup();
                _KycDocument.Header = "Client KYC document";
                _KycDocument.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.GroupBox;
                _KycDocument.Children.Add(_ImgKycDoc);
                _LytMain.Children.Add(_KycDocument);
                _KycDocWindow.Content = _LytMain;
            }

            // When the row has no file type, PDF is assumed; any type containing "PDF" in any case
            // picks the PDF pane.
            string _ClientImageFileType = "PDF";
            if (objIpvDetails != null && !string.IsNullOrWhiteSpace(objIpvDetails.cImageFileType)) _ClientImageFileType = objIpvDetails.cImageFileType;

            if (_ClientImageFileType.ToUpper().Contains("PDF"))
            {
                _ClientPdfContainer.Visibility = Visibility.Visible;
                _ClientImageContainer.Visibility = Visibility.Collapsed;
            }
            else
            {
                _ClientPdfContainer.Visibility = Visibility.Collapsed;
                _ClientImageContainer.Visibility = Visibility.Visible;
            }
            // Sources are set only when data exists, so a pane with no new data keeps what it
            // showed before.
            if (_ClientDocImageSource != null && _ClientDocImageSource.Length > 0)
                _ImgClientDoc.Source = ConvertBytetoImage(_ClientDocImageSource);

            // new Uri on a local path such as the one ShowDocument builds gives a file URI.
            if (!string.IsNullOrWhiteSpace(_ClientDocSource))
                _PDFClientDoc.DocumentSource = new Uri(_ClientDocSource);

            if (_KycDocSource != null && _KycDocSource.Length > 0)
                _ImgKycDoc.Source = ConvertBytetoImage(_KycDocSource);

            _KycDocWindow.ShowDialog();
        }

        /// <summary>
        /// Decodes the bytes into a BitmapImage through a memory stream. If decoding throws, the
        /// user sees an unsupported-format message and the BitmapImage is still returned, so
        /// callers always get a non-null value.
        /// </summary>
        private ImageSource ConvertBytetoImage(byte[] imageData)
        {
            BitmapImage biImg = new BitmapImage();
            System.IO.MemoryStream ms = new System.IO.MemoryStream(imageData);
            try
            {
                biImg.BeginInit();
                biImg.StreamSource = ms;
                biImg.EndInit();
            }
            catch (Exception)
            {
                MyMessageHelper.ShowMessage("Un-Supported file format, Can't preview !!!");
            }
            return biImg as ImageSource;
        }

        /// <summary>
        /// Sets IsEnabled on all three radio buttons to the argument, so true enables them and
        /// false disables them.
        /// </summary>
        void DisableOtpOptions(bool IsEnabled)
        {
            _rdoBoth.IsEnabled = _rdoEmail.IsEnabled = _rdoMobile.IsEnabled = IsEnabled;
        }

        /// <summary>
        /// Asks the add-on service for the "IPVDETAILS" rights; the reply sets _IsSaveAllowed and
        /// the Save button's state.
        /// </summary>
        void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                // The endpoint is replaced only when this method creates the client; a client that
                // already exists keeps its address.
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpoint;
            }
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            _AddonProxy.GetRolesDetailsAsync("IPVDETAILS", string.Empty, string.Empty);
        }

        /// <summary>
        /// Resets the document area to an empty image pane, then shows the given document: a name
        /// containing "PDF" writes the bytes under the application's Download folder and opens them
        /// in the PDF viewer, and anything else is decoded as an image.
        /// </summary>
        void ShowDocument(modIpvDocument vDocumentDetails)
        {
            lytClientPhoto.Visibility = Visibility.Visible;
            lytItmPdfVwer.Visibility = Visibility.Collapsed;
            imgClientPhoto.ImageSource = null;
            pdfViewer.DocumentSource = null;
            if (vDocumentDetails != null)
            {
                if (!string.IsNullOrWhiteSpace(vDocumentDetails.StringValueMember) && vDocumentDetails.StringValueMember.ToUpper().Contains("PDF"))
                {
                    // The file name from the service is used as is under BaseDirectory\Download\;
                    // the folder has to exist for WriteAllBytes to succeed.
                    _ClientDocSource = AppDomain.CurrentDomain.BaseDirectory + @"Download\" + vDocumentDetails.StringValueMember;
                    // Deleting any older file of the same name makes the write start from an empty
                    // file.
                    if (System.IO.File.Exists(_ClientDocSource)) System.IO.File.Delete(_ClientDocSource);
                    System.IO.File.WriteAllBytes(_ClientDocSource, vDocumentDetails.DocumentByte);

                    lytClientPhoto.Visibility = Visibility.Collapsed;
                    lytItmPdfVwer.Visibility = Visibility.Visible;
                    pdfViewer.Height = 100;
                    // _ClientDocSource keeps this path, so GenerateKycWindow can open the same PDF
                    // later.
                    pdfViewer.DocumentSource = new Uri(_ClientDocSource);
                }
                else
                    imgClientPhoto.ImageSource = ConvertBytetoImage(vDocumentDetails.DocumentByte);
            }
        }

        #endregion

        #region Proxy event

        /// <summary>
        /// Turns the loading indicator off and detaches first, then binds the returned list only
        /// when both DeCompressor calls return true.
        /// </summary>
        void _DayToDayProxy_GetIpvDetailsCompleted(object sender, GetIpvDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            _DayToDayProxy.GetIpvDetailsCompleted -= _DayToDayProxy_GetIpvDetailsCompleted;
            List<modIpvDetails> lstIpvDetails = grdIpvDetails.ItemsSource as List<modIpvDetails>;
            // The local list's starting value is replaced by the out argument; it is not used.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modIpvDetails>>(e.Result, out lstIpvDetails, true))
            {
                grdIpvDetails.ItemsSource = lstIpvDetails;
                if (lstIpvDetails != null && lstIpvDetails.Count > 0)
                {
                    // Status and remarks are set read-only whenever rows come back.
                    this.grdIpvDetails.Columns["cStatus"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    this.grdIpvDetails.Columns["cCheckerRemarks"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    // Save is enabled only when the result has rows, and then only if the role
                    // check allowed it.
                    this.btnBasic.EnableButton(ButtonType.Save, _IsSaveAllowed);
                    // The questions grid shows the first record's questions, whichever row is
                    // focused.
                    this.grdQuestions.ItemsSource = lstIpvDetails[0].cQuestions;
                }
            }
        }

        /// <summary>
        /// Builds the media and document views for the record requested by GetDocumentDetails; all
        /// values come from the first element of the returned list.
        /// </summary>
        void _DayToDayProxy_GetIpvDocumentDetailsCompleted(object sender, GetIpvDocumentDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            _DayToDayProxy.GetIpvDocumentDetailsCompleted -= _DayToDayProxy_GetIpvDocumentDetailsCompleted;
            List<modIpvDetails> lstIpvDetails = grdIpvDetails.ItemsSource as List<modIpvDetails>;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modIpvDetails>>(e.Result, out lstIpvDetails, true))
            {
                List<modIpvDocument> lstDocument = new List<modIpvDocument>();

                // The row handle sent as user state; a negative handle skips the cell lookup.
                int _RowHandle = Convert.ToInt32(e.UserState);
                string _ImageFileType = string.Empty;
                if (_RowHandle >= 0) _ImageFileType = Convert.ToString(grdIpvDetails.GetCellValue(_RowHandle, "cImageFileType"));

                if (lstIpvDetails != null && lstIpvDetails.Count > 0)
                {
                    string _VideoUrl = string.Empty;
                    _VideoUrl = lstIpvDetails[0].cVideoUrl;
                    // A video URL is played in the web browser control through an HTML5 video tag;
                    // without one, the clip bytes are written to a local file for the media
                    // element.
                    if (!string.IsNullOrWhiteSpace(_VideoUrl))
                    {
                        lytItemMedia.Visibility = Visibility.Collapsed;
                        lytItemWebCntl.Visibility = Visibility.Visible;

                        // {0} becomes the src of the video's source element, which plays with
                        // controls and autoplay.
                        wbPlayer.NavigateToString(
                                                            string.Format(
                                                                    @"<!DOCTYPE html>
                                                                <html>
                                                                <head>
                                                                    <meta http-equiv='Content-Type' content='text/html; charset=unicode' />
                                                                    <meta http-equiv='X-UA-Compatible' content='IE=10' /> 
                                                                    <title></title>
                                                                </head>
                                                                <body>
                                                                    <div>
                                                                         <video style='position: fixed; right: 0; bottom: 0;min-width: 100%; min-height: 100%; width: auto; height: auto; z-index: -100; background-size: cover; ' controls autoplay>
                                                                            <source src='{0}' type='video/mp4' />
                                                                                not support
                                                                        </video>
                                                                    </div>
                                                                </body>
                                                                </html>",
                                                                _VideoUrl
                                                                )
                                                    );
                    }
                    else
                    {
                        lytItemMedia.Visibility = Visibility.Visible;
                        lytItemWebCntl.Visibility = Visibility.Collapsed;

                        // A null clip leaves the media element empty, since Refresh_Click or
                        // GetDocumentDetails cleared it.
                        byte[] _VideoByte = lstIpvDetails[0].pVedioClip;
                        if (_VideoByte != null)
                        {
                            // The file name joins the client code, "_Vdo_", a random number from 1
                            // to 999999 and the time of day without separators, so repeated views
                            // get distinct names.
                            Random rndnum = new Random();
                            _VideoUrl = AppDomain.CurrentDomain.BaseDirectory + @"Download\" +
                                        lstIpvDetails[0].cClientCode + "_Vdo_" +
                                        rndnum.Next(1, 1000000) +
                                        Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".mp4";

                            if (System.IO.File.Exists(_VideoUrl)) System.IO.File.Delete(_VideoUrl);
                            else System.IO.File.WriteAllBytes(_VideoUrl, _VideoByte);
                            this.mdeIpvDtls.SourceWithAutoplay = _VideoUrl;
                        }
                    }

                    // Each non-null byte array below adds one entry, in a fixed order: photograph,
                    // PAN, address proof, second address proof; its file name drives the
                    // PDF-or-image choice in ShowDocument.
                    byte[] ClientImage = lstIpvDetails[0].pClientImage;
                    byte[] Pan = lstIpvDetails[0].pUploadPanCopy;
                    byte[] Id = lstIpvDetails[0].pUploadedDoc;
                    byte[] AddressProof = lstIpvDetails[0].pUploadProofCopy;

                    string _ImageFile = lstIpvDetails[0].cClientImageFileName;
                    string _PanImageFile = lstIpvDetails[0].pUploadPanFileName;
                    string _IdFile = lstIpvDetails[0].cUploadedDocFileName;
                    string _IdProofFile = lstIpvDetails[0].pUploadProofFileName;

                    if (ClientImage != null)
                        lstDocument.Add(new modIpvDocument
                        {
                            StringDisplayMember = "Photograph",
                            StringValueMember = _ImageFile,
                            DocumentByte = ClientImage
                        });
                    if (Pan != null)
                        lstDocument.Add(new modIpvDocument
                        {
                            StringDisplayMember = "PAN",
                            StringValueMember = _PanImageFile,
                            DocumentByte = Pan
                        });
                    if (Id != null)
                        lstDocument.Add(new modIpvDocument
                        {
                            StringDisplayMember = "Address Proof",
                            StringValueMember = _IdFile,
                            DocumentByte = Id
                        });
                    if (AddressProof != null)
                        lstDocument.Add(new modIpvDocument
                        {
                            StringDisplayMember = "Address Proof 1",
                            StringValueMember = _IdProofFile,
                            DocumentByte = AddressProof
                        });

                    // The list is bound even when it is empty; the combo is enabled only when
                    // there is at least one document.
                    cboDocDtsls.ItemsSource = lstDocument;

                    if (lstDocument != null && lstDocument.Count > 0)
                    {
                        this.cboDocDtsls.IsEnabled = true;
                        cboDocDtsls.SelectedIndex = 0;
                        // The first document is shown right away, so the checker sees something
                        // without making a choice.
                        ShowDocument(lstDocument[0]);
                    }

                    // Focus moves to the remarks column, which is then set read-only.
                    this.grdIpvDetails.CurrentColumn = this.grdIpvDetails.Columns["cCheckerRemarks"];
                    this.grdIpvDetails.CurrentColumn.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
        }

        /// <summary>
        /// Replies come as a dictionary. A single "Error" entry shows its text and hides the
        /// dialog. Otherwise the "OTP" entry is stored and the "Mobile" and "Email" entries make up
        /// the message. A null or empty reply shows nothing and leaves the dialog in send mode.
        /// </summary>
        void _AddonProxy_SendOTPCompleted(object sender, SendOTPCompletedEventArgs e)
        {
            this.IsLoading = false;
            _AddonProxy.SendOTPCompleted -= _AddonProxy_SendOTPCompleted;

            // Transport errors go to ShowError and leave the dialog open in send mode.
            if (e.Error != null) MyMessageHelper.ShowError(e.Error);
            else
            {
                string _DisplayMsg = string.Empty;

                Dictionary<string, string> _Dict = e.Result;
                if (_Dict != null && _Dict.Count > 0)
                {
                    if (_Dict.Count == 1 && _Dict.ContainsKey("Error"))
                    {
                        _DisplayMsg = _Dict["Error"];
                        _OtpWindow.Hide();
                    }
                    else
                    {
                        // With no "OTP" key, _Otp stays the empty string set when sending, and any
                        // non-blank entry fails the comparison.
                        if (_Dict.ContainsKey("OTP")) _Otp = _Dict["OTP"];
                        if (_Dict.ContainsKey("Mobile")) _DisplayMsg = _Dict["Mobile"] + Environment.NewLine;
                        if (_Dict.ContainsKey("Email")) _DisplayMsg += _Dict["Email"] + Environment.NewLine;

                        DisableOtpOptions(false);
                        _lytItmOtp.Visibility = Visibility.Visible;
                        // Changing the caption moves _ButtonSave_Click into its verify-and-upload
                        // branch on the next click.
                        _ButtonSave.Content = "Save";
                    }

                    if (!string.IsNullOrWhiteSpace(_DisplayMsg))
                        MyMessageHelper.ShowMessage(_DisplayMsg);
                }
            }
        }

        /// <summary>
        /// Final step of a save: the returned list replaces the grid contents and the save-status
        /// column is shown.
        /// </summary>
        void _DayToDayProxy_SetIpvDetailsCompleted(object sender, SetIpvDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            _DayToDayProxy.SetIpvDetailsCompleted -= _DayToDayProxy_SetIpvDetailsCompleted;
            List<modIpvDetails> lstIpvDetails = grdIpvDetails.ItemsSource as List<modIpvDetails>;
            // When either DeCompressor call returns false, the grid keeps its current rows and the
            // status column stays hidden.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<modIpvDetails>>(e.Result, out lstIpvDetails, true))
            {
                grdIpvDetails.ItemsSource = lstIpvDetails;
                this.colAction.Visible = true;
            }
        }

        /// <summary>
        /// Reads the first result entry as a boolean save permission; an empty or null result
        /// leaves Save disabled.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // Convert.ToBoolean accepts "True" or "False" text in any case; other text throws
                // inside this callback.
                _IsSaveAllowed = Convert.ToBoolean(e.Result[0]);
                this.btnBasic.EnableButton(ButtonType.Save, _IsSaveAllowed);
            }
        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Title shown for this screen by the host.
        /// </summary>
        public string GetTitle()
        {
            return "In-Personal Verification Details";
        }

        /// <summary>
        /// The From date receives focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtFromDate; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Unhooks every handler this control attached, aborts the service clients, closes its own
        /// windows and clears and nulls the grids, viewers and layout groups. After this the named
        /// elements are null, so the control cannot be used again.
        /// </summary>
        public void Dispose()
        {

            // Aborting a proxy ends its open calls; the completed handlers were removed just
            // before, so no callback runs after this point.
            if (_AddonProxy != null)
            {
                _AddonProxy.SendOTPCompleted -= _AddonProxy_SendOTPCompleted;
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            if (_DayToDayProxy != null)
            {
                _DayToDayProxy.GetIpvDetailsCompleted -= _DayToDayProxy_GetIpvDetailsCompleted;
                _DayToDayProxy.GetIpvDocumentDetailsCompleted -= _DayToDayProxy_GetIpvDocumentDetailsCompleted;
                _DayToDayProxy.SetIpvDetailsCompleted -= _DayToDayProxy_SetIpvDetailsCompleted;
                _DayToDayProxy.Abort();
                _DayToDayProxy = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy.Abort();
                _AddonProxy = null;
            }

            this.Loaded -= frmIpvDetails_Loaded;
            vwIpvDetails.CellValueChanged -= vwIpvDetails_CellValueChanged;
            vwIpvDetails.RowDoubleClick -= vwIpvDetails_RowDoubleClick;

            cboDocDtsls.SelectedIndexChanged -= cboDocDtsls_SelectedIndexChanged;
            pdfViewer.MouseDoubleClick -= pdfViewer_MouseDoubleClick;

            // The Uploader handlers are removed before Dispose, so a late upload event cannot
            // reach the save call.
            if (this.objUploader != null)
            {
                objUploader.UploadError -= objUploader_UploadError;
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                this.objUploader.Dispose();
            }

            this.objUploader = null;

            // Clears the grid that SearchBox last generated columns for, then drops the helper.
            if (_GridColumnGenerate != null)
            {
                _GridColumnGenerate.GridControl.Columns.Clear();
                _GridColumnGenerate.GridControl.ItemsSource = null;
                _GridColumnGenerate.DataContext = null;
            }
            _GridColumnGenerate = null;

            // Summaries, items and columns are cleared before the fields are nulled, so the grid
            // keeps no rows after disposal.
            if (grdIpvDetails != null)
            {
                grdIpvDetails.DataContext = null;
                grdIpvDetails.TotalSummary.Clear();
                grdIpvDetails.GroupSummary.Clear();
                grdIpvDetails.ItemsSource = null;
                grdIpvDetails.Columns.Clear();
            }
            vwIpvDetails = null;
            grdIpvDetails = null;

            if (grdQuestions != null)
            {
                grdQuestions.DataContext = null;
                grdQuestions.TotalSummary.Clear();
                grdQuestions.GroupSummary.Clear();
                grdQuestions.ItemsSource = null;
                grdQuestions.Columns.Clear();
            }
            vwQuestions = null;
            grdQuestions = null;

            if (_PDFClientDoc != null) _PDFClientDoc.DocumentSource = null;
            _PDFClientDoc = null;

            if (pdfViewer != null) pdfViewer.DocumentSource = null;
            pdfViewer = null;

            if (_ImgClientDoc != null) _ImgClientDoc.Source = null;
            _ImgClientDoc = null;

            if (imgClientPhoto != null) imgClientPhoto.ImageSource = null;
            imgClientPhoto = null;

            if (_ImgKycDoc != null) _ImgKycDoc.Source = null;
            _ImgKycDoc = null;

            if (cboVerfyStatus != null)
            {
                cboVerfyStatus.ItemTemplate = null;
                cboVerfyStatus.StyleSettings = null;
                cboVerfyStatus.DataContext = null;
                cboVerfyStatus.ItemsSource = null;
                cboVerfyStatus.DisplayMember = null;
                cboVerfyStatus.ValueMember = null;
            }
            if (cboDocDtsls != null)
            {
                cboDocDtsls.ItemTemplate = null;
                cboDocDtsls.StyleSettings = null;
                cboDocDtsls.DataContext = null;
                cboDocDtsls.ItemsSource = null;
                cboDocDtsls.DisplayMember = null;
                cboDocDtsls.ValueMember = null;
            }

            // The KYC window is disposed without Close, after its hide-on-close handler is
            // removed.
            if (_KycDocWindow != null)
            {
                _KycDocWindow.Closing -= _KycDocWindow_Closing;
                _KycDocWindow.Content = null;
                _KycDocWindow.Dispose();
            }

            // The cancel-close handler comes off before Close, so this Close really closes the
            // dialog.
            if (_OtpWindow != null)
            {
                _ButtonSave.Click -= _ButtonSave_Click;
                _OtpWindow.Closing -= _OtpWindow_Closing;
                _OtpWindow.Content = null;
                _OtpWindow.Close();
                _OtpWindow.Dispose();
            }

            // Layout items lose their label and content before they are nulled, which detaches the
            // radio buttons and OTP field from them.
            if (_lytItmMobile != null)
            {
                _lytItmMobile.Label = null;
                _lytItmMobile.Content = null;
            }
            _lytItmMobile = null;
            if (_lytItmEmail != null)
            {
                _lytItmEmail.Label = null;
                _lytItmEmail.Content = null;
            }
            _lytItmEmail = null;
            if (_lytItmBoth != null)
            {
                _lytItmBoth.Label = null;
                _lytItmBoth.Content = null;
            }
            _lytItmBoth = null;
            if (_lytItmOtp != null)
            {
                _lytItmOtp.Label = null;
                _lytItmOtp.Content = null;
            }
            _lytItmOtp = null;

            _rdoMobile = null;
            _rdoEmail = null;
            _rdoBoth = null;

            if (_TextOtp != null)
            {
                _TextOtp.Text = null;
                _TextOtp.Mask = null;
            }
            _TextOtp = null;

            this.lytSlctCrtraMain.Children.Clear();
            this.lytSlctCrtraMain.Header = null;
            this.lytSlctCrtraMain = null;

            if (lstShortcutInfo != null)
            {
                lstShortcutInfo.Clear();
                lstShortcutInfo = null;
            }

            // The document caches are cleared through their properties.
            KycDocSource = null;
            ClientDocSource = null;
            ClientDocImageSource = null;

            this.cboVerfyStatus = null;
            this.dtFromDate = null;
            this.dtToDate = null;

            if (this.lytSlctCrtraMain != null)
            {
                this.lytSlctCrtraMain.Children.Clear();
                this.lytSlctCrtraMain.Header = null;
                this.lytSlctCrtraMain = null;
            }

            // Each named layout group is emptied and nulled, ending with LayoutRoot, so nothing
            // should touch these fields after Dispose.
            this.lytSlctCrtra.Children.Clear();
            this.lytSlctCrtra.Header = null;
            this.lytSlctCrtra = null;

            this.lytIvpDtls.Children.Clear();
            this.lytIvpDtls.Header = null;
            this.lytIvpDtls = null;

            this.lytMainIvpDtls.Children.Clear();
            this.lytMainIvpDtls.Header = null;
            this.lytMainIvpDtls = null;

            this.lytGrpVideo.Children.Clear();
            this.lytGrpVideo.Header = null;
            this.lytGrpVideo = null;

            if (_ClientPdfContainer != null)
            {
                _ClientPdfContainer.Children.Clear();
                _ClientPdfContainer.Header = null;
            }
            _ClientPdfContainer = null;

            if (_ClientImageContainer != null)
            {
                _ClientImageContainer.Children.Clear();
                _ClientImageContainer.Header = null;
            }
            _ClientImageContainer = null;

            this.LayoutRoot.DataContext = null;
            this.LayoutRoot.Children.Clear();
            this.LayoutRoot = null;
        }
        #endregion


    }



}
