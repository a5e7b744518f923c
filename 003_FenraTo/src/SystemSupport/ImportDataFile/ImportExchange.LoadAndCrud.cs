/*
 * Drives the grid, upload and toolbar side of the import/exchange screen. OptionName selects
 * columns, shortcut rows, rights checks, enabled buttons and which service call follows an upload,
 * so one control serves many option codes. Server work is two-step: a file or a serialized,
 * compressed byte array is uploaded first, and only its completion handler calls a service with
 * the uploaded file's name. IsLoading is raised when a request starts and cleared in the matching
 * completion or error handler. Handlers are detached or re-attached around each call to keep one
 * subscription per event.
 */
using System;
using System.Windows;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Windows.Controls;
using System.IO;
using System.Windows.Documents;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Mvvm.UI;
using DevExpress.Mvvm.POCO;
using System.Diagnostics;
using FenraTo.SystemSupportProxy;
using Model;
using DevExpress.Xpf.Controls;
using System.IO.Compression;
using FenraTo.AddonProxy;
using System.Linq;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraReports.UI;
using System.Xml.Serialization;
using System.Collections.Generic;
using FenraTo.ImportProxy;
using DevExpress.Data.Filtering;
using FenraTo.MISReportProxy;
using DevExpress.Xpf.Grid.FormatConditionRuleExpressionEditor;
using System.Text.RegularExpressions;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : AppControls.BaseControl
    {
        /// <summary>
        /// Opens the file picker that matches the double-clicked column, but only for a row whose
        /// Nselect flag is set. TCEXCHMARGINFILE uses the first picker handler and
        /// TCEXCHMARGINFILE_1 uses the second.
        /// </summary>
        private void tblImportExchange_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            int RowHandle = tblImportExchange.FocusedRowHandle;
            // The "as" cast yields null when the current item is not an ExchSpanMarginSC.
            Model.ExchSpanMarginSC Vbitems = grdImportExchange.CurrentItem as Model.ExchSpanMarginSC;
            // GetFocusedRow is tested first so the && chain stops before the column and Nselect
            // checks when no row has focus.
            if (grdImportExchange.GetFocusedRow() != null && grdImportExchange.CurrentColumn.FieldName == "TCEXCHMARGINFILE" && Vbitems.Nselect == true)
            {
                // The picker handler is called directly with null sender and args, as a button
                // click would call it.
                ctxtFileName_DefaultButtonClick(null, null);
            }
            else if (grdImportExchange.GetFocusedRow() != null && grdImportExchange.CurrentColumn.FieldName == "TCEXCHMARGINFILE_1" && Vbitems.Nselect == true)
            {
                // Same call path as the first column, for the second file column.
                ctxtFileName_DefaultButtonClick_1(null, null);
            }
        }

        private void ImportExchange_Loaded(object sender, RoutedEventArgs e)
        {
            // Detaching on the first Loaded makes the setup run once per instance, even if the
            // control is loaded again.
            this.Loaded -= ImportExchange_Loaded;

            // Only option bryearend644 preselects the first method type, and only when the combo
            // box exists.
            if (OptionName == "bryearend644")
            {
                if (cbMethodType != null) cbMethodType.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Shows upload errors raised by the UploadControl that UploadFile starts.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Describes the grid's columns as parallel pipe-delimited strings: position i in every
        /// string belongs to the same column, so all six strings need the same segment count and
        /// order. For example, the first segment of each string in the last branch gives "Client
        /// Code", field CLIENTOCODE, type C, width 85, visible Y, fixed N. Any Optin other than the
        /// four named values takes the last branch.
        /// </summary>
        private void DematGridColumnGenerator(DevExpress.Xpf.Grid.GridControl grid1, string Optin = "")
        {
            string DisplayColumn = string.Empty;
            string FieldNames = string.Empty;
            string Datatypes = string.Empty;
            string length = string.Empty;
            string Visible = string.Empty;
            string FixedColumn = string.Empty;
            // A new SearchBox is created on each call and used only to generate the columns.
            grdColumnGenerate = new SearchBox();

            // The two CUSA options share one column layout.
            if (Optin == "CUSA Offmarket" || Optin == "CUSA Inter Depo.")
            {
                DisplayColumn = "Client Code|Client Name|Isin Code|Scrip Code|Scrip Name|Serial|Trf Group|Trf Settle|Product|CDSL USN|Fr. Dp Code|Fr. Dp Id|"
                + "Dp Id|Dp Code|Transaction|Sub Tran|Give Depo.|Prefix|Exch. |Booktype|Settlement|Quantity|Run Bal.|"
                + "Dp Exch.|Dp Clear Cd.|Dp Mkt Type|CDSL Booktype|NSDL Booktype|NSDL Clearing ID|Giv Qty|Total Entry|Total Giveup|Mkt Val.";

                FieldNames = "CLIENTOCODE|CLIENTNAME|ISINCODE|COMPCODE|SHORTSCRIP|SERIAL|TRFEGROUP|TRFVALLAN|"
                    + "NPRODUCTCODE|NCDSLUSN|FROMDPCODE|FROMDPID|DPID|DPCODE|TRANSACTION|SUBTRANS|GIVDEPOSITORY|CPREFIX|EXCHCODE|"
                    + "EGROUP|VALLAN|NNETQTY|NRUNNINGBALANCE|CEXCHANGEID|CCLEARINGCODE|CDPMARKETTYPE|CCDSLBOOKTYPECODE|CNSDLBOOKTYPECODE|"
                    + "CNSDLCLEARINGID|GIVQTY|NTOTENTRIES|NTOTALGIVEUP|NMARKETVALUE";

                Datatypes = "C|C|C|C|C|C|C|C|N|N|C|C|C|C|N|N|C|C|C|C|C|N3|N2|C|C|C|C|"
                     + "C|C|N3|N|N3|N2";

                length = "90|150|90|90|120|80|70|70|50|60|70|70|70|70|90|90|50|50|60|60|80|90|90|"
                     + "70|70|70|70|70|70|80|80|80|90";

                Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|"
                     + "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                FixedColumn = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|"
                    + "N|N|N|N|N|N|Y|Y|Y|Y";
            }
            else if (Optin == "Current Pledge Details" || Optin == "Current UnPledge Details")
            {

                DisplayColumn = "Req Date|Transaction No|SubTransaction No|Client Code|Client Name|Scrip Code|Scrip Name|Pledgee DP ID|Pledgee DP Code|Pledgee DP ID|Pledgor DP ID|Trans Date|Requested Qty|Accepted Qty|PRF Number|Entry Done Date|Closure Date|Segment Type|Error Code|Error Message|Status|Entry Done at|User Name|Machine IP"
                + "|Main DP Tran No|Exchange Id|Clearing Code|Dp Market Type|CDSL Booktype Code|NSDL Booktype Code|NSDL Clearing Id|NSDL Trf Book Type Code";

                FieldNames = "DREQUESTDATE|NTRANSACTIONNO|NSUBTRANSACTIONNO|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|cDpid|cDpcode|cPledgeedpid|cPledgordpcode|DTRANSACTIONDATE|NREQUESTEDQTY|NACCEPETEDQTY|CPRFNUMBER|DENTRYDONEDATE|DCLOSUREDATE|CSEGMENTTYPE|NERRORCODE"
                + "|CERRORMESSAGE|CSTATUS|CENTRYDONEAT|CUSERNAME|CMACHINEIP|NMAINDPTRANSACTIONNO"
                + "|CEXCHANGEID|CCLEARINGCODE|CDPMARKETTYPE|CCDSLBOOKTYPECODE|CNSDLBOOKTYPECODE|CNSDLCLEARINGID|CNSDLTRFBOOKTYPECODE";

                length = "100|80|80|80|150|90|220|80|80|80|80|90|90|100|100|150|90|90|90|90|100|100|90|100|80|80"
                    + "|80|80|80|80|80|80";

                Datatypes = "D|N|N|C|C|C|C|C|C|C|C|D|N2|N2|C|C|D|C|N|C|C|C|C|C|N"
                    + "|C|C|C|C|C|C|C";

                Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"
                    + "|Y|Y|Y|Y|Y|Y|Y";

                FixedColumn = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"
                    + "|N|N|N|N|N|N|N";
            }
            else
            {
                DisplayColumn = "Client Code|Client Name|OMP Code|Short Scrip|Serial|Trf. Group|Trf. Settle|Dp Code|Dp Id|"
            + "ISIN Code|Giv. Qty.|CDSL USN.|Traf. Flag|Rec. Depos.|Giv. Depos.|Transaction|Sub. Trans.|Poot To Pool|Prefix|Orgi. From|From DP Code|From DP ID";

                FieldNames = "CLIENTOCODE|CLIENTNAME|COMPCODE|SHORTSCRIP|SERIAL|TRFEGROUP|TRFVALLAN|DPCODE|DPID|ISINCODE|GIVQTY|"
                    + "NCDSLUSN|TRANSFERFLAG|RECDEPOSITORY|GIVDEPOSITORY|TRANSACTION|SUBTRANS|POOLTOPOOL|CPREFIX|NORIGINATEDFROM|FROMDPCODE|FROMDPID";

                Datatypes = "C|C|C|C|N|C|N|C|C|C|N4|C|C|C|C|N0|N0|C|C|N|C|C";

                length = "85|130|70|70|70|80|80|80|80|80|80|80|80|80|80|90|80|80|60|80|80|80";

                Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                FixedColumn = "N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N";
            }

            // Passes the six specs and the target grid. The trailing arguments are left empty or
            // false.
            grdColumnGenerate.Generate(DisplayColumn, FieldNames, Visible, length, Datatypes, FixedColumn, grid1
                    , "", false, "", "");
        }
        /// <summary>
        /// Hides depository-specific columns on grid1 (the field, not a parameter). It never shows
        /// a column again, so calling it with "CDSL" and then "NSDL" leaves both sets hidden. Any
        /// other tag changes nothing.
        /// </summary>
        void BestFitColumns(string TagCN)
        {
            foreach (GridColumn column in grid1.Columns)
            {
                if (TagCN == "CDSL")
                {
                    if (column.FieldName == "NSERIALCOUNT" || column.FieldName == "CBENACCOUNT")
                    {
                        column.Visible = false;
                    }
                }

                if (TagCN == "NSDL")
                {
                    if (column.FieldName == "FROMDPCODE" || column.FieldName == "FROMDPID" || column.FieldName == "NCDSLUSN" || column.FieldName == "NORIGINATEDFROM")
                    {
                        column.Visible = false;
                    }
                }

            }
        }

        /// <summary>
        /// Starts an upload of one local file and writes its name into column Col of the focused
        /// grid row. The result comes back through UploadProgressBar_FileUploadCompleted.
        /// </summary>
        public String UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton, string Col = "TCEXCHMARGINFILE")
        {
            // Clearing first makes this upload carry only the new file.
            UploadProgressBar.Items.Clear();
            Stream ioStream = null;

            // The open stream is handed to the upload item, which reads it during the upload.
            ioStream = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, ioStream, null));
            // The handler address comes from the app's service URL: a URL ending in
            // "/service1.svc" becomes one ending in "/UploadHandler.ashx". Replace is
            // case-sensitive, so other spellings pass through unchanged.
            UploadProgressBar.WebHandlerUri = new System.Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/UploadHandler.ashx"));
            // Removing before adding keeps a single subscription when UploadFile runs more than
            // once.
            UploadProgressBar.UploadError -= UploadProgressBar_UploadError;
            UploadProgressBar.UploadError += UploadProgressBar_UploadError;
            // Shows the chosen file's name in the focused row before the upload finishes.
            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns[Col], vFileInfo.Name);

            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            // Cleared again in UploadProgressBar_FileUploadCompleted.
            this.IsLoading = true;
            UploadProgressBar.FileUploadCompleted -= UploadProgressBar_FileUploadCompleted;
            UploadProgressBar.FileUploadCompleted += UploadProgressBar_FileUploadCompleted;
            // FileInfo.Name has no directory part, so GetFileName returns that same name.
            return Path.GetFileName(vFileInfo.Name);
        }

        /// <summary>
        /// Ends the loading state. For brAddonUtili1401 it then sends the whole _ExchSpanMar list
        /// to the server import on a newly created client. Other options stop here.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            this.IsLoading = false;

            if (OptionName == "brAddonUtili1401")
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.ImportExchangeCompleted += mClient_ImportExchangeCompleted;
                mClient.ImportExchangeAsync(_ExchSpanMar, OptionName);
            }
        }

        #region CrudNavigation
        /// <summary>
        /// Connects toolbar buttons to this screen's methods. The lambdas return true whatever
        /// their callee does; Settings, Clear and WhatsApp pass on the bool returned by their own
        /// method.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.ImportFunc = new Func<bool>(() =>
            {
                BtnBasic_ImportClick();
                return true;
            });

            // ExportFunc runs the same BtnBasic_ImportClick as ImportFunc.
            btnbasic.ExportFunc = new Func<bool>(() =>
            {
                BtnBasic_ImportClick();
                return true;
            });

            btnbasic.SaveFunc = new Func<bool>(() =>
            {
                BtnBasic_SaveClick();
                return true;
            });

            btnbasic.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });

            btnbasic.OkFunc = new Func<bool>(() =>
            {
                OkClick();
                return true;
            });

            btnbasic.SettingsFunc = new Func<bool>(CommandSaveSetting);
            btnbasic.ClearDataFunc = new Func<bool>(CommandClear);
            btnbasic.WhatsAppFunc = new Func<bool>(CommandWhatsApp);


        }

        /// <summary>
        /// Asks for confirmation and, on Yes, runs DateSearchClick_Click with null arguments. It
        /// returns true whatever the answer.
        /// </summary>
        private bool CommandClear()
        {
            ErrorWindow.Result errorResult = MessageHelper.Show("Do you want to Clear Data ?", "", MsgBoxBtnType.YesNo);
            if (errorResult == ErrorWindow.Result.btnYes) DateSearchClick_Click(null, null);
            return true;
        }

        /// <summary>
        /// Active only for brexpindfl2884. It uses the existing mClient and sends the option name
        /// with "Whatsup" appended (for example "brexpindfl2884Whatsup") and an empty user name.
        /// </summary>
        private bool CommandWhatsApp()
        {
            if (OptionName == "brexpindfl2884")
            {
                string UerName = string.Empty;

                mClient.getPledgeSetupCompleted += mClient_getPledgeSetupCompleted;
                mClient.getPledgeSetupAsync(_ExchSpanMar, OptionName + "Whatsup", UerName);
            }
            return true;
        }

        /// <summary>
        /// Saves the selected rows as a grid layout. It returns true only when the upload starts:
        /// Yes on the prompt, option brexpindfl2346, a bound grid and a non-empty list. No, Cancel,
        /// any other option or an empty list return false.
        /// </summary>
        private bool CommandSaveSetting()
        {
            if (OptionName == "brexpindfl2346")
            {
                ErrorWindow.Result errorResult = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel);
                if (errorResult == ErrorWindow.Result.btnYes)
                {
                    if (grdImportExchange.ItemsSource != null && _ExchSpanMar.Count > 0)
                    {
                        IsLoading = true;
                        Model.LayoutSC vLayout = new Model.LayoutSC();
                        vLayout.cSoftwaretype = "AS";
                        vLayout.gcUserName = ((App)Application.Current).gcUserid;
                        vLayout.NReportCode = 1;
                        vLayout.LayoutName = "expindfl2346";
                        vLayout.Status = "S";
                        // Only rows with Nselect set are stored in the layout stream. The whole
                        // layout object is then serialized and compressed before upload.
                        vLayout.LayoutStream = ServerSerialization.Client.Serialize(_ExchSpanMar.Where(x => x.Nselect == true).ToList());

                        byte[] vLayoutData = ServerSerialization.Client.Serialize(vLayout);
                        //Compress
                        byte[] BinaryData = DeCompressor.GetCompressedByteArray(vLayoutData);

                        //Random No + Time+".Extension"
                        Random randomNum = new Random();
                        // The name is a random number from 1 to 999999 followed by the UTC time of
                        // day with ':' and '.' removed. For example, 4821 at 10:15:30.1234567
                        // gives "48211015301234567.txt".
                        string filename = string.Format("{0}{1}", randomNum.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

                        // objUploader is a field, so the completion and error handlers reach this
                        // same instance.
                        objUploader = new Uploader(filename, BinaryData);
                        objUploader.UploadError += objUploader_UploadError;
                        objUploader.FileUploadCompleted += objUploader_FileUploadCompleted_1;
                        objUploader.StartUpload();
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Runs after the layout upload. Only a state whose text is "Uploaded" continues to the
        /// save call, which passes the uploaded item's name so the server can find the file.
        /// </summary>
        void objUploader_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            IsLoading = false;
            if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;

                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += _MISReportProxy_SaveLayoutGridCompleted;
                _MISReportProxy.SaveLayoutGridAsync(Convert.ToString(e.ItemInfo.Name));
            }
        }

        /// <summary>
        /// Detaches itself so the handler fires once per save. The result text is shown only when
        /// DeCompressor.ErrorHandle accepts e.Error.
        /// </summary>
        void _MISReportProxy_SaveLayoutGridCompleted(object sender, FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= _MISReportProxy_SaveLayoutGridCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }

        /// <summary>
        /// Shows the shortcut panel whose rows ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        #endregion
        /// <summary>
        /// Builds the shortcut rows for the current option, with the option code in STr4. Options
        /// with no mapping keep an empty code, and some map to a single space. For example,
        /// bryearend644 gets an Import row and a Save row, both coded "CUSTODIANMARKUNMARK".
        /// bryearend650 has no mapping and gets only an Ok row with the fixed code "MARGINDETAILS".
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstLDS = new List<tbllds>();
            string strOptioncode = string.Empty;
            if (OptionName == "brImpindfile2331")
                strOptioncode = "IMPORTEXCHANGEOBLIGATION";
            else if (OptionName == "brImpindfile2332")
                strOptioncode = "IMPORTEXCHANGESTT";
            else if (OptionName == "brImpindfile2858")
                strOptioncode = "IMPORTEXCHANGESTAMP";
            else if (OptionName == "brImpindfile2735")
                strOptioncode = "IMPFODELSETTLEMENT";

            else if (OptionName == "brexpindfl2367")
                strOptioncode = " ";
            else if (OptionName == "brImpindfile2337")
                strOptioncode = "ApprovedScrips";
            else if (OptionName == "brImpindfile2333")
                strOptioncode = "VARMARGINIMPORT";
            else if (OptionName == "brImpindfile2866")
                strOptioncode = " ";
            else if (OptionName == "brImpindfile2338")
                strOptioncode = "Navdetails";

            //Desc:======>For Add on
            else if (OptionName == "braddonpart21786")
                strOptioncode = "PRODUCTUPDATE";
            else if (OptionName == "braddonpart22504")
                strOptioncode = "UPDATESIPCODE";



            //Desc:======>For Year End Utilities
            else if (OptionName == "bryearend644")
                strOptioncode = "CUSTODIANMARKUNMARK";
            else if (OptionName == "brexpindfl2346")
                strOptioncode = "SLIPBOOKEDIT";

            else if (OptionName == "brAddonUtili1401")
                strOptioncode = "ORDERTIMEUPDATE";
            else if (OptionName == "brImportUtil2370")
                strOptioncode = " ";
            else if (OptionName == "brexpindfl2361")
                strOptioncode = "MUTUALFUNDCOMP";
            else if (OptionName == "brImpindfile2341")
                strOptioncode = "SETTLEMASTIMPORT";

            else if (OptionName == "brImpindfile2538")
                strOptioncode = "IMPBENTRAN";

            else if (OptionName == "brImpindfile2539")
                strOptioncode = "IMPORTPOOLTRANS";

            else if (OptionName == "brAddonUtili1428")
                strOptioncode = "MCXCONTRACTSPECIFICATION";

            else if (OptionName == "braddonpart21637")
                strOptioncode = "TERMINALUPDATE";

            else if (OptionName == "brImpindfile2342")
            {
                strOptioncode = "ORDERFILEIMPORT";
            }

            else if (OptionName == "brImpindfile2668")
            {
                strOptioncode = "COMMPOSCONVERSION";
            }

            else if (OptionName == "brexpindfl2884")
            {
                strOptioncode = "PLEDGEUNPLEDGESETUP";
            }

            // The first row is Export for three option codes, Ok for bryearend650, and Import for
            // all others.
            if (OptionName == "brexpindfl2367" || OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
                lstLDS.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = strOptioncode });
            else if (OptionName == "bryearend650")
                lstLDS.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "MARGINDETAILS" });
            else
                lstLDS.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = strOptioncode });

            // A Save row is added only for these four options. brImpindfile2945 has no code
            // mapping, so its Save row carries an empty code.
            if (OptionName == "bryearend644" || OptionName == "braddonpart21786" || OptionName == "brImpindfile2945" || OptionName == "braddonpart22504")
                lstLDS.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = strOptioncode });

            ShortcutKeyInfo.FillGrid(lstLDS, true);
            lstLDS = null;
        }

        /// <summary>
        /// Uploads the selected settlement rows as a compressed file. The server then returns
        /// margin details through objUploader_FileUploadCompleted. A null ItemsSource shows a
        /// message, while a source with no selected rows does nothing.
        /// </summary>
        void OkClick()
        {
            if (grdImportExchange.ItemsSource != null)
            {
                // ItemsSource must be a List<getSettlementMaster> here, because the explicit cast
                // throws otherwise.
                List<getSettlementMaster> LstSvc = (from p in (List<getSettlementMaster>)grdImportExchange.ItemsSource
                                                    where p.NSelect == true
                                                    select p).ToList();
                if (LstSvc.Count > 0)
                {
                    byte[] Data = DeCompressor.ExecuteCompressInByte(LstSvc);
                    // Kept in the fileName field because objUploader_FileUploadCompleted passes
                    // this.fileName to getMarginDetailsAsync. The GUID keeps each upload name
                    // distinct.
                    this.fileName = "MarginDetails_" + Guid.NewGuid().ToString() + ".txt";

                    objUploader = new Uploader(fileName, Data);
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                    objUploader.StartUpload();
                }
            }
            else
                MessageHelper.Show("Settlement does not exist.");
        }

        /// <summary>
        /// Asks the server whether the user holds the role for the current option. The role
        /// defaults to "AUTOTRADEUPLOAD" for options not listed. The reply goes to
        /// loWebSrv_CheckTradeRoleCompleted, which also clears IsLoading.
        /// </summary>
        private void CheckTradeRole()
        {
            this.IsLoading = true;

            string TradeRoleName = "AUTOTRADEUPLOAD";

            if (OptionName == "brImpindfile2333")
                TradeRoleName = "VARMARGINIMPORT";
            else if (OptionName == "brAddonUtili1428")
                TradeRoleName = "MCXCONTRACTSPECIFICATION";
            else if (OptionName == "braddonpart21637")
                TradeRoleName = "TERMINALUPDATE";
            else if (OptionName == "braddonpart21786")
                TradeRoleName = "PRODUCTUPDATE";
            else if (OptionName == "braddonpart22504")
                TradeRoleName = "UPDATESIPCODE";
            else if (OptionName == "brImpindfile2341")
                TradeRoleName = "SETTLEMASTIMPORT";
            else if (OptionName == "brImpindfile2342")
            {
                TradeRoleName = "ORDERFILEIMPORT";
            }
            else if (OptionName == "brImpindfile2539")
                TradeRoleName = "IMPORTPOOLTRANS";
            else if (OptionName == "brImpindfile2668")
                TradeRoleName = "COMMPOSCONVERSION";
            else if (OptionName == "brexpindfl2361")
                TradeRoleName = "MUTUALFUNDCOMP";
            else if (OptionName == "bryearend650")
                TradeRoleName = "MARGINDETAILS";
            else if (OptionName == "brImpindfile2735")
                TradeRoleName = "IMPFODELSETTLEMENT";
            else if (OptionName == "brexpindfl2884")
                TradeRoleName = "PLEDGEUNPLEDGESETUP";  

            else if (OptionName == "brImpindfile2858")
                TradeRoleName = "IMPORTEXCHANGESTAMP";


            //Desc :-=========================> Check Read Rights
            loWebSrv = ServiceFactory.CreateImportClient();
            loWebSrv.CheckTradeRoleCompleted += loWebSrv_CheckTradeRoleCompleted;
            loWebSrv.CheckTradeRoleAsync(TradeRoleName);
        }

        /// <summary>
        /// Applies the rights result by option. Some options toggle Ok, Save or Other1;
        /// brexpindfl2884 only warns when access is denied; all others toggle chkTradeUpload.
        /// Nothing changes when the call failed or returned null.
        /// </summary>
        void loWebSrv_CheckTradeRoleCompleted(object sender, FenraTo.ImportProxy.CheckTradeRoleCompletedEventArgs e)
        {
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    if (OptionName == "brImpindfile2333" || OptionName == "brAddonUtili1428" || OptionName == "braddonpart21637"
                        || OptionName == "brImpindfile2341" || OptionName == "brImpindfile2342"
                        || OptionName == "brImpindfile2668"
                        || OptionName == "brImpindfile2539" || OptionName == "brexpindfl2361" || OptionName == "brImpindfile2735")
                    {
                        // Convert.ToBoolean parses the result text case-insensitively and throws
                        // FormatException for text other than true or false.
                        btnbasic.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result));
                    }
                    else if (OptionName == "braddonpart21786" || OptionName == "brImpindfile2945" || OptionName == "braddonpart22504")
                    {
                        btnbasic.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result));
                    }
                    else if (OptionName == "bryearend650")
                    {
                        btnbasic.EnableButton(ButtonType.Other1, Convert.ToBoolean(e.Result));
                    }

                    else if (OptionName == "brImpindfile2858")
                    {
                        btnbasic.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result));
                    }
                    else if (OptionName == "brexpindfl2884")
                    {
                        // For this option a denied right only produces a message; no button is
                        // enabled or disabled.
                        if (!Convert.ToBoolean(e.Result))
                        {
                            MessageHelper.Show("You do not have rights to access this option");
                        }
                    }
                    else
                    {
                        // This comparison is exact, so "True" with a capital letter disables the
                        // checkbox.
                        if (e.Result == "true")
                            chkTradeUpload.IsEnabled = true;
                        else
                            chkTradeUpload.IsEnabled = false;
                    }
                }
            }
        }


        #region "For File Load"

        /// <summary>
        /// Handles the server reply for default file names in the form "first|second". Each path
        /// that exists on disk is put into a row and sent through the picker handler. The first
        /// goes to row 0 and the second to row 1, so _ExchSpanMar needs at least two rows. For
        /// brImpindfile2331 the second path also goes into row 0's second file column.
        /// </summary>
        void mOptionHistory_getExchfilenameCompleted(object sender, FenraTo.AddonProxy.getExchfilenameCompletedEventArgs e)
        {
            // Detached first so one request triggers one handling.
            mOptionHistory.getExchfilenameCompleted -= mOptionHistory_getExchfilenameCompleted;

            // When e.Error is set, nothing is filled and no message is shown.
            if (e.Error == null)
            {
                if (!string.IsNullOrWhiteSpace(e.Result) && e.Result.Contains("|"))
                {
                    // Contains("|") has already been checked, so the split gives at least two
                    // parts and vlstFile[1] exists. For example, "a.txt|b.txt" gives "a.txt" and
                    // "b.txt".
                    string[] vlstFile = e.Result.Split(new string[] { "|" }, StringSplitOptions.None);
                    if (!string.IsNullOrWhiteSpace(vlstFile[0]) && File.Exists(vlstFile[0]))
                    {
                        _ExchSpanMar[0].Nselect = true;
                        _ExchSpanMar[0].TCEXCHMARGINFILE = vlstFile[0];
                        // Selecting the row first makes the picker handler work on row 0.
                        grdImportExchange.CurrentItem = grdImportExchange.SelectedItem = _ExchSpanMar[0];
                        ctxtFileName_DefaultButtonClick(null, null);

                        if (OptionName == "brImpindfile2331" && vlstFile.Length >= 1 && !string.IsNullOrWhiteSpace(vlstFile[1]))
                        {
                            _ExchSpanMar[0].TCEXCHMARGINFILE_1 = vlstFile[1];
                            ctxtFileName_DefaultButtonClick_1(null, null);
                        }

                    }
                    // Checked separately from the first path, so row 1 is filled even when the
                    // first file is missing.
                    if (!string.IsNullOrWhiteSpace(vlstFile[1]) && File.Exists(vlstFile[1]))
                    {
                        _ExchSpanMar[1].Nselect = true;
                        _ExchSpanMar[1].TCEXCHMARGINFILE = vlstFile[1];
                        grdImportExchange.CurrentItem = grdImportExchange.SelectedItem = _ExchSpanMar[1];
                        ctxtFileName_DefaultButtonClick(null, null);
                    }
                }
                // These two options refill the grid whenever the call succeeds, even if no file
                // was found.
                if (OptionName == "brImpindfile2538" || OptionName == "brImpindfile2539")
                {
                    FillGrid();
                }
            }
        }
        #endregion

        #region Upload File
        /// <summary>
        /// Shared error handler for both Uploader flows. It detaches itself, ends the loading state
        /// and shows the message.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Runs after OkClick's upload and requests margin details for the file name OkClick
        /// stored. The reply goes to mClient_getMarginDetailsCompleted.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                this.IsLoading = true;

                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getMarginDetailsCompleted += mClient_getMarginDetailsCompleted; 
                mClient.getMarginDetailsAsync(this.fileName, string.Empty);

            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion
    }
}
