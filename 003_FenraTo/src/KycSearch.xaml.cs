/*
 * Searches KYC document records through a web service and shows a chosen record's document as a
 * PDF that can then be saved to another location. The constructor builds the shortcut list and
 * starts two asynchronous lookups that fill the box and file barcode drop-downs. It then wires the
 * refresh, info and save buttons. RefreshClick turns the filter fields into a SQL where clause and
 * asks the same service for grid rows, and one completion handler serves all three calls by
 * routing each result on its user-state tag. Clicking the document column fetches the file through
 * a second service, shows it and keeps its path for CommandSave, while Dispose detaches handlers,
 * aborts clients and clears the controls.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows;
using System.Xml.Linq;
using System.Windows.Controls;
using System.Reflection;
using System.Collections.Generic;
using FenraTo.LDErrorWriter;
using FenraTo.ServiceReference1;
using FenraTo.AddonProxy;
using AppControls;

namespace FenraTo
{
    public partial class KycSearch : BaseControl
    {
        /// <summary>
        /// Holds the p_Error value returned by the last data call, and FillFirm passes it back into
        /// the barcode lookups.
        /// </summary>
        private string p_error;
        /// <summary>
        /// These connection values go with every LD_KYCDatatableAsync call, and Dispose sets them
        /// to null.
        /// </summary>
        string glUserName = "KYC";
        string glPass = "YOUR_DB_PASSWORD";
        string glDataString = "192.168.99.43/KYC";
        /// <summary>
        /// Path of the document last shown in pdfViewer; while it is empty, CommandSave does
        /// nothing.
        /// </summary>
        string lcFilePath = string.Empty;
        /// <summary>
        /// Each data call replaces this client, so after FillFirm it refers only to the second
        /// lookup's client; once Dispose sets it to null, the completion handler ignores late
        /// results.
        /// </summary>
        Service1Client loWebSrv = null;
        AddonServiceClient loAddon = null;

        /// <summary>
        /// One result row, with Str1 to Str8 filled from the STR1 to STR8 elements: in the grid
        /// these are client code, name, details, scan image name, box barcode, file barcode, the
        /// constant 'Blob' and document description, while barcode lists use only Str1.
        /// </summary>
        public class tblld
        {
            private string mcStr1;
            public string Str1
            {
                get { return mcStr1; }
                set { mcStr1 = value; }
            }

            private string mcStr2;
            public string Str2
            {
                get { return mcStr2; }
                set { mcStr2 = value; }
            }

            private string mcStr3;
            public string Str3
            {
                get { return mcStr3; }
                set { mcStr3 = value; }
            }

            private string mcStr4;
            public string Str4
            {
                get { return mcStr4; }
                set { mcStr4 = value; }
            }

            private string mcStr5;
            public string Str5
            {
                get { return mcStr5; }
                set { mcStr5 = value; }
            }

            private string mcStr6;
            public string Str6
            {
                get { return mcStr6; }
                set { mcStr6 = value; }
            }

            private string mcStr7;
            public string Str7
            {
                get { return mcStr7; }
                set { mcStr7 = value; }
            }
            private string mcStr8;
            public string Str8
            {
                get { return mcStr8; }
                set { mcStr8 = value; }
            }
        }
        /// <summary>
        /// InitializeComponent must run before navCrud and the other named controls are touched,
        /// and PageLoad starts the asynchronous lookups before the button delegates are wired.
        /// </summary>
        public KycSearch()
        {
            try
            {
                TabHeader = "KYC Details";
                AllowMultipleInstance = false;
                InitializeComponent();
                navCrud.ShowSave = true;
                ShortCutBind();
                _CurrActionControl = navCrud;
                PageLoad();
                ButtonFuncCall();
            }
            catch (Exception ex)
            {
                // Failures are logged with the method name and not rethrown, so the tab can open
                // only partly set up.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ButtonFuncCall()
        {
            // Each delegate runs its action and then returns true, whatever the action did.
            navCrud.RefreshFunc = delegate
            {
                RefreshClick();
                return true;
            };

            navCrud.InfoFunc = delegate
            {
                InfoClick();
                return true;
            };

            navCrud.SaveFunc = CommandSave;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Registers one entry, Alt + R for Refresh, in the ShortcutKeyInfo grid.
            List<tbllds> _list = new List<tbllds>();
            _list.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(_list, true);
        }

        private void FillFirm()
        {
            try
            {
               
                string strQry = null;
                // The last argument comes back as e.UserState, which tells the completion handler
                // which drop-down receives these rows.
                string aColNm = "BxBarCd";
                // The union with a single blank row from dual gives the list a blank entry that
                // stands for no barcode filter.
                strQry = "select ' ' as STR1 from dual union select Distinct CBOXBARCODE As STR1 from tblcmcldocimages";

                // Both lookups run at the same time on separate clients, and each completion
                // detaches the handler from its own sender.
                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_KYCDatatableCompleted += new EventHandler<FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs>(loWebSrv_LD_KYCDatatableCompleted);
                loWebSrv.LD_KYCDatatableAsync(strQry, glUserName, glPass, glDataString, CurrentCompany.Firmnumber, CurrentCompany.FinancialYear, p_error, aColNm);
                

                aColNm = "FlBarCd";
                strQry = "select ' ' as STR1 from dual union select Distinct CFILEBARCODE As STR1 from tblcmcldocimages";
                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_KYCDatatableCompleted += new EventHandler<FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs>(loWebSrv_LD_KYCDatatableCompleted);
                loWebSrv.LD_KYCDatatableAsync(strQry, glUserName, glPass, glDataString, CurrentCompany.Firmnumber, CurrentCompany.FinancialYear, p_error, aColNm);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void PageLoad()
        {
            grvwKycsrch.getDefaultStream();
            FillFirm();
            // Index 0 of the form type list means no form type filter in RefreshClick.
            cboFrmTyp.SelectedIndex = 0;
        }

        private bool CommandSave()
        {
            // Nothing happens unless a document has been shown and its file still exists at the
            // stored path.
            if (!string.IsNullOrWhiteSpace(lcFilePath) && File.Exists(lcFilePath))
            {
                // The whole file is read into memory before the dialog opens and is then written
                // out in a single call.
                byte[] file = File.ReadAllBytes(lcFilePath);
                SaveFileDialog saveFile = new SaveFileDialog();
                saveFile.DefaultExt = @"*.Zip";
                saveFile.Filter = @"All files (*.Zip)|*.Zip";
                saveFile.DefaultFileName = Path.GetFileName(lcFilePath);

                if (saveFile.ShowDialog() == true)
                {
                    BinaryWriter Writer = new BinaryWriter(saveFile.OpenFile());
                    Writer.Write(file);
                    Writer.Close();

                    ErrorWindow.Result result = MessageHelper.Show("file Saved Successfully", "Download Completed");
                }

            }

            // Returns true even when the dialog is cancelled or no file exists.
            return true;
        }

        /// <summary>
        /// Doubles each single quote so it stays inside a SQL string literal, for example O'Neil
        /// becomes O''Neil.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        private void RefreshClick()
        {
            try
            {
                string strSql = null;
                string aColNm = "grdKycSrch";
                string strWhrClause = string.Empty;
                string BoxBarCd = string.Empty;
                string FlBarCd = string.Empty;

                // When the blank first entry is selected, DisplayText is whitespace, so no box
                // barcode filter is added.
                if (!string.IsNullOrWhiteSpace(cboBxBarCd.DisplayText)) BoxBarCd = (cboBxBarCd.SelectedItem as tblld).Str1.Trim();
                if (!string.IsNullOrWhiteSpace(cboFlBarCd.DisplayText)) FlBarCd = (cboFlBarCd.SelectedItem as tblld).Str1.Trim();
                string FormType = "";

                // With a form type chosen, descriptions must start with its value; otherwise
                // descriptions starting with '0' are left out.
                if (cboFrmTyp.SelectedIndex > 0) strWhrClause = " cdocumentdescription like '" + SqlText(Convert.ToString(cboFrmTyp.SelectedItemValue)) + "%'"; else strWhrClause = " cdocumentdescription not like '0%' ";
                // Matching is a case-blind prefix match, for example a typed name "ab" adds and
                // upper(CCLIENTNAME) like 'AB%'.
                if (!string.IsNullOrEmpty(txtClntName.Text.Trim())) strWhrClause = strWhrClause + " and upper(CCLIENTNAME) like '" + SqlText(txtClntName.Text.Trim().ToUpper()) + "%'";
                if (!string.IsNullOrEmpty(txtClntCd.Text.Trim())) strWhrClause = strWhrClause + " and upper(CCLIENTCODE) like '" + SqlText(txtClntCd.Text.Trim().ToUpper()) + "%'";
                if (!string.IsNullOrEmpty(txtScanNo.Text.Trim())) strWhrClause = strWhrClause + " and upper(CSCANIMAGENAME) like '" + SqlText(txtScanNo.Text.Trim().ToUpper()) + "%'";
                if (!string.IsNullOrEmpty(BoxBarCd)) strWhrClause = strWhrClause + " and upper(CBOXBARCODE) like '" + SqlText(BoxBarCd.ToUpper()) + "%'";
                if (!string.IsNullOrEmpty(FlBarCd)) strWhrClause = strWhrClause + " and upper(CFILEBARCODE) like '" + SqlText(FlBarCd.ToUpper()) + "%'";
                // Inputs stay disabled until the completion handler or the catch below enables
                // them again.
                grdKycSrch.ShowLoadingPanel = true;
                EnableDisable(false);

                loWebSrv = ServiceFactory.CreateService1Client();
                loWebSrv.LD_KYCDatatableCompleted += new EventHandler<FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs>(loWebSrv_LD_KYCDatatableCompleted);
                // The aliases STR1 to STR8 match the element names the completion handler maps
                // into tblld, and STR7 is always the text 'Blob' so the document column has
                // content.
                strSql = "Select CCLIENTCODE As STR1, CCLIENTNAME As STR2, cdocumentdescription as STR8, CDETAILS As STR3, CSCANIMAGENAME As STR4, CBOXBARCODE As STR5, ";
                strSql = strSql + "CFILEBARCODE As STR6,'Blob' as STR7 From tblcmcldocimages where " + strWhrClause + " order by 1,2";
                // FormType is empty here and sits in the argument slot where FillFirm passes
                // p_error.
                loWebSrv.LD_KYCDatatableAsync(strSql, glUserName, glPass, glDataString, CurrentCompany.Firmnumber, CurrentCompany.FinancialYear, FormType, aColNm);

            }
            catch (Exception ex)
            {
                grdKycSrch.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Only the filter inputs are toggled; the grid and navCrud stay usable.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            txtClntName.IsEnabled = p_Opt;
            txtScanNo.IsEnabled = p_Opt;
            txtClntCd.IsEnabled = p_Opt;
            cboFrmTyp.IsEnabled = p_Opt;
            cboBxBarCd.IsEnabled = p_Opt;
            cboFlBarCd.IsEnabled = p_Opt;
        }

        void loWebSrv_LD_KYCDatatableCompleted(object sender, FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs e)
        {
            // A null client means Dispose has run, so the result is dropped before any control is
            // touched.
            if (loWebSrv == null) return;
            (sender as Service1Client ?? loWebSrv).LD_KYCDatatableCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs>(loWebSrv_LD_KYCDatatableCompleted);
            try
            {
                grdKycSrch.ShowLoadingPanel = false;
                EnableDisable(true);

                // ErrorHandle returning true means the call succeeded and the result can be read;
                // otherwise the error is shown.
                if (DeCompressor.ErrorHandle(e.Error, "", null) == true)
                {
                    if (e.Result != null)
                    {
                        p_error = e.p_Error;
                        var ZipName = e.Result.ZipName;
                        // A zip name starting with "01~" carries a message from the service and
                        // not data, so it is shown and nothing is bound.
                        if (ZipName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(ZipName);
                            return;
                        }
                        // The unzipped bytes are read as XML from memory.
                        var compressedStreamLd = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml"));
                        var reader = new StreamReader(compressedStreamLd);
                        
                        XDocument xDocLd = XDocument.Load(reader);
                        p_error = e.p_Error;
                        // Every Ldtbl element becomes one tblld, and any missing STR element
                        // becomes a single space and not null.
                        List<tblld> _lisData = (from xmldata in xDocLd.Root.Descendants("Ldtbl")
                                                select new tblld
                                                {
                                                    Str1 = xmldata.Element("STR1") == null ? " " : xmldata.Element("STR1").Value,
                                                    Str2 = xmldata.Element("STR2") == null ? " " : xmldata.Element("STR2").Value,
                                                    Str3 = xmldata.Element("STR3") == null ? " " : xmldata.Element("STR3").Value,
                                                    Str4 = xmldata.Element("STR4") == null ? " " : xmldata.Element("STR4").Value,
                                                    Str5 = xmldata.Element("STR5") == null ? " " : xmldata.Element("STR5").Value,
                                                    Str6 = xmldata.Element("STR6") == null ? " " : xmldata.Element("STR6").Value,
                                                    Str7 = xmldata.Element("STR7") == null ? " " : xmldata.Element("STR7").Value,
                                                    Str8 = xmldata.Element("STR8") == null ? " " : xmldata.Element("STR8").Value
                                                }).ToList();
                        // The tag is the aColNm passed with the call: "BxBarCd" and "FlBarCd" fill
                        // the drop-downs and select their blank first row, while "grdKycSrch"
                        // fills the grid.
                        if (e.UserState.Equals("BxBarCd"))
                        {
                            cboBxBarCd.ItemsSource = _lisData;
                            cboBxBarCd.DisplayMember = "Str1";
                            cboBxBarCd.ValueMember = "Str1";
                            cboBxBarCd.SelectedIndex = 0;                            
                        }
                        else if (e.UserState.Equals("FlBarCd"))
                        {
                            cboFlBarCd.ItemsSource = _lisData;
                            cboFlBarCd.DisplayMember = "Str1";
                            cboFlBarCd.ValueMember = "Str1";
                            cboFlBarCd.SelectedIndex = 0;
                        }
                        else if (e.UserState.Equals("grdKycSrch"))
                        {
                            grdKycSrch.ItemsSource = _lisData;
                        }
                    }
                    else
                    {
                        // The tag names the call that returned nothing, for example "No Record
                        // found - grdKycSrch".
                        MessageHelper.Show("No Record found - " + e.UserState);
                    }
                }
                else MyMessageHelper.ShowError(e.Error);
            }
            catch (Exception ex)
            {
                grdKycSrch.ShowLoadingPanel = false;
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            // Only a click in the Str7 document column fetches a file.
            if (grdKycSrch.CurrentColumn.FieldName == "Str7")
            {
                var _lisData = (tblld)grdKycSrch.CurrentItem;
                if (_lisData != null)
                {
                    if (!string.IsNullOrWhiteSpace(_lisData.Str7))
                    {
                        loAddon = ServiceFactory.CreateAddonServiceClient();
                        loAddon.getKycDocCompleted += new EventHandler<FenraTo.AddonProxy.getKycDocCompletedEventArgs>(loAddon_getKycDocCompleted);
                        // The client code in Str1 and the scan image name in Str4 identify the
                        // document to fetch.
                        loAddon.getKycDocAsync(_lisData.Str1, _lisData.Str4, null);
                    }
                }
            }
        }

        void loAddon_getKycDocCompleted(object sender, FenraTo.AddonProxy.getKycDocCompletedEventArgs e)
        {
            loAddon.getKycDocCompleted -= new EventHandler<FenraTo.AddonProxy.getKycDocCompletedEventArgs>(loAddon_getKycDocCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null) == true)
            {
                if (e.Result != null)
                {
                    // A name containing ".zip" is unzipped; any other name is written as is into
                    // the download folder.
                    if (e.Result.ZipName.ToLower().Contains(".zip")) DeCompressor.UnZip(e.Result, true, ".txt");
                    else File.WriteAllBytes(bllBase.getDownloadPath() + e.Result.ZipName, e.Result.ZipStream);
                    // The shown path swaps ".zip" for ".pdf", so ABC.zip is expected as ABC.pdf in
                    // the download folder.
                    DisplayPDF(bllBase.getDownloadPath() + e.Result.ZipName.Replace(".zip", ".pdf"), "Kyc PDF Form");
                }

            }
        }

        void DisplayPDF(string Url, string TabHeader)
        {
            // The path is stored even when it is blank, so CommandSave always works on the latest
            // shown document.
            lcFilePath = Url;
            if (!string.IsNullOrWhiteSpace(Url)) pdfViewer.DocumentSource = new Uri(Url);
        }
       

        public string GetTitle()
        {
            return "KYC Form";
        }

        /// <summary>
        /// Returns txtClntName, the client name box, as the control that takes default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtClntName; }
        }

        public void Dispose()
        {
            p_error = null;
            // Detaching the handler and nulling the client together stop later completions from
            // touching cleared controls.
            if (loWebSrv != null)
            {
                loWebSrv.LD_KYCDatatableCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_KYCDatatableCompletedEventArgs>(loWebSrv_LD_KYCDatatableCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (loAddon != null)
            {
                loAddon.getKycDocCompleted -= new EventHandler<FenraTo.AddonProxy.getKycDocCompletedEventArgs>(loAddon_getKycDocCompleted);
                loAddon.Abort();
                loAddon = null;
            }
            cboBxBarCd.ItemsSource = null;
            cboFlBarCd.ItemsSource = null;
            cboFrmTyp.ItemsSource = null;
            cboFrmTyp = null; cboFlBarCd = cboBxBarCd = null;
            colClntNm = colClntCd = colBxBarCd = colDoc = colFlBarCd = colFrmTyp = colFrmTyp1 = colScanNo = null;
            // The columns and items source are cleared before the grid reference is dropped.
            grdKycSrch.Columns.Clear();
            grdKycSrch.ItemsSource = null;
            grdKycSrch = null; grvwKycsrch = null;
            glDataString = glPass = glPass = glUserName = null;
            layoutTop = lyoutGrid = null;
            lytScanNo = lytFrmTyp = lytFlBarCd = lytClntName = lytBxBarCd = lyClntCd = null;
            navCrud = null; pdfViewer = null;
            txtScanNo = txtClntName = txtClntCd = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        private void DXTabControl_SelectionChanged(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e)
        {

        }

    }
}
