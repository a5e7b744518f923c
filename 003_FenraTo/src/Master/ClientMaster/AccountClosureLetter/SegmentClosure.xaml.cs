/*
 * Builds client closure confirmation letters, or generates and mails client account passwords,
 * depending on the option string given to the constructor. The constructor fills the output and
 * exchange combos, asks the role service whether Send is allowed, and binds the Ok, Info and SMS
 * actions to OkClick, InfoClick and SendsmsClick. OkClick copies the selection controls into
 * fields and starts one asynchronous service call. Its Completed handler decompresses the rows
 * into _lstSegmentClosure and branches on the output combo text to print, preview, export PDFs
 * through a duplex progress service, or open the mail-merge editor. The client search window, the
 * letter template stream and the downloaded rows are shared by the search, mail-merge and SMS
 * paths, and Dispose aborts the proxies and drops every reference.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.IO;
using System.ServiceModel;
using System.ComponentModel;
using System.Windows.Input;
using System.Collections.Generic;
using System.Collections;
using System.Windows.Media;
using System.Diagnostics;

using DevExpress.Data.Filtering;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraRichEdit;

using AppControls;
using Model;
using Serialization;


using DevExpress.XtraReports.UI;

using FenraTo.CustomControl;
using DevExpress.XtraPrinting;
using DevExpress.XtraRichEdit.API.Native;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master.ClientMaster.AccountClosureLetter
{
  public partial class SegmentClosure  : AppControls.BaseControl, IBaseControl
  {
      #region Declaration
      /// <summary>
      /// Service proxies. Most are created fresh right before the call that uses them, and the
      /// Completed handler is attached to that new instance. CheckRole reuses mOptionHistory when
      /// one already exists. Dispose aborts whichever instances are still held.
      /// </summary>
      MasterProxy.MasterServiceClient mClient = null;
      QueryDataProxy.QuanevoDataServiceClient qobj = null;
      ReportDataProxy.MyServiceClient mReport = null;
      ReportProgressDuplexProxy.ReportProgressServiceClient mDuplex = null;
      AddonProxy.AddonServiceClient mOptionHistory = null;

      /// <summary>
      /// The running application object; CheckRole takes the service endpoint URL from its
      /// Current_Url.
      /// </summary>
      App app = (App)Application.Current;

      /// <summary>
      /// Set by btnClientCode_Click from the Name of the clicked element's DataContext.
      /// </summary>
      string SearchButtonName = string.Empty;
      /// <summary>
      /// Letter filter picked by a radio button in the search window. "All" keeps every client,
      /// "0-9" keeps names that do not start with A–Z, and any other text is used as a name prefix.
      /// </summary>
      string Filter = string.Empty;

      /// <summary>
      /// FileName holds the zip name returned by the first server call and is passed on to the
      /// second call. cFileName copies the file name text box when the run starts.
      /// </summary>
      string FileName = string.Empty;
      string cFileName = string.Empty;
      /// <summary>
      /// Replaced by a fresh instance in DefaultSettings, which is the one that gets the
      /// RadioButtonChecked and SearchDone subscriptions.
      /// </summary>
      LDSearchWindow frmSearch = new LDSearchWindow();

      SearchBox generateCol = new SearchBox();
      LDSendSMS gcSMS = null;
      /// <summary>
      /// Rows downloaded by the last OkClick. The SMS list, the mail-merge data source, GetDetails
      /// and the email status grid all read this list. Every successful Completed handler replaces
      /// it through DeCompressor.Execute's out parameter.
      /// </summary>
      List<ModSegmentClosure> _lstSegmentClosure = new List<ModSegmentClosure>();

      /// <summary>
      /// Selection parameters. OkClick fills these from the controls before each service call and
      /// passes them as arguments.
      /// </summary>
      private DateTime ldStartClosedt;
      private DateTime ldEndClosedt;
      private string lcStartClient = string.Empty;
      private string lcEndClient = string.Empty;
      private string lcClientFilter = string.Empty;
      /// <summary>
      /// Tracks the date-filter checkbox: 1 when checked, 0 when unchecked. The constructor starts
      /// it at 0.
      /// </summary>
      private int lntimeSelection = 1;
      /// <summary>
      /// 1 means all accounts and 0 means a client selection. OkClick sends it as the first service
      /// argument.
      /// </summary>
      private int lnEntireclient = 1;
      private string lcExchfilter = string.Empty;
      private string lcSegmentfilter = string.Empty;
      /// <summary>
      /// True only for the options "brAccountClo1898" and "brAccountClo1900". Sent to
      /// GetSegmentClosureListAsync.
      /// </summary>
      private Boolean lbAcclosure;
      /// <summary>
      /// Special message captured at the moment the closure list arrives. It is forwarded to the
      /// DOS file and PDF document calls.
      /// </summary>
      private string lcSpecialMsg = string.Empty;
      /// <summary>
      /// Bytes of the letter template, loaded from the server or restored from a saved layout. It
      /// stays null until one of those happens, and GetSelectedRichEditControl checks for null to
      /// decide whether to fetch the template.
      /// </summary>
      private MemoryStream streamLetter = null;
      private object dsLetter = null;
      /// <summary>
      /// Mail-merge record index. biMailMergeDataRecord_ItemClick saves it and richLetter_Loaded
      /// applies it again after a reload.
      /// </summary>
      private int activeRecord = 0;

      private DownloadEngine DownloadEngine = null;

      SearchBox grdColumnGenerate = null;
      /// <summary>
      /// Password flags set by the check boxes: lnResetPwd by chkResetPwd and lnCliCodeasPwd by
      /// chkPwd. Both are 1 when checked and 0 when unchecked.
      /// </summary>
      private int lnResetPwd;
      private int lnCliCodeasPwd;
      private string lcCliCodeSel;

      private string OptionName = string.Empty;
      /// <summary>
      /// Character-class flags (0 or 1) and the password length, computed in OkClick for the
      /// password options only.
      /// </summary>
      private int lnUpper = 0;
      private int lnLower = 0;
      private int lnNumeric = 0;
      private int lnSpecChar = 0;
      private int lnpwdlength = 0;

      /// <summary>
      /// Pipe-separated column specifications for SearchBox.Generate. Entry i of each string
      /// describes column i, so all the strings of one layout must hold the same number of entries
      /// in the same order.
      /// </summary>
      private string lcFieldHeader = string.Empty;
      private string lcFieldName = string.Empty;
      private string lcColumnWidth = string.Empty;
      private string lcDataType = string.Empty;
      private string lcColumnVisible = string.Empty;
      private string lcColumnSummary = string.Empty;
      private string lcMailBody = string.Empty;
      private MemoryStream mStream = null;
      /// <summary>
      /// One status row per client for the PDF and mail progress grid. All rows start as "Pending".
      /// </summary>
      private List<EmailLogGrid> lstEmailLogGrid = null;
      private List<getClientlisttable> _listClientList = null;

      List<tbllds> lstShortcutInfo = new List<tbllds>();
      List<getClientlisttable> loSelectedList = null;
      /// <summary>
      /// A list with one element, the current letter saved as Doc bytes, handed to
      /// SaveLetterLayout.
      /// </summary>
      private List<byte[]> mListLetter = null;
      private List<getExchangemaster> _listExchanges = null;
      private List<ModSegmentClosure> query = null;
      private List<ModSegmentClosure> products = null;
      private List<SMSSEND> _lcSortedList = null;
      private List<getClientlisttable> _listClients = null;
      private List<ListContainer> _listContainer = new List<ListContainer>();
      private List<ReportStatus> _ReportStatus = null;
      private List<Model.tblld> Ecode = null;
      private List<Model.tblld> Ecode1 = null;
      /// <summary>
      /// The row picked in the range search. Its OOWNCODE fills either the From box or the To box.
      /// </summary>
      private getClientlisttable loRange = null;
      private DevExpress.Xpf.RichEdit.RichEditControlProvider richEditControlProvider = null;

      /// <summary>
      /// Document servers used to merge a single client's rows into a nested document during field
      /// calculation.
      /// </summary>
      DevExpress.XtraRichEdit.RichEditDocumentServer result1 = null;
      DevExpress.XtraRichEdit.RichEditDocumentServer result = null;
      SaveFileDialog fileDialog = null;
      private RichEditMailMergeOptions options = null;
      RadioButton ctrl = null;
      RadioButton ctrl1 = null;
      /// <summary>
      /// Refers to the same list as lstEmailLogGrid, so the progress handler updates the very rows
      /// shown in the status grid.
      /// </summary>
      private List<EmailLogGrid> mlist { get; set; }
      //Used to known the state of the radio button select
      private bool IsRangeFromSelected { get; set; }

      #endregion

      #region Constructor

      /// <summary>
      /// The RichEditControl that most recently raised Loaded.
      /// </summary>
      RichEditControl rich = null;
      /// <summary>
      /// The option string decides the tab header, the output choices, the role key and the visible
      /// panels. OptionName must be set before FillCombo, CheckRole, ShortCutBind and crudCall,
      /// because each of them branches on it. InitializeComponent has to run before anything
      /// touches Resources or the named controls.
      /// </summary>
      public SegmentClosure(string OptionType)
      {
          // The same three texts are returned by GetTitle for the same option strings.
          if (OptionType == "brClientMast1451")
              TabHeader = "Client Account Password Generator";
          else if (OptionType == "brClientMast2415")
              TabHeader = "Client Account Send Email";
          else
          TabHeader = "Client Closure Confirmation Letter";
          InitializeComponent();
          // Provider declared in the XAML resources. dataTabCtrl_SelectionChanged does nothing
          // while this is still null.
          richEditControlProvider = (DevExpress.Xpf.RichEdit.RichEditControlProvider)Resources["richEditControlProvider"];
          OptionName = OptionType;
          _CurrActionControl = navCrud;
          FillExchange();
          FillCombo();
          CheckRole();
          // Formatting now as dd/MM/yyyy and parsing it back drops the time of day. For example, a
          // current time of 14:30 gives 00:00 of the same day in both date editors.
          dtStartCreationDate.EditValue = DateTime.ParseExact(System.DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
          dtEndCreationDate.EditValue = DateTime.ParseExact(System.DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
          ShortCutBind();
          // Defaults: all accounts selected and the date filter off.
          lnEntireclient = 1;
          lntimeSelection = 0;
          ccboSegment.SelectedIndex = 0;

          // Index 1 is "File" in the closure and password-mailer lists. For brClientMast2415 the
          // block below moves the selection back to 0, which is "Send mail".
          ccboOutput.SelectedIndex = 1;

          // DefaultSettings runs after crudCall and assigns navCrud.OkFunc a second time. It also
          // replaces frmSearch with a wired instance.
          crudCall();
          DefaultSettings();
          // The closure-of-accounts option hides the exchange and segment layout.
          if (OptionName == "brAccountClo1900")
          {
              lyExSeg.Visibility = Visibility.Collapsed;
          }
          // Both password options show the generator group and hide the exchange, message,
          // segment, mail-merge and export areas. They default the file name to "PDMAILER", and
          // brClientMast2415 changes it to "EMAILER".
          if (OptionName == "brClientMast1451" || OptionName == "brClientMast2415")
          {
              lgpassgenerator.Visibility = Visibility.Visible;
              lyExSeg.Visibility = Visibility.Collapsed;
              spmsg.Visibility = Visibility.Collapsed;
              lgsegcrud.Visibility = Visibility.Collapsed;
              ctxtFileName.Text = "PDMAILER";
              FillSelection();
              TabMailMerge.Visibility = Visibility.Collapsed;
              tabExport.Visibility = Visibility.Collapsed;
              if (OptionName == "brClientMast2415")
              {
                  ctxtFileName.Text = "EMAILER";
                  ccboOutput.SelectedIndex = 0;
                  txtmsg.Visibility = Visibility.Visible;
              }
          }
          // Posting the focus call through the Dispatcher runs it after the work already queued on
          // the UI thread, so the combo can take focus once layout has finished.
          ccboOutput.Dispatcher.BeginInvoke(() =>
          {
              ccboOutput.Focus();
          });
      }
      #endregion

      #region Method

      #region Events

      #region SMSSEND
      /// <summary>
      /// Runs when the history entry logged by SendsmsClick is saved. The rows must already have
      /// been downloaded by OkClick; otherwise the user is asked to refresh. The SMS dialog lists
      /// only rows with a mobile number, CSENDSMS "Y" and a message text, sorted by client name and
      /// all preselected. Example: three rows where one has an empty mobile give two SMS lines.
      /// </summary>
      private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
      {
          // Detaching right away means this handler runs once for the call that attached it.
          mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
          if (_lstSegmentClosure.Count > 0)
          {
              gcSMS = new LDSendSMS();
              gcSMS.Width = 1060;
              gcSMS.Height = 600;
              gcSMS.nReportCode = 1;
              gcSMS.IsSizable = true;
              gcSMS.btnSrchCnfm.IsEnabled = true;
              gcSMS.btnSrchCncl.IsEnabled = true;

              gcSMS.btnSrchCnfm.IsChecked = false;
              // The loading panel stays on while the list is built and is turned off before the
              // dialog opens.
              gcSMS.GridControl.ShowLoadingPanel = true;

              _lcSortedList = (from a in _lstSegmentClosure
                               where a.CMOBILE1!="" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != ""
                               orderby a.CCLIENTNAME
                               select new SMSSEND
                               {
                                   CCLIENTCODE = a.CCLIENTCODE,
                                   CCLIENTNAME = a.CCLIENTNAME,
                                   CMOBILE = a.CMOBILE1,
                                   CMESSAGE = a.CSMSMESSAGE,
                                   NSelect = true
                               }).ToList();
              if (_lcSortedList == null)
                  MessageHelper.Show("No Data Found ", "MessageBox");
              else
                  gcSMS.GridControl.ItemsSource = _lcSortedList;

              gcSMS.GridControl.ShowLoadingPanel = false;
              gcSMS.ShowDialog();
          }
          else
              MessageHelper.Show("Data has not been Downloaded." +
                  "Please Click Refresh Button to Download the Data");
      }

      /// <summary>
      /// Handles the closure list requested by OkClick. The list is used only when both the error
      /// check and the decompression succeed. Example routing: "Printer" starts a second server
      /// call, "Mail Merge" opens the editor tab, "PDF" starts the duplex PDF export with
      /// per-client progress, and "Entire PDF" starts the export without a progress grid.
      /// </summary>
      private void mReport_GetSegmentClosureListCompleted(object sender, ReportDataProxy.GetSegmentClosureListCompletedEventArgs e)
      {
          IsLoading = false;
          mReport.GetSegmentClosureListCompleted -= mReport_GetSegmentClosureListCompleted;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ModSegmentClosure>>(e.Result, out _lstSegmentClosure))
          {
              // The file name and zip name are captured here, because the follow-up calls below
              // and the report preview need them.
              cFileName = ctxtFileName.Text;
              FileName = e.Result.ZipName;
              // An empty special message is stored as a single space in every row.
              _lstSegmentClosure.ForEach(p => p.CSPECIALMESSAGE = string.IsNullOrEmpty(ctxtSpecialMsg.Text) ? " " : ctxtSpecialMsg.Text);
              lcSpecialMsg = ctxtSpecialMsg.Text;
              if (_lstSegmentClosure != null && _lstSegmentClosure.Count > 0)
              {
                  // These four outputs ask the server for a print file.
                  // mReport_SegmentClosureDosFileCompleted then previews it or sends it to print
                  // or file.
                  if (ccboOutput.Text == "Window Preview" || ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "File" || ccboOutput.Text == "Printer")
                  {
                      mReport = ServiceFactory.CreateMyReportsClient();
                      mReport.SegmentClosureDosFileCompleted += new EventHandler<ReportDataProxy.SegmentClosureDosFileCompletedEventArgs>(mReport_SegmentClosureDosFileCompleted);
                      // spnNosCopy.Text goes through Convert.ToInt32, so non-numeric text throws
                      // FormatException here.
                      mReport.SegmentClosureDosFileAsync(FileName, cFileName, Convert.ToInt32(spnNosCopy.Text), ccboOutput.Text, CurrentCompany.Telnofen, Convert.ToString(CurrentCompany.CRUNDATE), Convert.ToString(CurrentCompany.CRUNTIME), lcSpecialMsg, null);
                  }
                  else if (ccboOutput.Text == "Mail Merge")
                  {
                      tabControl.SelectedIndex = 1;
                      dataTabCtrl.SelectedIndex = 0;
                  }
                  else if (ccboOutput.Text == "PDF" || OptionName == "brAccountClo1900" && ccboOutput.Text == "Send Mail")
                  {
                      // The status grid is seeded with one "Pending" row per client before the
                      // export starts. Progress events then overwrite each row's status, file name
                      // and location.
                      DuplexExpStatus.IntializeValue();
                      lstEmailLogGrid = new List<EmailLogGrid>();
                      _lstSegmentClosure.ForEach(X =>
                      {
                          lstEmailLogGrid.Add(new EmailLogGrid()
                          {
                              CCLIENTCODE = X.CCLIENTCODE,
                              CCLIENTNAME = X.CCLIENTNAME,
                              CSENDSTATUS = "Pending",
                              CBRANCHCODE = X.CBRCODE
                          });
                      });
                      mlist = lstEmailLogGrid;
                      DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
                      IsLoading = true;
                      mDuplex = ServiceFactory.CreateReportProgressServiceClient();
                      mDuplex.getDocumentForAccClosingCompleted += new EventHandler<ReportProgressDuplexProxy.getDocumentForAccClosingCompletedEventArgs>(mDuplex_getDocumentForAccClosingCompleted);
                      mDuplex.getDocumentForAccClosingAsync(FileName, this.ccboOutput.Text, lcSpecialMsg);
                      // The progress event is static on ServiceFactory. This handler is detached
                      // only when DuplexExpStatus raises PDFCompleted.
                      ServiceFactory.PdfGeneratedCountReceived += mDuplex_PdfGeneratedCountReceived;
                      DuplexExpStatus.PDFCompleted += (s1, e1) =>
                      {
                          ServiceFactory.PdfGeneratedCountReceived -= mDuplex_PdfGeneratedCountReceived;
                      };
                      // Tab 2 shows the export status grid.
                      tabControl.SelectedIndex = 2;
                  }
                  else if (ccboOutput.Text == "Entire PDF")
                  {
                      // Entire PDF skips the status grid and the progress subscription. Completion
                      // goes straight to the save prompt.
                      IsLoading = true;
                      mDuplex = ServiceFactory.CreateReportProgressServiceClient();
                      mDuplex.getDocumentForAccClosingCompleted += new EventHandler<ReportProgressDuplexProxy.getDocumentForAccClosingCompletedEventArgs>(mDuplex_getDocumentForAccClosingCompleted);
                      mDuplex.getDocumentForAccClosingAsync(FileName, this.ccboOutput.Text, lcSpecialMsg);
                  }
              }
              else
                  MessageHelper.Show("Details does not exist", "Message");
          }
      }

      /// <summary>
      /// Runs when the duplex export finishes. For "Send Mail" it only stops the loading state. For
      /// every other output the user confirms, chooses a save location and DownloadEngine fetches
      /// the zip, so the loading panel stays up until DownloadEngine_DownloadFileCompleted.
      /// </summary>
      void mDuplex_getDocumentForAccClosingCompleted(object sender, ReportProgressDuplexProxy.getDocumentForAccClosingCompletedEventArgs e)
      {
          mDuplex.getDocumentForAccClosingCompleted -= new EventHandler<ReportProgressDuplexProxy.getDocumentForAccClosingCompletedEventArgs>(mDuplex_getDocumentForAccClosingCompleted);
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
          {
              if (ccboOutput.Text == "Send Mail")
              {
                  IsLoading = false;
              }
              else
              {
                  ErrorWindow.Result objResult = MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                  if (objResult == ErrorWindow.Result.Ok)
                  {
                      try
                      {
                          string fileName = e.Result;

                          //To Compress and download the file
                          this.DownloadEngine = new DownloadEngine();
                          this.DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                          // The server result is a base name; ".zip" is appended. For example, a
                          // result of "CLOSURE01" is offered as "CLOSURE01.zip".
                          string saveFile = e.Result + ".zip";

                          fileDialog = new SaveFileDialog();

                          fileDialog.DefaultFileName = saveFile;
                          // true means the user chose a file, and false means they cancelled,
                          // which only clears the loading state. A null result leaves the state
                          // untouched.
                          Nullable<bool> result1 = fileDialog.ShowDialog();
                          if (result1 == true)
                          {
                              // The engine is given the already opened target stream and the
                              // dialog before the download starts writing.
                              this.DownloadEngine.fileStream = fileDialog.OpenFile();
                              this.DownloadEngine.fileDialog = fileDialog;
                              this.DownloadEngine.DownloadReportFile(saveFile, fileDialog.FileName);
                              StartLoadingPanel("Downloading Files..");
                          }
                          else if (result1 == false)
                          {
                              IsLoading = false;
                          }
                      }
                      catch (Exception ex)
                      {
                          IsLoading = false;
                          MessageHelper.Show(ex.Message, "Error");
                      }
                  }
                  else
                      IsLoading = false;
              }
          }
      }
      /// <summary>
      /// Clears the loading state left up by the save path. Answering Yes opens the downloaded zip
      /// through DeCompressor.UnZipFileOpen.
      /// </summary>
      private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
      {
          IsLoading = false;
          ErrorWindow.Result objResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YesNo);
          if (objResult == ErrorWindow.Result.Yes)
              DeCompressor.UnZipFileOpen(DownloadFile);
      }


      /// <summary>
      /// Progress callback from the duplex export. It deserializes a ReportStatus list and copies
      /// each status onto the mlist rows whose trimmed client code matches, so " C001" matches
      /// "C001 ". It refreshes the status grid once per status item. Exceptions are written to the
      /// error log and are not shown.
      /// </summary>
      void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
      {
          try
          {
              var apcnt = e.ReportStatusn;
              _ReportStatus = (List<ReportStatus>)Server.Deserialize(apcnt.ClientDetails);
              string sucess = "PDF File Generation Completed";
              // Dispose sets ccboOutput to null, so this check keeps a late static event from
              // dereferencing it.
              if (ccboOutput != null && ccboOutput.Text == "Send Mail")
              {
                  sucess = "Send Mail Successfully";
              }
              foreach (var item in _ReportStatus)
              {
                  //Status, Remarks, Filenames
                  mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                                            {
                                                Z.CSENDSTATUS = item.Status;
                                                Z.ErrorDescription = item.ErrorDescription;
                                                Z.FILENAME = item.FileName;
                                                Z.FILELOCATION = item.FileLocation;
                                                Z.TRDATE = item.TRDATE;
                                            }
                                            );
                  DuplexExpStatus.StatusUpdate(mlist, item.Status, sucess);
              }
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Receives the letter template as Doc bytes. The bytes are kept in streamLetter so later
      /// merges can rewind and reload them. masterRichEditControl_Loaded is attached before
      /// LoadDocument, and then the mail-merge letter tab is selected.
      /// </summary>
      private void mClient_getSegmentClosureDocumentCompleted(object sender, MasterProxy.getSegmentClosureDocumentCompletedEventArgs e)
      {
          IsLoading = false;
          mClient.getSegmentClosureDocumentCompleted -= mClient_getSegmentClosureDocumentCompleted;
          byte[] crystalData = null;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<byte[]>(e.Result, out crystalData))
          {
              byte[] byteArray = crystalData;
              streamLetter = new MemoryStream(byteArray);
              richLetter.Loaded += new RoutedEventHandler(masterRichEditControl_Loaded);
              richLetter.LoadDocument(streamLetter, DevExpress.XtraRichEdit.DocumentFormat.Doc);
              tabControl.SelectedIndex = 1;
              dataTabCtrl.SelectedIndex = 0;
          }
      }
      #endregion

      #region Export
      /// <summary>
      /// Fills the exchange combo from the first container returned by the brokerage query. CODE is
      /// both the value and the display text, and the first exchange is preselected.
      /// </summary>
      private void qobj_getBrokergeDetailsCompleted(object sender, QueryDataProxy.getBrokergeDetailsCompletedEventArgs e)
      {
          _listContainer = new List<ListContainer>();
          qobj.getBrokergeDetailsCompleted -= qobj_getBrokergeDetailsCompleted;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listContainer))
          {
              _listExchanges = DeCompressor.Execute<List<getExchangemaster>>(_listContainer[0].ListItem);
              if (_listExchanges.Count > 0)
              {
                  ccboExchange.ItemsSource = _listExchanges;
                  ccboExchange.ValueMember = "CODE";
                  ccboExchange.DisplayMember = "CODE";
                  ccboExchange.SelectedIndex = 0;
                  ccboExchange.Text = _listExchanges.FirstOrDefault().CODE.ToString();
              }
          }
      }
      #endregion

      /// <summary>
      /// Finishes the closure print file. "Window Preview" unzips the XML and opens
      /// SegmentClosureRPT, passing the zip name without ".zip", so "LTR.zip" becomes "LTR". The
      /// other three outputs go to PrintFactory.
      /// </summary>
      void mReport_SegmentClosureDosFileCompleted(object sender, ReportDataProxy.SegmentClosureDosFileCompletedEventArgs e)
      {
          if (ccboOutput.Text == "Window Preview")
          {
              DeCompressor.UnZipFile(e.Result, ".xml", false);
              SolvoRa.Report.Report.Master.ClientMaster.AccountClosureLetter.SegmentClosureRPT rpt = new SolvoRa.Report.Report.Master.ClientMaster.AccountClosureLetter.SegmentClosureRPT();
              rpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
              rpt.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
              rpt.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
              rpt.Parameters["lcSpecialMsg"].Value = ctxtSpecialMsg.Text;
              new ReportModel(rpt, this);
          }
          else if (ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "File" || ccboOutput.Text == "Printer")
          {
              // PrintFactory mode: 2 for File, 1 for Printer, and 4 for anything else that reaches
              // here, which is Dos Preview.
              int lcOption = ccboOutput.Text == "File" ? 2 : ccboOutput.Text == "Printer" ? 1 : 4;
              PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOption);
          }
      }

      /// <summary>
      /// Fills the search window with clients closed within the chosen date range. It rebuilds the
      /// grid columns and then narrows the list by the letter filter picked in the window.
      /// </summary>
      void mClient_getClientClosingListCompleted(object sender, MasterProxy.getClientClosingListCompletedEventArgs e)
      {
          frmSearch.GridControl.ShowLoadingPanel = false;
          IsLoading = false;
          _listClientList = new List<getClientlisttable>();
          mClient.getClientClosingListCompleted -= mClient_getClientClosingListCompleted;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out _listClientList))
          {
              frmSearch.Columns.Clear();

              if (_listClientList.Count > 0)
              {
                  GridColumnGenerator();

                  IEnumerable<getClientlisttable> lclist = _listClientList.Select(p => p).ToList();
                  // "0-9" keeps names whose first character code lies outside 65–90, the range of
                  // uppercase A–Z. So "9STAR" and "&CO" are kept and "ALPHA" is dropped; a
                  // lowercase start is also kept.
                  if (Filter == "0-9")

                      lclist = _listClientList.Select(p => new { p, i = p.FIBSACCT.Substring(0, 1).ToCharArray().First() })
                                 .Where(a => (int)a.i < 65 || 90 < (int)a.i)
                                 .OrderBy(a => a.p.FIBSACCT)
                                 .Select(a => a.p).ToList();
                  else if (Filter != "All")
                      lclist = _listClientList.Where(p => p.FIBSACCT.StartsWith(Filter)).ToList();
                  // The second OrderBy becomes the primary key. LINQ ordering is stable, so rows
                  // are sorted by OOWNCODE, and rows with equal codes keep their FIBSACCT order.
                  frmSearch.ItemsSource = lclist.OrderBy(p => p.FIBSACCT).OrderBy(p => p.OOWNCODE);
              }
              else
              {
                  // For an empty result the message appears only when _listClients is null, and
                  // the grid is then bound to _listClients.
                  if (_listClients == null)
                  {
                      MessageHelper.Show("No Data Found For Your Selection Criteria.");
                  }
                  frmSearch.ItemsSource = _listClients;
                  frmSearch.GridControl.ShowLoadingPanel = false;
              }
          }
      }

      /// <summary>
      /// Result of "Send PDF" for brClientMast2415. The per-client status rows are shown in the
      /// mail status tab using the three-column layout from createGrid.
      /// </summary>
      void mReport_SendPDFforPWDCompleted(object sender, ReportDataProxy.SendPDFforPWDCompletedEventArgs e)
      {
          IsLoading = false;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ModSegmentClosure>>(e.Result, out _lstSegmentClosure))
          {
              tabmailsend.Visibility = Visibility.Visible;
              createGrid();
              grdmailstatus.ItemsSource = _lstSegmentClosure;
          }
      }

      /// <summary>
      /// Result of the password generation. When rows exist and the output is a print, preview or
      /// "Send mail" choice (lowercase m, as listed for brClientMast2415), a second call builds the
      /// output file with OptionName passed along.
      /// </summary>
      void mReport_GenerateCliPwdCompleted(object sender, FenraTo.ReportDataProxy.GenerateCliPwdCompletedEventArgs e)
      {
          mReport.GenerateCliPwdCompleted -= mReport_GenerateCliPwdCompleted;
          IsLoading = false;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ModSegmentClosure>>(e.Result, out  _lstSegmentClosure))
          {
              cFileName = ctxtFileName.Text;
              FileName = e.Result.ZipName;
              if (_lstSegmentClosure.Count > 0)
              {
                  if (ccboOutput.Text == "Window Preview" || ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "File" || ccboOutput.Text == "Printer" || ccboOutput.Text == "Send mail")
                  {
                      IsLoading = true;
                      mReport = ServiceFactory.CreateMyReportsClient();
                      mReport.GetgeneratePwdDosFileCompleted += new EventHandler<ReportDataProxy.GetgeneratePwdDosFileCompletedEventArgs>(mReport_GetgeneratePwdDosFileCompleted);
                      mReport.GetgeneratePwdDosFileAsync(FileName, cFileName, Convert.ToInt32(spnNosCopy.Text), ccboOutput.Text, CurrentCompany.Telnofen, Convert.ToString(CurrentCompany.CRUNDATE), Convert.ToString(CurrentCompany.CRUNTIME), OptionName, null);
                  }
              }
              else
              {
                  MessageHelper.Show("Details does not exist");
              }
          }
      }

      /// <summary>
      /// Second step of the password flow, routed on the output text. The print outputs go to
      /// PrintFactory with the same 2/1/4 mapping. "Window Preview" opens AccountPassMailerRPT only
      /// for brClientMast1451. "Send mail" and "Send PDF" show the returned rows in the mail status
      /// grid, or clear the grid when decompression fails.
      /// </summary>
      void mReport_GetgeneratePwdDosFileCompleted(object sender, ReportDataProxy.GetgeneratePwdDosFileCompletedEventArgs e)
      {
          IsLoading = false;
          if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && (ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "File" || ccboOutput.Text == "Printer"))
          {
              int lcOption = ccboOutput.Text == "File" ? 2 : ccboOutput.Text == "Printer" ? 1 : 4;
              PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOption);
          }
          else if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && ccboOutput.Text == "Window Preview")
          {
              if (OptionName == "brClientMast1451")
              {
                  DeCompressor.UnZipFile(e.Result, ".xml", false);
                  SolvoRa.Report.Report.Master.ClientMaster.AccountPassMailerRPT rpt = new SolvoRa.Report.Report.Master.ClientMaster.AccountPassMailerRPT();
                  rpt.Parameters["FileName"].Value = e.Result.ZipName.Replace(".zip", "");
                  rpt.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                  new ReportModel(rpt, this);
              }
          }
          else if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && (ccboOutput.Text == "Send mail" || ccboOutput.Text == "Send PDF"))
          {
              if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && DeCompressor.Execute<List<ModSegmentClosure>>(e.Result, out _lstSegmentClosure))
              {
                  // The From and To boxes are cleared before the status grid is shown.
                  txtFrom.Text = "";
                  txtTo.Text = "";
                  tabmailsend.Visibility = Visibility.Visible;
                  createGrid();
                  grdmailstatus.ItemsSource = _lstSegmentClosure;
              }
              else
              {
                  grdmailstatus.ItemsSource = null;
              }
          }
      }
      #endregion

      /// <summary>
      /// Creates the add-on client on first use and points it at the application's current URL.
      /// Then it asks for role details under a key chosen by option: "ACCTPWDMAILER" for
      /// brClientMast1451, "ACCTPWDREINILZ" for brClientMast2415, and an empty key otherwise.
      /// </summary>
      void CheckRole()
      {
          if (mOptionHistory == null)
          {
              mOptionHistory = ServiceFactory.CreateAddonServiceClient();
              System.ServiceModel.EndpointAddress endPointAddress = new System.ServiceModel.EndpointAddress(app.Current_Url);
              mOptionHistory.Endpoint.Address = endPointAddress;
          }
          mOptionHistory.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
          mOptionHistory.GetRolesDetailsAsync(OptionName == "brClientMast1451" ? "ACCTPWDMAILER" : OptionName == "brClientMast2415" ? "ACCTPWDREINILZ" : "", "", "", null);

      }
      /// <summary>
      /// The first element of a non-empty result is converted to bool and enables or disables the
      /// Send button; a value of "True" enables it. An empty or null result leaves the button as it
      /// was.
      /// </summary>
      void mOptionHistory_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
      {
          mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;
          if (e.Error != null)
              MessageHelper.Show(e.Error);
          else if (e.Result != null && e.Result.Count > 0)
              Crud.EnableButton(ButtonType.Send, Convert.ToBoolean(e.Result[0]));
      }


      /// <summary>
      /// Every bound delegate returns true after running its action. The password options also bind
      /// Ok and Info on the Crud action bar, in addition to navCrud.
      /// </summary>
      private void crudCall()
      {
          navCrud.OkFunc = new Func<bool>(() =>
          {
              OkClick();
              return true;
          });
          navCrud.InfoFunc = new Func<bool>(() =>
          {
              InfoClick();
              return true;
          });
          navCrud.SMSFunc = new Func<bool>(() =>
          {
              SendsmsClick();
              return true;
          });
          if (OptionName == "brClientMast1451" || OptionName == "brClientMast2415")
          {
              Crud.OkFunc = new Func<bool>(() =>
              {
                  OkClick();
                  return true;
              });
              Crud.InfoFunc = new Func<bool>(() =>
              {
                  InfoClick();
                  return true;
              });
          }
      }
      /// <summary>
      /// Fills the shortcut help grid. Both options start with Alt + O for Ok, and only the closure
      /// options add Alt + M for Send SMS.
      /// </summary>
      private void ShortCutBind()
      {
          if (OptionName == "brClientMast1451")
          {
              lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "ACCTPWDMAILER" });
          }
          else if (OptionName == "brClientMast2415")
          {
              lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "ACCTPWDREINIL" });
          }
          else
          {
              lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
              lstShortcutInfo.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS",STr4="SENDSMS" });
          }
          ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
      }
      void InfoClick()
      {
          ShowShortcutKeyInfo = true;
      }
      /// <summary>
      /// Starts the brokerage query. The exchange combo is filled later, in
      /// qobj_getBrokergeDetailsCompleted.
      /// </summary>
      private void FillExchange()
      {
          qobj = ServiceFactory.CreateQuanevoDataClient();
          qobj.getBrokergeDetailsCompleted += new EventHandler<QueryDataProxy.getBrokergeDetailsCompletedEventArgs>(qobj_getBrokergeDetailsCompleted);
          qobj.getBrokergeDetailsAsync(null);
      }
      /// <summary>
      /// Output choices per option. Their order matters, because ccboOutput_SelectedIndexChanged
      /// works from positions rather than text. For example, index 1 is "File" in the closure list,
      /// so it enables copies and an editable file name, while index 1 in the brClientMast2415 list
      /// is "Send PDF".
      /// </summary>
      private void FillCombo()
      {
          Ecode = new List<Model.tblld>();
          if (OptionName == "brClientMast1451")
          {
              Ecode.Add(new Model.tblld() { Str1 = "Printer" });
              Ecode.Add(new Model.tblld() { Str1 = "File" });
              Ecode.Add(new Model.tblld() { Str1 = "Dos Preview" });
              Ecode.Add(new Model.tblld() { Str1 = "Window Preview" });
          }
          else if (OptionName == "brClientMast2415")
          {
              Ecode.Add(new Model.tblld() { Str1 = "Send mail" });
              Ecode.Add(new Model.tblld() { Str1 = "Send PDF" });
          }
          else
          {
              Ecode.Add(new Model.tblld() { Str1 = "Printer" });
              Ecode.Add(new Model.tblld() { Str1 = "File" });
              Ecode.Add(new Model.tblld() { Str1 = "Dos Preview" });
              Ecode.Add(new Model.tblld() { Str1 = "Window Preview" });
              Ecode.Add(new Model.tblld() { Str1 = "Mail Merge" });
              Ecode.Add(new Model.tblld() { Str1 = "PDF" });
              Ecode.Add(new Model.tblld() { Str1 = "Entire PDF" });
              if (OptionName == "brAccountClo1900")
                  Ecode.Add(new Model.tblld() { Str1 = "Send Mail" });
          }
          ccboOutput.ValueMember = "Str1";
          ccboOutput.DisplayMember = "Str1";
          // SelectedIndex is set before ItemsSource; the constructor sets the index again
          // afterwards.
          ccboOutput.SelectedIndex = 0;
          ccboOutput.ItemsSource = Ecode;

          ccboOutput.Dispatcher.BeginInvoke(() =>
          {
              ccboOutput.Focus();
          });
      }
      /// <summary>
      /// Replaces the search window instance with a new one wired to the radio button and
      /// search-done handlers. Then it sets which selection controls are enabled to match the
      /// current check boxes.
      /// </summary>
      private void DefaultSettings()
      {
          navCrud.OkFunc = new Func<bool>(() =>
          {
              OkClick();
              return true;
          });

          frmSearch = new LDSearchWindow();
          frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

          frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

          EnabledControls();


          ccboOutput.Dispatcher.BeginInvoke(() =>
          {
              ccboOutput.Focus();
          });
      }
      /// <summary>
      /// Password options only. This fills the character-class and client-code combos. Ecode is
      /// reassigned here, while ccboOutput keeps the list object it was bound to earlier.
      /// </summary>
      private void FillSelection()
      {
          Ecode = new List<Model.tblld>();
          Ecode.Add(new Model.tblld() { Str1 = "Lower Case Alpha Characters" });
          Ecode.Add(new Model.tblld() { Str1 = "Upper Case Alpha Characters" });
          Ecode.Add(new Model.tblld() { Str1 = "Numeric Characters" });
          Ecode.Add(new Model.tblld() { Str1 = "Special Characters" });
          cboSelectionCriteria.ValueMember = "Str1";
          cboSelectionCriteria.DisplayMember = "Str1";
          cboSelectionCriteria.SelectedIndex = 0;
          cboSelectionCriteria.ItemsSource = Ecode;
          Ecode1 = new List<Model.tblld>();
          Ecode1.Add(new Model.tblld() { Str1 = "Terminal Code" });
          Ecode1.Add(new Model.tblld() { Str1 = "BackOffice Code" });
          Ecode1.Add(new Model.tblld() { Str1 = "PAN" });
          ccboCliCode.ValueMember = "Str1";
          ccboCliCode.DisplayMember = "Str1";
          ccboCliCode.SelectedIndex = 0;
          ccboCliCode.ItemsSource = Ecode1;

      }
      /// <summary>
      /// Copies the selection controls into fields and starts one server call. The password options
      /// call SendPDFforPWD or GenerateCliPwd; every other option calls GetSegmentClosureList. The
      /// matching Completed handler clears the loading state that is set here.
      /// </summary>
      private void OkClick()
      {
          IsLoading = true;
          cFileName = ctxtFileName.Text;
          // Alphabetical selection takes the range from the From/To lookup boxes or the UDS code
          // list from ctxtUdsSel. Otherwise the free-text From/To boxes supply the range.
          if (chkEntireAccounts.IsChecked == false)
          {
              lnEntireclient = 0;
              if (chkAlphabeticalSelects.IsChecked == true)
              {
                  if (chkRange.IsChecked == true)
                  {
                      lcStartClient = butNameFrom.Text;
                      lcEndClient = butNameTo.Text;
                  }
                  if (chkUDS.IsChecked == true)
                  {
                      lcClientFilter = ctxtUdsSel.Text;
                  }
              }
              else
              {
                      lcStartClient = txtFrom.Text;
                      lcEndClient = txtTo.Text;
              }
          }
          else
          {
              lnEntireclient = 1;
          }
          ldStartClosedt = dtStartCreationDate.DateTime;
          ldEndClosedt = dtEndCreationDate.DateTime;
          lcExchfilter = ccboExchange.Text;
          lcSegmentfilter = ccboSegment.Text;
          if (OptionName == "brAccountClo1898" || OptionName == "brAccountClo1900")
          {
              lbAcclosure = true;
          }
          else
          {
              lbAcclosure = false;
          }

          // chkPwd picks which client code becomes the password (for example "PAN"). Without it
          // lcCliCodeSel is empty.
          if (OptionName == "brClientMast1451" || OptionName == "brClientMast2415")
          {
              if (chkPwd.IsChecked == true)
              {
                  lcCliCodeSel = ccboCliCode.DisplayText;
              }
              else
              {
                  lcCliCodeSel = string.Empty;
              }
              // Each flag is 1 when its phrase appears anywhere in the combo text. Text holding
              // both "Upper Case Alpha Characters" and "Numeric Characters" gives lnUpper 1 and
              // lnNumeric 1, with the other two at 0.
              lnUpper = cboSelectionCriteria.Text.Contains("Upper Case Alpha Characters") ? 1 : 0;
              lnLower = cboSelectionCriteria.Text.Contains("Lower Case Alpha Characters") ? 1 : 0;
              lnNumeric = cboSelectionCriteria.Text.Contains("Numeric Characters") ? 1 : 0;
              lnSpecChar = cboSelectionCriteria.Text.Contains("Special Characters") ? 1 : 0;
              // Convert.ToInt32 throws FormatException when the key length spinner holds
              // non-numeric text.
              lnpwdlength = Convert.ToInt32(spnKeyLength.Text);
              mReport = ServiceFactory.CreateMyReportsClient();
              if (OptionName == "brClientMast2415" && ccboOutput.Text == "Send PDF")
              {
                  mReport.SendPDFforPWDCompleted += new EventHandler<ReportDataProxy.SendPDFforPWDCompletedEventArgs>(mReport_SendPDFforPWDCompleted);
                  // Convert.ToInt32 on the boxed IsChecked value gives 1 for true and 0 for false
                  // or null. This call also sends the memo text, which GenerateCliPwdAsync does
                  // not take.
                  mReport.SendPDFforPWDAsync(lnEntireclient, lcStartClient, lcEndClient, Convert.ToInt32(chkFilterSelection.IsChecked), ldStartClosedt, ldEndClosedt, lnResetPwd, lnCliCodeasPwd, lcCliCodeSel, lnpwdlength, lnLower, lnNumeric, lnUpper, lnSpecChar, lcClientFilter, Convert.ToString(txtmemo.Text), OptionName, null);
              }
              else
              {
                  mReport.GenerateCliPwdCompleted += new EventHandler<ReportDataProxy.GenerateCliPwdCompletedEventArgs>(mReport_GenerateCliPwdCompleted);
                  mReport.GenerateCliPwdAsync(lnEntireclient, lcStartClient, lcEndClient, Convert.ToInt32(chkFilterSelection.IsChecked), ldStartClosedt, ldEndClosedt, lnResetPwd, lnCliCodeasPwd, lcCliCodeSel, lnpwdlength, lnLower, lnNumeric, lnUpper, lnSpecChar, lcClientFilter, OptionName, null);
              }
          }
          else
          {
              mReport = ServiceFactory.CreateMyReportsClient();
              mReport.GetSegmentClosureListCompleted += new EventHandler<ReportDataProxy.GetSegmentClosureListCompletedEventArgs>(mReport_GetSegmentClosureListCompleted);
              // The closure request sends the output combo's display text so the server knows the
              // chosen output.
              mReport.GetSegmentClosureListAsync(lnEntireclient, lcClientFilter, lcStartClient, lcEndClient, Convert.ToInt32(chkFilterSelection.IsChecked), ldStartClosedt, ldEndClosedt, lcExchfilter, lcSegmentfilter, lbAcclosure, OptionName, ccboOutput.DisplayText, null);
          }   
      }

      /// <summary>
      /// Column layout for the mail status grid: client code, name and status, with no summaries.
      /// </summary>
      public void createGrid()
      {
          try
          {
              grdColumnGenerate = new SearchBox();
              lcFieldHeader = "Client Code|Client Name|Status";
              lcColumnWidth = "90|200|300";
              lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSTATUS";
              lcColumnVisible = "Y|Y|Y";
              lcDataType = "C|C|C";
              lcColumnSummary = "N|N|N";
              grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdmailstatus, "", false);
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }   
      #region SearchControl
      /// <summary>
      /// Carries out the same steps as DefaultSettings: it binds Ok, replaces and wires the search
      /// window, sets enablement and defers focus.
      /// </summary>
      private void Defaultgttings()
      {
          navCrud.OkFunc = new Func<bool>(() =>
          {
              OkClick();
              return true;
          });

          frmSearch = new LDSearchWindow();
          frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

          frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

          EnabledControls();


          ccboOutput.Dispatcher.BeginInvoke(() =>
          {
              ccboOutput.Focus();
          });
      }

      /// <summary>
      /// Merges comma-separated codes into an existing list. Each non-blank piece not already
      /// contained in the old string is appended, and a leading comma is then stripped. For
      /// example, old "A1,B2" and new "B2,C3," give "A1,B2,C3", while old "" and new "C3,D4," give
      /// "C3,D4". Containment is a substring test, so with old "A10" the code "A1" counts as
      /// present.
      /// </summary>
      private string FormatUDSFiled(string _OldString, string _NewString)
      {
          string lcFormatString = _OldString;

          string[] _str = _NewString.Split(',');
          foreach (string lgStr in _str)
          {
              if (lgStr.Trim() != string.Empty)
                  if (!_OldString.Contains(lgStr))
                      lcFormatString += string.Format(",{0}", lgStr);
          }
          if (lcFormatString.Length > 0)
              if (lcFormatString.Substring(0, 1).Contains(","))
                  lcFormatString = lcFormatString.Substring(1, lcFormatString.Length - 1);

          return lcFormatString;
      }

      /// <summary>
      /// An empty filter only hides the loading panel. Otherwise the filter is stored for
      /// mClient_getClientClosingListCompleted, the grid filter is cleared, and clients closed
      /// between the two dates are fetched.
      /// </summary>
      private void SearchClick(string FilterString)
      {
          if (FilterString != "")
          {
              Filter = FilterString;
              frmSearch.GridControl.ShowLoadingPanel = true;
              frmSearch.GridControl.FilterString = string.Empty;
              IsLoading = true;
              mClient = ServiceFactory.CreateMasterClient();
              mClient.getClientClosingListCompleted += new EventHandler<MasterProxy.getClientClosingListCompletedEventArgs>(mClient_getClientClosingListCompleted);
              mClient.getClientClosingListAsync(dtStartCreationDate.DateTime, dtEndCreationDate.DateTime, null);
          }
          else
              frmSearch.GridControl.ShowLoadingPanel = false;
      }

      /// <summary>
      /// With all accounts unchecked, the free-text From/To boxes are enabled only when
      /// alphabetical selection is off, and the range and UDS controls are enabled. With all
      /// accounts checked, every range control is disabled.
      /// </summary>
      private void EnabledControls()
      {
          if (chkEntireAccounts.IsChecked == false)
          {
              if (!chkAlphabeticalSelects.IsChecked.Value)
              {
                  txtFrom.IsEnabled = txtTo.IsEnabled = true;
              }
              else
              {
                  txtFrom.IsEnabled = txtTo.IsEnabled = false;
              }
              chkAlphabeticalSelects.IsEnabled =
                  chkRange.IsEnabled =
                      chkUDS.IsEnabled =
                          butNameFrom.IsEnabled =
                              butNameTo.IsEnabled = true;
          }
          else
          {
              chkRange.IsEnabled =
                      chkUDS.IsEnabled =
                          butNameFrom.IsEnabled =
                              butNameTo.IsEnabled =
                                  txtFrom.IsEnabled =
                                      txtTo.IsEnabled = false;
          }
      }

      /// <summary>
      /// Does nothing while chkAlphabeticalSelects is null; otherwise it disables the whole client
      /// selection group.
      /// </summary>
      private void DisabledAllControls()
      {
          if (chkAlphabeticalSelects != null)
          {
              chkAlphabeticalSelects.IsEnabled =
                  chkRange.IsEnabled =
                      chkUDS.IsEnabled =
                          butNameFrom.IsEnabled =
                              butNameTo.IsEnabled =
                                  txtFrom.IsEnabled =
                                      txtTo.IsEnabled = false;
          }
      }
      /// <summary>
      /// Rebuilds the search grid columns for the current mode. Range mode has eight read-only
      /// columns, and UDS mode adds a leading "Select" check column with data type "K". When
      /// neither mode applies to an unchecked all-accounts state, the column strings from the
      /// previous build are reused.
      /// </summary>
      public void GridColumnGenerator()
      {
          try
          {
              frmSearch.GridControl.Columns.Clear();
              frmSearch.GridControl.ItemsSource = null;
              grdColumnGenerate = new SearchBox();
              if (chkRange.IsChecked == true && chkEntireAccounts.IsChecked == false)
              {
                  frmSearch.Title = "Range Window";
                  lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                  lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                  lcColumnWidth = "100|250|100|120|100|100|100|100";
                  lcDataType = "C|C|C|C|C|C|C|C";
              }
              else if (chkUDS.IsChecked == true && chkEntireAccounts.IsChecked == false)
              {
                  frmSearch.Title = "UDS Window";
                  lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                  lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                  lcColumnWidth = "70|100|250|100|120|100|100|100|100";
                  lcDataType = "K|C|C|C|C|C|C|C|C";
              }
              // Visibility and summary strings are shared by both layouts and carry nine entries
              // each; with the eight-column Range layout the ninth entry has no matching field.
              lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
              lcColumnSummary = "Y|N|N|N|N|N|N|N|N";
              grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, frmSearch.GridControl, "", false);
          }
          catch (Exception ex)
          {
              FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Requests the letter template. mClient_getSegmentClosureDocumentCompleted loads it into the
      /// editor and clears the loading state.
      /// </summary>
      public void LoadLetter()
      {
          IsLoading = true;
          mClient = ServiceFactory.CreateMasterClient();
          mClient.getSegmentClosureDocumentCompleted += new EventHandler<MasterProxy.getSegmentClosureDocumentCompletedEventArgs>(mClient_getSegmentClosureDocumentCompleted);
          mClient.getSegmentClosureDocumentAsync(null);
      }

      #endregion

      /// <summary>
      /// Records whether the From button (true) or the To button (false) opened the search.
      /// frmSearch_SearchDone reads this to decide which box gets the chosen code.
      /// </summary>
      private void ShowSearch(bool RangeSelected)
      {
          IsRangeFromSelected = RangeSelected;

          GridColumnGenerator();

          frmSearch.ShowDialog();
      }

      #region MailMerge
      /// <summary>
      /// Returns the downloaded rows whose CCLIENTCODE equals the argument exactly: the comparison
      /// is case-sensitive and nothing is trimmed. products is the same list object as
      /// _lstSegmentClosure.
      /// </summary>
      protected internal virtual List<ModSegmentClosure> GetDetails(string arguments)
      {
          query = new List<ModSegmentClosure>();
          products = new List<ModSegmentClosure>();
          products = _lstSegmentClosure;
          query = products.Where(product => product.CCLIENTCODE.Equals(arguments)).ToList();
          return query;
      }

      /// <summary>
      /// Merges the template in richLetter with every downloaded row into richResDoc, each row
      /// starting a new section. The special message is stamped first so the merge fields see it.
      /// The CalculateDocumentVariable handler is attached before merging so per-client variables
      /// can be resolved.
      /// </summary>
      protected internal virtual void LoadResultingDocToMerge()
      {
          try
          {
              richLetter.ApplyTemplate();
              richResDoc.ApplyTemplate();
              richResDoc.CalculateDocumentVariable += this.richResDoc_CalculateDocumentVariable;
              _lstSegmentClosure.ForEach(p => p.CSPECIALMESSAGE = string.IsNullOrEmpty(ctxtSpecialMsg.Text)?" ":ctxtSpecialMsg.Text);
              MailMergeOptions mailMergeOptions = this.richLetter.CreateMailMergeOptions();
              mailMergeOptions.MergeMode = DevExpress.XtraRichEdit.API.Native.MergeMode.NewSection;
              this.richLetter.Options.MailMerge.DataSource = _lstSegmentClosure;
              this.richLetter.MailMerge(mailMergeOptions, richResDoc);
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Clearing DataSource before assigning makes the editor rebind even when the same object is
      /// set again. The options object is kept in a field.
      /// </summary>
      private void InitializeRichEdit(object ds, RichEditControl rControl)
      {
          try
          {
              this.options = rControl.Options.MailMerge;
              this.options.DataSource = null;
              this.options.DataSource = ds;
              this.options.ViewMergedData = true;
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }
      #endregion

      /// <summary>
      /// The letter tab returns richLetter and fetches the template when streamLetter is still
      /// null; any other tab returns richResDoc. On an exception the method returns null.
      /// </summary>
      protected internal virtual RichEditControl GetSelectedRichEditControl()
      {
          try
          {
              object selectedItem = dataTabCtrl.SelectedItem;
              // Selecting the Letter tab fetches the template from the server when none is loaded yet.
              if (selectedItem == dxTabLetter)
              {
                  if (streamLetter == null)
                      LoadLetter();
                  return richLetter;
              }
              else
                  return richResDoc;
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
              return null;
          }
      }
      /// <summary>
      /// Detaches both editors from the bar manager and ribbon, so dataTabCtrl_SelectionChanged can
      /// attach them to exactly one editor.
      /// </summary>
      protected internal virtual void ResetBarManagers()
      {
          try
          {
              richLetter.BarManager = null;
              richResDoc.BarManager = null;
              richLetter.Ribbon = null;
              richResDoc.Ribbon = null;
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }
      #endregion
      /// <summary>
      /// Only the two closure options respond. The method logs an option-history entry naming the
      /// date range, and its completion handler opens the SMS dialog. Other options do nothing, and
      /// the method returns true either way.
      /// </summary>
      private Boolean SendsmsClick()
      {
          if (OptionName == "brAccountClo1898" || OptionName == "brAccountClo1900")
          {
              string lcT = "Master - Client Master - Account Closure Letter - ";
              // The history text has the form "Master - Client Master - Account Closure Letter -
              // Segment Closure - From Date: dd/MM/yyyy To Date: dd/MM/yyyy - SMS Click".
              // brAccountClo1900 uses "Closure of Accounts" in place of "Segment Closure".
              string lcOption = OptionName == "brAccountClo1898" ? "Segment Closure - From Date: " + dtStartCreationDate.DateTime.ToString("dd/MM/yyyy") + " To Date: " + dtEndCreationDate.DateTime.ToString("dd/MM/yyyy") + " - SMS Click" : "Closure of Accounts " + " - From Date: " + dtStartCreationDate.DateTime.ToString("dd/MM/yyyy") + " To Date: " + dtEndCreationDate.DateTime.ToString("dd/MM/yyyy") + " - SMS Click";
              string lcS = lcT + lcOption;
              int lcOptionS = OptionName == "brAccountClo1898" ? 1898 : 1900;
              mOptionHistory = ServiceFactory.CreateAddonServiceClient();
              mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
              mOptionHistory.OptionHistoryAsync("Master", lcS, lcOptionS, null);
          }


          return true;
      }

      #region UI Events

      #region Search
      /// <summary>
      /// Search Window Closing Event Handle
      /// </summary>
      /// <param name="completedWork"></param>
      private void frmSearch_SearchDone(bool completedWork)
      {
          try
          {
              if (completedWork)
              {
                  // Range mode writes the focused row's OOWNCODE into From or To, using
                  // string.Compare against the other box to keep From no greater than To. Example:
                  // with To "C200", picking "C300" for From is rejected and From is cleared.
                  if (chkRange.IsChecked == true)
                  {
                      if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                      {
                          loRange = frmSearch.GridControl.SelectedItem as getClientlisttable;

                          if (IsRangeFromSelected)
                          {
                              if (butNameTo.Text.Trim() != string.Empty)
                              {
                                  if (string.Compare(butNameTo.Text, loRange.OOWNCODE) < 0)
                                  {
                                      MessageHelper.Show("Start Account Code Should be small than End Account Code");
                                      butNameFrom.Text = string.Empty;
                                  }
                                  else
                                  {
                                      butNameFrom.Text = loRange.OOWNCODE;
                                  }
                              }
                              else
                              {
                                  butNameFrom.Text = loRange.OOWNCODE;
                              }
                          }
                          else
                          {
                              // A To pick is checked and assigned only when From already holds a
                              // value.
                              if (butNameFrom.Text.Trim() != string.Empty)
                              {
                                  if (string.Compare(butNameFrom.Text, loRange.OOWNCODE) > 0)
                                  {
                                      MessageHelper.Show("End Account Code Should be greater than Start Account Code");
                                      butNameTo.Text = string.Empty;
                                  }
                                  else
                                  {
                                      butNameTo.Text = loRange.OOWNCODE;
                                  }

                              }
                          }
                      }
                  }

                  else if (chkUDS.IsChecked == true)
                  {
                      // UDS mode gathers rows from every entry of molSelectedItems and keeps those
                      // whose NSelect is set. It joins their codes with trailing commas, for
                      // example "A1,B2,", and merges them with the From box text through
                      // FormatUDSFiled into ctxtUdsSel.
                      loSelectedList = new List<getClientlisttable>();
                      string UDSString = string.Empty;

                      for (short i = 0; i < frmSearch.molSelectedItems.Count; i++)
                      {
                          var pair = frmSearch.molSelectedItems.ElementAt(i);
                          IList<object> value = pair.Value as IList<object>;
                          foreach (object item in value)
                              loSelectedList.Add(item as getClientlisttable);
                      }
                      foreach (var p in loSelectedList)
                          if (p.NSelect)
                              UDSString = UDSString + p.OOWNCODE + ",";

                      if (UDSString != "")
                      {
                          ctxtUdsSel.Text = FormatUDSFiled(butNameFrom.Text.Replace(" ",""),UDSString.Replace(" ", ""));
                      }
                  }
                 
                  // The window is hidden, not closed, so the same instance with its subscriptions
                  // serves the next search.
                  frmSearch.Hide();
                  completedWork = false;
              }
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Removes all three handlers when the window really closes. btnClientCode_Click attaches
      /// them again on its next use.
      /// </summary>
      private void frmSearch_Closed(object sender, EventArgs e)
      {
          frmSearch.Closed -= frmSearch_Closed;
          frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
          frmSearch.SearchDone -= frmSearch_SearchDone;
      }
      #endregion

      /// <summary>
      /// Warns when the exchange combo is left empty, and points the message at that combo.
      /// </summary>
      private void ccboExchangeBooktype_SelectedIndexChanged(object sender, RoutedEventArgs e)
      {
          if (ccboExchange.Text == "")
          {
              MessageHelper.Show("Exchange can not be left Empty", "Error Message", ccboExchange);
          }
      }

      #region Letter Control Events
      /// <summary>
      /// When richLetter loads, the downloaded rows become its merge source and merged data is
      /// shown. An empty special message is stored here as two spaces.
      /// </summary>
      private void masterRichEditControl_Loaded(object sender, RoutedEventArgs e)
      {
          rich = (RichEditControl)sender;
          if (rich.Name == "richLetter")
          {
              _lstSegmentClosure.ForEach(p => p.CSPECIALMESSAGE = string.IsNullOrEmpty(ctxtSpecialMsg.Text) ? "  " : ctxtSpecialMsg.Text);
              RichEditMailMergeOptions options = rich.Options.MailMerge;
              options.DataSource = null;
              options.DataSource = _lstSegmentClosure;
              options.ViewMergedData = true;
          }
      }

      /// <summary>
      /// Clears the grid, records the caller's name and attaches the search handlers again before
      /// the modal window opens. frmSearch_Closed removes them afterwards.
      /// </summary>
      private void btnClientCode_Click(object sender, RoutedEventArgs e)
      {
          frmSearch.ItemsSource = null;
          SearchButtonName = ((FrameworkElement)((FrameworkElement)sender).DataContext).Name;
          frmSearch.RadioButtonChecked += frmSearch_RadioButtonChecked;
          frmSearch.Closed += frmSearch_Closed;
          frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
          frmSearch.ShowDialog();
      }
      private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
      {
          frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
          frmSearch.RadioButtonChecked += frmSearch_RadioButtonChecked;
          // The radio button's content text becomes the filter, for example "A", "0-9" or "All".
          string ss = ((ContentControl)sender).Content.ToString();
          SearchClick(ss);
      }
      /// <summary>
      /// ctxtUdsSel can still be null while XAML is initializing, so the body runs only once it
      /// exists. Range mode enables the lookup boxes, clears and locks the UDS list, and removes
      /// the input mask.
      /// </summary>
      private void chkRange_Checked(object sender, RoutedEventArgs e)
      {
          if (ctxtUdsSel != null)
          {
              butNameFrom.IsEnabled = butNameTo.IsEnabled = true; ctxtUdsSel.IsEnabled = false;
              ctxtUdsSel.Text = string.Empty;
              butNameFrom.MaskType=DevExpress.Xpf.Editors.MaskType.None;
          }
          
         

      }
      /// <summary>
      /// chkRange_Unchecked and chkUDS_Unchecked turn the other mode on, so one of Range or UDS
      /// stays checked.
      /// </summary>
      private void chkRange_Unchecked(object sender, RoutedEventArgs e)
      {
          chkUDS.IsChecked = true;
      }

      /// <summary>
      /// UDS mode clears every range box and lets the From box accept typed codes. The mask allows
      /// uppercase letters, digits, spaces and commas up to 300 characters, so "A1,B2" passes and
      /// "a1" does not.
      /// </summary>
      private void chkUDS_Checked(object sender, RoutedEventArgs e)
      {
          if (chkUDS.IsChecked == true)
          {
              chkRange.IsChecked = false;
              butNameFrom.IsEnabled = butNameTo.IsEnabled = false; ctxtUdsSel.IsEnabled = true;
              txtTo.Text = butNameTo.Text = txtFrom.Text = butNameFrom.Text = string.Empty;
              butNameFrom.IsTextEditable = true;
              butNameFrom.IsReadOnly = false;
              butNameFrom.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
              butNameFrom.Mask = "[A-Z 0-9,]{0,300}";
          }  
      }

      private void chkUDS_Unchecked(object sender, RoutedEventArgs e)
      {
          chkRange.IsChecked = true;
      }

      /// <summary>
      /// Alphabetical selection disables the free-text range and clears it, and enables the lookup
      /// and mode controls.
      /// </summary>
      private void chkAlphabeticalSelects_Checked(object sender, RoutedEventArgs e)
      {
          txtFrom.IsEnabled = txtTo.IsEnabled = false;
          txtTo.Text = txtFrom.Text = butNameFrom.Text = string.Empty;
          butNameFrom.IsEnabled = butNameTo.IsEnabled =
              chkRange.IsEnabled = chkUDS.IsEnabled = true;
      }

      private void chkAlphabeticalSelects_Unchecked(object sender, RoutedEventArgs e)
      {
          if (chkEntireAccounts.IsChecked == true)
              chkEntireAccounts.IsChecked = true;
          else
          {
              // Without alphabetical selection the free-text From/To boxes take over. The
              // Range/UDS controls are disabled, and any leftover range or UDS text is cleared.
              txtFrom.IsEnabled = txtTo.IsEnabled = true;
              chkRange.IsEnabled = chkUDS.IsEnabled = false;
              if (!string.IsNullOrEmpty(txtFrom.Text) || !string.IsNullOrEmpty(txtTo.Text) || !string.IsNullOrEmpty(ctxtUdsSel.Text))
                  txtTo.Text = txtFrom.Text = ctxtUdsSel.Text = string.Empty;
              ctxtUdsSel.IsEnabled = false;
          }
      }

      /// <summary>
      /// Opens the search for the To box.
      /// </summary>
      private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
      {
          ShowSearch(false);
      }

      /// <summary>
      /// Opens the search for the From box.
      /// </summary>
      private void ButtonInfo_Click(object sender, RoutedEventArgs e)
      {
          ShowSearch(true);
      }
      private void chkFilterSelection_Checked(object sender, RoutedEventArgs e)
      {
          if (chkFilterSelection.IsChecked == true)
          {
              lntimeSelection = 1;
          }
      }

      private void chkUDS_LostFocus(object sender, RoutedEventArgs e)
      {
          ctrl = (RadioButton)sender;

          ctrl.BorderBrush = new SolidColorBrush(Colors.Transparent);
      }

      private void chkUDS_GotFocus(object sender, RoutedEventArgs e)
      {
          ctrl1 = (RadioButton)sender;

          ctrl1.BorderBrush = new SolidColorBrush(Colors.Purple);

      }

      /// <summary>
      /// brClientMast1451 starts with a client selection and an editable alphabetical option. Every
      /// other option checks alphabetical selection and makes it read-only through the chained
      /// assignment.
      /// </summary>
      private void chkEntireAccounts_Loaded(object sender, RoutedEventArgs e)
      {
          if (OptionName == "brClientMast1451")
          {
              chkEntireAccounts.IsChecked = false;
              chkAlphabeticalSelects.IsChecked = true;
              chkAlphabeticalSelects.IsReadOnly = false;
          }
          else
              chkAlphabeticalSelects.IsChecked = chkAlphabeticalSelects.IsReadOnly = true;      
      }

      private void chkFilterSelection_Unchecked(object sender, RoutedEventArgs e)
      {
          if (chkFilterSelection.IsChecked == false)
          {
              lntimeSelection = 0;
          }
      }
      #endregion
      #region RichEdit Events

      /// <summary>
      /// A one-shot handler: it detaches itself, applies dsLetter and the saved active record to
      /// richLetter, and shows the insert-fields group.
      /// </summary>
      private void richLetter_Loaded(object sender, RoutedEventArgs e)
      {
          rich = (RichEditControl)sender;
          try
          {
              if (rich.Name.Equals("richLetter"))
              {
                  richLetter.Loaded -= richLetter_Loaded;
                  InitializeRichEdit(dsLetter, richLetter);
                  richLetter.Options.MailMerge.ActiveRecord = activeRecord;
                  grpWriteInsertFields.IsVisible = true;
              }
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Moves the bar manager and ribbon to the editor of the selected tab and shows the matching
      /// Mailings page. It then merges again, so the result document is rebuilt on every tab
      /// change. The early return covers events raised before the controls and provider exist.
      /// </summary>
      private void dataTabCtrl_SelectionChanged(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e)
      {
          try
          {
              if (dataTabCtrl == null || richEditControlProvider == null)
                  return;
              RichEditControl selectedRichEditControl = this.GetSelectedRichEditControl();
              this.ResetBarManagers();

              selectedRichEditControl.BarManager = barManager1;
              selectedRichEditControl.Ribbon = ribbonControl1;
              richEditControlProvider.RichEditControl = selectedRichEditControl;
              // flag is true when the result document is selected. In that case the result
              // Mailings page is shown and the letter Mailings page is hidden.
              bool flag = Object.ReferenceEquals(selectedRichEditControl, richResDoc);
              pageMailings.IsVisible = !flag;
              pageMailings.IsSelected = !flag;
              pageMailingsForResult.IsVisible = flag;
              pageMailingsForResult.IsSelected = flag;

              bool loadLDocToMErge = true;
              if (loadLDocToMErge)
                  LoadResultingDocToMerge();
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }
      /// <summary>
      /// Resolves the CCLIENTCODE document variable in the merged result. It reloads the template,
      /// merges only that client's rows with JoinTables into result1, and returns that document as
      /// the field value. Fields with no argument, or whose argument still reads "CCLIENTCODE", are
      /// left alone. Example: argument "C001" merges the rows whose code is "C001". streamLetter
      /// must already be loaded.
      /// </summary>
      private void richResDoc_CalculateDocumentVariable(object sender, DevExpress.XtraRichEdit.CalculateDocumentVariableEventArgs e)
      {
          try
          {
              if (e.Arguments.Count == 0)
                  return;
              if (e.Arguments[0].Value.Contains("CCLIENTCODE"))
                  return;

              if (e.VariableName == "CCLIENTCODE")
              {

                  result = new DevExpress.XtraRichEdit.RichEditDocumentServer();
                  result1 = new DevExpress.XtraRichEdit.RichEditDocumentServer();
                  // Each load reads the stream to its end, so the position is reset before every
                  // load.
                  streamLetter.Position = 0;
                  result.LoadDocument(streamLetter, DevExpress.XtraRichEdit.DocumentFormat.Doc);
                  result.Options.MailMerge.DataSource = GetDetails(e.Arguments[0].Value);
                  MailMergeOptions options = result.CreateMailMergeOptions();
                  options.MergeMode = DevExpress.XtraRichEdit.API.Native.MergeMode.JoinTables;

                  if (e.VariableName == "CCLIENTCODE")
                  {

                      streamLetter.Position = 0;
                      result.LoadDocument(streamLetter, DevExpress.XtraRichEdit.DocumentFormat.Doc);
                      e.Value = GetDetails(e.Arguments[0].Value);
                      result.MailMerge(options, result1);

                      e.Value = result1;
                      e.Handled = true;
                  }

              }
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Works from positions in the output list. Index 1 makes the file name editable. Indexes 0
      /// and 1 enable the copy count and indexes 2–4 disable it. Indexes from 5 upward, such as
      /// "PDF" in the closure list, leave the copy count as it was.
      /// </summary>
      private void ccboOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
      {
          try
          {
              if (ccboOutput.SelectedIndex == 1)
                  ctxtFileName.IsReadOnly = false;
              else
                  ctxtFileName.IsReadOnly = true;

              if (ccboOutput.SelectedIndex == 0 || ccboOutput.SelectedIndex == 1 || ccboOutput.SelectedIndex == 2 || ccboOutput.SelectedIndex == 3 || ccboOutput.SelectedIndex == 4)
              {
                  if (ccboOutput.SelectedIndex == 0 || ccboOutput.SelectedIndex == 1)
                  {
                      lblNoOfCopies.IsEnabled = true;
                      spnNosCopy.IsEnabled = true;
                  }
                  else
                  {
                      lblNoOfCopies.IsEnabled = false;
                      spnNosCopy.IsEnabled = false;
                  }
              }
          }
          catch (Exception ex)
          {
              MessageHelper.Show(ex.Message);
          }
      }

      /// <summary>
      /// Only the Space key is handled; for a ComboBoxEdit it opens a closed popup or closes an
      /// open one.
      /// </summary>
      private void ComboBoxKeyEvent(object sender, System.Windows.Input.KeyEventArgs e)
      {
          Control ctrl = (Control)sender;
          if (e.Key == Key.Space)
          {
              if (ctrl is ComboBoxEdit)
              {
                  ComboBoxEdit ccbo = (ComboBoxEdit)ctrl;
                  if (ccbo.IsPopupOpen)
                      ccbo.ClosePopup();
                  else
                      ccbo.ShowPopup();
              }
              if (ctrl is LookUpEditBase)
              {
                  LookUpEditBase ccho = (LookUpEditBase)ctrl;
                  if (ccho.IsPopupOpen)
                      ccho.ShowPopup();
                  else
                      ccho.ClosePopup();
              }
          }
      }
      /// <summary>
      /// Same per-client merge as richResDoc_CalculateDocumentVariable. It neither checks the
      /// arguments nor rewinds streamLetter before loading.
      /// </summary>
      private void richDetail_CalculateDocumentVariable(object sender, DevExpress.XtraRichEdit.CalculateDocumentVariableEventArgs e)
      {
          try
          {
              result = new DevExpress.XtraRichEdit.RichEditDocumentServer();
              result1 = new DevExpress.XtraRichEdit.RichEditDocumentServer();
              MailMergeOptions options = result.CreateMailMergeOptions();
              options.MergeMode = DevExpress.XtraRichEdit.API.Native.MergeMode.JoinTables;
              if (e.VariableName == "CCLIENTCODE")
              {

                  result.LoadDocument(streamLetter, DevExpress.XtraRichEdit.DocumentFormat.Doc);
                  e.Value = GetDetails(e.Arguments[0].Value);
                  result.MailMerge(options, result1);

                  e.Value = result1;
                  e.Handled = true;
              }
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Stores the record the letter editor is showing, so richLetter_Loaded can return to it
      /// after the template is reloaded.
      /// </summary>
      private void biMailMergeDataRecord_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
      {
          try
          {
              activeRecord = richLetter.Options.MailMerge.ActiveRecord;
          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      /// <summary>
      /// Saves the current letter as Doc bytes and opens the layout dialog with them and the code
      /// "3". If the user restores a layout, objLetter_RestoredLayout loads it.
      /// </summary>
      private void biSaveLayout_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
      {
          mListLetter = new List<byte[]>();
          mStream = new MemoryStream();
          richLetter.SaveDocument(mStream, DevExpress.XtraRichEdit.DocumentFormat.Doc);
          mListLetter.Add(mStream.ToArray());

          SaveLetterLayout objLetter = new SaveLetterLayout(mListLetter, "3");
          objLetter.Title = "Save/Restore Layout";
          objLetter.RestoredLayout += objLetter_RestoredLayout;
          objLetter.Show();
      }
      /// <summary>
      /// The first restored byte array becomes the new template. A one-shot richLetter_Loaded is
      /// attached before loading, and selecting the letter tab runs the tab-change merge.
      /// </summary>
      void objLetter_RestoredLayout(object sender, EventArgs e)
      {
          try
          {
              SaveLetterLayout objLetter = (SaveLetterLayout)sender;
              streamLetter = new MemoryStream(objLetter.testStream[0]);
              richLetter.Loaded += new RoutedEventHandler(richLetter_Loaded);
              richLetter.LoadDocument(streamLetter, DevExpress.XtraRichEdit.DocumentFormat.Doc);
              dataTabCtrl.SelectedItem = dxTabLetter;

          }
          catch (Exception ex)
          {
              LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
          }
      }

      #endregion

      private void cboSelectionCriteria_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
      {
          if (e.Key == Key.Space)
              cboSelectionCriteria.IsPopupOpen = true;
      }
      /// <summary>
      /// Resetting the password enables the choice of using a client code and the character-class
      /// combo, and sets lnResetPwd to 1.
      /// </summary>
      private void chkResetPwd_Checked(object sender, RoutedEventArgs e)
      {
          chkPwd.IsEnabled = true;
          lnResetPwd = 1;
          cboSelectionCriteria.IsEnabled = true;
      }
      private void chkResetPwd_Unchecked(object sender, RoutedEventArgs e)
      {
          cboSelectionCriteria.IsEnabled = false;
          lnResetPwd = 0;
      }
      /// <summary>
      /// Using a client code as the password replaces the generated character classes, so the class
      /// combo is disabled while this is checked.
      /// </summary>
      private void chkPwd_Checked(object sender, RoutedEventArgs e)
      {
          ccboCliCode.IsEnabled = true;
          lnCliCodeasPwd = 1;
          cboSelectionCriteria.IsEnabled = false;
      }
      private void chkPwd_Unchecked(object sender, RoutedEventArgs e)
      {
          cboSelectionCriteria.IsEnabled = true;
          ccboCliCode.IsEnabled = false;
          lnCliCodeasPwd = 0;
      }


      /// <summary>
      /// Posts focus back to the output combo after the segment combo loses keyboard focus.
      /// </summary>
      private void ccboSegment_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
      {
          ccboOutput.Dispatcher.BeginInvoke(() =>
          {
              ccboOutput.Focus();
          });
      }

      /// <summary>
      /// All accounts clears every range and UDS value, checks alphabetical selection and locks it
      /// read-only, and disables the Range/UDS choice.
      /// </summary>
      private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
      {
          if (chkAlphabeticalSelects != null)
              chkAlphabeticalSelects.IsChecked = true;
          txtFrom.Text = txtTo.Text = string.Empty;
          butNameFrom.Text = txtFrom.Text = txtTo.Text = txtTo.Text = string.Empty;
          chkAlphabeticalSelects.IsEnabled = true;
          ctxtUdsSel.Text = string.Empty;
          chkRange.IsEnabled = chkUDS.IsEnabled = false;
          chkAlphabeticalSelects.IsReadOnly = true;
          ctxtUdsSel.IsEnabled = false;
      }

      /// <summary>
      /// Leaving all-accounts mode defaults to Range and unlocks the selection controls.
      /// </summary>
      private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
      {
          chkRange.IsChecked = true;
          chkUDS.IsChecked = false;
          chkAlphabeticalSelects.IsReadOnly = false;
          chkRange.IsEnabled = chkUDS.IsEnabled = true;
          chkAlphabeticalSelects.IsEnabled = true;
          
      }



      #endregion

      #region IBaseControl
      /// <summary>
      /// Returns the same title that the constructor put on the tab for this option.
      /// </summary>
      public string GetTitle()
      {
          if (OptionName == "brClientMast1451")
              return "Client Account Password Generator";
          else if (OptionName == "brClientMast2415")
              return "Client Account Send Email";
          else
          return "Client Closure Confirmation Letter";
      }
      /// <summary>
      /// The output combo receives default focus, matching the deferred focus calls made elsewhere.
      /// </summary>
      public Control DefaultFocusableControl
      {
          get
          {
              return ccboOutput;
          }
      }
      /// <summary>
      /// Each proxy is aborted before its handlers are detached, so a pending call cannot reach
      /// this control afterwards. The rest clears every cached list, string, helper and named
      /// control. After Dispose the control cannot be used again, and any handler that still runs
      /// meets null controls.
      /// </summary>
      public void Dispose()
      {
          if (mClient != null)
          {
              mClient.Abort();
              mClient.getSegmentClosureDocumentCompleted -= mClient_getSegmentClosureDocumentCompleted;
              mClient.getClientClosingListCompleted -= mClient_getClientClosingListCompleted;
              mClient = null;
          }
          if (qobj != null)
          {
              qobj.Abort();
              qobj.getBrokergeDetailsCompleted -= qobj_getBrokergeDetailsCompleted;
              qobj = null;
          }
          if (mReport != null)
          {
              mReport.Abort();
              mReport.GetSegmentClosureListCompleted -= mReport_GetSegmentClosureListCompleted;
              mReport.SegmentClosureDosFileCompleted -= mReport_SegmentClosureDosFileCompleted;
              mReport.GenerateCliPwdCompleted -= mReport_GenerateCliPwdCompleted;
              mReport.GetgeneratePwdDosFileCompleted -= mReport_GetgeneratePwdDosFileCompleted;
              mReport.SendPDFforPWDCompleted -= mReport_SendPDFforPWDCompleted;
          }
          if (mDuplex != null)
          {
              mDuplex.Abort();
              mDuplex.getDocumentForAccClosingCompleted -= mDuplex_getDocumentForAccClosingCompleted;
              mDuplex = null;
          }
          if (mOptionHistory != null)
          {
              mOptionHistory.Abort();
              mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
              mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;
              mOptionHistory = null;
          }
          lstEmailLogGrid = null;
          _listClientList = null;
          lstShortcutInfo = null;
          loSelectedList = null;
          mListLetter = null;
          _listExchanges = null;
          query = null;
          products = null;
          _lcSortedList = null;
          _listClients = null;
          _listContainer = null;
          _ReportStatus = null;
          Ecode = null;
          Ecode1 = null;
          loRange = null;
          _lstSegmentClosure = null;
          SearchButtonName = null;
          Filter = null;
          FileName = null;
          cFileName = null;
          lcStartClient = null;
          lcEndClient = null;
          lcClientFilter = null;
          lcExchfilter = null;
          lcSegmentfilter = null;
          lcSpecialMsg = null;
          OptionName = null;
          lcCliCodeSel = null;
          lcFieldHeader = null;
          lcFieldName = null;
          lcColumnWidth = null;
          lcDataType = null;
          lcColumnVisible = null;
          lcColumnSummary = null;
          lcMailBody = null;
          dsLetter = null;
          frmSearch = null;
          generateCol = null;
          gcSMS = null;
          streamLetter = null;
          DownloadEngine = null;
          grdColumnGenerate = null;
          mStream = null;
          result1 = null;
          result = null;
          fileDialog = null;
          options = null;
          ctrl = null;
          ctrl1 = null;
          rich = null;
          layoutMain = null;
          _CurrActionControl = null;
          // Clearing Resources after the provider was read from it drops the XAML resource
          // dictionary along with the controls below.
          Resources = null;


          layoutMain = null;
          tabControl = null;
          TabSelection = null;
          lytRepSlctn = null;
          ccboOutput = null;
          ctxtFileName = null;
          spnNosCopy = null;
          chkFilterSelection = null;
          dtStartCreationDate = null;
          dtEndCreationDate = null;
          chkAlphabeticalSelects = null;
          layoutItem18 = null;
          txtFrom = null;
          txtTo = null;
          chkRange = null;
          chkUDS = null;
          butNameFrom = null;
          butNameFrom = null;
          butNameTo = null;
          chkEntireAccounts = null;
          ctxtSpecialMsg = null;
          lyExSeg = null;
          ccboExchange = null;
          ccboSegment = null;
          navCrud = null;
          TabMailMerge = null;
          barManager1 = null;
          biFileNew = null;
          biFileOpen = null;
          biFileSaveAs = null;
          biFilePrint = null;
          biFilePrintPreview = null;
          biFileBrowserPrint = null;
          biFileBrowserPrintPreview = null;
          biEditUndo = null;
          biEditRedo = null;
          biMailMergeInsertFieldPlaceholder = null;
          biMailMergeViewMergedData = null;
          biMailMergeShowAllFieldCodes = null;
          biMailMergeShowAllFieldResults = null;
          biMailMergeFirstDataRecord = null;
          biMailMergePreviousDataRecord = null;
          biMailMergeNextDataRecord = null;
          biMailMergeLastDataRecord = null;
          biMailMergeSaveDocumentAs = null;
          biEditPaste = null;
          biEditCut = null;
          biEditCopy = null;
          biEditPasteSpecial = null;
          biFormatFontName = null;
          biFormatFontSize = null;
          biFormatIncreaseFontSize = null;
          biFormatDecreaseFontSize = null;
          biFormatClearFormatting = null;
          biFormatFontBold = null;
          biFormatFontItalic = null;
          biFormatFontUnderline = null;
          biFormatFontDoubleUnderline = null;
          biFormatFontStrikeout = null;
          biFormatFontDoubleStrikeout = null;
          biFormatFontSuperscript = null;
          biFormatFontSubscript = null;
          biEditChangeCase = null;
          biEditMakeUpperCase = null;
          biEditMakeLowerCase = null;
          biEditToggleCase = null;
          biFormatFontBackColor = null;
          biFormatFontForeColor = null;
          biFormatFont = null;
          biFormatBulletedList = null;
          biFormatNumberingList = null;
          biFormatMultilevelList = null;
          biFormatDecreaseIndent = null;
          biFormatIncreaseIndent = null;
          biViewShowWhitespace = null;
          biFormatParagraphAlignLeft = null;
          biFormatParagraphAlignCenter = null;
          biFormatParagraphAlignRight = null;
          biFormatParagraphAlignJustify = null;
          biFormatParagraphLineSpacing = null;
          biFormatParagraphLineSpacingSingle = null;
          biFormatParagraphLineSpacingSesquialteral = null;
          biFormatParagraphLineSpacingDouble = null;
          biFormatParagraphLineSpacingCustomize = null;
          biFormatParagraphAddSpacingBefore = null;
          biFormatParagraphRemoveSpacingBefore = null;
          biFormatParagraphAddSpacingAfter = null;
          biFormatParagraphRemoveSpacingAfter = null;
          biFormatParagraphBackColor = null;
          biFormatParagraph = null;
          biFormatFontStyle = null;
          biFormatEditFontStyle = null;
          biEditFind = null;
          biEditReplace = null;
          biFont = null;
          biFontSize = null;
          biClearFormatting = null;
          biFontShape = null;
          biFontColor = null;
          biNumberingList = null;
          biParagraphIndent = null;
          biShowWhitespace = null;
          biParagraphAlignment = null;
          biLineSpacing = null;
          biParagraph = null;
          biGalleryStyle = null;
          ribbonControl1 = null;
          pageFile = null;
          grpFileCommon = null;
          pageMailings = null;
          grpWriteInsertFields = null;
          grpPreviewResults = null;
          pageMailingsForResult = null;
          pageHome = null;
          grpHomeClipboard = null;
          grpHomeFont = null;
          grpHomeParagraph = null;
          grpHomeStyles = null;
          grpHomeEditing = null;
          dataTabCtrl = null;
          dxTabLetter = null;
          richLetter = null;
          dxResDoc = null;
          richResDoc = null;
          richEditControlProvider = null;
          DuplexExpStatus = null;
          tabExport = null;
      }
      #endregion
  }
}
