/*
 * Runs the toolbar actions and service calls of an import screen whose behaviour depends on the
 * OptionName code and the _FormTypeName value. ButtonFuncCall links the navCrud buttons to the
 * click handlers. PageLoad starts the lookups each option needs. Each import or export sets
 * IsLoading, disables controls and sends an asynchronous request, and a completion handler
 * receives the result. UploadFile sends a chosen file through an UploadControl, and the upload
 * events turn the inputs back on. Fields such as loWebSrv, lcVarFile, OptionName and _Reversepay
 * carry state between the click handlers and their callbacks.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Shapes;
using AppControls;
using Model;
using DevExpress.Xpf.Editors;
using FenraTo.Import;
using FenraTo.ImportProxy;
using System.IO;
using FenraTo;
using System.ServiceModel;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Utils;
using DevExpress.Xpf.DxErrorProvider;
using System.Diagnostics;
using System.Windows.Threading;
using System.Xml.Linq;
using System.Windows.Media.Animation;
using System.Globalization;
using DevExpress.Xpf.Controls;
using System.Windows.Media.Effects;
using System.Runtime.ExceptionServices;
using MC = AppControls.MessageHelper; 
using DevExpress.Mvvm.UI.Interactivity;
using Application = System.Windows.Application;
using MessageBoxImage = AppControls.MessageBoxImage;



using CheckBox = DevExpress.Xpf.Editors.CheckEdit;
using TextBox = DevExpress.Xpf.Editors.TextEdit;
using Label = System.Windows.Controls.Label;
using Binding = System.Windows.Data.Binding;
using FenraTo.MainReportProxy;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;

namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for ImportHairCut.xaml
    /// </summary>
    public partial class ImportHairCut : BaseControl, IBaseControl
    {
        /// <summary>
        /// Starts an asynchronous upload of vFileInfo and returns its Name as soon as StartUpload
        /// is called, not when the upload ends. On any exception it turns the path button back on,
        /// logs the error and returns null. The Okay, path and exchange controls stay disabled
        /// until ImportHairCut_UploadedSuccessfully turns them back on.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {

                // Clear the items
                UploadProgressBar.Items.Clear();

                // Disable the Ok button
                navCrud.EnableButton(ButtonType.Okay, false);
                // These stay disabled while the upload runs, so the file and exchange cannot
                // change mid-upload.
                btnPath.IsEnabled = false;
                ccboExchange.IsEnabled = false;

                // Open the file and make it accessible
                Stream fileStream = null;
                // The open stream is handed to the upload item, which reads it during the upload;
                // this method does not close it.
                fileStream = vFileInfo.OpenRead();

                // Add the file stream to the items
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, fileStream));

                //Associate the file with handler
                UploadProgressBar.WebHandlerUri = new Uri(((App)App.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

                // Error handler
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                // File upload completion event
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                // UploadedSuccessfully is an event of this control, not of UploadProgressBar. The
                // WebHandlerUri set above is Current_Url with "/service1.svc" replaced by
                // "/Handler/ImportHairCut.ashx", so the file goes to that handler on the same
                // server.
                UploadedSuccessfully += new EventHandler<UploadItemEventArgs>(ImportHairCut_UploadedSuccessfully);
                // Total upload competion event.
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);

                // Upload control progress changed event           
                UploadProgressBar.UploadControlProgressChanged += new EventHandler<UploadControlProgressChangedArgs>(UploadProgressBar_UploadControlProgressChanged);
                // Show the Upload control                
                UploadProgressBar.Visibility = Visibility.Visible;

                // Start the upload
                UploadProgressBar.StartUpload();

                return vFileInfo.Name;
            }
            catch (Exception objEx)
            {
                // Only the path button is turned back on here; the Okay button and the exchange
                // box stay disabled after a failure.
                btnPath.IsEnabled = true;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(objEx.Message, objEx.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Turns both exchange boxes, the Okay button and the path button back on only when
        /// UploadVar holds at least one item. With an empty control, everything stays disabled.
        /// </summary>
        void ImportHairCut_UploadedSuccessfully(object sender, UploadItemEventArgs e)
        {
            try
            {
                if (UploadVar.Items.Count > 0)
                {
                    ccboExchange.IsEnabled = true;
                    ccboExchange2.IsEnabled = true;
                    navCrud.EnableButton(ButtonType.Okay, true);
                    btnPath.IsEnabled = true;
                }
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        

        #region UpLoadControl
        /// <summary>
        /// Copies the item's Progress into prgBar as a double on each progress change.
        /// </summary>
        void UploadProgressBar_UploadControlProgressChanged(object sender, UploadControlProgressChangedArgs e)
        {
            prgBar.Value = Convert.ToDouble(((UploadControl)sender).ItemInfo.Progress);
        }
        #endregion
        






        #region Button Calls
        /// <summary>
        /// Each lambda returns true, so navCrud sees the action as handled whatever the handler
        /// did. Only the sample-file action passes back a real result: false when no sample is set
        /// up for the chosen exchange.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.ImportFunc = () => { ImportClick(); return true; };
            navCrud.ExportFunc = () => { ExportClick(); return true; };
            navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.ClearDataFunc = () => { ClearClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.SampleFileFunc = () => { return CommandSampleFile(); };
        }

        /// <summary>
        /// Picks a report name and file type for the sample file, then asks the addon service for
        /// it asynchronously, passing this control along with the request. It returns before any
        /// file arrives.
        /// </summary>
        private bool CommandSampleFile()
        {
            // These defaults are used for any OptionName other than the two checked below.
            string ReportName = "'pdate In-Active Scrip";
            string Filetype = "Pipe Delimited";
            // ImportClick sets OptionName to this value when _FormTypeName is SPICEIMPSSPMFILE, so
            // after an import on that form this branch is the one taken.
            if (OptionName == ("brImpindfile2920"))
            {


                // The exchange text is trimmed and compared with exact case: " NSE " matches, but
                // "nse" does not and falls to the message below.
                if (ccboExchange.Text.Trim() == ("NSE"))
                {
                    ReportName = "Import-Snap-Short-Peak-Margin-NSE";
                    Filetype = "Comma Seperated";
                }
                else if (ccboExchange.Text.Trim() == ("BSE"))
                {
                    ReportName = "Import-Snap-Short-Peak-Margin-BSE";
                    Filetype = "Tilde Delimited";
                } else
                {
                    // Any exchange other than NSE or BSE shows this message and returns false
                    // without calling the service.
                    MC.Show(("Sample File Not Added For " + ccboExchange.Text + " Exchange"));
                    return false;

                }
            }
            else if (OptionName == "brAddonUtili1410")
            {
                ReportName = ("External Bank Interface File");
                Filetype = "Comma Seperated";
            }



            // A new addon client is created on each request.
            mAddonProxy = ServiceFactory.CreateAddonServiceClient();
            mAddonProxy.getSampleFilesAsync(ReportName, Filetype, this);

            return true;
        }

        /// <summary>
        /// Only sets ShowShortcutKeyInfo; the rows it refers to are built by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Rebuilds lstShortcutInfo for the current OptionName and passes it to the ShortcutKeyInfo
        /// grid. In each row, STr1 is the action, STr2 the key combination and STr3 the
        /// description. Where STr4 is set, it holds an extra upper-case key string for that option.
        /// </summary>
        private void ShortCutBind()
        {
            // A fresh list is created, so repeated calls do not stack up rows from earlier calls.
            lstShortcutInfo = new List<tbllds>();
            if (OptionName == "brAsianCERCF1281" || OptionName == "brftmenu2563")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            }
            else if (OptionName == "brAddonUtili1271")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "CONVNSESQOFFFILES" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Auto Trade Upload", STr2 = "", STr3 = "", STr4 = "AUTOTRADEUPLOAD" });
            }
            else if (OptionName == ("brdemflconv1960"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPARBDLFILE" });
            }
            else if (OptionName == ("brdemflconv1151"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPNSEPRNFILE" });
            }
            else if (OptionName == ("brdemflconv997"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPRCBDLFILE" });
            }
            else if (OptionName == ("brClientMast1817") || OptionName == ("brClientMast2875"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            }
            else if (OptionName == ("braddonpart22505"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "INACTIVESCRIP" });
            }
            else if (OptionName == ("brPersonalAd2659"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "EKYCFILEIMPORT" });
            }
            else if (OptionName == ("brAddonUtili1410"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "Externalbankinterface" });
            }
            else if (OptionName == ("brClientMast1841") || OptionName == ("brClientMast2876") || OptionName == ("brClientMast2880"))
            {
                // The nested conditional picks STr4 from the three options: brClientMast1841 gives
                // SPICEPOAREVERSAL, brClientMast2880 gives SPICEPOAREGISTRATION, and
                // brClientMast2876 falls through to SPICENONPOAREVERSAL.
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = (OptionName == ("brClientMast1841")) ? "SPICEPOAREVERSAL" : (OptionName == "brClientMast2880") ? "SPICEPOAREGISTRATION" : "SPICENONPOAREVERSAL" });
            }
            else if (OptionName == ("brPersonalAd2070"))
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPORTHAIRCUT" });
            else if (OptionName == ("brDalvezoRe2636"))
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "REVERSEPAYIMPORT" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "REVERSEPAYEXPORT" });
            }
            else
            {
                if (_FormTypeName == FormTypeName.SPICEIMPSSPMFILE)
                    lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "IMPSNAPSHORTPEAKMAR" });
                else
                    lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + X", STr3 = "Import Data" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

       

        
        

        /// <summary>
        /// Creates the import client and starts the lookups the current option needs. Branches that
        /// call the service set IsLoading first, so its completion handler can clear it. It also
        /// resizes the control at the end.
        /// </summary>
        private void PageLoad()
        {
            
            loWebSrv = ServiceFactory.CreateImportClient();
            // The non-short-circuit & on bools evaluates every comparison, but the result is the
            // same as &&: the exchange master is loaded for every option except the ten listed.
            if (OptionName != "brClientMast1841" & OptionName != "brClientMast2876" & OptionName != "brClientMast2880" & OptionName != "brdemflconv997" & OptionName != "brdemflconv1960" & OptionName != "brAddonUtili1271" & OptionName != "brAddonUtili1410" & OptionName != "brps03gen1614" & OptionName != "brps03gen1616" & OptionName != "brftmenu2563")
            {
                IsLoading = true;
                // The handler is attached before the async call, so the completion event cannot
                // fire before anyone is listening.
                loWebSrv.getExchangeMasterCompleted += new EventHandler<getExchangeMasterCompletedEventArgs>(loWebSrv_getExchangeMasterCompleted);
                loWebSrv.getExchangeMasterAsync();
            }
           
            // This chain is separate from the check above, so one option can start two loads. For
            // example, brClientMast1817 is not in the exclusion list, so it loads both the
            // exchange master and the DP details.
            if (OptionName == ("brClientMast1817") || OptionName == ("brClientMast2875"))
            {
                IsLoading = true;
                loWebSrv.getDpDetailsCompleted += new EventHandler<getDpDetailsCompletedEventArgs>(loWebSrv_getDpDetailsCompleted);
                loWebSrv.getDpDetailsAsync();
            }
            else if (OptionName == ("brdemflconv997") || OptionName == ("brdemflconv1151") || OptionName == ("brdemflconv1960") || OptionName == "brAddonUtili1271")
            {
                // For these conversion options, Ok replaces Import and starts disabled.
                navCrud.ShowOk = true;
                navCrud.ShowImport = false;
                navCrud.EnableButton(ButtonType.Okay, false);
                if(OptionName == ("brdemflconv997") || OptionName == ("brdemflconv1151") || OptionName == ("brdemflconv1960") || OptionName == "brAddonUtili1271")
                {
                    dtxtTransactionDate.EditValue = DateTime.Today;
                }
                else
                {
                    dtxtTransactionDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                // brAddonUtili1271 skips the RCBCL master load; the other three options in this
                // branch fetch it.
                if (OptionName != "brAddonUtili1271")
                {
                    IsLoading = true;
                    loWebSrv.getRCBCLMasterCompleted += new EventHandler<getRCBCLMasterCompletedEventArgs>(loWebSrv_getRCBCLMasterCompleted);
                    loWebSrv.getRCBCLMasterAsync();
                }
            }
            else if (OptionName == "brAddonUtili1410")
            {
                navCrud.ShowOk = true;
                navCrud.ShowImport = false;
                // The bank interface option reuses the var-file path field, so its label is
                // changed to a generic one.
                lblPathofVarFile.Label = "Path of File";
                navCrud.EnableButton(ButtonType.Okay, false);
                IsLoading = true;

                loWebSrv.getSeriesBankDetailsCompleted += new EventHandler<getSeriesBankDetailsCompletedEventArgs>(loWebSrv_getSeriesBankDetailsCompleted);
                loWebSrv.getSeriesBankDetailsAsync();
            }
            else if (OptionName == ("brAsianCERCF1281"))
            {
                // A Width of NaN means Auto in WPF, so the horizontal top layout sizes itself to
                // its content.
                lyoutTop.Orientation = System.Windows.Controls.Orientation.Horizontal;
                lyoutTop.Width = Double.NaN;
                IsLoading = true;
                loWebSrv.getFirmMasterCompleted += new EventHandler<FenraTo.ImportProxy.getFirmMasterCompletedEventArgs>(loWebSrv_getFirmMasterCompleted);
                loWebSrv.getFirmMasterAsync();
            }
            else if (OptionName == "brps03gen1614" || OptionName == "brps03gen1616")
            {
                // ParseExact needs Startdate to be exactly a two-digit day, two-digit month and
                // four-digit year separated by slashes. Any other form throws FormatException,
                // which PageLoad does not catch.
                dtxtTransactionDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (OptionName == ("brps03gen1614"))
                    dtxtBenStkUpto.EditValue = DateTime.Now;
                // Queued on the dispatcher, so the focus call runs after the current load work
                // rather than immediately.
                this.Dispatcher.BeginInvoke(() => { dtxtTransactionDate.Focus(); });

            }

            // Both sizes are tripled from their current values: a Width of 300 becomes 900. If
            // Width is NaN (Auto), it stays NaN.
            this.Width = this.Width * 3;
            this.Height = this.Height * 3;
        }

        

        /// <summary>
        /// brDalvezoRe2636 uploads the valid imported reverse-payment rows as a compressed file.
        /// Every other option asks the import service for the POA registration export, using the
        /// exchange, DP and POA values on screen.
        /// </summary>
        private void ExportClick()
        {
            try
            {
                if (OptionName == ("brDalvezoRe2636"))
                {
                    if (String.IsNullOrWhiteSpace(cTxtDivDrAcc.Text))
                    {
                        MC.Show("Debit A/c can not Left Empty", "Debit A/c problem", cTxtDivDrAcc);
                        return;
                    }

                    // The messages treat a null or empty _Reversepay as "no reverse payment file
                    // imported yet".
                    if (_Reversepay == null)
                    {
                        MC.Show("Import Reverse Payment File", "Import problem"); return;
                    }
                    else
                    {
                        if (_Reversepay.Count > 0)
                        {
                            // Keeps only rows whose nError is 0. With 5 rows, 2 of them in error,
                            // 3 rows are uploaded; if every row has an error, the message below is
                            // shown instead.
                            List<Reversepayment> _RevPayvalid = _Reversepay.Where(p => p.nError == 0).ToList();
                            if (_RevPayvalid.Count > 0)
                            {
                                // A new GUID name is made for each export, so two exports never
                                // share an upload file name.
                                lcxmlReversalPayfile = System.Guid.NewGuid().ToString() + ".txt";

                                IsLoading = true;

                                // The valid rows are serialized, compressed and uploaded under
                                // that name. Errors go to the shared UploadProgressBar_UploadError
                                // handler, and completion goes to objUploader_FileUploadCompleted.
                                byte[] xmlSerialized = Serialization.Client.Serialize(_RevPayvalid);
                                byte[] compressedByteArray = DeCompressor.GetCompressedByteArray(xmlSerialized);

                                objUploader = new Uploader(lcxmlReversalPayfile, compressedByteArray);
                                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                                // Start the upload
                                objUploader.StartUpload();
                            }
                            else
                            {
                                MC.Show("No Records for Reverse Payment Entry", "Import problem"); return;
                            }
                        }
                        else
                        {
                            MC.Show("Import Reverse Payment File", "Import problem"); return;
                        }
                    }
                }
                else
                {

                    // Status is always sent empty. The exchange and DP values are taken as display
                    // text, not as selected items.
                    String Exchange = ccboExchange.DisplayText;
                    String DpDetails = leDpDetails.DisplayText;
                    String ProgramType = ctxtPoaID.Text;
                    String Status = String.Empty;

                    if (OptionName == ("brClientMast1817") || OptionName == ("brClientMast2875"))
                    {
                        if (String.IsNullOrWhiteSpace(leDpDetails.Text))
                        {
                            MC.Show("Dp Code can not Left Empty", "Dp Details Problem", leDpDetails);
                            return;
                        }
                    }

                    IsLoading = true;
                    EnableDisable(false);
                    navCrud.ShowImport = false;
                    // Only a ticked box gives "Y"; unticked or indeterminate (null) gives "N".
                    string Trdbluk = chkTradeUpload.IsChecked == true ? "Y" : "N";
                    navCrud.EnableButton(ButtonType.Okay, false);
                    // A new client replaces the one from PageLoad, and the handler is attached
                    // before the request is sent.
                    loWebSrv = ServiceFactory.CreateImportClient();
                    loWebSrv.getPOARegistrationCompleted += new EventHandler<getPOARegistrationCompletedEventArgs>(loWebSrv_getPOARegistrationCompleted);
                    loWebSrv.getPOARegistrationAsync(Exchange, DpDetails, ProgramType, Status, OptionName, Trdbluk);
                }
            }
            catch (Exception ex)
            {
                // This only restores the screen when a synchronous exception occurs; a failure of
                // the async request itself reaches the completion handler instead.
                IsLoading = false;
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks the inputs for the current option, disables the screen, then sends the import
        /// request that matches the form type or OptionName. Each route has its own completion
        /// handler.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                // This reassignment stays in place after the call, so later calls such as
                // CommandSampleFile and the checks below see brImpindfile2920.
                if (_FormTypeName == FormTypeName.SPICEIMPSSPMFILE)
                    OptionName = "brImpindfile2920";
                String Exchange = ccboExchange.DisplayText;
                // The eKYC import skips the file-name, exchange and DP checks below and sends the
                // request built by Assign.
                if (OptionName == ("brPersonalAd2659"))
                {
                    IsLoading = true;
                    string strmod = chkImpTZScrip.IsChecked == true ? "Y" : "N";
                    loWebSrv = ServiceFactory.CreateImportClient();
                    loWebSrv.getImportEKYCCompleted += new EventHandler<getImportEKYCCompletedEventArgs>(loWebSrv_getImportEKYCCompleted);
                    loWebSrv.getImportEKYCAsync(Assign(), strmod, "Y");
                }
                else
                {
                    if (OptionName != "brClientMast1817" || OptionName == "brClientMast2875" || OptionName != "brImpindfile2920")
                    {
                        if (lcVarFile.Trim() == String.Empty)
                        {
                            // The wording depends on the option: brImpindfile2920 asks for a "File
                            // Name", and the others ask for a "Var File Name".
                            MC.Show((OptionName == "brImpindfile2920") ? "File Name cannot be Left Empty" : "Var File Name cannot be Left Empty");
                            return;
                        }
                    }

                    // Apart from the five listed options, only BSE or NSE is accepted, matched
                    // exactly on DisplayText. "MCX" is rejected with a message and nothing is
                    // sent.
                    if (OptionName != "brClientMast1841" & OptionName != "brClientMast2880" & OptionName != "brClientMast2876" & OptionName != "brDalvezoRe2636" & OptionName != "brPersonalAd2070")
                    {
                        if (Exchange != ("BSE") && Exchange != ("NSE"))
                        {
                            MC.Show(("Option Valid Only for BSE & NSE Exchange"));
                            return;
                        }
                    }


                    if (OptionName == ("brClientMast1817") || OptionName == ("brClientMast2875"))
                    {
                        if (String.IsNullOrWhiteSpace(leDpDetails.Text))
                        {
                            MC.Show("Dp Code can not Left Empty", "Dp Details Problem", leDpDetails);
                            return;
                        }
                    }

                    
                    // The screen is disabled before the async call; the completion handler must
                    // turn it back on.
                    IsLoading = true;
                    EnableDisable(false);
                    navCrud.EnableButton(ButtonType.Okay, false);
                    btnPath.IsEnabled = false;
                    DateTime DefaultDate;
                    String Path;
                    int IsTempScrip;
                    int IsDpApprovedScrip;
                    DefaultDate = System.DateTime.Today;
                    Path = lcVarFile;
                    // A ticked box becomes 1; unticked or null becomes 0. The same applies to the
                    // other checkbox flags below.
                    IsTempScrip = (chkImpTZScrip.IsChecked == true) ? 1 : 0;
                    IsDpApprovedScrip = (chkapprovedscrip.IsChecked == true) ? 1 : 0;
                    loWebSrv = ServiceFactory.CreateImportClient();
                    if (_FormTypeName == FormTypeName.NSTMPFILE)
                    {

                        // Convert.ToInt32 throws FormatException for text such as "12.5". The
                        // catch below then clears IsLoading, calls EnableDisable(true) and logs
                        // the error.
                        int Per = Convert.ToInt32(nspnVarPer.Text);
                        int iVarToCurrent = (chkVarToCurrent.IsChecked == true) ? 1 : 0;
                        loWebSrv.FtodinvarCompleted += new EventHandler<FtodinvarCompletedEventArgs>(loWebSrv_FtodinvarCompleted);
                        // The "as" cast gives null when no exchange is selected, so reading
                        // OPERATION throws NullReferenceException, which the catch below handles.
                        loWebSrv.FtodinvarAsync(Path, (ccboExchange.SelectedItem as getExchangemaster).OPERATION, Per, iVarToCurrent);
                    }
                    else if (_FormTypeName == FormTypeName.SPICEIMPSSPMFILE)
                    {
                        int Per = Convert.ToInt32(nspnVarPer.Text);
                        DateTime dDate = dtxtTransactionDate.DateTime;
                        loWebSrv.getImportSpiceReversalCompleted += new EventHandler<getImportSpiceReversalCompletedEventArgs>(loWebSrv_getImportSpiceReversalCompleted);
                        // Sends the selected exchange's CODE, OPERATION and CSEGMENTPERMITTED,
                        // together with the percentage and the transaction date.
                        loWebSrv.getImportSpiceReversalAsync(Path, OptionName, (ccboExchange.SelectedItem as getExchangemaster).CODE, (ccboExchange.SelectedItem as getExchangemaster).OPERATION, (ccboExchange.SelectedItem as getExchangemaster).CSEGMENTPERMITTED, Per, dDate);
                    }
                    else
                    {
                        if (OptionName == ("brClientMast1841") || OptionName == ("brClientMast2876") || OptionName == ("brClientMast2880"))
                        {
                            loWebSrv.getImportSpiceReversalCompleted += new EventHandler<getImportSpiceReversalCompletedEventArgs>(loWebSrv_getImportSpiceReversalCompleted);
                            // The SPICE client-master options call the same service as the
                            // form-type branch, but with empty exchange fields, 0 percent and
                            // today's date. Both routes share one completion handler.
                            loWebSrv.getImportSpiceReversalAsync(Path,OptionName,"","","",0, DateTime.Today);
                            

                        }
                        else if (OptionName == ("braddonpart22505"))
                        {
                            // Inactive scrips go through the main report client and use the
                            // exchange box's raw Text, not its DisplayText.
                            loMainReport = ServiceFactory.CreateMainReportsClient();
                            loMainReport.ImportInactScripCompleted += new EventHandler<ImportInactScripCompletedEventArgs>(loMainReport_ImportInactScripCompleted);
                            loMainReport.ImportInactScripAsync(Path, ((DevExpress.Xpf.Editors.TextEditBase)ccboExchange).Text);
                        }
                        else if (OptionName == ("brDalvezoRe2636"))
                        {
                            // The reverse payment file is read by the utility service; its result
                            // arrives in loUtility_getReversepaymentdetCompleted.
                            loUtility = ServiceFactory.CreateUtilityServiceClient();
                            loUtility.getReversepaymentdetCompleted += new EventHandler<getReversepaymentdetCompletedEventArgs>(loUtility_getReversepaymentdetCompleted);
                            loUtility.getReversepaymentdetAsync(Path);
                        }
                        else
                        {

                            // Default route: sends the hair-cut import with both file paths, the
                            // date and the four 0/1 flags.
                            int IsProcessMutualVar = (chkmutualvar.IsChecked == true) ? 1 : 0;
                            int IsProcessBOA = (chkApplPoa.IsChecked == true) ? 1 : 0;
                            loWebSrv.ImportHairCutCompleted += new EventHandler<ImportHairCutCompletedEventArgs>(loWebSrv_ImportHairCutCompleted);
                            loWebSrv.ImportHairCutAsync(Path, Exchange, DefaultDate, IsTempScrip, tcSourceFilePath, IsDpApprovedScrip, IsProcessMutualVar, IsProcessBOA);
                         
                        }

                    }
                    
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds the eKYC request from lcVarFile, a fixed "DOCUMENT" directory and a fixed
        /// response file name. It always sets iccalledfromld to "Y" and takes icmodified from the
        /// same checkbox as strmod in ImportClick.
        /// </summary>
        private Model.getEKYCImport Assign()
        {
            string xmlfilename =lcVarFile;
            string xmldirectory = "DOCUMENT";
            string xmlresponsefilename = "aa.txt";

            string modified = chkImpTZScrip.IsChecked == true ? "Y" : "N";
            return new Model.getEKYCImport() { icxmlfilename = xmlfilename, icxmldirectory = xmldirectory, icreponsefilename = xmlresponsefilename, iccalledfromld = "Y", icmodified = modified};
        }
        void loWebSrv_getImportEKYCCompleted(object sender, getImportEKYCCompletedEventArgs e)
        {
            // IsLoading is cleared first, so the busy state ends whatever the outcome.
            IsLoading = false;
            List<ListContainer> lstEKYCimport = null;
            // DeCompressor.ErrorHandle decides whether the result can be used. Execute then
            // unpacks it into containers, and the first container's ListItem is decoded into the
            // eKYC rows shown in the grid.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, e.Error, out lstEKYCimport))
                {
                    MC.Show("e KYC Imported Sucessfully");
                    grdEKYCData.ItemsSource = DeCompressor.Execute<List<Model.getEKYCDetails>>(lstEKYCimport[0].ListItem);
                }
            }
        }

        void loMainReport_ImportInactScripCompleted(object sender, ImportInactScripCompletedEventArgs e)
        {
            // IsLoading is cleared outside the try, so it ends even if a later step throws.
            IsLoading = false;
            try
            {
                // The controls are turned back on before the error check, so the screen is usable
                // again after a failed import too.
                navCrud.EnableButton(ButtonType.Okay, true);
                btnPath.IsEnabled = true;
                EnableDisable(true);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MC.Show("In-Active Scrip Uploaded Successfully", "Import");
                }

            }
            catch (Exception ex)
            {
                // EnableDisable(true) is called again here in case the exception happened before
                // the call above it.
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Acts only for brDalvezoRe2636: it turns Okay back on and disables Clear and Export. For
        /// any other option the click does nothing.
        /// </summary>
        private void ClearClick()
        {
            if (OptionName == "brDalvezoRe2636")
            {
                navCrud.EnableButton(ButtonType.Okay, true);
                navCrud.EnableButton(ButtonType.Clear, false);
                navCrud.EnableButton(ButtonType.Export, false);

            }
        }
    }
}
