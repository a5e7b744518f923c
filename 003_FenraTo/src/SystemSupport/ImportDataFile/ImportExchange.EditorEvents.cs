/*
 * Drives the grid editing side of an exchange import screen whose behaviour changes with the
 * OptionName string. It decides which columns are editable for each row, clears dependent cells
 * when the selection or series flags change, and lets the user pick files through an open-file
 * dialog. Picked files are checked (line by line for one option) and handed to UploadFile, and the
 * result is stored on the row and in lcSpanInterestOnFile. It also starts the asynchronous service
 * call that loads rows for the chosen transaction date, and maps OptionName to a screen title.
 * State is shared through fields: OptionName and dtTransaction steer most branches; mLookUpEdit
 * must be stored by BookCombo_DefaultButtonClick before mLookUpEdit_PopupOpened reads it; mClient
 * and IsLoading are set when the date search starts.
 */
using Model;
using System;
using System.ServiceModel;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.Grid;
using Microsoft.Win32;
using System.Linq;
using AppControls;
using System.Data.SqlClient;
using System.IO;
using System.Collections.Concurrent;
using System.Reflection;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : BaseControl
    {
        /// <summary>
        /// ShownEditor Event of tblImportExchange
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tblImportExchange_ShownEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
        {
            // Column AllowEditing flags belong to the column, not the row. Each time an editor
            // opens, the columns are switched to suit the row being edited, so they always reflect
            // the most recently edited row.
            ExchSpanMarginSC mCurrentRow = e.Row as ExchSpanMarginSC;
            if (mCurrentRow == null)
                return;

            // Only the brImpindfile2735 variant touches e.Handled here, and only for rows that are
            // not selected.
            if (!mCurrentRow.Nselect && OptionName == "brImpindfile2735")
                e.Handled = false;

            // Selected rows lock the option's file or code columns; unselected rows unlock them
            // and have both scrip flags cleared at the end of the else branch.
            if (mCurrentRow.Nselect)
            {
                if (OptionName == "brImpindfile2331" || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2338" ||
                    OptionName == "brexpindfl2361" || OptionName == "braddonpart21637" || OptionName == "brImpindfile2442" || OptionName == "brAddonUtili1428"
                    || OptionName == "Importexchangestamp" || OptionName == "brImpindfile2858")
                {
                    // In both branches gcMargineFile_1 is set to False for brImpindfile2331, so
                    // that column stays read-only whether or not the row is selected.
                    gcMargineFile.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    if (OptionName == "brImpindfile2331")
                        gcMargineFile_1.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2367")
                {
                    // The chained assignment sets the separator file, scrip code and client code
                    // columns to read-only together.
                    gcSepratorFile.AllowEditing = gcScripCode.AllowEditing = gcClientCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (OptionName == "brImpindfile2341")
                {
                    // For brImpindfile2341 the operation code decides the lock: "B" makes file
                    // type and settlement format read-only. Every other code makes them editable,
                    // and "XC" also shows gcBookType as read-only.
                    if (mCurrentRow.OPERATION == "B")
                    {
                        gcFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        gcSettleFormat.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        if (mCurrentRow.OPERATION == "XC")
                        {
                            // No line in this handler sets gcBookType back to hidden, so once an
                            // "XC" row is edited the column stays visible.
                            gcBookType.Visible = true;
                            gcBookType.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }

                        gcFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        gcSettleFormat.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }

                    // The mutual fund column is editable only when OPERATION is exactly "XC"; any
                    // other value, including "B", locks it.
                    if (mCurrentRow.OPERATION != "XC")
                    {
                        gcMutualfundHc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        gcMutualfundHc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }

                    gcMargineFile.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2346" && !string.IsNullOrEmpty(mCurrentRow.CDEPOSITORY) &&
                    mCurrentRow.CDEPOSITORY.Equals("NSDL") && (mCurrentRow.NDIRECTCDSLNSDL == 1 || mCurrentRow.NSTOCKHOLTRANS == 1
                    || mCurrentRow.NSPEEDAUTOUPLOAD == 1))
                {
                    // The beneficiary transfer column is locked only when the depository is "NSDL"
                    // and at least one of the three direct, stock-hold or speed-upload flags
                    // equals 1. In other cases the column keeps whatever state it had before.
                    gcBenAccTrf.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (OptionName == "brImpindfile2735")
                {
                    // These transfer columns are locked for selected rows, and the unselected
                    // branch has no case for brImpindfile2735 that reopens them.
                    gcTrfExchBook.AllowEditing = gcTrfBookType.AllowEditing = gcTrfSettlementNo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
            else
            {
                if (OptionName == "brImpindfile2331" || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2338" ||
                    OptionName == "brexpindfl2361" || OptionName == "braddonpart21637" || OptionName == "brImpindfile2442" || OptionName == "brAddonUtili1428"
                    || OptionName == "Importexchangestamp" || OptionName == "brImpindfile2858")
                {
                    gcMargineFile.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    if (OptionName == "brImpindfile2331")
                        gcMargineFile_1.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2367")
                {
                    gcSepratorFile.AllowEditing = gcScripCode.AllowEditing = gcClientCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else if (OptionName == "brImpindfile2341")
                {
                    // Unlike the selected branch, an unselected brImpindfile2341 row reopens all
                    // four columns regardless of its OPERATION value.
                    gcFileType.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gcSettleFormat.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gcMutualfundHc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    gcMargineFile.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                // Clearing both scrip flags here applies to every option, since it sits outside
                // the option checks.
                grdImportExchange.SetCellValue(e.RowHandle, "NCOLLSCRIPS", false);
                grdImportExchange.SetCellValue(e.RowHandle, "NAPPROVEDSCRIPS", false);
            }
            mCurrentRow = null;
        }

        /// <summary>
        /// LookUpEdit of DefaultButtonClick
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void BookCombo_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {
            // Each click adds another PopupOpened subscription to the clicked editor. After three
            // clicks on the same editor, mLookUpEdit_PopupOpened runs three times per popup.
            if (sender != null && !isClosing)
            {
                // The editor is kept in a field because the popup handler reads mLookUpEdit
                // instead of its own sender.
                mLookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
                mLookUpEdit.PopupOpened += new System.Windows.RoutedEventHandler(mLookUpEdit_PopupOpened);
            }
        }

        /// <summary>
        /// Popup Open Event of mLookUpEdit
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void mLookUpEdit_PopupOpened(object sender, System.Windows.RoutedEventArgs e)
        {
            // The lookup grid's Code column is filtered by the first four characters of the
            // selected row's TRFEXCHCODE. PadRight guards Substring on short codes: "AB" becomes
            // "AB  " (two trailing spaces), while "ABCDE" becomes "ABCD". The cast throws if
            // nothing is selected.
            var mgrid = mLookUpEdit.GetGridControl();
            mgrid.Columns["Code"].AutoFilterValue = ((ExchSpanMarginSC)grdImportExchange.SelectedItem).TRFEXCHCODE.PadRight(4).Substring(0, 4);
        }

        /// <summary>
        /// tblImportExchange Cell Value Changing 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tblImportExchange_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // The bryearend644 variant skips all of the cascading cell resets below.
            if (OptionName != "bryearend644")
            {
                ExchSpanMarginSC mCurrentRow = e.Row as ExchSpanMarginSC;
                if (mCurrentRow == null)
                    return;
                // Unticking Nselect wipes the row's file, error flag, client and scrip code and
                // name cells, and both scrip flags. Ticking it changes nothing here.
                if (e.Column.FieldName == "Nselect" && !Convert.ToBoolean(e.Value))
                {
                    grdImportExchange.SetCellValue(e.RowHandle, "TCEXCHMARGINFILE", string.Empty);
                    grdImportExchange.SetCellValue(e.RowHandle, "ErrorFlag", string.Empty);
                    grdImportExchange.SetCellValue(e.RowHandle, gcClientCode, string.Empty);
                    grdImportExchange.SetCellValue(e.RowHandle, gcClientName, string.Empty);
                    grdImportExchange.SetCellValue(e.RowHandle, gcScripCode, string.Empty);
                    grdImportExchange.SetCellValue(e.RowHandle, gcScripName, string.Empty);
                    grdImportExchange.SetCellValue(e.RowHandle, "NCOLLSCRIPS", false);
                    grdImportExchange.SetCellValue(e.RowHandle, "NAPPROVEDSCRIPS", false);
                }
                // Choosing the entire series zeroes the start and end series bounds; unticking it
                // leaves them at 0 until the user edits them.
                if (e.Column.FieldName == "NENTIRESERIES" && Convert.ToBoolean(e.Value))
                {
                    grdImportExchange.SetCellValue(e.RowHandle, "NSTARTSERIES", 0);
                    grdImportExchange.SetCellValue(e.RowHandle, "NENDSERIES", 0);
                }

                // NAPPROVEDSCRIPS and NCOLLSCRIPS are kept mutually exclusive: ticking either one
                // clears the other, while unticking leaves the other as it was.
                if (e.Column.FieldName == "NAPPROVEDSCRIPS")
                {
                    if (Convert.ToBoolean(e.Value))
                        grdImportExchange.SetCellValue(e.RowHandle, "NCOLLSCRIPS", false);
                }
                if (e.Column.FieldName == "NCOLLSCRIPS")
                {
                    if (Convert.ToBoolean(e.Value))
                        grdImportExchange.SetCellValue(e.RowHandle, "NAPPROVEDSCRIPS", false);
                }
                mCurrentRow = null;
            }
        }

        /// <summary>
        /// Button Click of ctxtFileName
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ctxtFileName_DefaultButtonClick_1(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                // This handler serves the second file slot (the _1 fields) and mirrors the primary
                // handler without option-specific filters or checks.
                ExchSpanMarginSC mCurrentRow = tblImportExchange.DataControl.SelectedItem as ExchSpanMarginSC;
                if (mCurrentRow == null)
                    return;

                Microsoft.Win32.OpenFileDialog fs = new Microsoft.Win32.OpenFileDialog();

                // Because of the short-circuit, the dialog is shown only when the stored path is
                // blank or no longer exists on disk. A cancelled dialog does nothing, and an
                // existing stored path is re-uploaded without asking.
                if ((!string.IsNullOrWhiteSpace(mCurrentRow.TCEXCHMARGINFILE_1) && File.Exists(mCurrentRow.TCEXCHMARGINFILE_1)) || fs.ShowDialog() == true)
                {
                    if (!string.IsNullOrWhiteSpace(mCurrentRow.TCEXCHMARGINFILE_1) && File.Exists(mCurrentRow.TCEXCHMARGINFILE_1))
                        fs.FileName = mCurrentRow.TCEXCHMARGINFILE_1;
                    UploadControl mUploadContriol = new UploadControl();
                    // The full local path is kept in tcOriginalPath_1, while TCEXCHMARGINFILE_1 is
                    // replaced by whatever UploadFile returns for the bare file name.
                    mCurrentRow.tcOriginalPath_1 = fs.FileName;
                    mCurrentRow.TCEXCHMARGINFILE_1 = UploadFile(new FileInfo(fs.FileName), Path.GetFileName(fs.FileName), mUploadContriol, "btnPath1", "TCEXCHMARGINFILE_1");
                }
            }
            catch (Exception exp)
            {
                // Any failure, including from UploadFile, is logged with the method name and
                // clears the loading indicator instead of propagating.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Button Click of ctxtFileName
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ctxtFileName_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                // Handles the primary file slot. It picks a dialog filter per option, validates or
                // pairs files for some options, names the upload, and moves grid focus afterwards.
                ExchSpanMarginSC mCurrentRow = tblImportExchange.DataControl.SelectedItem as ExchSpanMarginSC;
                if (mCurrentRow == null)
                    return;

                Microsoft.Win32.OpenFileDialog fs = new Microsoft.Win32.OpenFileDialog();
                UploadControl mUploadContriol = new UploadControl();
                // Options not listed in this chain, and OPERATION values not matched by the
                // switches below, leave the dialog with its default filter.
                if (OptionName == "brImpindfile2331" || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2337" || OptionName == "brImpindfile2538" || 
                    OptionName == "brexpindfl2367" || OptionName == "brImpindfile2338" || OptionName == "brexpindfl2346" || OptionName == "brImportUtil2370" ||
                    OptionName == "brexpindfl2361" || OptionName == "brImpindfile2341" || OptionName == "brImpindfile2342" || OptionName == "brImpindfile2668" || OptionName == "brImpindfile2442"
                    || OptionName == "brAddonUtili1428" || OptionName == "brImpindfile2539" || OptionName == "brImpindfile2858")
                {
                    fs.Filter = "(*.*)|*.*";
                }
                else if (OptionName == "braddonpart21637")
                {
                    fs.Filter = ".Dat (*.Dat)|*.Dat";
                }
                else if (OptionName == "brImpindfile2333")
                {
                    // For brImpindfile2333, operation "B" expects .Dat files and "N" or "SX"
                    // expects .CSV files; each filter also offers all files.
                    switch (mCurrentRow.OPERATION)
                    {
                        case "B":
                            fs.Filter = ".Dat (*.Dat)|*.Dat|All files (*.*)|*.*";
                            break;
                        case "N":
                        case "SX":
                            fs.Filter = ".CSV (*.CSV)|*.CSV|All files (*.*)|*.*";
                            break;
                    }
                }
                else if (OptionName == "brImpindfile2866")
                {
                    fs.Filter = ".CSV (*.CSV)|*.CSV|All files (*.*)|*.*";
                }
                else if (OptionName == "brAddonUtili1401")
                {
                    fs.Filter = ".Dat (*.Dat)|*.Dat|All files (*.*)|*.*";
                }
                else if (OptionName == "braddonpart21786" || OptionName == "brImpindfile2945" || OptionName == "braddonpart22504")
                {
                    // For these three options, operations B, X, XC and M expect .Dat files, while
                    // N expects .Txt files.
                    switch (mCurrentRow.OPERATION)
                    {
                        case "B":
                        case "X":
                        case "XC":
                        case "M":
                            fs.Filter = ".Dat (*.Dat)|*.Dat|All files (*.*)|*.*";
                            break;
                        case "N":
                            fs.Filter = ".Txt (*.Txt)|*.Txt|All files (*.*)|*.*";
                            break;
                    }
                }

                // Only for NCDX Span Files
                if (OptionName == "brImportUtil2370" && mCurrentRow.EXCHCODE == "NCDX")
                    fs.Multiselect = true;
                else
                    fs.Multiselect = false;

                // As in the secondary slot, an existing stored path skips the dialog and is reused
                // as the dialog's FileName.
                if ((!string.IsNullOrWhiteSpace(mCurrentRow.TCEXCHMARGINFILE) && File.Exists(mCurrentRow.TCEXCHMARGINFILE)) || fs.ShowDialog() == true)
                {
                    if (!string.IsNullOrWhiteSpace(mCurrentRow.TCEXCHMARGINFILE) && File.Exists(mCurrentRow.TCEXCHMARGINFILE))
                        fs.FileName = mCurrentRow.TCEXCHMARGINFILE;

                    // The original path is recorded before any validation, so it stays set even if
                    // a later check returns early.
                    mCurrentRow.tcOriginalPath = fs.FileName;
                    // brAddonUtili1401 validates every line of the chosen file before uploading.
                    // Execution then continues into the general branch below, which builds a new
                    // GUID name and uploads again.
                    if (OptionName == "brAddonUtili1401")
                    {
                        IsLoading = true;
                        int lnCount = 0;
                        string lcErrorLine = string.Empty;
                        string lcErrorMsg = string.Empty;
                        Stream stream = fs.OpenFile();
                        StreamReader sr = new StreamReader(stream);
                        // Each pass first acts on the message left by the previous line: if one is
                        // set, it is shown and the method returns. Otherwise the next line is read
                        // and checked. The loop ends when the line just read is null, empty or
                        // whitespace. For "FX" operations nothing is read, so lcErrorLine stays
                        // empty and the loop stops after one pass.
                        do
                        {
                            if (!lcErrorMsg.Trim().Equals(string.Empty))
                            {
                                IsLoading = false;
                                MessageHelper.Show(lcErrorMsg + " Line No. " + lnCount + 1);
                                lnCount++;
                                return;
                            }
                            else
                            {
                                if (!mCurrentRow.OPERATION.Equals("FX"))
                                    lcErrorLine = ValidateFileCheck(sr.ReadLine(), out lcErrorMsg);
                            }
                        }
                        while (!string.IsNullOrWhiteSpace(lcErrorLine));
                        // The only increment of lnCount is followed by return, so lnCount is 0
                        // here whenever the loop finishes.
                        if (lnCount == 0)
                        {
                            // With EXCHCODE "AB", GROUPCODE "G1" and file "x.dat", the upload name
                            // is "AB_G1_ExchImp_" plus a new GUID plus ".dat", so repeated uploads
                            // never share a name.
                            mCurrentRow.NEWFILENAME = mCurrentRow.EXCHCODE + "_" + mCurrentRow.GROUPCODE +
                                     "_" + "ExchImp_" +
                                      Guid.NewGuid() + Path.GetExtension(fs.FileName);
                            lcSpanInterestOnFile = UploadFile(new FileInfo(fs.FileName), mCurrentRow.NEWFILENAME, mUploadContriol, "btnPath1", "TCEXCHMARGINFILE");
                            tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["ErrorFlag"];
                        }
                        lnCount = 0;
                        lcErrorLine = null;
                        lcErrorMsg = null;
                        stream = null;
                        sr = null;
                    }
                    // NCDX span imports with multi-select need exactly two files, and both paths
                    // must contain "BMS_RA" or "BMS_RPF".
                    if (OptionName == "brImportUtil2370" && mCurrentRow.EXCHCODE == "NCDX")
                    {
                        string[] SelectedFiles = fs.FileNames;
                        // One file or more than two files get the same message, and the file cell
                        // is cleared before returning.
                        if (SelectedFiles.Count() == 1)
                        {
                            MessageHelper.Show("Please Select Two File Only", "Message", grdImportExchange);
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["TCEXCHMARGINFILE"], string.Empty);
                            tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["ErrorFlag"];
                            return;
                        }
                        else if (SelectedFiles.Count() > 2)
                        {
                            MessageHelper.Show("Please Select Two File Only", "Message", grdImportExchange);
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["TCEXCHMARGINFILE"], string.Empty);
                            tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["ErrorFlag"];
                            return;
                        }
                        else if ((SelectedFiles[0].Contains("BMS_RA") || SelectedFiles[0].Contains("BMS_RPF"))
                            && (SelectedFiles[1].Contains("BMS_RA") || SelectedFiles[1].Contains("BMS_RPF")))
                        {
                            // The pair is ordered as RA name, then RPF name. If the paths are
                            // "d\BMS_RPF_1.csv" and "d\BMS_RA_1.csv", the first contains BMS_RPF,
                            // so the result is "BMS_RA_1.csv,BMS_RPF_1.csv". Contains is checked
                            // on the full path, including folders.
                            mCurrentRow.NEWFILENAME = (SelectedFiles[0].Contains("BMS_RPF") ? Path.GetFileName(SelectedFiles[1]) : Path.GetFileName(SelectedFiles[0])) + "," + (SelectedFiles[0].Contains("BMS_RPF") ? Path.GetFileName(SelectedFiles[0]) : Path.GetFileName(SelectedFiles[1]));

                            for (int i = 0; i < SelectedFiles.Count(); i++)
                            {
                                // Each file is uploaded under its full path string.
                                // lcSpanInterestOnFile ends up holding the result of the last
                                // upload only.
                                lcSpanInterestOnFile = UploadFile(new FileInfo(SelectedFiles[i]), Convert.ToString(SelectedFiles[i]), mUploadContriol, "btnPath1", "TCEXCHMARGINFILE");
                            }
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["TCEXCHMARGINFILE"], mCurrentRow.NEWFILENAME);
                            tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["ErrorFlag"];
                        }
                        else
                        {
                            MessageHelper.Show("File Format invalid or content not found in BMS_RA and BMS_RPF", "Message", grdImportExchange);
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["TCEXCHMARGINFILE"], string.Empty);
                            tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["ErrorFlag"];
                            return;
                        }
                    }
                    else
                    {
                        // brImportUtil2370 outside NCDX uploads under the chosen full path; every
                        // other option uses the EXCHCODE_GROUPCODE_ExchImp_ GUID name.
                        mCurrentRow.NEWFILENAME = OptionName == "brImportUtil2370" ? fs.FileName : (mCurrentRow.EXCHCODE + "_" + mCurrentRow.GROUPCODE +
                                         "_" + "ExchImp_" +
                                          Guid.NewGuid() + Path.GetExtension(fs.FileName));
                        lcSpanInterestOnFile = UploadFile(new FileInfo(fs.FileName), mCurrentRow.NEWFILENAME, mUploadContriol, "btnPath1", "TCEXCHMARGINFILE");
                        // After a single-file upload, focus moves to the extra margin column; the
                        // error and paired-file paths move it to ErrorFlag instead.
                        tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["TNEXTRAMARGIN"];
                    }

                    // The condition is true unless the option is brImportUtil2370 with an NCDX
                    // row. In that case NEWFILENAME is the comma pair, which must not be cut down
                    // to a file name.
                    if (OptionName != "brImportUtil2370" || (OptionName == "brImportUtil2370" && mCurrentRow.EXCHCODE != "NCDX"))
                        mCurrentRow.NEWFILENAME = Path.GetFileName(mCurrentRow.NEWFILENAME);
                }
                else
                {
                    // This branch runs only when no existing stored path was found and the dialog
                    // was cancelled.
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                    grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["TCEXCHMARGINFILE"], string.Empty);
                    tblImportExchange.DataControl.CurrentColumn = grdImportExchange.Columns["ErrorFlag"];
                    return;
                }
                mCurrentRow = null;
                fs = null;
                mUploadContriol = null;
            }
            catch (Exception exp)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// String Validate File Check
        /// </summary>
        /// <param name="ReadLine"></param>
        /// <param name="ErrorMsg"></param>
        /// <returns></returns>
        private string ValidateFileCheck(string ReadLine, out string ErrorMsg)
        {
            // ValidateFileCheck returns the line unchanged so the caller can detect end of input.
            // The message is built by appending to an empty string, so at most one message results
            // per line.
            ErrorMsg = string.Empty;
            if (ReadLine != null)
            {
                // A line with no pipe fails. A line whose first character is a pipe matches
                // neither test, because IndexOf returns 0, and passes with no message.
                if (ReadLine.IndexOf("|") < 0)
                {
                    ErrorMsg = ErrorMsg + "This is not a valid file";
                }
                if (ReadLine.IndexOf("|") > 0)
                {
                    string[] srecord = ReadLine.Split(new string[] { "|" }, StringSplitOptions.None);
                    // At least 23 fields are needed, that is 22 or more pipes. The tenth field
                    // (index 9) must hold a date.
                    if (srecord.Length < 23)
                    {
                        ErrorMsg = ErrorMsg + "File is not in correct format.File Length has to be 23";
                    }
                    else if (string.IsNullOrEmpty(srecord[9].Trim()))
                    {
                        ErrorMsg = ErrorMsg + "Date Cannot be left empty";
                    }
                    else if (Convert.ToDateTime(srecord[9].Trim()).ToString("dd/MM/yyyy") != dtTransaction.DateTime.ToString("dd/MM/yyyy"))
                    {
                        ErrorMsg = ErrorMsg + "file Date not match with Transaction date";
                    }
                }
            }
            else
            {
                // A null line means the reader reached the end of the stream, which happens at
                // once for an empty file.
                ErrorMsg = "No data Found in File";
            }
            return ReadLine;
        }

        /// <summary>
        /// Mouse Button Click Event of DateSearchClick
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DateSearchClick_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            // The displayed date text is parsed, and both grids are emptied before the range
            // check, so an out-of-range date leaves them blank.
            if (!string.IsNullOrWhiteSpace(dtTransaction.DisplayText))
            {
                DateTime dtTemp = DateTime.Parse(dtTransaction.DisplayText);
                grdImportExchange.ItemsSource = null;
                grdTabCloseout1.ItemsSource = null;
                // Start and end dates are inclusive bounds; a date equal to either one passes.
                if (dtTemp < Convert.ToDateTime(CurrentCompany.Startdate) || dtTemp > Convert.ToDateTime(CurrentCompany.Enddate))
                {
                    MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtTransaction);
                }
                else
                {
                    // A new service client is created on every search, and the completion handler
                    // for the matching call is subscribed on that fresh client.
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    // Each option group maps to one service call. Most import options use
                    // getImportExchangeTransdate; the close-out and delivery options use
                    // getCloseOutTranDate.
                    if (OptionName == "brImpindfile2331" || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866" ||
                         OptionName == "braddonpart21786" || OptionName == "brImpindfile2945" || OptionName == "bryearend644" || OptionName == "brexpindfl2346" ||
                         OptionName == "brAddonUtili1401" || OptionName == "brImportUtil2370" || OptionName == "brexpindfl2361" || OptionName == "brImpindfile2342" || OptionName == "brImpindfile2668" || OptionName == "braddonpart22504" || OptionName == "brImpindfile2858")
                    {
                        mClient.getImportExchangeTransdateCompleted += new EventHandler<FenraTo.SystemSupportProxy.getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
                        mClient.getImportExchangeTransdateAsync(dtTransaction.DateTime, OptionName);
                    }
                    else if (OptionName == "brexpindfl2367" || OptionName == "brImpindfile2735")
                    {
                        mClient.getCloseOutTranDateCompleted += new EventHandler<FenraTo.SystemSupportProxy.getCloseOutTranDateCompletedEventArgs>(mClient_getCloseOutTranDateCompleted);
                        mClient.getCloseOutTranDateAsync(dtTransaction.DateTime, OptionName);
                    }
                    else if (OptionName == "brexpindfl2884")
                    {
                        mClient.GetExchDetCompleted += new EventHandler<FenraTo.SystemSupportProxy.GetExchDetCompletedEventArgs>(mClient_GetExchDetCompleted);
                        mClient.GetExchDetAsync("brexpindfl2884");
                    }
                    else if (OptionName == "bryearend650")
                    {
                        // bryearend650 loads settlement details through a separate data client
                        // instead of mClient; the literal arguments are passed as they stand.
                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        objQuanevo.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                        objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "", false);
                    }
                    else if (OptionName == "braddonpart21637")
                    {
                        // braddonpart21637 replaces the client created above with another one
                        // before subscribing, then makes the same call as the first group.
                        mClient = null;
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.getImportExchangeTransdateCompleted += new EventHandler<FenraTo.SystemSupportProxy.getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
                        mClient.getImportExchangeTransdateAsync(dtTransaction.DateTime, OptionName);
                    }
                    // IsLoading is set for every in-range date, including an OptionName that
                    // matches no branch, where no call is started.
                    IsLoading = true;
                }
            }
        }

        /// <summary>
        /// String GetTitle
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            // Each known OptionName maps to one title stored in _Title. An unknown option leaves
            // _Title unchanged, so the previous value is returned.
            if (OptionName == "brImpindfile2331")
                _Title = "Import Exchange Obligation";
            else if (OptionName == "brImpindfile2332")
                _Title = "Import Exchange STT File";
            else if (OptionName == "brImpindfile2858")
                _Title = "Import Exchange Stamp File";
            else if (OptionName == "brexpindfl2367")
                _Title = "Close Out";
            else if (OptionName == "brImpindfile2735")
                _Title = "FO Delivery Settlement";
            else if (OptionName == "brImpindfile2337")
                _Title = "Import Illiquid Scrips";
            else if (OptionName == "brImpindfile2538")
                _Title = "Import Beneficiary Transaction";
            else if (OptionName == "brImpindfile2333")
                _Title = "Var Margin Details";
            else if (OptionName == "brImpindfile2866")
                _Title = "Lending Borrowing Var Margin";
            else if (OptionName == "brImpindfile2338")
                _Title = "NAV Details";
            else if (OptionName == "brImpindfile2442")
                _Title = "Exposure Margin";
            else if (OptionName == "braddonpart21786")
                _Title = "Product Code Generation";
            else if (OptionName == "brImpindfile2945")
                _Title = "Update CP Code";
            else if (OptionName == "braddonpart22504")
                _Title = "SIP Code Updation";
            else if (OptionName == "bryearend644")
                _Title = "Import Of Transactions For Previous Year";
            else if (OptionName == "brexpindfl2346")
                _Title = "Demat Transaction Export";
            else if (OptionName == "brAddonUtili1401")
                _Title = "Order Time Update";
            else if (OptionName == "brImpindfile2668")
                _Title = "Commodity Position Conversion";
            else if (OptionName == "brexpindfl2361")
                _Title = "Mutual Trade Confirmation";
            else if (OptionName == "brImportUtil2370")
                _Title = "Import Span FTP";
            else if (OptionName == "brImpindfile2341")
                _Title = "Settlement Master Import";
            else if (OptionName == "braddonpart21637")
                _Title = "Terminal # Updation";
            else if (OptionName == "brImpindfile2342")
                _Title = "Order File Import";
            else if (OptionName == "bryearend650")
                _Title = "Export / Import of Margin Details";
            else if (OptionName == "brAddonUtili1428")
                _Title = "CALTATRA Contract Specification";
            else if (OptionName == "brImpindfile2539")
                _Title = "Import Pool Transaction";
            else if (OptionName == "brexpindfl2884")
                _Title = "Pledge Setup";
            return _Title;
        }
    }
}
