/*
 * Handles the export, save, print, Excel and shortcut-help actions of a report screen whose
 * behaviour is chosen by the string in OptionTyp. For save or export, ExportFunc checks the grid
 * and input fields, asks for confirmation where needed, compresses the matching in-memory row list
 * to bytes and hands it to a new Uploader with error and completion handlers attached.
 * BtnBasic_PrintClick builds a print-option dialog, picks a title and default file name, and shows
 * it modally in a window. BtnBasic_ExcelClick picks title, header, colour and sheet settings per
 * option, exports one or two grids, and then logs the action through an asynchronous service call.
 * The methods share OptionTyp and the fields objUploader, ReportContrReg, dxWindow and
 * _OptionHistory, each of which is replaced on every call that uses it.
 */
using TalteTra;
using FenraTo.AddonProxy;
using Model;
using System;
using AppControls;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;

namespace FenraTo.MainReport.ContractNote
{
    /// <summary>
    /// Interaction logic for ContractRegister.xaml
    /// </summary>
    public partial class ContractRegister : BaseControl, IBaseControl
    {
        #region Event Handlers

        /// <summary>
        /// Only four OptionTyp values do anything here; any other value falls through both branches
        /// and returns silently. In the first branch the checks run in order and stop at the first
        /// failure, which shows a message and returns before anything is uploaded.
        /// </summary>
        private void ExportFunc()
        {
            // The three options share this path, but each check below applies only to the options
            // named in its own condition; for brContractNo1732 only the empty-grid check runs
            // before the confirmation prompt.
            if (OptionTyp.Equals("brInternalMa1272") || OptionTyp.Equals("brInternalMa1148") || OptionTyp.Equals("brContractNo1732"))
            {
                if (grdContractReg.ItemsSource == null)
                {
                    MessageHelper.Show("No Data Found for Save", "No Data", dtTransaction);
                    return;
                }
                // Equal dates are rejected too, so a purchase settlement date on the same day as
                // the transaction date fails; it must be strictly later.
                if ((dtPurTransaction.DateTime <= dtTransaction.DateTime) && OptionTyp.Equals("brInternalMa1272"))
                {
                    MessageHelper.Show("Purchase settlement date cannot be less than or Equal to Transaction Date", "Purchase Settlement", dtPurTransaction);
                    return;
                }
                // Unlike the checks after it, this one also applies to brInternalMa1148, so that
                // option is checked for an empty grid and an empty exchange/book type only.
                if ((string.IsNullOrEmpty(cboExchangeBooktype.Text)) && (OptionTyp.Equals("brInternalMa1272") || OptionTyp.Equals("brInternalMa1148")))
                {
                    MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboExchangeBooktype);
                    return;
                }  

                if (string.IsNullOrEmpty(cboPurExchangeBooktype.Text) && OptionTyp.Equals("brInternalMa1272"))
                {
                    MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboPurExchangeBooktype);
                    return;
                }
                if (string.IsNullOrEmpty(cboDematExchangeBooktype.Text) && OptionTyp.Equals("brInternalMa1272"))
                {
                    MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboDematExchangeBooktype);
                    return;
                }

                if (string.IsNullOrEmpty(ctxtBuyin.Text) && OptionTyp.Equals("brInternalMa1272"))
                {
                    MessageHelper.Show("Internal Code cannot be left empty", "Internal Code", ctxtBuyin);
                    return;
                }

                // Only a result of 0 goes on to the upload; any other answer leaves the method
                // without saving.
                var result = MessageHelper.Show("Do you want to Save ?", "Save",MsgBoxBtnType.YesNo);
                
                if (result == 0)
                {

                    // The enclosing condition allows only these three options, so exactly one
                    // branch sets data; the first two pass a new list built from their
                    // collections, the third passes _ContractReg as it is.
                    byte[] data = null;
                    if (OptionTyp == "brInternalMa1272")
                    {
                        data = DeCompressor.ExecuteCompressInByte(_DematRev.ToList());
                    }
                    else if (OptionTyp.Equals("brInternalMa1148"))
                    {
                        data = DeCompressor.ExecuteCompressInByte(_ProvAuct.ToList());
                    }
                    else if (OptionTyp.Equals("brContractNo1732"))
                    {
                        data = DeCompressor.ExecuteCompressInByte(_ContractReg);
                    }
                    // A new GUID makes every saved file name different, so repeated saves never
                    // reuse a name; all three options use the same DematDelReq_ prefix.
                    string filename = "DematDelReq_" + Guid.NewGuid().ToString() + ".txt";
                    // objUploader is a field replaced on each save, and the error and completion
                    // handlers are attached to the new instance before StartUpload is called.
                    objUploader = new Uploader(filename, data);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
            else if (OptionTyp.Equals("brVallanWise2656"))
            {
                // This option skips the confirmation prompt used by the other branch and goes
                // straight from the empty-grid check to building the upload list.
                if (grdSebimtfctrl.ItemsSource == null)
                {
                    MessageHelper.Show("No Data Found for Save", "No Data", dtTransaction);
                    return;
                }
                // Records are gathered from three separate filters, concatenated and then
                // de-duplicated, so a record positive in more than one of the tested fields
                // appears only once in the upload.
                List<ModNBFCControlSheetSC> nBFCControlShl = _NBFCControl.Where(p => p.NSHORTDEMATSTK > 0).ToList();
                // This list is filtered on nReversecollateral, not on a stock field, so the three
                // lists test NSHORTDEMATSTK, nReversecollateral and NSHORTPOASTOCK respectively.
                List<ModNBFCControlSheetSC> NSHORTDEMATSTk = _NBFCControl.Where(p => p.nReversecollateral > 0).ToList();
                List<ModNBFCControlSheetSC> NSHORTPOASTOCK = _NBFCControl.Where(p => p.NSHORTPOASTOCK > 0).ToList();

                nBFCControlShl.AddRange(NSHORTDEMATSTk);
                nBFCControlShl.AddRange(NSHORTPOASTOCK);
                nBFCControlShl = nBFCControlShl.Distinct().ToList();
                // When no row has a positive value in any of the three fields, nothing is uploaded
                // and no message is shown.
                if (nBFCControlShl.Count > 0)
                {
                    byte[] data = DeCompressor.ExecuteCompressInByte(nBFCControlShl);
                    string filename = "SEBIMTFShortfall_" + Guid.NewGuid().ToString() + ".txt";
                    // Same upload sequence as the other branch, with a SEBIMTFShortfall_ prefix
                    // and a fresh GUID in the file name.
                    objUploader = new Uploader(filename, data);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(this.objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(this.objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
        }
        /// <summary>
        /// Only raises the flag that shows the shortcut help; the rows it displays come from
        /// ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each row holds a label, a key combination, a description and, for some options, a tag in
        /// STr4. Three rows are always added and at most one more; for example brInternalMa1272
        /// gets four rows, the last being Export tagged DEMATREVERSAL.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> SCKeyData = new List<tbllds>();
            SCKeyData.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            SCKeyData.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            // The Refresh row is tagged only for brContractNo1708; for every other option its STr4
            // is an empty string.
            SCKeyData.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = OptionTyp.Equals("brContractNo1708") ? "CONTRACTREGISTER" : string.Empty });
            // Both options get the same Export row on Alt + T and differ only in the tag:
            // DEMATREVERSAL for brInternalMa1272, PROVISIONALAUCTIONDR for brInternalMa1148.
            if (OptionTyp.Equals("brInternalMa1272") || OptionTyp.Equals("brInternalMa1148")) SCKeyData.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export", STr4 = OptionTyp.Equals("brInternalMa1272") ? "DEMATREVERSAL" : "PROVISIONALAUCTIONDR" });
            if (OptionTyp.Equals("brContractNo1732")) SCKeyData.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CONTRACTCANCEL" });
            ShortcutKeyInfo.FillGrid(SCKeyData, true);
        }

        /// <summary>
        /// Only three options set a title and a default export file name; for any other OptionTyp
        /// both stay empty and the dialog opens with a blank title and file name.
        /// </summary>
        private void BtnBasic_PrintClick()
        {
            string ExportFileName = string.Empty;
            string Title = string.Empty;

            if (OptionTyp.Equals("brContractNo1708"))
            {
                Title = "Contract Register Report";
                ExportFileName = "CONTREGS";
            }
            else if (OptionTyp.Equals("brzonebrok1931"))
            {
                Title = "Previous + Today Comparision";
                ExportFileName = "ZOBROK";
            }
            else if (OptionTyp.Equals("brVallanWise1780"))
            {
                Title = "NBFC Control Sheet Report";
                ExportFileName = "NBFCCSHT";
            }

            // A new dialog is built on every print click, so settings from an earlier print are
            // not carried over.
            ReportContrReg = new BillPrintOption(" ");
            ReportContrReg.Loaded += (Src, ex) =>
                {
                    // Runs once the dialog has loaded its resources, replacing the output list
                    // with the entries from the ComboFill resource minus the PDF export and email
                    // choices.
                    ReportContrReg.ccboOutput.ItemsSource = ((ReportContrReg.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.
                        Select(Y => Y).
                        Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString())).ToList();
                };
            // The OK click is routed to ReportContrReg_OkClickEvent, and the client and company
            // groups are hidden so only the output choice and file name remain.
            ReportContrReg.OkClickEvent += new EventHandler(ReportContrReg_OkClickEvent);
            ReportContrReg.lytGrpClient.Visibility = Visibility.Collapsed;
            ReportContrReg.lytGrpCompany.Visibility = Visibility.Collapsed;

            ReportContrReg.ctxtFilename.Text = ExportFileName;
            ReportContrReg.ccboOutput.Focus();

            // navPrintOk is passed as the window's current action control, and the window opens at
            // the top-left corner with KeepPosition off.
            dxWindow = new BaseDXWindow
            {
                _CurrActionControl = ReportContrReg.navPrintOk,
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.ExpandDown,
                Title = Title,
                Content = ReportContrReg
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            // ShowDialog blocks until the window closes; dxBillPrint_Closed is attached to Closed
            // before the window is shown so it runs when the dialog ends.
            dxWindow.ShowDialog();
        }

        /// <summary>
        /// Sets the wait cursor, fills export settings for the current option, exports, restores
        /// the cursor and then logs the activity. Every option except brVallanWise2656 exports
        /// grdContractReg through the single-grid call near the end.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            this.Cursor = Cursors.Wait;
            DevExpress.Xpf.Grid.GridControl _Controls = grdContractReg;
            string Title = string.Empty;
            string TitleTab = string.Empty;
            string colWidth = string.Empty;
            string XLFile = string.Empty;
            string SheetName = string.Empty;
            string ActivityTAg = string.Empty;
            string xdata = string.Empty;

            int formNo = 0;
            System.Windows.Controls.Control ctrl = null;

            // Title parts are separated by a pipe; in every branch TitleTab and colWidth hold the
            // same number of pipe-separated entries, paired by position, for example CCLIENTNAME
            // with Cyan and NNETRATE with Peach.
            if (OptionTyp.Equals("brContractNo1708"))
            {
                Title = "Contract Register for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date : " + dtFrm.DateTime.ToString("dd/MM/yyyy") + "   End Date : " + dtTo.DateTime.ToString("dd/MM/yyyy") + "|";
                TitleTab = "CCLIENTNAME|CSCRIPNAME|CEXCHCODE|NNETRATE|";
                colWidth = "Cyan|Yellow|Pink|Peach|";
                XLFile = "ContractReg.xml";
                SheetName = "ContractReg";
                ctrl = dtFrm;
                xdata = "MainReport";
                ActivityTAg = "Contract Register Excel clicked From Date : " + dtFrm.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtTo.DateTime.ToString("dd/MM/yyyy");
                // formNo, xdata and ActivityTAg are not used by the export; they are sent together
                // with the activity log at the end.
                formNo = 1708;
            }
            else if (OptionTyp.Equals("brContractNo1732"))
            {
                Title = "Contract Cancellation for the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date : " + dtFrm.DateTime.ToString("dd/MM/yyyy") + "   End Date : " + dtTo.DateTime.ToString("dd/MM/yyyy") + "|";
                TitleTab = "CCLIENTNAME|CSCRIPNAME|CEXCHCODE|";
                colWidth = "Cyan|Yellow|Pink|";
                XLFile = "ContractCan.xml";
                SheetName = "ContractCan";
                ctrl = dtFrm;
                xdata = "MainReport";
                ActivityTAg = "Contract Details - Contract Cancellation Excel clicked From Date : " + dtFrm.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtTo.DateTime.ToString("dd/MM/yyyy");
                formNo = 1732;
            }
            else if (OptionTyp.Equals("brVallanWise2656"))
            {
                // If cboProduct has no selection, the product description in the title is left empty.
                Title = "SEBI MTF Shortfall Report for the F.Y. : " + CurrentCompany.FinancialYear + "|Fin. Date : " + dtCurrFrm.DateTime.ToString("dd/MM/yyyy") + " Var Date : " + dtCurrTo.DateTime.ToString("dd/MM/yyyy")+
                          "Market Date : " + dtPrvFrm.DateTime.ToString("dd/MM/yyyy") + " Clearbalance : " + cboStockBal.Text + "|Product : " + (cboProduct.SelectedItem == null ? string.Empty : ((GetProductMaster)cboProduct.SelectedItem).CPRODUCTDESCRIPTION) + "|";
                TitleTab = "CCLIENTNAME|";
                colWidth = "Cyan|";
                XLFile = "SEBIMTFShl.xml";
                SheetName = "SEBIMTFSh";
                ctrl = dtFrm;
                List<DevExpress.Xpf.Grid.GridControl> gridCtrlList = new List<DevExpress.Xpf.Grid.GridControl>();
                List<string> gridSheetName = new List<string>();
                // The detail grid and the breakdown grid are each added, under their own sheet
                // name, only when they hold data. When neither has data, the list is empty and
                // is still passed to the export.
                if (grdSebimtfctrl.ItemsSource != null)
                {
                    gridCtrlList.Add(grdSebimtfctrl);
                    gridSheetName.Add("SEBIMTFShortfallDet");
                }
                if (grdSebimtfBreak.ItemsSource != null)
                {
                    gridCtrlList.Add(grdSebimtfBreak);
                    gridSheetName.Add("SEBIMTFShortfallBreak");
                }
                xdata = "QuanevoData";
                ActivityTAg = "SEBI MTF Shortfall Report Excel clicked Fin. Date : " + dtCurrFrm.DateTime.ToString("dd/MM/yyyy") + " Var Date : " + dtCurrTo.DateTime.ToString("dd/MM/yyyy") +
                    " Market Date : " + dtPrvFrm.DateTime.ToString("dd/MM/yyyy");
                formNo = 2656;
                // This option is exported here rather than by the single-grid call below, into a
                // workbook named SEBIMTFShortfall with the collected grids and sheet names and
                // empty strings in place of the header and colour lists.
                ExportToExcel.ExportDataGrids(gridCtrlList, "SEBIMTFShortfall", gridSheetName, Title, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion, 0);
            }
            else if (OptionTyp.Equals("brzonebrok1931"))
            {
                Title = "Zonal - Region - Branch Comparision for the Financial Year : " + CurrentCompany.FinancialYear + "|Date From : " + dtCurrFrm.DateTime.ToString("dd/MM/yyyy") + "To : " + dtCurrTo.DateTime.ToString("dd/MM/yyyy") +
                       "Previous From : " + dtPrvFrm.DateTime.ToString("dd/MM/yyyy") + "To : " + dtPrvTo.DateTime.ToString("dd/MM/yyyy") + "|";
                // Unlike the other branches, these lists have no trailing pipe.
                TitleTab = "CZOCODE|CZONAME";
                colWidth = "Cyan|Yellow";
                XLFile = "BrokComp.xml";
                SheetName = "BrokComp";
                ctrl = chkEntireExch;
                xdata = "MISReports";
                ActivityTAg = "Previous + Today Comparison Excel clicked From Date : " + dtCurrFrm.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtCurrTo.DateTime.ToString("dd/MM/yyyy") +
                              " Previous From : " + dtPrvFrm.DateTime.ToString("dd/MM/yyyy") + " To : " + dtPrvTo.DateTime.ToString("dd/MM/yyyy");
                formNo = 1931;
            }
            else if (OptionTyp.Equals("brVallanWise1780"))
            {
                Title = "NBFC Control Sheet for the Financial Year : " + CurrentCompany.FinancialYear + "|Finance Date : " + dtCurrFrm.DateTime.ToString("dd/MM/yyyy") +
                " Poa Date : " + dtCurrTo.DateTime.ToString("dd/MM/yyyy") + " Market Date : " + dtPrvFrm.DateTime.ToString("dd/MM/yyyy") + " Poa Firm : " + (cboTranTyp.Text) +
                "|Clear Stocks : " + (cboStockBal.Text.Contains("Clear Stocks") ? "Yes" : "No") + " Clear Fin. Balance : " + (cboStockBal.Text.Contains("Clear Stocks") ? "Yes" : "No") + "|";
                TitleTab = "CCLIENTCODE|CCLIENTNAME";
                colWidth = "Cyan|Yellow";
                XLFile = "NBFCControl.xml";
                SheetName = "NBFCControl";
                ctrl = dtCurrFrm;
                xdata = "QuanevoData";
                ActivityTAg = "NBFC Control Sheet Excel clicked Finance Date : " + dtCurrFrm.DateTime.ToString("dd/MM/yyyy") + " Poa Date : " + dtCurrTo.DateTime.ToString("dd/MM/yyyy") +
                             " Market Date : " + dtPrvFrm.DateTime.ToString("dd/MM/yyyy") + " Poa Firm : " + (cboTranTyp.Text);
                formNo = 1780;
            }
            else if (OptionTyp.Equals("brInternalMa1272"))
            {
                Title = "Demat Transaction - Reversal for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction Date : " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + " Purchased Date : " +
                dtPurTransaction.DateTime.ToString("dd/MM/yyyy") + " Internal Code : " + ctxtBuyin.Text + "|";
                TitleTab = "CSELLERCODE|CBUYERCODE";
                colWidth = "Cyan|Yellow";
                XLFile = "DematTransRev.xml";
                SheetName = "DematTransRev";
                ctrl = dtTransaction;
                xdata = "DayToDay";
                ActivityTAg = "Demat Reversal Excel clicked Transaction Date : " + dtTransaction.DateTime.ToString("dd/MM/yyyy") +
                              " Purchased Date : " + dtPurTransaction.DateTime.ToString("dd/MM/yyyy");
                formNo = 1272;
            }
            else if (OptionTyp.Equals("brInternalMa1148"))
            {
                Title = "Provisional Auction Dr for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction Date : " +
                dtTransaction.DateTime.ToString("dd/MM/yyyy") + "|Exchane-BookType-Settle : " + cboExchangeBooktype.Text + "|Mark-up % : " + ntxtMarkup.Text;
                TitleTab = "CCLIENTCODE|CSCRIPCODE";
                colWidth = "Cyan|Yellow";
                XLFile = "ProvAuctDr.xml";
                SheetName = "ProvAuctDr";
                ctrl = dtTransaction;
                xdata = "DayToDay";
                ActivityTAg = "Provisional Auction Dr Excel clicked Transaction Date : " + dtTransaction.DateTime.ToString("dd/MM/yyyy") +
                            ", Exchane-BookType-Settle : " + cboExchangeBooktype.Text + ", Mark-up Percentage : " + ntxtMarkup.Text;
                formNo = 1148;
            }

            // Skipped only for brVallanWise2656, which was exported above; an OptionTyp matched by
            // no branch still reaches this call with empty settings and a null ctrl.
            if (!(OptionTyp.Equals("brVallanWise2656")))
            {
                string xMsg = ExportToExcel.ExportDataGrid(_Controls, XLFile, SheetName, Title, CurrentCompany.Telnofen, TitleTab, colWidth, AppResources.XLVersion, 0, ctrl);

                // A non-blank string returned by the export is shown to the user; a blank one is
                // treated as success and shows nothing.
                if (!string.IsNullOrWhiteSpace(xMsg))
                {
                    MessageHelper.Show(xMsg, "Excel");
                }
            }
            // The cursor is restored before the log call, so the user does not wait on the service
            // request.
            this.Cursor = Cursors.Arrow;
            
            // Every branch above sets both xdata and ActivityTAg, so an activity entry is logged
            // only when OptionTyp matched one of the seven branches.
            if (!string.IsNullOrWhiteSpace(xdata) && !string.IsNullOrWhiteSpace(ActivityTAg))
            {
                // A new service client is created for each export and stored in _OptionHistory;
                // the call is asynchronous, so the method returns without waiting for the log to
                // be written.
                _OptionHistory = ServiceFactory.CreateAddonServiceClient();
                _OptionHistory.OptionHistoryAsync(xdata, ActivityTAg, formNo);
                ActivityTAg = null; xdata = null;
            }
        }

        #endregion
    }
}
