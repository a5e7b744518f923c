/*
 * A WPF screen that lets the user pick import files, uploads each picked file to a server-side
 * handler, and then asks the main reports web service to import every picked file under its own
 * option name. Each path button opens a file dialog and passes the choice to UploadFile, which
 * starts the upload on the paired upload control and returns the bare file name; that name goes
 * into the slot's lc field and the full path into the matching tcMainFileName field. When an
 * upload finishes, InitializeImportProcess re-enables the path button. On Import, ImportClick
 * sends one ImportDPCDetailsAsync call for each slot that has a file and counts the calls in
 * lnPendingImports; the completion handler counts them down and re-enables the button whose option
 * name comes back as UserState. For two option names, a role query started in the constructor sets
 * lOptionEnable, which decides whether the Import button may be enabled.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using System.Globalization;
using System.IO;
using Microsoft.Win32;
using OpenFileDialog = Microsoft.Win32.OpenFileDialog;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using Model;
using System.Reflection;
using System.Drawing.Imaging;



namespace FenraTo.MainReport.DelayedPaymentCharges
{
   /// <summary>
   /// Interaction logic for ImportDPCDetails.xaml
   /// </summary>
   public partial class ImportDPCDetails : AppControls.BaseControl, AppControls.IBaseControl
   {
      /// <summary>
      /// Raised by UploadProgressBar_FileUploadCompleted. Each UploadFile call subscribes
      /// ImportDPCDetails_UploadedSuccessfully to it, and that handler removes one subscription
      /// each time it runs.
      /// </summary>
      public event EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs> UploadedSuccessfully;

      /// <summary>
      /// Created only for the thirteenth slot. It holds the whole file's bytes in memory and has
      /// its own error and completion handlers.
      /// </summary>
      Uploader UploadVar = null;
      /// <summary>
      /// The constructor's role check can create this client, and ImportClick replaces it with a
      /// new client on every Import click. Dispose detaches handlers only from whichever instance
      /// is held at that time.
      /// </summary>
      MainReportsServiceClient loWebSrv = null;
      /// <summary>
      /// Holds the dialog that was shown last. UploadFile reads its FileName for the thirteenth
      /// slot, so it must still refer to the dialog btnPath13_Click has just shown.
      /// </summary>
      Microsoft.Win32.OpenFileDialog objDialog = null;
      /// <summary>
      /// Save dialog for the bad-file zip that the service can return after an FT master import.
      /// </summary>
      SaveFileDialog objSFD = null;

      private App app = (App)Application.Current;
      string p_Error = string.Empty;
      /// <summary>
      /// This lc field and the ones after it each hold the file name that UploadFile returned for
      /// one slot. A non-blank value marks the slot as picked for the next Import, and a failed
      /// upload stores null, so the slot counts as empty again.
      /// </summary>
      string lcSpanInterestOnFile = string.Empty;
      string lcSpanInterestRateFile = string.Empty;
      string lcStockBenefitForSpanInterestFile = string.Empty;
      string lcNiftyScripandRateFile = string.Empty;
      string lcRSLNCDStockFile = string.Empty;
      string lcImpIgDPChrg = string.Empty;
      /// <summary>
      /// Name of the path button whose upload started most recently. Only one name is kept, so
      /// InitializeImportProcess can re-enable only the button from the latest UploadFile call.
      /// </summary>
      string lcButtonCaption = string.Empty;
      string lcInActScrip = string.Empty;
      string lcTurnRevBrok = string.Empty; 
      string lcUpdCompGrp = string.Empty;
      string lcUpdAgClient = string.Empty;
      string lcImpFTMast = string.Empty;
      string lcImpSpanMast = string.Empty;
      string lcImpMTFvalfactor = string.Empty;
      string lcTORRELIASoh = string.Empty;
      string strDPCode = string.Empty;
      /// <summary>
      /// Exchange text sent with every import call of one Import click. It is cleared once per
      /// click and set only when slot seven is sent, so slots eight to thirteen in the same loop
      /// are sent with that same text.
      /// </summary>
      string lcExch = string.Empty;
      string _Error = string.Empty;
      string tcFilename = string.Empty;
      string tcOptionName = string.Empty;
      /// <summary>
      /// This tcMainFileName field and the ones after it keep the full local path chosen in each
      /// slot's dialog. It goes out as the fifth argument of the import call, while the lc fields
      /// hold only the file name without its folder.
      /// </summary>
      string tcMainFileName1 = string.Empty;
      string tcMainFileName2 = string.Empty;
      string tcMainFileName3 = string.Empty;
      string tcMainFileName4 = string.Empty;
      string tcMainFileName5 = string.Empty;
      string tcMainFileName6 = string.Empty;
      string tcMainFileName7 = string.Empty;
      string tcMainFileName8 = string.Empty;
      string tcMainFileName9 = string.Empty;
      string tcMainFileName10 = string.Empty;
      string tcMainFileName11 = string.Empty;
      string tcMainFileName12 = string.Empty;
      string tcMainFileName13 = string.Empty;
      /// <summary>
      /// The menu option passed to the constructor. It decides the layout, the shortcut row,
      /// whether a role query runs and whether enabling Import depends on lOptionEnable.
      /// </summary>
      string OptionName = string.Empty;
      List<tblld> Ecode1 = null;
      List<tbllds> lstShortcutInfo = null;
      /// <summary>
      /// Role result from loWebSrv_GetRolesDetailsCompleted. It stays false until that reply
      /// arrives with a true first element.
      /// </summary>
      bool lOptionEnable = false;
      /// <summary>
      /// Number of import calls sent but not yet completed. It goes up before each async call and
      /// down in the completion handler, which detaches itself once the count reaches zero or less;
      /// nothing resets it between clicks.
      /// </summary>
      int lnPendingImports = 0;
      /// <summary>
      /// The order matters here: InitializeComponent creates the named controls that every later
      /// step uses, and CheckRole starts the asynchronous role query before the toolbar delegates
      /// are bound.
      /// </summary>
      public ImportDPCDetails(string Option)
      {
         InitializeComponent();
         OptionName = Option;
         CheckRole();
         ShortCutBind();
         _CurrActionControl = btnbasic;
         Actionfunction();

         // For brftmenu2771 the screen shrinks to the FT master import: eleven layout groups are
         // collapsed, lytGrp0, lytGrp11 and lytGrp12 are not touched, and the exchange combo is
         // never filled.
         if (OptionName == "brftmenu2771")
         {
            lytGrp1.Visibility = lytGrp2.Visibility =
            lytGrp3.Visibility = lytGrp4.Visibility = lytGrp5.Visibility = lytGrp6.Visibility = lytGrp7.Visibility =
            lytGrp8.Visibility = lytGrp9.Visibility = lytGrp10.Visibility = lytGrp13.Visibility = lytGrp14.Visibility = System.Windows.Visibility.Collapsed;
            // The label is widened because it is now the main item left on the screen.
            lblImpFTMast.Width = 400;
         }
         else
         {
            // Other options get a read-only BSE/NSE exchange combo. btnPath7_Click makes it
            // editable, and the import completion handler makes it read-only again.
            Fillcombo();
            CboExch.IsReadOnly = true;
         }

         // Shows the total progress for the first upload control.
         UploadVar1.ShowTotalUploadProgress = true;
         // The import date starts at today and is limited to the current company's financial year.
         // ImportClick parses this editor's display text, so its format must come out as
         // dd/MM/yyyy after Helper.year4Dig.
         dtImpFTMast.EditValue = DateTime.Today;
         dtImpFTMast.MinValue = System.Convert.ToDateTime(CurrentCompany.FinStartdate);
         dtImpFTMast.MaxValue = System.Convert.ToDateTime(CurrentCompany.FinEnddate);

         // With this license value, and unless the option is brftmenu2771, most slot labels, the
         // exchange label and eleven path buttons are hidden, leaving path buttons 9 and 11
         // visible.
         if (app.lcLicVal == "SSL-000001" && OptionName != "brftmenu2771")
         {
            lblUpdateSpanInterestOn.Visibility = lblUpdateSpanInterestRate.Visibility = lblUpdateStockBenefitForSpanInterest.Visibility = lblUpdateNiftyScripRate.Visibility = 
               lblUpdateRSLNCD.Visibility = lblImpIgDPChrg.Visibility = lblInActScrip.Visibility = lblTurnRevBrok.Visibility = lblUpdAgClient.Visibility =
               lblImpSpPicMast.Visibility = lblImpMTFHaircut.Visibility = System.Windows.Visibility.Collapsed;

            btnPath1.Visibility = btnPath2.Visibility = btnPath3.Visibility = btnPath4.Visibility = btnPath5.Visibility = btnPath6.Visibility = btnPath7.Visibility = btnPath8.Visibility = btnPath10.Visibility =
                  btnPath12.Visibility = btnPath13.Visibility = lblExchange.Visibility = System.Windows.Visibility.Collapsed;
         }
      }

      #region Action Control

      /// <summary>
      /// Binds the shared toolbar's Import and Info actions to this screen. Both delegates run
      /// their work and then return true.
      /// </summary>
      private void Actionfunction()
      {
         btnbasic.ImportFunc = () => { basicButtons1_ImportClick(); return true; };
         btnbasic.InfoFunc = () => { InfoClick();  return true; };
      }

      private void InfoClick()
      {
         // Sets the base control's flag that shows the shortcut key info filled by ShortCutBind.
         base.ShowShortcutKeyInfo = true;
      }

      #endregion

      #region Auto Generated Function

      void ShortCutBind()
      {
         lstShortcutInfo = new List<AppControls.tbllds>();
         if (OptionName == "brdelaypay2099")
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "DPCIMPORT" });
         else
            lstShortcutInfo.Add(new AppControls.tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPFTMASTER" });

         // The second argument to FillGrid is passed as false.
         ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
      }

      /// <summary>
      /// Fills the exchange combo with two fixed entries, BSE then NSE, shown and valued by Str1.
      /// Any exception is logged, not rethrown.
      /// </summary>
      private void Fillcombo()
      {
         try
         {
            Ecode1 = new List<tblld>();
            Ecode1.Add(new tblld { Str1 = "BSE" });
            Ecode1.Add(new tblld { Str1 = "NSE" });

            CboExch.ValueMember = "Str1";
            CboExch.DisplayMember = "Str1";
            CboExch.SelectedIndex = 0;
            CboExch.ItemsSource = Ecode1;
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      /// <summary>
      /// Runs the import after the uploads. It checks that at least one slot has a file, locks the
      /// upload controls, and sends one asynchronous import call for each slot that has a file. The
      /// results arrive later in loWebSrv_ImportDPCDetailsCompleted.
      /// </summary>
      private void ImportClick()
      {
         try
         {
            // Only when every slot field is blank does the user get the message and Import is
            // restored without any service call.
            if (string.IsNullOrWhiteSpace(lcSpanInterestOnFile) && string.IsNullOrWhiteSpace(lcSpanInterestRateFile) && string.IsNullOrWhiteSpace(lcStockBenefitForSpanInterestFile)
                && string.IsNullOrWhiteSpace(lcNiftyScripandRateFile) && string.IsNullOrWhiteSpace(lcRSLNCDStockFile) && string.IsNullOrWhiteSpace(lcImpIgDPChrg)
                && string.IsNullOrWhiteSpace(lcImpSpanMast) && string.IsNullOrWhiteSpace(lcInActScrip) && string.IsNullOrWhiteSpace(lcTurnRevBrok)
                && string.IsNullOrWhiteSpace(lcUpdCompGrp) && string.IsNullOrWhiteSpace(lcUpdAgClient) && string.IsNullOrWhiteSpace(lcImpFTMast) && string.IsNullOrWhiteSpace(lcImpMTFvalfactor)
               && string.IsNullOrWhiteSpace(lcTORRELIASoh))
            {
               AppControls.MessageHelper.Show("Please Select atleast one file to Import");
               // The `||` binds tighter than `?:`, so the test is (brdelaypay2099 or brftmenu2771)
               // ? lOptionEnable : true. For example, brdelaypay2099 with a false role result
               // leaves Import disabled, while any other option always re-enables it.
               btnbasic.EnableButton(ButtonType.Import, OptionName == "brdelaypay2099" ||
                  OptionName == "brftmenu2771" ? lOptionEnable : true);
               return;
            }

            lcExch = string.Empty;
            _Error = string.Empty;
            // Upload controls and the Import button stay disabled until the completion handler or
            // the catch block below turns them back on.
            EnableDisable(false);
            btnbasic.EnableButton(ButtonType.Import, false);
            tcFilename = string.Empty;
            tcOptionName = string.Empty;
            string tcFileName123 = string.Empty;
            // Parsed with the en-GB culture in the exact dd/MM/yyyy pattern. Text that does not
            // match throws a FormatException, which the catch below turns into restored controls
            // and a log entry.
            DateTime ImpDate = DateTime.ParseExact(Helper.year4Dig(dtImpFTMast.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // A new client is created on each click, so the completion handler is attached to this
            // instance and not to the one CheckRole may have used.
            loWebSrv = ServiceFactory.CreateMainReportsClient();

            // The handler is attached once per Import click, and it detaches itself when the last
            // pending call completes.
            loWebSrv.ImportDPCDetailsCompleted += new EventHandler<ImportDPCDetailsCompletedEventArgs>(loWebSrv_ImportDPCDetailsCompleted);
            // The order here sets the order in which calls are sent. Each control is matched by
            // its Name string, so these XAML names must stay as UploadVar1 to UploadVar13.
            AppControls.UploadControl[] UploadGroup = { UploadVar1, UploadVar2, UploadVar3, UploadVar4, UploadVar5, UploadVar6, UploadVar7, UploadVar8, UploadVar9, UploadVar10, UploadVar11, UploadVar12, UploadVar13 };
            foreach (AppControls.UploadControl UploadProgressBar in UploadGroup)
            {
               // Resetting these on each pass makes a slot without a file leave tcOptionName
               // empty, so no call is sent for it. tcFileName123 is not reset, but it is read only
               // when an option name was set.
               tcOptionName = string.Empty;
               tcFilename = string.Empty;

               // The import progress bar is made visible inside the loop, so it appears even if no
               // branch below matches.
               prgrBar.Visibility = System.Windows.Visibility.Visible;

               // Each branch pairs one upload control with its file field, its full path and an
               // option name. That option name is sent twice, as the option and as the call's user
               // state, and the completion handler matches on the user state.
               if (UploadProgressBar.Name == "UploadVar1" && !string.IsNullOrWhiteSpace(lcSpanInterestOnFile))
               {
                  tcOptionName = "Span Interest On";
                  tcFilename = lcSpanInterestOnFile;
                  tcFileName123 = tcMainFileName1;
               }
               else if (UploadProgressBar.Name == "UploadVar2" && !string.IsNullOrWhiteSpace(lcSpanInterestRateFile))
               {
                  tcOptionName = "Span Interest Rate";
                  tcFilename = lcSpanInterestRateFile;
                  tcFileName123 = tcMainFileName2;
               }
               else if (UploadProgressBar.Name == "UploadVar3" && !string.IsNullOrWhiteSpace(lcStockBenefitForSpanInterestFile))
               {
                  tcOptionName = "Stock Benefit For Span Interest";
                  tcFilename = lcStockBenefitForSpanInterestFile;
                  tcFileName123 = tcMainFileName3;
               }
               else if (UploadProgressBar.Name == "UploadVar4" && !string.IsNullOrWhiteSpace(lcNiftyScripandRateFile))
               {
                  tcOptionName = "Nifty Scrip and Rate";
                  tcFilename = lcNiftyScripandRateFile;
                  tcFileName123 = tcMainFileName4;
               }
               else if (UploadProgressBar.Name == "UploadVar5" && !string.IsNullOrWhiteSpace(lcRSLNCDStockFile))
               {
                  tcOptionName = "BRATETOR NCD";
                  tcFilename = lcRSLNCDStockFile;
                  tcFileName123 = tcMainFileName5;
               }
               else if (UploadProgressBar.Name == "UploadVar6" && !string.IsNullOrWhiteSpace(lcImpIgDPChrg))
               {
                  tcOptionName = "ImpIgDPChrg";
                  tcFilename = lcImpIgDPChrg;
                  tcFileName123 = tcMainFileName6;
               }
               else if (UploadProgressBar.Name == "UploadVar7" && !string.IsNullOrWhiteSpace(lcInActScrip))
               {
                  tcOptionName = "InActive Scrip";
                  tcFilename = lcInActScrip;
                  // Only the inactive-scrip slot takes the exchange chosen in the combo.
                  lcExch = CboExch.Text;
                  tcFileName123 = tcMainFileName7;

               }
               else if (UploadProgressBar.Name == "UploadVar8" && !string.IsNullOrWhiteSpace(lcTurnRevBrok))
               {
                  tcOptionName = "TurnRevBrok";
                  tcFilename = lcTurnRevBrok;
                  tcFileName123 = tcMainFileName8;

               }
               else if (UploadProgressBar.Name == "UploadVar9" && !string.IsNullOrWhiteSpace(lcUpdCompGrp))
               {
                  tcOptionName = "UpdCompGrp";
                  tcFilename = lcUpdCompGrp;
                  tcFileName123 = tcMainFileName9;

               }
               else if (UploadProgressBar.Name == "UploadVar10" && !string.IsNullOrWhiteSpace(lcUpdAgClient))
               {
                  tcOptionName = "UpdAgClient";
                  tcFilename = lcUpdAgClient;
                  tcFileName123 = tcMainFileName10;

               }
               else if (UploadProgressBar.Name == "UploadVar11" && !string.IsNullOrWhiteSpace(lcImpFTMast))
               {
                  tcOptionName = "UpImpFTMast";
                  tcFilename = lcImpFTMast;
                  tcFileName123 = tcMainFileName11;

               }
               else if (UploadProgressBar.Name == "UploadVar12" && !string.IsNullOrWhiteSpace(lcImpSpanMast))
               {
                  tcOptionName = "UpdImpSpanMast";
                  tcFilename = lcImpSpanMast;
                  tcFileName123 = tcMainFileName12;

               }
               else if (UploadProgressBar.Name == "UploadVar13" && !string.IsNullOrWhiteSpace(lcImpMTFvalfactor))
               {
                  tcOptionName = "UpdImpMTFvalfactor";
                  tcFilename = lcImpMTFvalfactor;
                  tcFileName123 = tcMainFileName13;
               }

               // Example: with files in slots 1 and 7, two calls go out and the count rises by 2.
               // The first completion brings it back by one, and the second brings it to where the
               // handler detaches.
               if (tcOptionName != string.Empty)
               {
                  lnPendingImports++;
                  // Arguments in order: uploaded file name, option name, exchange, import date,
                  // full local path, and the option name again as user state.
                  loWebSrv.ImportDPCDetailsAsync(tcFilename, tcOptionName, lcExch, ImpDate, tcFileName123, tcOptionName);

               }

            }
         }
         catch (Exception ex)
         {
            // Any failure while sending puts the screen back in its idle state: upload controls
            // enabled, Import set by the role rule, import progress hidden.
            EnableDisable(true);
            btnbasic.EnableButton(ButtonType.Import, OptionName == "brdelaypay2099" ||
               OptionName == "brftmenu2771" ? lOptionEnable : true);
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }
      /// <summary>
      /// Turns upload controls 1 to 12 on or off together. ImportClick turns them off while calls
      /// are pending, and the completion and error paths turn them back on.
      /// </summary>
      private void EnableDisable(bool p_Opt)
      {
         UploadVar1.IsEnabled = p_Opt;
         UploadVar2.IsEnabled = p_Opt;
         UploadVar3.IsEnabled = p_Opt;
         UploadVar4.IsEnabled = p_Opt;
         UploadVar5.IsEnabled = p_Opt;
         UploadVar6.IsEnabled = p_Opt;
         UploadVar7.IsEnabled = p_Opt;
         UploadVar8.IsEnabled = p_Opt;
         UploadVar9.IsEnabled = p_Opt;
         UploadVar10.IsEnabled = p_Opt;
         UploadVar11.IsEnabled = p_Opt;
         UploadVar12.IsEnabled = p_Opt;

      }

      /// <summary>
      /// Uploads one chosen file through the given upload control and returns the file's name
      /// without folder, which the caller stores as that slot's picked file. On any exception it
      /// logs, restores the Import and path buttons, and returns null, which clears the slot.
      /// </summary>
      public string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
      {
         try
         {
            // Clearing first keeps each upload control to the single file just chosen.
            UploadProgressBar.Items.Clear();
            // Import stays disabled while an upload is in progress. InitializeImportProcess turns
            // it back on.
            btnbasic.EnableButton(ButtonType.Import, false);
            // Remembered so that InitializeImportProcess knows which path button to re-enable once
            // this upload finishes.
            lcButtonCaption = tcButton;

            // Only the clicked path button is disabled. tcButton must equal one of these button
            // names, or no button is disabled here.
            if (tcButton == "btnPath1")
               btnPath1.IsEnabled = false;
            else if (tcButton == "btnPath2")
               btnPath2.IsEnabled = false;
            else if (tcButton == "btnPath3")
               btnPath3.IsEnabled = false;
            else if (tcButton == "btnPath4")
               btnPath4.IsEnabled = false;
            else if (tcButton == "btnPath5")
               btnPath5.IsEnabled = false;
            else if (tcButton == "btnPath6")
               btnPath6.IsEnabled = false;
            else if (tcButton == "btnPath7")
               btnPath7.IsEnabled = false;
            else if (tcButton == "btnPath8")
               btnPath8.IsEnabled = false;
            else if (tcButton == "btnPath9")
               btnPath9.IsEnabled = false;
            else if (tcButton == "btnPath10")
               btnPath10.IsEnabled = false;
            else if (tcButton == "btnPath11")
               btnPath11.IsEnabled = false;
            else if (tcButton == "btnPath12")
               btnPath12.IsEnabled = false;
            else if (tcButton == "btnPath13")
            {
               btnPath13.IsEnabled = false;


               // The thirteenth slot also starts a separate Uploader. It takes the path from the
               // shared dialog rather than from the FileName argument and reads the whole file
               // into a byte array first.
               string filepath = string.Empty;
               FileName = objDialog.FileName;
               filepath = objDialog.FileName;
               byte[] imgBytes = File.ReadAllBytes(FileName);

               UploadVar = new Uploader(filepath, imgBytes);
               UploadVar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);
               UploadVar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadVar_FileUploadCompleted);
               UploadVar.StartUpload();
            }


            // The open stream is handed to the upload item, which reads the file content from it
            // during the upload.
            System.IO.Stream file1;
            file1 = vFileInfo.OpenRead();
            prgbar.Visibility = System.Windows.Visibility.Visible;
            // The server path given to the control is the local folder of the chosen file.
            UploadProgressBar.UploadServerPath = vFileInfo.DirectoryName;
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, file1, null));
           
               // The handler URL comes from the application's service URL by replacing
               // /service1.svc with the handler path. If that segment is not in the URL, Replace
               // leaves the URL unchanged.
               UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
               // These subscriptions are added on every UploadFile call, including repeated
               // uploads on the same control.
               UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
               UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
               UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);

               // Paired with the self-removing handler, so each raise of UploadedSuccessfully
               // removes one of these subscriptions.
               UploadedSuccessfully += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(ImportDPCDetails_UploadedSuccessfully);

            UploadProgressBar.UploadControlProgressChanged += new EventHandler<UploadControlProgressChangedArgs>(UploadProgressBar_UploadControlProgressChanged);
            // Starting the upload shows the per-control progress, and
            // UploadProgressBar_UploadControlProgressChanged mirrors it into prgBar.
            UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
            UploadProgressBar.StartUpload();
            return vFileInfo.Name;
         }
         catch (Exception ex)
         {
            // The failure path logs the error, re-enables Import under the role rule, and finds
            // the clicked button by its name so it is usable again.
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            btnbasic.EnableButton(ButtonType.Import, OptionName == "brdelaypay2099" ||
               OptionName == "brftmenu2771" ? lOptionEnable : true);
            // FindName looks up the control by the name passed in tcButton, which is the button's
            // name in the XAML.
            System.Windows.Controls.Control loBtn = FindName(tcButton) as System.Windows.Controls.Control;
            if (loBtn != null)
               loBtn.IsEnabled = true;

            return null;
         }
      }

      /// <summary>
      /// Called after an upload finishes, both from the total-completion event and from
      /// UploadedSuccessfully. It hides the upload progress bar, restores Import under the role
      /// rule, and re-enables the path button named in lcButtonCaption, but only if that slot's
      /// upload control still holds an item.
      /// </summary>
      private void InitializeImportProcess()
      {
         try
         {
            prgbar.Visibility = System.Windows.Visibility.Collapsed;
            btnbasic.EnableButton(ButtonType.Import, OptionName == "brdelaypay2099" ||
               OptionName == "brftmenu2771" ? lOptionEnable : true);
            // Each branch checks the Items count of its own upload control. A control that was
            // cleared, for example by a failed UploadFile, leaves its button disabled.
            if (lcButtonCaption == "btnPath1")
            {
               if (UploadVar1.Items.Count > 0)
               {
                  btnPath1.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath2")
            {
               if (UploadVar2.Items.Count > 0)
               {
                  btnPath2.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath3")
            {
               if (UploadVar3.Items.Count > 0)
               {
                  btnPath3.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath4")
            {
               if (UploadVar4.Items.Count > 0)
               {
                  btnPath4.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath5")
            {
               if (UploadVar5.Items.Count > 0)
               {
                  btnPath5.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath6")
            {
               if (UploadVar6.Items.Count > 0)
               {
                  btnPath6.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath7")
            {
               if (UploadVar7.Items.Count > 0)
               {
                  btnPath7.IsEnabled = true;
                  // For the inactive-scrip slot, focus moves to the exchange combo through the
                  // dispatcher, so it runs after the current event has finished.
                  Dispatcher.BeginInvoke(() =>
                  {
                     CboExch.Focus();
                  });
               }
            }
            else if (lcButtonCaption == "btnPath8")
            {
               if (UploadVar8.Items.Count > 0)
               {
                  btnPath8.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath9")
            {
               if (UploadVar9.Items.Count > 0)
               {
                  btnPath9.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath10")
            {
               if (UploadVar10.Items.Count > 0)
               {
                  btnPath10.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath11")
            {
               if (UploadVar11.Items.Count > 0)
               {
                  btnPath11.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath12")
            {
               if (UploadVar12.Items.Count > 0)
               {
                  btnPath12.IsEnabled = true;
               }
            }
            else if (lcButtonCaption == "btnPath13")
            {
               if (UploadVar13.Items.Count > 0)
               {
                  btnPath13.IsEnabled = true;
               }
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      /// <summary>
      /// Only brdelaypay2099 and brftmenu2771 query roles. They send IMPFTMASTER or DPCIMPORT, and
      /// loWebSrv_GetRolesDetailsCompleted stores the answer in lOptionEnable. Other options never
      /// query, so their Import button is always re-enabled.
      /// </summary>
      private void CheckRole()
      {
         if (OptionName == "brdelaypay2099" || OptionName == "brftmenu2771")
         {
            // Creates the client only if none exists yet. In the constructor it is always null, so
            // a new client is made here.
            if (loWebSrv == null)
               loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebSrv_GetRolesDetailsCompleted);
            if (OptionName == "brftmenu2771")
               loWebSrv.GetRolesDetailsAsync("IMPFTMASTER", "", "", null);
            else
               loWebSrv.GetRolesDetailsAsync("DPCIMPORT", "", "", null);
         }
      }

      /// <summary>
      /// Copies the sender's current item progress into prgBar, which is a different bar from
      /// prgbar (upload) and prgrBar (import).
      /// </summary>
      void UploadProgressBar_UploadControlProgressChanged(object sender, UploadControlProgressChangedArgs e)
      {
         prgBar.Value = Convert.ToDouble(((UploadControl)sender).ItemInfo.Progress);
      }

      /// <summary>
      /// Removes one subscription before doing its work, so each UploadFile subscription runs at
      /// most once.
      /// </summary>
      void ImportDPCDetails_UploadedSuccessfully(object sender, UploadItemEventArgs e)
      {
         UploadedSuccessfully -= new EventHandler<UploadItemEventArgs>(ImportDPCDetails_UploadedSuccessfully);
         prgbar.Visibility = System.Windows.Visibility.Collapsed;
         InitializeImportProcess();
      }


      /// <summary>
      /// Space opens the exchange list only while the combo is editable, that is, after the
      /// inactive-scrip path button was clicked and before the next import completes.
      /// </summary>
      void cboExch_keydown(object sender, System.Windows.Input.KeyEventArgs e)
      {
         if (e.Key == Key.Space && !CboExch.IsReadOnly)
            CboExch.ShowPopup();
      }

      /// <summary>
      /// Toolbar Import delegate. It simply runs ImportClick.
      /// </summary>
      void basicButtons1_ImportClick()
      {
         ImportClick();
      }

      /// <summary>
      /// Every path handler follows the same pattern: a single-select dialog for all files, then
      /// the full path is stored in tcMainFileName and the UploadFile result in the slot's lc
      /// field. If the dialog is cancelled, both fields keep their earlier values.
      /// </summary>
      private void btnPath1_Click(object sender, RoutedEventArgs e)
      {

         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            System.IO.FileInfo dlg = null;
            if (objDialog.ShowDialog() == true)
            {
               // The full path is stored before the upload starts, so it is set even when
               // UploadFile then fails and returns null.
               tcMainFileName1 = objDialog.FileName;
               dlg = new System.IO.FileInfo(objDialog.FileName);
               lcSpanInterestOnFile = UploadFile(dlg, "test", this.UploadVar1, "btnPath1");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath2_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName2 = objDialog.FileName;
               lcSpanInterestRateFile = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar2, "btnPath2");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath3_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName3 = objDialog.FileName;
               lcStockBenefitForSpanInterestFile = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar3, "btnPath3");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath4_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName4 = objDialog.FileName;
               lcNiftyScripandRateFile = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar4, "btnPath4");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath5_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName5 = objDialog.FileName;
               lcRSLNCDStockFile = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar5, "btnPath5");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath6_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName6 = objDialog.FileName;
               lcImpIgDPChrg = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar6, "btnPath6");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      /// <summary>
      /// The combo becomes editable before the dialog opens, so it stays editable even if the user
      /// cancels.
      /// </summary>
      private void btnPath7_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            CboExch.IsReadOnly = false;
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName7 = objDialog.FileName;
               lcInActScrip = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar7, "btnPath7");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath8_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName8 = objDialog.FileName;
               lcTurnRevBrok = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar8, "btnPath8");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath9_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName9 = objDialog.FileName;
               lcUpdCompGrp = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar9, "btnPath9");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath10_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName10 = objDialog.FileName;
               lcUpdAgClient = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar10, "btnPath10");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath11_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName11 = objDialog.FileName;
               lcImpFTMast = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar11, "btnPath11");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      private void btnPath12_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName12 = objDialog.FileName;
               lcImpSpanMast = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar12, "btnPath12");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      /// <summary>
      /// For this slot UploadFile also starts a separate Uploader, which reads objDialog, the
      /// dialog this handler has just shown.
      /// </summary>
      private void btnPath13_Click(object sender, RoutedEventArgs e)
      {
         try
         {
            objDialog = new Microsoft.Win32.OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;

            if (objDialog.ShowDialog() == true)
            {
               tcMainFileName13 = objDialog.FileName;
               lcImpMTFvalfactor = UploadFile(new System.IO.FileInfo(objDialog.FileName), "test", this.UploadVar13, "btnPath13");
            }
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }
      #endregion

      #region Web Service Proxy

      /// <summary>
      /// Compares the item's state by its string form. The body does nothing when it equals
      /// Uploaded.
      /// </summary>
      void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
      {
         if (e.ItemInfo.State.ToString() == "Uploaded")
         {
         }
      }

      /// <summary>
      /// Unsubscribes before showing the message, so this uploader reports one error at most.
      /// </summary>
      void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
      {
         UploadVar.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadVar_UploadError);

         AppControls.MyMessageHelper.ShowError(e.Message);
      }


      /// <summary>
      /// Shows the upload control's error text and hides the upload progress bar. The path button
      /// and Import state are left as they were.
      /// </summary>
      void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
      {
         AppControls.MessageHelper.Show(e.Message);
         prgbar.Visibility = System.Windows.Visibility.Collapsed;
      }

      /// <summary>
      /// Forwards each completed file to the UploadedSuccessfully subscribers, which in turn run
      /// InitializeImportProcess. Exceptions from subscribers are logged here.
      /// </summary>
      void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
      {
         try
         {
            if (UploadedSuccessfully != null)
               UploadedSuccessfully(sender, e);
         }
         catch (Exception ex)
         {
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
         }
      }

      /// <summary>
      /// Also restores the buttons when the whole batch ends, so InitializeImportProcess can run
      /// twice for one upload.
      /// </summary>
      void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
      {
         InitializeImportProcess();
      }
      /// <summary>
      /// Handles each import call's result. Every completion unlocks the screen again, so with
      /// several calls pending the controls are enabled after the first reply. On success it
      /// re-enables the slot's path button and tells the user, or, for the FT master with a
      /// bad-file zip, offers to save and open it.
      /// </summary>
      void loWebSrv_ImportDPCDetailsCompleted(object sender, ImportDPCDetailsCompletedEventArgs e)
      {

         // The handler detaches when the last pending call completes.
         if (--lnPendingImports <= 0)
            loWebSrv.ImportDPCDetailsCompleted -= new EventHandler<ImportDPCDetailsCompletedEventArgs>(loWebSrv_ImportDPCDetailsCompleted);
         try
         {
            // The role rule is applied again, so brdelaypay2099 or brftmenu2771 without rights
            // keeps Import disabled.
            btnbasic.EnableButton(ButtonType.Import, OptionName == "brdelaypay2099" ||
               OptionName == "brftmenu2771" ? lOptionEnable : true);
            CboExch.IsReadOnly = true;
            EnableDisable(true);
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            // Continues only when DeCompressor.ErrorHandle returns true for this call's error.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
               string lcUserState = string.Empty;
               // UserState is the option name that ImportClick passed as the last argument. If it
               // is null, ToString throws, and the catch below logs it.
               lcUserState = e.UserState.ToString();

               // The option names here must match the strings ImportClick sends, character for
               // character. A name that matches no branch re-enables no path button.
               if (lcUserState.Equals("Span Interest On"))
               {
                  btnPath1.IsEnabled = true;
               }
               else if (e.UserState.Equals("Span Interest Rate"))
               {
                  btnPath2.IsEnabled = true;
               }
               else if (e.UserState.Equals("Stock Benefit For Span Interest"))
               {
                  btnPath3.IsEnabled = true;
               }
               else if (e.UserState.Equals("Nifty Scrip and Rate"))
               {
                  btnPath4.IsEnabled = true;
               }
               else if (e.UserState.Equals("BRATETOR NCD"))
               {
                  btnPath5.IsEnabled = true;
               }
               else if (e.UserState.Equals("ImpIgDPChrg"))
               {
                  btnPath6.IsEnabled = true;
               }
               else if (e.UserState.Equals("InActive Scrip"))
               {
                  btnPath7.IsEnabled = true;
               }
               else if (e.UserState.Equals("TurnRevBrok"))
               {
                  btnPath8.IsEnabled = true;
               }
               else if (e.UserState.Equals("UpdCompGrp"))
               {
                  btnPath9.IsEnabled = true;
               }
               else if (e.UserState.Equals("UpdAgClient"))
               {
                  btnPath10.IsEnabled = true;
               }
               else if (e.UserState.Equals("UpImpFTMast"))
               {
                  btnPath11.IsEnabled = true;
               }
               else if (e.UserState.Equals("UpdImpSpanMast"))
               {
                  btnPath12.IsEnabled = true;
               }
               else if (e.UserState.Equals("UpdImpMTFvalfactor"))
               {
                  btnPath13.IsEnabled = true;
               }

               // Only the FT master option with a non-empty bad-file zip takes this branch. Every
               // other success, including an FT master reply without that zip, gets the plain
               // message below.
               if (e.UserState.Equals("UpImpFTMast") && e.BadFile != null && e.BadFile.ZipStream != null && e.BadFile.ZipStream.Length > 0)
               {
                  AppControls.ErrorWindow.Result lcRes = AppControls.MessageHelper.Show("FT User Master Uploaded Successfully", "BAD File", MsgBoxBtnType.Ok);
                  if (lcRes == AppControls.ErrorWindow.Result.Ok)
                  {
                     // The save dialog proposes the returned zip name with a .zip extension, and
                     // the zip filter is selected by default.
                     objSFD = new SaveFileDialog();
                     objSFD.DefaultExt = "*.zip";
                     objSFD.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                     objSFD.FileName = e.BadFile.ZipName + ".zip";
                     objSFD.FilterIndex = 1;
                     if (objSFD.ShowDialog() == true)
                     {
                        // Writes ZipStream into the file the user chose through a BinaryWriter and
                        // closes it before asking whether to open it.
                        BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                        writer.Write(e.BadFile.ZipStream);
                        writer.Close();
                        AppControls.ErrorWindow.Result lcResFile = AppControls.MessageHelper.Show("Bad File saved successfully", "Saved Completed", MsgBoxBtnType.YesNo);
                        if (lcResFile == AppControls.ErrorWindow.Result.Yes)
                           DeCompressor.UnZipFileOpen(objSFD.FileName);
                     }
                  }
               }
               else
                  AppControls.MessageHelper.Show(e.UserState + " Uploaded Successfully","Import");
            }
         }
         catch (Exception ex)
         {
            // Exceptions while handling the result re-enable the upload controls and are logged.
            // The Import button state is whatever the try block reached.
            EnableDisable(true);
            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            return;
         }
      }

      /// <summary>
      /// Unsubscribes first, so the role reply is handled once. A service error is shown. Otherwise
      /// the first result element, converted to bool, both sets lOptionEnable and enables or
      /// disables Import, and false also tells the user they lack rights. An empty or null result
      /// leaves everything unchanged.
      /// </summary>
      void loWebSrv_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
      {
         loWebSrv.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebSrv_GetRolesDetailsCompleted);

         if (e.Error != null)
            AppControls.MessageHelper.Show(e.Error);
         else if (e.Result != null && e.Result.Count > 0)
         {
            lOptionEnable = Convert.ToBoolean(e.Result[0]);
            btnbasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));

            if (!Convert.ToBoolean(e.Result[0]))
            {
               AppControls.MessageHelper.Show("You do not have rights to access this option");
            }

         }
      }
      #endregion

      #region Auto Generated Interface

      /// <summary>
      /// WindowHader Title
      /// </summary>
      /// <returns>string</returns>
      public string GetTitle()
      {
          // The FT master title is used for brftmenu2771 or under the license value checked in the
          // constructor. Every other case gets the DPC title.
          if (app.lcLicVal == "SSL-000001" || OptionName == "brftmenu2771")
             return "Import FT Master";
          else
             return "Import DPC Details";
      }

      /// <summary>
      /// Focus Shifting to control
      /// </summary>
      public System.Windows.Controls.Control DefaultFocusableControl
      {
         // The first path button gets focus when the screen opens, even in layouts where the
         // constructor collapsed its group.
         get {return btnPath1; }
      }

      /// <summary>
      /// Tears the screen down: it aborts the current service client, detaches event handlers,
      /// clears text fields, dialogs and lists, and releases layout items, upload controls,
      /// progress bars, buttons and the combo. Later handlers read many of these fields, so the
      /// screen must not be used after this call.
      /// </summary>
      public void Dispose()
      {
         if (loWebSrv != null)
         {
            // Abort the web service connectivity
            loWebSrv.Abort();
            // Handlers are detached from the current client after the abort, so a late reply on
            // this instance does not reach the handler.
            loWebSrv.ImportDPCDetailsCompleted -= new EventHandler<ImportDPCDetailsCompletedEventArgs>(loWebSrv_ImportDPCDetailsCompleted);
            loWebSrv.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebSrv_GetRolesDetailsCompleted);
         }
         // Remove Services Reference
         loWebSrv = null;

         // Remove Control Event Handlers 
         CboExch.KeyDown -= new KeyEventHandler(cboExch_keydown);
         // Removes one pending UploadedSuccessfully subscription. Others added by repeated uploads
         // stay attached.
         UploadedSuccessfully -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(ImportDPCDetails_UploadedSuccessfully);
         btnPath1.Click -= new RoutedEventHandler(btnPath1_Click);
         btnPath2.Click -= new RoutedEventHandler(btnPath2_Click);
         btnPath3.Click -= new RoutedEventHandler(btnPath3_Click);
         btnPath4.Click -= new RoutedEventHandler(btnPath4_Click);
         btnPath5.Click -= new RoutedEventHandler(btnPath5_Click);
         btnPath6.Click -= new RoutedEventHandler(btnPath6_Click);
         btnPath7.Click -= new RoutedEventHandler(btnPath7_Click);
         btnPath8.Click -= new RoutedEventHandler(btnPath8_Click);
         btnPath9.Click -= new RoutedEventHandler(btnPath9_Click);
         btnPath10.Click -= new RoutedEventHandler(btnPath10_Click);
         btnPath11.Click -= new RoutedEventHandler(btnPath11_Click);
         btnPath12.Click -= new RoutedEventHandler(btnPath12_Click);
         btnPath13.Click -= new RoutedEventHandler(btnPath13_Click);

         // Set all objects to null
         this.p_Error =
         this.lcSpanInterestOnFile =
         this.lcSpanInterestRateFile =
         this.lcStockBenefitForSpanInterestFile =
         this.lcNiftyScripandRateFile =
         this.lcRSLNCDStockFile =
         this.lcImpIgDPChrg =
         this.lcButtonCaption =
         this.lcInActScrip =
         this.lcTurnRevBrok =
         this.lcUpdCompGrp =
         this.lcUpdAgClient =
         this.lcImpFTMast =
         this.lcImpSpanMast =
         this.lcTORRELIASoh =
         this.strDPCode =
         this.lcExch =
         this._Error =
         this.tcFilename =
         this.tcOptionName =
         this.tcMainFileName1 =
         this.tcMainFileName2 =
         this.tcMainFileName3 =
         this.tcMainFileName4 =
         this.tcMainFileName5 =
         this.tcMainFileName6 =
         this.tcMainFileName7 =
         this.tcMainFileName8 =
         this.tcMainFileName9 =
         this.tcMainFileName10 =
         this.tcMainFileName11 =
         this.tcMainFileName12 = null;

         // Remove Local objects
         if (objDialog != null)
         {
            // The dialogs' settings are cleared before their references are dropped.
            objDialog.Filter = null;
            objDialog.FileName = null;
         }
         objDialog = null;
         if (objSFD != null)
         {
            objSFD.DefaultExt = null;
            objSFD.Filter = null;
            objSFD.FileName = null;
            OptionName = null;
         }
         objSFD = null;


         // Lists are emptied before being released, so no other holder of the same instance still
         // sees the items.
         if (Ecode1 != null)
            Ecode1.Clear();
         Ecode1 = null;

         if (lstShortcutInfo != null)
            lstShortcutInfo.Clear();
         lstShortcutInfo = null;

         // Remove Layout Groups
         lytGrp1.Children.Clear();
         // Each layout group has its children cleared and its header removed before the reference
         // is set to null.
         lytGrp1.Header = null;
         lytGrp1 = null;

         lytGrp2.Children.Clear();
         lytGrp2.Header = null;
         lytGrp2 = null;

         lytGrp3.Children.Clear();
         lytGrp3.Header = null;
         lytGrp3 = null;

         lytGrp4.Children.Clear();
         lytGrp4.Header = null;
         lytGrp4 = null;

         lytGrp5.Children.Clear();
         lytGrp5.Header = null;
         lytGrp5 = null;

         lytGrp6.Children.Clear();
         lytGrp6.Header = null;
         lytGrp6 = null;

         lytGrp7.Children.Clear();
         lytGrp7.Header = null;
         lytGrp7 = null;

         lytGrp8.Children.Clear();
         lytGrp8.Header = null;
         lytGrp8 = null;

         lytGrp9.Children.Clear();
         lytGrp9.Header = null;
         lytGrp9 = null;

         lytGrp10.Children.Clear();
         lytGrp10.Header = null;
         lytGrp10 = null;

         lytGrp11.Children.Clear();
         lytGrp11.Header = null;
         lytGrp11 = null;
         
         lytGrp12.Children.Clear();
         lytGrp12.Header = null;
         lytGrp12 = null;

         lytGrp0.Children.Clear();
         lytGrp0.Header = null;
         lytGrp0 = null;

         lytGrp13 = null;

         // Remove Layout Items
         lblUpdateSpanInterestOn.Label = null;
         lblUpdateSpanInterestOn.Content = null;
         lblUpdateSpanInterestOn = null;

         lblUpdateSpanInterestRate.Label = null;
         lblUpdateSpanInterestRate.Content = null;
         lblUpdateSpanInterestRate = null;

         lblUpdateStockBenefitForSpanInterest.Label = null;
         lblUpdateStockBenefitForSpanInterest.Content = null;
         lblUpdateStockBenefitForSpanInterest = null;

         lblUpdateNiftyScripRate.Label = null;
         lblUpdateNiftyScripRate.Content = null;
         lblUpdateNiftyScripRate = null;

         lblUpdateRSLNCD.Label = null;
         lblUpdateRSLNCD.Content = null;
         lblUpdateRSLNCD = null;

         lblImpIgDPChrg.Label = null;
         lblImpIgDPChrg.Content = null;
         lblImpIgDPChrg = null;

         lblInActScrip.Label = null;
         lblInActScrip.Content = null;
         lblInActScrip = null;

         lblExchange.Label = null;
         lblExchange.Content = null;
         lblExchange = null;

         lblTurnRevBrok.Label = null;
         lblTurnRevBrok.Content = null;
         lblTurnRevBrok = null;

         lblUpdAgClient.Label = null;
         lblUpdAgClient.Content = null;
         lblUpdAgClient = null;

         lblImpFTMast.Label = null;
         lblImpFTMast.Content = null;
         lblImpFTMast = null;

         lblImpDate.Label = null;
         lblImpDate.Content = null;
         lblImpDate = null;

         lblImpSpPicMast.Label = null;
         lblImpSpPicMast.Content = null;
         lblImpSpPicMast = null;

         lytProgressBar.Label = null;
         lytProgressBar.Content = null;
         lytProgressBar = null;

         // Remove UploadControls
         if (UploadVar1 != null)
            UploadVar1.Dispose();
         // Each upload control is disposed only if it exists, then its reference is dropped.
         UploadVar1 = null;
         if (UploadVar2 != null)
            UploadVar2.Dispose();
         UploadVar2 = null;
         if (UploadVar3 != null)
            UploadVar3.Dispose();
         UploadVar3 = null;
         if (UploadVar4 != null)
            UploadVar4.Dispose();
         UploadVar4 = null;
         if (UploadVar5 != null)
            UploadVar5.Dispose();
         UploadVar5 = null;
         if (UploadVar6 != null)
            UploadVar6.Dispose();
         UploadVar6 = null;
         if (UploadVar7 != null)
            UploadVar7.Dispose();
         UploadVar7 = null;
         if (UploadVar8 != null)
            UploadVar8.Dispose();
         UploadVar8 = null;
         if (UploadVar9 != null)
            UploadVar9.Dispose();
         UploadVar9 = null;
         if (UploadVar10 != null)
            UploadVar10.Dispose();
         UploadVar10 = null;
         if (UploadVar11 != null)
            UploadVar11.Dispose();
         UploadVar11 = null;
         if (UploadVar12 != null)
            UploadVar12.Dispose();
         UploadVar12 = null;

         // Remove progress bar Controls
         this.prgbar =
         this.prgbar1 =
         this.prgbar2 =
         this.prgbar3 =
         this.prgbar4 =
         this.prgbar5 =
         this.prgbar6 =
         this.prgbar7 =
         this.prgbar9 =
         this.prgbar10 =
         this.prgbar11 = null;
         // The import and progress-value bars are released separately from the upload progress
         // bars above.
         this.prgrBar =
         this.prgBar = null;

         // Remove Button Controls
         btnPath1.Content = null;
         // Button contents are removed before the button references are set to null below.
         btnPath2.Content = null;
         btnPath3.Content = null;
         btnPath4.Content = null;
         btnPath5.Content = null;
         btnPath6.Content = null;
         btnPath7.Content = null;
         btnPath8.Content = null;
         btnPath9.Content = null;
         btnPath10.Content = null;
         btnPath11.Content = null;
         btnPath12.Content = null;
         btnPath13.Content = null;

         this.btnPath1 = null;
         this.btnPath2 = null;
         this.btnPath3 = null;
         this.btnPath4 = null;
         this.btnPath5 = null;
         this.btnPath6 = null;
         this.btnPath7 = null;
         this.btnPath8 = null;
         this.btnPath9 = null;
         this.btnPath10 = null;
         this.btnPath11 = null;
         this.btnPath12 = null;
         // Remove Action Control
         btnbasic = null;

         // Remove DateTime Data Type
         dtImpFTMast = null;

         // Remove Combobox Controls
         if (CboExch != null)
         {
            // The combo's data source and member names are cleared before the reference is
            // dropped.
            CboExch.DataContext = null;
            CboExch.ItemsSource = null;
            CboExch.DisplayMember = null;
            CboExch.ValueMember = null;
         }
         CboExch = null;

         // remove top & Contents
         lyoutTop.Children.Clear();
         // The top layout group is emptied and released like the numbered groups.
         lyoutTop.Header = null;
         lyoutTop = null;

         // Remove Layout Control
         this.layoutItems.DataContext = null;
         // Finally the root layout and the control's own content and data context are released.
         this.layoutItems.Children.Clear();
         this.layoutItems = null;

         this.Content = null;
         this.DataContext = null;
      }
      #endregion
   }
}
