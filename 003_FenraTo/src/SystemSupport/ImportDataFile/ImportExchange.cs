/*
 * Handles the completions of asynchronous service calls for a grid-based import and export screen,
 * and the pledge search and pledge-result views on it. Most handlers follow the same path: detach
 * from the event, clear IsLoading, check the error and unpack the result into a list of
 * ListContainer through DeCompressor, then rebuild the shared _ExchSpanMar list and bind it to
 * grdImportExchange. OptionName decides which containers are read and how rows are built. Pledge
 * lookups go through the shared search dialog, where Flagserach and rowhandle are set before the
 * lookup result comes back. The pledge-setup handler saves the returned zip and can run an
 * external encryption step, and GenAutoPledgeTab builds one result tab per pledge list.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Printing;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.XtraPrinting.Native;
using FenraTo;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using Model;
using System.IO;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : BaseControl
    {
        /// <summary>
        /// Turns the getExchangemaster rows in container 0 into ExchSpanMarginSC rows. OptionName
        /// chooses which rows are kept, which fields are copied and which extra containers are
        /// read.
        /// </summary>
        void mClient_GetExchDetCompleted(object sender, GetExchDetCompletedEventArgs e)
        {
            try
            {
                // Detaching first means each subscription handles only one completion, so
                // re-subscribing before the next request does not cause duplicate calls.
                mClient.GetExchDetCompleted -= mClient_GetExchDetCompleted;
                IsLoading = false;
                List<ListContainer> loContainer = null;
                // Both checks must pass: ErrorHandle accepts e.Error, then Execute unpacks
                // e.Result into loContainer. If either returns false, nothing below runs and the
                // grid keeps its current source.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loContainer, true, "", ""))
                {
                    var lsList = DeCompressor.Execute<List<getExchangemaster>>(loContainer[0].ListItem, "");
                    // A new list is created on each completion, so rows from an earlier request
                    // are dropped.
                    _ExchSpanMar = new List<ExchSpanMarginSC>();
                    // For these two options only sample files from container 2 are read.
                    // _ExchSpanMar stays empty and the grid binding further down is skipped for
                    // them.
                    if (OptionName == "brImpindfile2538" || OptionName == "brImpindfile2539")
                    {
                        loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(loContainer[2].ListItem, "");
                    }
                    else if (OptionName == "brImpindfile2341" || OptionName == "braddonpart22504")
                    {
                        // This option also reads book types from container 1 and sample files from
                        // container 2. The other option in this branch uses container 0 only.
                        if (OptionName == "brImpindfile2341")
                        {
                            _loBooktype = DeCompressor.Execute<List<Booktype>>(loContainer[1].ListItem, "");
                            loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(loContainer[2].ListItem, "");
                            // Keeps segment "C" rows whose OPERATION is N or B. For example, a row
                            // with "C"/"N" is kept and a row with "C"/"XC" is dropped.
                            var ldsList = lsList.AsEnumerable().Where(r => r.CSEGMENTPERMITTED == "C" && (r.OPERATION == "N" || r.OPERATION == "B"));
                            foreach (var drExchange in ldsList)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION
                                });
                            }
                            // Segment "D" rows with OPERATION XC or FX are added after the cash
                            // rows, so the grid shows the cash rows first.
                            var ldsListDrv = lsList.AsEnumerable().Where(r => r.CSEGMENTPERMITTED == "D" && (r.OPERATION == "XC" || r.OPERATION == "FX"));
                            foreach (var drExchange in ldsListDrv)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION
                                });
                            }
                            // The GROUPNAME lookup lists only book types whose Code is "NSEC".
                            // BookType is both the shown text and the stored value.
                            var CashTypes = _loBooktype.AsEnumerable().Where(r => r.Code == "NSEC");
                            _BookCode = new LookUpEditSettings();
                            _BookCode.AutoComplete = true;
                            _BookCode.PopupWidth = 300;
                            _BookCode.DisplayMember = "BookType";
                            _BookCode.ValueMember = "BookType";
                            _BookCode.ItemsSource = CashTypes;
                            // The column's edit settings are replaced with a new lookup on every
                            // completion.
                            this.grdImportExchange.Columns["GROUPNAME"].EditSettings = _BookCode;
                        }
                        else
                        {
                            var ldsList = lsList.AsEnumerable().Where(r => r.CSEGMENTPERMITTED == "C" && (r.OPERATION == "N" || r.OPERATION == "B"));
                            foreach (var drExchange in ldsList)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION
                                });
                            }
                        }
                    }
                    else if (OptionName == "brAddonUtili1428")
                    {
                        // The identity Select keeps every row, unfiltered.
                        var ldsList = lsList.AsEnumerable().Select(r => r);
                        foreach (var drExchange in ldsList)
                        {
                            _ExchSpanMar.Add(new ExchSpanMarginSC
                            {
                                EXCHCODE = drExchange.CODE,
                                OPERATION = drExchange.OPERATION
                            });
                        }
                    }
                    else if (OptionName == "brImpindfile2338" || OptionName == "brImpindfile2337" || OptionName == "brImpindfile2442" || OptionName == "brexpindfl2884")
                    {
                        // In this group, three options copy FileDirectry into TCEXCHMARGINFILE;
                        // brexpindfl2884 copies pledge fields instead.
                        if (OptionName == "brImpindfile2337")
                        {
                            var ldsList = lsList.AsEnumerable().Where(r => r.CSEGMENTPERMITTED == "C" && (r.OPERATION == "B" || r.OPERATION == "N"));
                            foreach (var drExchange in ldsList)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION,
                                    TCEXCHMARGINFILE = drExchange.FileDirectry
                                });
                            }
                        }
                        else if (OptionName == "brexpindfl2884")
                        {
                            // Every row is taken. DEXCUTIONDT comes from the dtTransaction editor
                            // at the moment this handler runs, and NCDSLPOCKENBL is 1 on every
                            // row. TCEXCHMARGINFILE is not set here, so the file loop below stores
                            // "" on each of these rows.
                            var ldsList = lsList.AsEnumerable().Select(r => r);
                            foreach (var drExchange in ldsList)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION,
                                    COOWNCODE = drExchange.COOWNCODE,
                                    FIBSACCT = drExchange.FIBSACCT,
                                    CSCRIPCODE = drExchange.CSCRIPCODE,
                                    CSCRIPNAME = drExchange.CSCRIPNAME,
                                    NENTIRESERIES = drExchange.NENTIRESERIES,
                                    NNSDLEDPM = drExchange.NNSDLEDPM,
                                    DEXCUTIONDT = dtTransaction.DateTime,
                                    CORDERBY = drExchange.CORDERBY,
                                    NREASONCODE = drExchange.NREASONCODE,
                                    NDIRECTCDSLNSDL = drExchange.NDIRECTCDSLNSDL,
                                    NCDSLPOCKENBL = 1
                                });
                            }
                        }
                        else if (OptionName == "brImpindfile2442")
                        {
                            // Keeps every segment "D" row, whatever its OPERATION.
                            var ldsList = lsList.AsEnumerable().Where(r => r.CSEGMENTPERMITTED == "D");
                            foreach (var drExchange in ldsList)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION,
                                    TCEXCHMARGINFILE = drExchange.FileDirectry
                                });
                            }
                        }
                        else
                        {
                            // The remaining option in this group, brImpindfile2338, takes every
                            // row unfiltered.
                            foreach (var drExchange in lsList)
                            {
                                _ExchSpanMar.Add(new ExchSpanMarginSC
                                {
                                    EXCHCODE = drExchange.CODE,
                                    OPERATION = drExchange.OPERATION,
                                    TCEXCHMARGINFILE = drExchange.FileDirectry
                                });
                            }
                        }
                    }
                    else
                    {
                        // Options not matched above get one row per exchange, carrying only
                        // EXCHCODE.
                        foreach (var drExchange in lsList)
                        {

                            _ExchSpanMar.Add(new ExchSpanMarginSC
                            {
                                EXCHCODE = drExchange.CODE

                            });
                        }
                    }
                    // Binding is skipped for the two sample-file options, which never filled
                    // _ExchSpanMar.
                    if (OptionName != "brImpindfile2538" && OptionName != "brImpindfile2539")
                    {
                        grdImportExchange.RefreshData();
                        grdImportExchange.ItemsSource = _ExchSpanMar;
                        // Each row whose stored path exists on disk is ticked and made the
                        // selected and current row. The file button handler is then called with
                        // null sender and arguments, once per such row. A blank path, or a path to
                        // a missing file, is replaced with "", so no row keeps a path that could
                        // not be opened.
                        foreach (var ps in _ExchSpanMar)
                        {
                            if (!string.IsNullOrWhiteSpace(ps.TCEXCHMARGINFILE) && File.Exists(ps.TCEXCHMARGINFILE))
                            {
                                ps.Nselect = true;
                                grdImportExchange.SelectedItem = ps;
                                grdImportExchange.CurrentItem = ps;
                                ctxtFileName_DefaultButtonClick(null, null);
                            }
                            else
                                ps.TCEXCHMARGINFILE = ""; 
                        }
                        // Focus moves to the grid only after every row has been processed.
                        grdImportExchange.Focus();
                    }
                }
            }

            catch (Exception ex)
            {
                // On failure the loading flag is cleared and the error is logged with this
                // method's name. Rows bound before the exception stay in the grid.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Replaces _ExchSpanMar with the ExchSpanMarginSC rows the server returns for the pool
        /// import. The grid is rebound only when at least one row came back; a null or empty result
        /// leaves the old rows on screen.
        /// </summary>
        void mClient_ImportPoolTransctionCompleted(object sender, ImportPoolTransctionCompletedEventArgs e)
        {
            try
            {
                mClient.ImportPoolTransctionCompleted -= mClient_ImportPoolTransctionCompleted;
                IsLoading = false;
                List<ListContainer> loContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loContainer, true, "", ""))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(loContainer[0].ListItem, "");
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        grdImportExchange.RefreshData();
                        grdImportExchange.ItemsSource = _ExchSpanMar;
                        // Making the first column current puts keyboard entry at the start of the
                        // row.
                        grdImportExchange.CurrentColumn = grdImportExchange.Columns[0];
                        grdImportExchange.Focus();
                    }
                }

                // The timer is stopped whether or not the result passed the checks, because this
                // line sits outside the if. The catch block stops it too.
                myTimer.StopTimer();
            }
            catch (Exception ex)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the pool import handler, for the ImportBenTransction call. Only the event
        /// type and the unsubscribed handler differ.
        /// </summary>
        void mClient_ImportBenTransctionCompleted(object sender, ImportBenTransctionCompletedEventArgs e)
        {
            try
            {
                mClient.ImportBenTransctionCompleted -= mClient_ImportBenTransctionCompleted;
                IsLoading = false;
                List<ListContainer> loContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loContainer, true, "", ""))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(loContainer[0].ListItem, "");
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        grdImportExchange.RefreshData();
                        grdImportExchange.ItemsSource = _ExchSpanMar;
                        grdImportExchange.CurrentColumn = grdImportExchange.Columns[0];
                        grdImportExchange.Focus();
                    }
                }

                myTimer.StopTimer();
            }
            catch (Exception ex)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The header checkbox sets Nselect on every row of _ExchSpanMar. A row is ticked only when
        /// the new value is true and the grid has a source; any other case clears every row.
        /// </summary>
        private void chkSelect_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue && grdImportExchange.ItemsSource != null)
            {
                foreach (var drExchange in _ExchSpanMar)
                {                        
                    drExchange.Nselect = true;
                }
            }
            else
            {
                foreach (var drExchange in _ExchSpanMar)
                {
                    drExchange.Nselect = false;
                }
            }
            // Setting ItemsSource to null and then back rebinds the same list, so the grid shows
            // the changed Nselect values.
            grdImportExchange.ItemsSource = null;
            grdImportExchange.ItemsSource = _ExchSpanMar;
        }
        #region Pledge
        /// <summary>
        /// Reads the pledgee list from container 6. The UserState tag decides what happens next:
        /// "DpSearch" fills the search dialog, and "DpLost" writes into the grid row at rowhandle.
        /// </summary>
        private void loData_GetmasterCompleted(object sender, GetmasterCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loData.GetmasterCompleted -= loData_GetmasterCompleted;
                List<ListContainer> loContainer = null;
                // The loading panel is hidden before the result is checked, so it also goes away
                // on error.
                search.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out loContainer, true, "", ""))
                {
                    _PledgeeDetails = DeCompressor.Execute<List<PledgeeDetails>>(loContainer[6].ListItem, "");
                    // The tags are compared as object references, so UserState must be the same
                    // string instance. A literal passed from this assembly matches because
                    // literals are interned.
                    if (e.UserState == (object)"DpSearch")
                    {
                        if (_PledgeeDetails != null && _PledgeeDetails.Count > 0)
                        {
                            search.ItemsSource = _PledgeeDetails.AsEnumerable().ToList();

                        }
                        else
                        {
                            // The empty or null list is still assigned, so the dialog shows no old
                            // rows before the message appears.
                            search.ItemsSource = _PledgeeDetails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }
                    else if (e.UserState == (object)"DpLost")
                    {
                        if (_PledgeeDetails != null && _PledgeeDetails.Count > 0)
                        {
                            // For brexpindfl2884, the row picked in the search grid is used and
                            // the first pledgee is the fallback. Other options always take the
                            // first pledgee. rowhandle must already point at the row being edited.
                            if (OptionName == "brexpindfl2884")
                            {
                                var vlselected = search.GridControl.SelectedItem as PledgeeDetails;
                                if (vlselected != null)
                                {
                                    grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["FIBSACCT"], vlselected.CPLEDGEENAME);
                                    grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["CDEPOSITORY"], vlselected.CDPCODE);
                                }
                                else
                                {
                                    grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["FIBSACCT"], _PledgeeDetails.AsEnumerable().FirstOrDefault().CPLEDGEENAME);
                                    grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["CDEPOSITORY"], _PledgeeDetails.AsEnumerable().FirstOrDefault().CDPCODE);
                                }
                            }
                            else
                            {
                                grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["FIBSACCT"], _PledgeeDetails.AsEnumerable().FirstOrDefault().CPLEDGEENAME);
                                grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["CDEPOSITORY"], _PledgeeDetails.AsEnumerable().FirstOrDefault().CDPCODE);
                            }
                            // After a match, the cursor moves to the FIBSACCT cell of the same
                            // row.
                            grdImportExchange.CurrentColumn = grdImportExchange.Columns["FIBSACCT"];
                            tblImportExchange.FocusedRowHandle = rowhandle;
                            grdImportExchange.Focus();
                        }
                        else
                        {
                            // When the DP ID is not found, three cells are blanked with a single
                            // space and the cursor goes back to COOWNCODE for re-entry.
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["COOWNCODE"], " ");
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["FIBSACCT"], " ");
                            grdImportExchange.SetCellValue(rowhandle, grdImportExchange.Columns["CDEPOSITORY"], " ");
                            grdImportExchange.CurrentColumn = grdImportExchange.Columns["COOWNCODE"];
                            tblImportExchange.FocusedRowHandle = rowhandle;
                            MessageHelper.Show("DP ID not found", "No Data", grdImportExchange);
                            return;
                        }
                    }
                }
            }
            catch (Exception)
            { }
        }

        /// <summary>
        /// Flagserach becomes 1 for brexpindfl2367 and 3 for the two other options. Any other
        /// option keeps whatever value it had. The search columns are generated after that, and the
        /// dialog is shown.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (OptionName == "brexpindfl2367")
                Flagserach = 1;
            else if (OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
            {
                Flagserach = 3;
            }

            // Each click adds another RadioButtonChecked subscription; search_Closed removes one.
            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            // The active cell's editor is opened before the modal search dialog is shown.
            grdImportExchange.View.ShowEditor();
            search.ShowDialog();
        }

        private void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            // The scrip-code search uses flag 2 and does not open a cell editor.
            Flagserach = 2;
            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// SearchDone is removed and then added again, so exactly one subscription remains however
        /// many existed before. RadioButtonChecked is removed once. The search source is reset to
        /// an empty string.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.SearchDone += search_SearchDone;
            search.ItemsSource = string.Empty;
        }
        #endregion Pledge

        /// <summary>
        /// Handles the pledge setup result, a list of zip entries. Entry 0 is the downloadable
        /// file, entry 1 holds the compressed row containers, and entry 2, when present, holds the
        /// pledge lists. At least two entries are needed to go further.
        /// </summary>
        void mClient_getPledgeSetupCompleted(object sender, getPledgeSetupCompletedEventArgs e)
        {

            List<ListContainer> loContainer = new List<ListContainer>();
            List<clsZipFile> loReportContainer = new List<clsZipFile>();
            // Result is read only when Error is null. Otherwise loReportContainer stays empty and
            // the Count > 1 check stops processing.
            if (e.Error == null)
                loReportContainer = e.Result;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && loReportContainer != null && loReportContainer.Count > 1 && DeCompressor.Execute(loReportContainer[1], out loContainer, true, "", ""))
            {
                if (!string.IsNullOrWhiteSpace(e.WarningMsg))
                    MessageHelper.Show(e.WarningMsg);
                // A zip name containing "No Data Found" skips encryption and saving, but the grid
                // and tab refresh below still runs.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    // With the "Encrypted" tag, the zip is written out and the executable in the
                    // system directory is run once for each file in the matching folder. That
                    // folder is the zip path with ".zip" replaced by a backslash; for example,
                    // C:\x\a.zip gives C:\x\a\. Each run is waited on for up to 60000 ms.
                    if (Convert.ToString(e.UserState) == "Encrypted")
                    {
                        var path = PrintFactory.WriteTextFile(e.Result[0].ZipStream, e.Result[0].ZipName, true);
                        if (File.Exists(Environment.SystemDirectory + @"\Encrypt.exe"))
                        {
                            var files = Directory.GetFiles((path.Replace(".zip", @"\")) ?? "");
                            foreach (var filePath in files)
                            {
                                Process loProcess;
                                ProcessStartInfo loInfo = new ProcessStartInfo(Environment.SystemDirectory + @"\Encrypt.exe");
                                var lcCommand = "\"" + filePath + "\"";
                                loInfo.Arguments = lcCommand;
                                loProcess = Process.Start(loInfo);
                                loProcess.EnableRaisingEvents = true;
                                loProcess.WaitForExit(60000);
                                loProcess.Exited += (ls, le) =>
                                {
                                };
                            }

                            // After the runs, the folder of the first file is reported and opened.
                            // Nothing is shown when the folder held no files.
                            if (files != null && files.Length > 0)
                            {
                                MessageHelper.Show("Encrypted file save on this folder " + Path.GetDirectoryName(files[0]));
                                Process.Start(Path.GetDirectoryName(files[0]) ?? "");
                            }
                        }

                        else
                        {
                            MessageHelper.Show("Encrypt exe does not exist in System32 folder");
                        }

                    }

                    // The save prompt appears whether or not the encryption step ran.
                    ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                    if (loRes == ErrorWindow.Result.Yes)
                    {
                        var loSave = new SaveFileDialog();
                        loSave.DefaultExt = "*.zip";
                        loSave.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        loSave.DefaultFileName = e.Result[0].ZipName;
                        loSave.FilterIndex = 1;
                        if (loSave.ShowDialog() == true)
                        {
                            // The zip bytes are written raw to the stream chosen in the dialog.
                            // Close also closes that stream.
                            var loFile = new BinaryWriter(loSave.OpenFile());
                            loFile.Write(e.Result[0].ZipStream);
                            loFile.Close();
                            var loInfo = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OK);
                            if (loInfo == ErrorWindow.Result.No)
                                DeCompressor.UnZipFileOpen(loSave.FileName);

                            grdImportExchange.Focus();
                        }
                    }
                }
                // With a third entry present, the grid is rebound from entry 1, decoded again.
                // cbMethodType then picks the tabs: "Pledge" builds one from list 0, "Un-Pledge"
                // builds one from list 1, and "Both" builds two.
                if (loReportContainer.Count > 2 && loReportContainer[2] != null)
                {
                    List<ListContainer> GetExchReport = new List<ListContainer>();
                    DeCompressor.Execute(loReportContainer[1], out GetExchReport, true);
                    grdImportExchange.ItemsSource = DeCompressor.Execute<List<ExchSpanMarginSC>>(GetExchReport[0].ListItem);

                    List<ListContainer> GetPledgeReport = new List<ListContainer>();
                    DeCompressor.Execute(loReportContainer[2], out GetPledgeReport, true);
                    if (cbMethodType.Text == "Both" || cbMethodType.Text == "Pledge")
                        GenAutoPledgeTab(DeCompressor.Execute<List<PoaMarginPledgeRequestSC>>(GetPledgeReport[0].ListItem), "Current Pledge Details");
                    if (cbMethodType.Text == "Both" || cbMethodType.Text == "Un-Pledge")
                        GenAutoPledgeTab(DeCompressor.Execute<List<PoaMarginPledgeRequestSC>>(GetPledgeReport[1].ListItem), "Current UnPledge Details");
                }
            }

            // Stopped on every path through this method, including a failed call.
            myTimer.StopTimer();
        }

        /// <summary>
        /// Builds a new tab with its own grid and table view on every call and adds it to tabDemat.
        /// A tab with the same heading from an earlier run is removed first. The shared fields
        /// dxTab, grid1 and dgv1 end up pointing at the newest tab.
        /// </summary>
        private void GenAutoPledgeTab(List<PoaMarginPledgeRequestSC> loPoaMarginPledgeRequestSC, string Heading)
        {
            // ToList takes a copy of the matching tabs first, so removing them does not change the
            // collection while it is being enumerated.
            foreach (var loOldTab in tabDemat.Items.OfType<DXTabItem>().Where(x => Equals(x.Header, Heading)).ToList())
                tabDemat.Items.Remove(loOldTab);
            dxTab = new DXTabItem { Header = Heading };
            grid1 = new GridControl { HorizontalAlignment = HorizontalAlignment.Stretch, VerticalAlignment = VerticalAlignment.Stretch };
            // The view shows total summaries and hides the group panel.
            dgv1 = new EvraNex() { ShowTotalSummary = true, ShowGroupPanel = false };
            grid1.View = dgv1;
            // Columns are generated for this heading before the rows are bound.
            DematGridColumnGenerator(grid1, Heading);
            grid1.ItemsSource = loPoaMarginPledgeRequestSC;
            dxTab.Content = grid1;
            tabDemat.Items.Add(dxTab);
        }
    }
}
