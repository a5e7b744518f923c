/*
 * Turns zipped XML ageing data from the server into AgeingAcrossYearSC rows, wires the screen's
 * toolbar buttons, downloads an exported zip, sends client emails through a duplex report service
 * and starts a server-side export. The string tcOption steers almost every step: it picks which
 * XML columns are read, which toolbar actions are attached and which buttons are enabled. The
 * email flow depends on call order: SendEmailToClient builds _lcSortedList from
 * _lstDebtCredtAgeing and opens the dialog, the confirm handler copies selections back and calls
 * the service, and the progress callback then updates statuses in that same _lcSortedList. Several
 * actions set IsLoading to true and leave it to a later completion callback to set it back to
 * false.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using AppControls;
using System.Xaml;
using System.Collections;
using FenraTo.CustomControl;
using System.ServiceModel;
using FenraTo.ServiceReference1;
using Serialization;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System.Reflection;
using System.Globalization;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for Ageingacrossyear.xaml
    /// </summary>
    public partial class Ageingacrossyear : BaseControl
    {
        /// <summary>
        /// Parses the XML file named lcFileName inside ZipStream and returns a one-element list
        /// whose single item is the whole List&lt;AgeingAcrossYearSC&gt;, so callers read element 0
        /// to get the rows. It also stores the list in loDebtCredtAnalysisData and the wrapper in
        /// loResult. Any exception, including a failed number conversion, is logged with the method
        /// name and the method returns null rather than throwing.
        /// </summary>
        public List<object> DebtCredtAnalysis(byte[] ZipStream, string lcFileName)
        {
            try
            {
                loResult = new List<object>();
                // The zipped bytes and the file name go to DeCompressor.getStreamResource, and the
                // returned stream is what gets parsed as XML.
                Stream fileStream = DeCompressor.getStreamResource(ZipStream, lcFileName);

                // With CheckCharacters set to false, the reader does not reject characters that
                // fall outside the XML character range, so such characters in the data do not stop
                // the load.
                XmlReader reader = System.Xml.XmlReader.Create(fileStream, new System.Xml.XmlReaderSettings { CheckCharacters = false });
                // Only the root is kept; every query below uses Descendants("Ldtbl"), which finds
                // Ldtbl elements at any depth, so one row is made per Ldtbl element and an empty
                // file gives an empty list.
                XElement xelem = XDocument.Load(reader).Root;
                loDebtCredtAnalysisData = new List<AgeingAcrossYearSC>();

                DateTime dDummyDate1 = DateTime.ParseExact("01/01/1901", "dd/MM/yyyy", new CultureInfo("en-GB"));
                double lnActiveClients = 0;
                // Three column layouts exist. This option and the non-zero active-clients case
                // read NT1MINBAL to NT12MINBAL plus the hierarchy names; option brNOWFrontEn2573
                // with a blank or zero active-clients box reads only NMINBAL1 to NMINBAL6; every
                // other case reads the same full layout as the first branch.
                if (tcOption == "brDebtorsCre1837")
                {
                    loDebtCredtAnalysisData = (from xmldata in xelem.Descendants("Ldtbl")
                                               select new AgeingAcrossYearSC
                                               {
                                                   // The explicit string cast of a missing element
                                                   // yields null, so absent text columns become a
                                                   // single space rather than null. Absent numeric
                                                   // columns become 0. A present numeric element whose
                                                   // text is not a number makes the double cast throw,
                                                   // and the catch block then returns null for the
                                                   // whole call.
                                                   ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? " ",
                                                   ClientName = (string)xmldata.Element("CCLIENTNAME") ?? " ",
                                                   Family = (string)xmldata.Element("CFAMILYCODE") ?? " ",
                                                   BranchCode = (string)xmldata.Element("CBRANCHCODE") ?? " ",
                                                   SubFamily = (string)xmldata.Element("CSUBFAMILY") ?? " ",
                                                   DealerCode = (string)xmldata.Element("CDEALERCODE") ?? " ",
                                                   TeamLeader = (string)xmldata.Element("CTEAMLEADER") ?? " ",
                                                   IntroducerCode = (string)xmldata.Element("CINTRODUCERCODE") ?? " ",
                                                   RelationshipCode = (string)xmldata.Element("CRELATIONSHIPCODE") ?? " ",
                                                   TermCode = (string)xmldata.Element("CTERMCODE") ?? " ",
                                                   Mobile = (string)xmldata.Element("CMOBILE") ?? " ",
                                                   Currbalance = xmldata.Element("NCURRENTBAL") == null ? 0 : (double)xmldata.Element("NCURRENTBAL")
                                                  ,
                                                   Netfinaldrcr1 = xmldata.Element("NT1MINBAL") == null ? 0 : (double)xmldata.Element("NT1MINBAL")
                                                  ,
                                                   Netfinaldrcr2 = xmldata.Element("NT2MINBAL") == null ? 0 : (double)xmldata.Element("NT2MINBAL")
                                                  ,
                                                   Netfinaldrcr3 = xmldata.Element("NT3MINBAL") == null ? 0 : (double)xmldata.Element("NT3MINBAL")
                                                  ,
                                                   Netfinaldrcr4 = xmldata.Element("NT4MINBAL") == null ? 0 : (double)xmldata.Element("NT4MINBAL")
                                                  ,
                                                   Netfinaldrcr5 = xmldata.Element("NT5MINBAL") == null ? 0 : (double)xmldata.Element("NT5MINBAL")
                                                  ,
                                                   Netfinaldrcr6 = xmldata.Element("NT6MINBAL") == null ? 0 : (double)xmldata.Element("NT6MINBAL")
                                                  ,
                                                   Netonlydrcr1 = xmldata.Element("NT7MINBAL") == null ? 0 : (double)xmldata.Element("NT7MINBAL")
                                                  ,
                                                   Netonlydrcr2 = xmldata.Element("NT8MINBAL") == null ? 0 : (double)xmldata.Element("NT8MINBAL")
                                                  ,
                                                   Netonlydrcr3 = xmldata.Element("NT9MINBAL") == null ? 0 : (double)xmldata.Element("NT9MINBAL")
                                                  ,
                                                   Netonlydrcr4 = xmldata.Element("NT10MINBAL") == null ? 0 : (double)xmldata.Element("NT10MINBAL")
                                                  ,
                                                   Netonlydrcr5 = xmldata.Element("NT11MINBAL") == null ? 0 : (double)xmldata.Element("NT11MINBAL")
                                                  ,
                                                   Netonlydrcr6 = xmldata.Element("NT12MINBAL") == null ? 0 : (double)xmldata.Element("NT12MINBAL")
                                                  ,
                                                   Cfamilyname = (string)xmldata.Element("CFAMILYNAME") ?? " ",
                                                   Csubfamilyname = (string)xmldata.Element("CSUBFAMILYNAME") ?? " ",
                                                   Cdealername = (string)xmldata.Element("CDEALERNAME") ?? " ",
                                                   Cteamleadername = (string)xmldata.Element("CTEAMLEADERNAME") ?? " ",
                                                   Cintroducername = (string)xmldata.Element("CINTRODUCERNAME") ?? " ",
                                                   Crelationshipname = (string)xmldata.Element("CRELATIONSHIPNAME") ?? " ",
                                                   Cnationalheadcode = (string)xmldata.Element("CNATIONALHEADCODE") ?? " ",
                                                   Cnationalheadname = (string)xmldata.Element("CNATIONALHEADNAME") ?? " ",
                                                   Cregionalheadcode = (string)xmldata.Element("CREGIONALHEADCODE") ?? " ",
                                                   Cregionalheadname = (string)xmldata.Element("CREGIONALHEADNAME") ?? " ",
                                                   Cregionalmanagercode = (string)xmldata.Element("CREGIONALMANAGERCODE") ?? " ",
                                                   Cregionalmanagername = (string)xmldata.Element("CREGIONALMANAGERNAME") ?? " ",
                                                   Careamanagercode = (string)xmldata.Element("CAREAMANAGERCODE") ?? " ",
                                                   Careamanagername = (string)xmldata.Element("CAREAMANAGERNAME") ?? " ",
                                                   Cbranchmanagercode = (string)xmldata.Element("CBRANCHMANAGERCODE") ?? " ",
                                                   Cbranchmanagername = (string)xmldata.Element("CBRANCHMANAGERNAME") ?? " ",
                                                   Cclusterheadcode = (string)xmldata.Element("CCLUSTERHEADCODE") ?? " ",
                                                   Cclusterheadname = (string)xmldata.Element("CCLUSTERHEADNAME") ?? " ",
                                                   Cteammanagercode = (string)xmldata.Element("CTEAMMANAGERCODE") ?? " ",
                                                   Cteammanagername = (string)xmldata.Element("CTEAMMANAGERNAME") ?? " ",
                                               }).ToList();

                }
                else
                {
                    // The active-clients text is checked before tcOption here. For example, "25"
                    // takes this branch even when tcOption is brNOWFrontEn2573, while "0" or blank
                    // falls through to the option checks below.
                    if (ntxtActiveClients.Text.Trim() != "0" && ntxtActiveClients.Text.Trim() != "")
                    {
                        lnActiveClients = Convert.ToDouble(ntxtActiveClients.Text);

                        loDebtCredtAnalysisData = (from xmldata in xelem.Descendants("Ldtbl")
                                                   select new AgeingAcrossYearSC
                                                   {
                                                       ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? " ",
                                                       ClientName = (string)xmldata.Element("CCLIENTNAME") ?? " ",
                                                       Family = (string)xmldata.Element("CFAMILYCODE") ?? " ",
                                                       BranchCode = (string)xmldata.Element("CBRANCHCODE") ?? " ",
                                                       SubFamily = (string)xmldata.Element("CSUBFAMILY") ?? " ",
                                                       DealerCode = (string)xmldata.Element("CDEALERCODE") ?? " ",
                                                       TeamLeader = (string)xmldata.Element("CTEAMLEADER") ?? " ",
                                                       IntroducerCode = (string)xmldata.Element("CINTRODUCERCODE") ?? " ",
                                                       RelationshipCode = (string)xmldata.Element("CRELATIONSHIPCODE") ?? " ",
                                                       TermCode = (string)xmldata.Element("CTERMCODE") ?? " ",
                                                       Mobile = (string)xmldata.Element("CMOBILE") ?? " ",
                                                       Currbalance = xmldata.Element("NCURRENTBAL") == null ? 0 : (double)xmldata.Element("NCURRENTBAL")
                                                      ,
                                                       Netfinaldrcr1 = xmldata.Element("NT1MINBAL") == null ? 0 : (double)xmldata.Element("NT1MINBAL")
                                                      ,
                                                       Netfinaldrcr2 = xmldata.Element("NT2MINBAL") == null ? 0 : (double)xmldata.Element("NT2MINBAL")
                                                      ,
                                                       Netfinaldrcr3 = xmldata.Element("NT3MINBAL") == null ? 0 : (double)xmldata.Element("NT3MINBAL")
                                                      ,
                                                       Netfinaldrcr4 = xmldata.Element("NT4MINBAL") == null ? 0 : (double)xmldata.Element("NT4MINBAL")
                                                      ,
                                                       Netfinaldrcr5 = xmldata.Element("NT5MINBAL") == null ? 0 : (double)xmldata.Element("NT5MINBAL")
                                                      ,
                                                       Netfinaldrcr6 = xmldata.Element("NT6MINBAL") == null ? 0 : (double)xmldata.Element("NT6MINBAL")
                                                      ,
                                                       Netonlydrcr1 = xmldata.Element("NT7MINBAL") == null ? 0 : (double)xmldata.Element("NT7MINBAL")
                                                      ,
                                                       Netonlydrcr2 = xmldata.Element("NT8MINBAL") == null ? 0 : (double)xmldata.Element("NT8MINBAL")
                                                      ,
                                                       Netonlydrcr3 = xmldata.Element("NT9MINBAL") == null ? 0 : (double)xmldata.Element("NT9MINBAL")
                                                      ,
                                                       Netonlydrcr4 = xmldata.Element("NT10MINBAL") == null ? 0 : (double)xmldata.Element("NT10MINBAL")
                                                      ,
                                                       Netonlydrcr5 = xmldata.Element("NT11MINBAL") == null ? 0 : (double)xmldata.Element("NT11MINBAL")
                                                      ,
                                                       Netonlydrcr6 = xmldata.Element("NT12MINBAL") == null ? 0 : (double)xmldata.Element("NT12MINBAL"),
                                                       Cfamilyname = (string)xmldata.Element("CFAMILYNAME") ?? " ",
                                                       Csubfamilyname = (string)xmldata.Element("CSUBFAMILYNAME") ?? " ",
                                                       Cdealername = (string)xmldata.Element("CDEALERNAME") ?? " ",
                                                       Cteamleadername = (string)xmldata.Element("CTEAMLEADERNAME") ?? " ",
                                                       Cintroducername = (string)xmldata.Element("CINTRODUCERNAME") ?? " ",
                                                       Crelationshipname = (string)xmldata.Element("CRELATIONSHIPNAME") ?? " ",
                                                       Cnationalheadcode = (string)xmldata.Element("CNATIONALHEADCODE") ?? " ",
                                                       Cnationalheadname = (string)xmldata.Element("CNATIONALHEADNAME") ?? " ",
                                                       Cregionalheadcode = (string)xmldata.Element("CREGIONALHEADCODE") ?? " ",
                                                       Cregionalheadname = (string)xmldata.Element("CREGIONALHEADNAME") ?? " ",
                                                       Cregionalmanagercode = (string)xmldata.Element("CREGIONALMANAGERCODE") ?? " ",
                                                       Cregionalmanagername = (string)xmldata.Element("CREGIONALMANAGERNAME") ?? " ",
                                                       Careamanagercode = (string)xmldata.Element("CAREAMANAGERCODE") ?? " ",
                                                       Careamanagername = (string)xmldata.Element("CAREAMANAGERNAME") ?? " ",
                                                       Cbranchmanagercode = (string)xmldata.Element("CBRANCHMANAGERCODE") ?? " ",
                                                       Cbranchmanagername = (string)xmldata.Element("CBRANCHMANAGERNAME") ?? " ",
                                                       Cclusterheadcode = (string)xmldata.Element("CCLUSTERHEADCODE") ?? " ",
                                                       Cclusterheadname = (string)xmldata.Element("CCLUSTERHEADNAME") ?? " ",
                                                       Cteammanagercode = (string)xmldata.Element("CTEAMMANAGERCODE") ?? " ",
                                                       Cteammanagername = (string)xmldata.Element("CTEAMMANAGERNAME") ?? " ",
                                                   }).ToList();
                    }
                    else if (tcOption == "brNOWFrontEn2573")
                    {
                        lnActiveClients = 0;

                        // This layout fills only client code, name, branch, mobile, current
                        // balance and Netfinaldrcr1 to Netfinaldrcr6, taken from NMINBAL1 to
                        // NMINBAL6. Every other property keeps whatever default AgeingAcrossYearSC
                        // gives it.
                        loDebtCredtAnalysisData = (from xmldata in xelem.Descendants("Ldtbl")
                                                   select new AgeingAcrossYearSC
                                                   {                                                       
                                                       ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? " ",
                                                       ClientName = (string)xmldata.Element("CCLIENTNAME") ?? " ",
                                                       BranchCode = (string)xmldata.Element("CBRANCHCODE") ?? " ",
                                                       Mobile = (string)xmldata.Element("CMOBILE") ?? " ",
                                                       Currbalance = xmldata.Element("NCURRENTBAL") == null ? 0 : (double)xmldata.Element("NCURRENTBAL"),
                                                       Netfinaldrcr1 = xmldata.Element("NMINBAL1") == null ? 0 : (double)xmldata.Element("NMINBAL1"),
                                                       Netfinaldrcr2 = xmldata.Element("NMINBAL2") == null ? 0 : (double)xmldata.Element("NMINBAL2"),
                                                       Netfinaldrcr3 = xmldata.Element("NMINBAL3") == null ? 0 : (double)xmldata.Element("NMINBAL3"),
                                                       Netfinaldrcr4 = xmldata.Element("NMINBAL4") == null ? 0 : (double)xmldata.Element("NMINBAL4"),
                                                       Netfinaldrcr5 = xmldata.Element("NMINBAL5") == null ? 0 : (double)xmldata.Element("NMINBAL5"),
                                                       Netfinaldrcr6 = xmldata.Element("NMINBAL6") == null ? 0 : (double)xmldata.Element("NMINBAL6"),
                                                   }).ToList();

                    }
                    else
                    {
                        lnActiveClients = 0;
                        // This is the same full layout as the first branch. It serves every option
                        // other than brDebtorsCre1837 and brNOWFrontEn2573 when the active-clients
                        // box is blank or zero.
                        loDebtCredtAnalysisData = (from xmldata in xelem.Descendants("Ldtbl")
                                                   select new AgeingAcrossYearSC
                                                   {
                                                       ClientCode = (string)xmldata.Element("CCLIENTCODE") ?? " ",
                                                       ClientName = (string)xmldata.Element("CCLIENTNAME") ?? " ",
                                                       Family = (string)xmldata.Element("CFAMILYCODE") ?? " ",
                                                       BranchCode = (string)xmldata.Element("CBRANCHCODE") ?? " ",
                                                       SubFamily = (string)xmldata.Element("CSUBFAMILY") ?? " ",
                                                       DealerCode = (string)xmldata.Element("CDEALERCODE") ?? " ",
                                                       TeamLeader = (string)xmldata.Element("CTEAMLEADER") ?? " ",
                                                       IntroducerCode = (string)xmldata.Element("CINTRODUCERCODE") ?? " ",
                                                       RelationshipCode = (string)xmldata.Element("CRELATIONSHIPCODE") ?? " ",
                                                       TermCode = (string)xmldata.Element("CTERMCODE") ?? " ",
                                                       Mobile = (string)xmldata.Element("CMOBILE") ?? " ",
                                                       Currbalance = xmldata.Element("NCURRENTBAL") == null ? 0 : (double)xmldata.Element("NCURRENTBAL")
                                                      ,
                                                       Netfinaldrcr1 = xmldata.Element("NT1MINBAL") == null ? 0 : (double)xmldata.Element("NT1MINBAL")
                                                      ,
                                                       Netfinaldrcr2 = xmldata.Element("NT2MINBAL") == null ? 0 : (double)xmldata.Element("NT2MINBAL")
                                                      ,
                                                       Netfinaldrcr3 = xmldata.Element("NT3MINBAL") == null ? 0 : (double)xmldata.Element("NT3MINBAL")
                                                      ,
                                                       Netfinaldrcr4 = xmldata.Element("NT4MINBAL") == null ? 0 : (double)xmldata.Element("NT4MINBAL")
                                                      ,
                                                       Netfinaldrcr5 = xmldata.Element("NT5MINBAL") == null ? 0 : (double)xmldata.Element("NT5MINBAL")
                                                      ,
                                                       Netfinaldrcr6 = xmldata.Element("NT6MINBAL") == null ? 0 : (double)xmldata.Element("NT6MINBAL")
                                                      ,
                                                       Netonlydrcr1 = xmldata.Element("NT7MINBAL") == null ? 0 : (double)xmldata.Element("NT7MINBAL")
                                                      ,
                                                       Netonlydrcr2 = xmldata.Element("NT8MINBAL") == null ? 0 : (double)xmldata.Element("NT8MINBAL")
                                                      ,
                                                       Netonlydrcr3 = xmldata.Element("NT9MINBAL") == null ? 0 : (double)xmldata.Element("NT9MINBAL")
                                                      ,
                                                       Netonlydrcr4 = xmldata.Element("NT10MINBAL") == null ? 0 : (double)xmldata.Element("NT10MINBAL")
                                                      ,
                                                       Netonlydrcr5 = xmldata.Element("NT11MINBAL") == null ? 0 : (double)xmldata.Element("NT11MINBAL")
                                                      ,
                                                       Netonlydrcr6 = xmldata.Element("NT12MINBAL") == null ? 0 : (double)xmldata.Element("NT12MINBAL"),
                                                       Cfamilyname = (string)xmldata.Element("CFAMILYNAME") ?? " ",
                                                       Csubfamilyname = (string)xmldata.Element("CSUBFAMILYNAME") ?? " ",
                                                       Cdealername = (string)xmldata.Element("CDEALERNAME") ?? " ",
                                                       Cteamleadername = (string)xmldata.Element("CTEAMLEADERNAME") ?? " ",
                                                       Cintroducername = (string)xmldata.Element("CINTRODUCERNAME") ?? " ",
                                                       Crelationshipname = (string)xmldata.Element("CRELATIONSHIPNAME") ?? " ",
                                                       Cnationalheadcode = (string)xmldata.Element("CNATIONALHEADCODE") ?? " ",
                                                       Cnationalheadname = (string)xmldata.Element("CNATIONALHEADNAME") ?? " ",
                                                       Cregionalheadcode = (string)xmldata.Element("CREGIONALHEADCODE") ?? " ",
                                                       Cregionalheadname = (string)xmldata.Element("CREGIONALHEADNAME") ?? " ",
                                                       Cregionalmanagercode = (string)xmldata.Element("CREGIONALMANAGERCODE") ?? " ",
                                                       Cregionalmanagername = (string)xmldata.Element("CREGIONALMANAGERNAME") ?? " ",
                                                       Careamanagercode = (string)xmldata.Element("CAREAMANAGERCODE") ?? " ",
                                                       Careamanagername = (string)xmldata.Element("CAREAMANAGERNAME") ?? " ",
                                                       Cbranchmanagercode = (string)xmldata.Element("CBRANCHMANAGERCODE") ?? " ",
                                                       Cbranchmanagername = (string)xmldata.Element("CBRANCHMANAGERNAME") ?? " ",
                                                       Cclusterheadcode = (string)xmldata.Element("CCLUSTERHEADCODE") ?? " ",
                                                       Cclusterheadname = (string)xmldata.Element("CCLUSTERHEADNAME") ?? " ",
                                                       Cteammanagercode = (string)xmldata.Element("CTEAMMANAGERCODE") ?? " ",
                                                       Cteammanagername = (string)xmldata.Element("CTEAMMANAGERNAME") ?? " "
                                                   }).ToList();
                    }
                }

                // The list itself is added as one object, not its rows, so loResult.Count is 1
                // even when there are thousands of records.
                loResult.Add(loDebtCredtAnalysisData);
                // The top layout panel is collapsed only when parsing succeeds; on an exception it
                // stays as it was.
                lyoutTop.IsCollapsed = true;

                return loResult;
            }
            catch (Exception ex)
            {
                // The error is written to the log with the name of the running method, and the
                // caller sees only a null return.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Enables or disables the Refresh, Excel and Save toolbar buttons from the flags given.
        /// The SMS button is changed only when tcOption is brDebtorsCre1834; for other options the
        /// Sms argument has no effect and that button keeps its current state.
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Excel, bool Save, bool Sms)
        {
            navCrud.EnableButton(AppControls.ButtonType.Refresh, Refresh);
            navCrud.EnableButton(AppControls.ButtonType.Excel, Excel);
            navCrud.EnableButton(AppControls.ButtonType.Save, Save);
            if (tcOption == "brDebtorsCre1834")
            {
                navCrud.EnableButton(AppControls.ButtonType.SMS, Sms);
            }
        }

        
        /// <summary>
        /// Handler behind the Split button. When tcMalphodoExpFile holds a name, it confirms the
        /// export, asks where to save "&lt;name&gt;.zip" and starts the download. When the name is
        /// blank or whitespace it only shows a message. In both cases it returns true.
        /// </summary>
        private bool CommandSplit()
        {
            if (!string.IsNullOrWhiteSpace(tcMalphodoExpFile))
            {
                ErrorWindow.Result dialogResult = MessageHelper.Show("Square Off Data Exported Successfully. Click OK to Save", "Export Completed");
                try
                {
                    // A new DownloadEngine is made on each call, and its completion handler
                    // detaches itself when it runs, so the handler never stays attached past one
                    // download.
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                    // The ".zip" suffix is added here, so with tcMalphodoExpFile "X" the dialog
                    // suggests "X.zip" and the engine is asked for "X.zip".
                    string lcExportFileNameWithZip = tcMalphodoExpFile + ".zip";
                    SaveFileDialog lodialog = new SaveFileDialog();
                    lodialog.DefaultFileName = lcExportFileNameWithZip;
                    bool? result = lodialog.ShowDialog();
                    // ShowDialog returns a nullable bool. Only an explicit true continues; cancel
                    // or null ends the method without a download or a loading panel.
                    if (result == true)
                    {
                        // The stream opened by the dialog is handed to the engine together with
                        // the dialog and its chosen file name before DownloadFile starts, so the
                        // engine has its target ready when the download begins.
                        DownloadEngine.fileStream = lodialog.OpenFile();
                        DownloadEngine.fileDialog = lodialog;
                        DownloadEngine.DownloadFile(lcExportFileNameWithZip, lodialog.FileName);
                        // The loading panel starts after the download call; the completion handler
                        // sets IsLoading to false when the download finishes.
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    // Errors raised while setting up the dialog or the download are shown to the
                    // user, not logged.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
            else MessageHelper.Show("Square Off Details does not exist for export");
            return true;
        }

        /// <summary>
        /// Runs when the download engine reports completion. It detaches itself, clears the loading
        /// state and offers the saved file.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            DownloadEngine.DownloadFileCompleted -= DownloadEngine_DownloadFileCompleted;
            IsLoading = false;
            // Here Cancel opens the file: DeCompressor.UnZipFileOpen runs only on Cancel, and OK
            // just closes the message.
            ErrorWindow.Result dialogResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);
            if (dialogResult == ErrorWindow.Result.Cancel)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Attaches the toolbar delegates for this screen; tcOption decides which optional actions
        /// exist. The Refresh, Excel and Save delegates do nothing while lRefreshedClicked is true.
        /// Excel and Save also need at least one visible grid row. Each of these delegates returns
        /// true.
        /// </summary>
        private void ButtonFuncCall()
        {
            // Only this statement is conditional: the Split button is disabled for every option
            // except brNOWFrontEn2573, yet the Split delegate below is attached for all options.
            if (tcOption != "brNOWFrontEn2573")
            navCrud.EnableButton(AppControls.ButtonType.Split, false);
            navCrud.SplitFunc = new Func<bool>(CommandSplit);
            // RefreshClick gets the argument "Screen" and runs only when lRefreshedClicked is
            // false.
            navCrud.RefreshFunc = () => { if (!lRefreshedClicked) { RefreshClick("Screen"); } return true; };
            navCrud.ExportToExcelFunc = () => { if (!lRefreshedClicked) { if (grdDebtCredtAnalysis.VisibleRowCount > 0) { ExcelClick(); } } return true; };
            navCrud.SaveFunc = () => { if (!lRefreshedClicked) { if (grdDebtCredtAnalysis.VisibleRowCount > 0) { SaveClick(); } } return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.ExportFunc = ExportRepo;

            // SMS is wired for brDebtorsCre1834 and brclistats2968, settings for brDebtorsCre1834
            // and brDebtorsCre1837, and email only for brDebtorsCre1834.
            if (tcOption == "brDebtorsCre1834" || tcOption == "brclistats2968")
                navCrud.SMSFunc = () => { fnSmsClick(); return true; };
            if (tcOption == "brDebtorsCre1834" || tcOption == "brDebtorsCre1837")
            { 
                navCrud.SettingsFunc = this.CommandSaveSetting;
            }
            if (tcOption == "brDebtorsCre1834")
                navCrud.SendMailFunc = SendEmailToClient;
        }

        /// <summary>
        /// Sets the flag that shows the shortcut key panel.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows of the shortcut panel. STr1 holds the action, STr2 the key chord and
        /// STr3 the description, and the list is kept in lstShortcutInfo before it is passed to
        /// FillGrid.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Opens the email dialog for clients that have an address. For brDebtorsCre1834 it refuses
        /// with false if the grid has no ItemsSource yet. Other options skip that check and go
        /// straight to the stored records. It returns false when no client has an address and true
        /// once the dialog has been set up and shown.
        /// </summary>
        bool SendEmailToClient()
        {
            if (tcOption == "brDebtorsCre1834" && grdDebtCredtAnalysis.ItemsSource == null)
            {
                MessageHelper.Show("Refresh Button Not Clicked"); return false;
            }
            else
            {
                // Only addresses equal to the empty string are dropped; a null CEMAILADDRESS is
                // not equal to "" and so stays in the list. The result is kept in lsttSendEmail,
                // which the confirm handler overwrites later.
                lsttSendEmail = _lstDebtCredtAgeing.Where(x => x.CEMAILADDRESS != "").ToList();
                if (lsttSendEmail != null && lsttSendEmail.Count == 0)
                { MessageHelper.Show("No Client Details Exist Having Email-ID"); return false; }
                else
                {
                    if (lsttSendEmail != null && lsttSendEmail.Count > 0)
                    {
                        _lcSortedList = null;
                        // The dialog is the SMS dialog reused for email, so the address goes into
                        // CMOBILE and the column header is renamed below. Every row starts as
                        // "Pending" and unselected, sorted by client name. For example, clients
                        // "Rao" and "Ali" appear as Ali then Rao.
                        _lcSortedList = (from a in lsttSendEmail
                                         where a.CEMAILADDRESS != ""
                                         select new SMSSEND()
                                         {
                                             CCLIENTCODE = a.ClientCode,
                                             CCLIENTNAME = a.ClientName,
                                             CMOBILE = a.CEMAILADDRESS,
                                             CMESSAGE = a.SMSMessage,
                                             CSTATUS = "Pending",
                                             NSelect = false,
                                         }).OrderBy(a => a.CCLIENTNAME).ToList();
                        // A fresh dialog is made on each call. Sizes and column widths are set in
                        // code, and the message column is hidden because email rows carry no
                        // message text.
                        gcSMS = new LDSendSMS();
                        gcSMS.Title = "Send Email Status";
                        gcSMS.grdSMSDetails.Width = 1060;
                        gcSMS.grdSMSDetails.Height = 500;
                        gcSMS.nReportCode = 555;
                        gcSMS.IsSizable = true;
                        gcSMS.colMobile.Header = "Email-ID";
                        gcSMS.colMobile.Width = 280;
                        gcSMS.colClientName.Width = 300;
                        gcSMS.colMessage.Visible = false;
                        gcSMS.btnSrchCnfm.IsEnabled = true;
                        gcSMS.btnSrchCncl.IsEnabled = true;
                        // IsChecked is reset before the Checked handler is attached, so the reset
                        // itself cannot start sending; only a later check by the user fires
                        // btnSrchCnfm_Checked55.
                        gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.btnSrchCnfm.Checked += new RoutedEventHandler(btnSrchCnfm_Checked55);
                        // The grid is bound to _lcSortedList itself, so the NSelect ticks the user
                        // makes in the dialog land on these objects, and the confirm handler reads
                        // them from there.
                        gcSMS.GridControl.ItemsSource = _lcSortedList;
                        gcSMS.GridControl.ShowLoadingPanel = false;
                        gcSMS.ShowDialog();
                    }
                    else
                        MessageHelper.Show("No Details Exist for the Criteria Selected", "No Details Found");

                    return true;
                }
            }
        }

        /// <summary>
        /// Runs when the user confirms the email dialog. It copies each dialog row's NSelect onto
        /// every source record with the same ClientCode, collects the selected records and sends
        /// them to the report service. IsLoading stays true until
        /// mDuplex_getVelvoroLettersCompleted clears it.
        /// </summary>
        void btnSrchCnfm_Checked55(object sender, RoutedEventArgs e)
        {
            IsLoading = true;
            // The loop is nested, so the work grows as dialog rows times source records. A source
            // record whose code is missing from the dialog keeps its earlier NSelect value.
            foreach (SMSSEND item in _lcSortedList)
            {
                foreach (AgeingAcrossYearSC itemstd in _lstDebtCredtAgeing)
                {
                    if (itemstd.ClientCode == item.CCLIENTCODE)
                        itemstd.NSelect = item.NSelect;
                }
            }
            // Only records whose NSelect is true are sent; a confirm with nothing ticked sends an
            // empty list.
            lsttSendEmail = _lstDebtCredtAgeing.Where(x => x.NSelect == true).ToList();
            #region For Email Sending - PDF File Generation in Service

            mDuplex = ServiceFactory.CreateReportProgressServiceClient();
            mDuplex.getVelvoroLettersCompleted += new EventHandler<getVelvoroLettersCompletedEventArgs>(mDuplex_getVelvoroLettersCompleted);
            // The fixed arguments ask the service for the brDebtorsCre1834 letters in "Send Mail"
            // mode; the two nulls and "1" are passed as they stand.
            mDuplex.getVelvoroLettersAsync(lsttSendEmail, null, null, "brDebtorsCre1834", "Send Mail", "1");
            // Progress messages from the service arrive through this static ServiceFactory event.
            // The handler is removed once DuplexExpStatus raises PDFCompleted.
            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(mDuplex_PdfGeneratedCountReceived);
            DuplexExpStatus.PDFCompleted += (s1, e1) => {
                ServiceFactory.PdfGeneratedCountReceived -= mDuplex_PdfGeneratedCountReceived;
            };

            #endregion
        }
        /// <summary>
        /// Receives a progress batch from the duplex service, deserializes ClientDetails into a
        /// List&lt;ReportStatus&gt; and writes a status text onto each dialog row whose CCLIENTCODE
        /// matches the entry's CLACCOUNT. Then it rebinds and refreshes the dialog grid. Errors are
        /// logged and not shown.
        /// </summary>
        void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                ReportStatusByre tststr = e.ReportStatusn;
                _ReportStatus = (List<ReportStatus>)Server.Deserialize(tststr.ClientDetails);
                string TotalFiles = "PDF File Generation Completed";
                 foreach (var item in _ReportStatus)
                  {
                      if (_lcSortedList != null)
                      {
                          // Status "1" becomes "Completed" and "2" becomes "Completed - Table not
                          // exist"; any other value becomes "PDF File Generation Completed". For
                          // example, an entry with CLACCOUNT "C01" and Status "2" marks every
                          // dialog row for C01 as "Completed - Table not exist".
                          _lcSortedList.Where(Y => Y.CCLIENTCODE == item.CLACCOUNT).ToList().ForEach(a => a.CSTATUS = item.Status == "1" ? "Completed" : item.Status == "2" ? "Completed - Table not exist" : TotalFiles);
                      }
                  }
                if (_lcSortedList != null)
                {
                    // Rebinding the same list and calling RefreshData makes the grid redraw the
                    // changed CSTATUS values.
                    gcSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSMS.GridControl.RefreshData();

                }
                _ReportStatus = null;
                tststr = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        } 
        /// <summary>
        /// Called when the letters call finishes. It only clears the loading state that the confirm
        /// handler set.
        /// </summary>
        void mDuplex_getVelvoroLettersCompleted(object sender, getVelvoroLettersCompletedEventArgs e)
        {
            IsLoading = false;
        }
  
        /// <summary>
        /// Sends the selected firms, the XML file name, tcOption, a flag and the chosen date to the
        /// Sebiblocknewpurchase service call. The reply is handled in
        /// loSvc1_SebiblocknewpurchaseCompleted. IsLoading is set to true and the method returns
        /// true without waiting for the reply.
        /// </summary>
        bool ExportRepo()
        {
            loSvc1 = ServiceFactory.CreateService1Client();
            tcFirmFilter = string.Empty;
            IList selectedFirms = ccboFirm.SelectedItems as IList;
            // Each selected firm code is followed by a comma, so firms "A" and "B" give "A,B,"
            // with a trailing comma, and no selection gives an empty string.
            foreach (GetFirmMaster item in selectedFirms)
                tcFirmFilter = tcFirmFilter + item.CUSERFIRMCODE + ",";
            // By default the flag comes from nchkIgProvider (1 when checked, 0 otherwise). For
            // brDebtorsCre1837 it is replaced by the nchkRunBalMethod state, so the same service
            // parameter carries a different setting for that option.
            int lnIgProvider = (bool)nchkIgProvider.IsChecked == true ? 1 : 0;
            if (tcOption == "brDebtorsCre1837")
                lnIgProvider = (bool)nchkRunBalMethod.IsChecked == true ? 1 : 0;


            // A new client is created on each export, and the completion handler is attached to
            // that client.
            loSvc1.SebiblocknewpurchaseAsync(tcFirmFilter, lcXmlFileName, tcOption, lnIgProvider, dtxtFinDate.DateTime, null);
            loSvc1.SebiblocknewpurchaseCompleted += new EventHandler<SebiblocknewpurchaseCompletedEventArgs>(loSvc1_SebiblocknewpurchaseCompleted);
            IsLoading = true;
            return true;
        }
    }
}
