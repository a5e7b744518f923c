/*
 * Drives the editing side of the basket breakup grid and the handling of replies from the add-on
 * service. The select-all box and the pick-LTD box change every row in the grid's list, then
 * rebind it. The file buttons ask for a file for the current row and upload it through UploadFile,
 * storing the returned name in lcSpanInterestOnFile. The ShowingEditor and CellValueChanged
 * handlers switch column-wide AllowEditing flags by the row's Nselect, OptionName and exchange
 * code. Each AddonProxy completion handler first unhooks itself and clears IsLoading. It then
 * unpacks the reply with DeCompressor into a grid, a tab or a saved zip, and stops myTimer.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupport.TransactionUpload;
using Microsoft.Win32;
using Model;

namespace FenraTo.GeneralUtilities
{
    /// <summary>
    ///     Interaction logic for BasketBreakup.xaml
    /// </summary>
    public partial class BasketBreakup : BaseControl
    {
        /// <summary>
        /// Ticking the box marks every row in _ExchSpanMar as selected, but only while the grid has
        /// a source. Unticking, or ticking with no source bound, clears Nselect and ErrorFlag on
        /// every row instead. The cast assumes NewValue is a bool.
        /// </summary>
        private void nchkSelectAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue && grdBasketBreakup.ItemsSource != null)
            {
                foreach (var objScrip1 in _ExchSpanMar)
                {
                    var objScrip = objScrip1;
                    objScrip.Nselect = true;
                }
            }
            else
            {
                foreach (var objScrip1 in _ExchSpanMar)
                {
                    var objScrip = objScrip1;
                    objScrip.Nselect = false;
                    objScrip.ErrorFlag = string.Empty;
                }
            }

            // Setting the source to null and then back to the same list makes the grid re-read the
            // changed rows. Assigning the same reference alone may not be seen as a change.
            grdBasketBreakup.ItemsSource = null;
            grdBasketBreakup.ItemsSource = _ExchSpanMar;
        }

        /// <summary>
        /// Copies selAllGlobalOut into BVOLATILITYFILE on every row, rebinds, and then locks the
        /// market date column. The direct cast needs the grid source to be a
        /// List&lt;ExchSpanMarginSC&gt;; any other source type throws.
        /// </summary>
        private void chkPickLTD_checked(object sender, System.Windows.RoutedEventArgs e)
        {
            var listExchSpan = new List<ExchSpanMarginSC>();
            if (grdBasketBreakup.ItemsSource != null)
            {
                listExchSpan = (List<ExchSpanMarginSC>)grdBasketBreakup.ItemsSource;
                listExchSpan.ForEach(x => x.BVOLATILITYFILE = selAllGlobalOut);
                grdBasketBreakup.ItemsSource = null;
                grdBasketBreakup.ItemsSource = listExchSpan;
                gcMarketDate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            listExchSpan = null;
        }

        /// <summary>
        /// Works on the grid's selected row, but writes the upload result into the focused row's
        /// TCEXCHMARGINFILE cell, so the two are expected to match. Exceptions are only logged, so
        /// a failed upload leaves the cell unchanged.
        /// </summary>
        private void ctxtPercFileName_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                var objchkTrades = vwBasketBreakupPos.DataControl.SelectedItem as ExchSpanMarginSC;
                if (objchkTrades == null) return;
                var dlg = new Microsoft.Win32.OpenFileDialog();
                var objUpload = new UploadControl();
                dlg.Multiselect = false;
                // Offers .Dat files first, with an All files fallback.
                dlg.Filter = ".Dat (*.Dat)|*.Dat|All files (*.*)|*.*";
                if (dlg.ShowDialog() == true)
                {
                    // The stored name is the exchange code, the text ExchImp, then the picked
                    // file's extension. For example, EXCHCODE "NSE" with "c:\x\span.dat" gives
                    // "NSEExchImp.dat".
                    objchkTrades.NEWFILENAME = objchkTrades.EXCHCODE + "ExchImp" + Path.GetExtension(dlg.FileName);
                    objchkTrades.tcOriginalPath = dlg.FileName;

                    // For brImpindfile2406, the upload uses the full picked path as the target
                    // name rather than the generated NEWFILENAME. Every other option uses
                    // NEWFILENAME.
                    if (OptionName == "brImpindfile2406")
                    {
                        lcSpanInterestOnFile = UploadFile(new FileInfo(dlg.FileName), dlg.FileName, objUpload,
                            "btnPath1");
                    }
                    else
                        lcSpanInterestOnFile = UploadFile(new FileInfo(dlg.FileName), objchkTrades.NEWFILENAME, objUpload,
                        "btnPath1");
                    grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, grdBasketBreakup.Columns["TCEXCHMARGINFILE"], lcSpanInterestOnFile);
                    // Moves the cursor to the extra margin column, so entry continues there after
                    // the file is chosen.
                    vwBasketBreakupPos.DataControl.CurrentColumn = grdBasketBreakup.Columns["TNEXTRAMARGIN"];
                }
                else
                {
                    // Cancelling the dialog blanks the focused row's margin file cell, so no stale
                    // name stays in it.
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                    grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, grdBasketBreakup.Columns["TCEXCHMARGINFILE"], string.Empty);
                    return;
                }

                dlg = null;
                objUpload = null;
                objchkTrades = null;
            }
            catch (Exception objex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(objex.Message, objex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs before an editor opens. Because AllowEditing is set on whole columns, recomputing
        /// it here for the row being edited makes the locks act per row. A selected row keeps its
        /// identification, date, basket and delivery columns read-only, while market date and
        /// result stay editable.
        /// </summary>
        private void vwBasketBreakupPos_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Column == null) return;
            var obj = e.Row as ExchSpanMarginSC;
            if (obj == null) return;
            if (obj.Nselect)
            {
                gcFilePercSelection.AllowEditing = gcFileSelectionBasket.AllowEditing =
                    gcClientCode.AllowEditing = gcClientName.AllowEditing = gcdtOpening.AllowEditing =
                        gcdtCloseOut.AllowEditing = gcPickLTD.AllowEditing = gcDeliveryFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                gcMarketDate.AllowEditing = gcResult.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // Under brImpindfile2407 an NCDX row also has every SSO3 file column and the
                // delivery column locked. Other exchanges get the SSO3 columns opened. For other
                // options the SSO3 columns keep whatever state the last row left.
                if (OptionName == "brImpindfile2407" && obj.EXCHCODE == "NCDX")
                {
                    gcSSO3FileName.AllowEditing = gcDeliveryFileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else
                    if (OptionName == "brImpindfile2407")
                {
                    gcSSO3FileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            else
            {
                // An unselected row unlocks every column handled here, so the row can be set up
                // before it is selected.
                gcFilePercSelection.AllowEditing = gcFileSelectionBasket.AllowEditing =
                    gcClientCode.AllowEditing = gcClientName.AllowEditing = gcdtOpening.AllowEditing =
                        gcdtCloseOut.AllowEditing = gcPickLTD.AllowEditing = gcDeliveryFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                gcSSO3FileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                gcMarketDate.AllowEditing = gcResult.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            obj = null;
        }



        /// <summary>
        /// Repeats the locking of ShowingEditor after any cell edit, including a change to the
        /// Nselect cell itself. Unlike ShowingEditor, it does not touch gcDeliveryFileName in the
        /// selected and unselected lists.
        /// </summary>
        private void vwBasketBreakupPos_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == null) return;
            var obj = e.Row as ExchSpanMarginSC;
            if (obj == null) return;
            if (obj.Nselect)
            {
                gcFilePercSelection.AllowEditing = gcFileSelectionBasket.AllowEditing =
                    gcClientCode.AllowEditing = gcClientName.AllowEditing = gcdtOpening.AllowEditing =
                        gcdtCloseOut.AllowEditing = gcPickLTD.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                gcMarketDate.AllowEditing = gcResult.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // For brImpindfile2407, jumps the cursor to the column the user must fill next.
                // NCDX rows go to CCERTIFICATESUB, because their SSO3 columns are locked; other
                // exchanges go to TCEXCHMARGINFILE.
                if (OptionName == "brImpindfile2407" && obj.EXCHCODE == "NCDX")
                {
                    gcSSO3FileName.AllowEditing = gcDeliveryFileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    vwBasketBreakupPos.DataControl.CurrentColumn = grdBasketBreakup.Columns["CCERTIFICATESUB"];
                }
                else
                    if (OptionName == "brImpindfile2407")
                {
                    gcSSO3FileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    vwBasketBreakupPos.DataControl.CurrentColumn = grdBasketBreakup.Columns["TCEXCHMARGINFILE"];
                }

                // FindSampleFiles runs only for these three options, and only after an edit on a
                // selected row.
                if (OptionName == "brImpindfile2406" || OptionName == "brImpindfile2407" || OptionName == "brImpindfile2424")
                {
                    FindSampleFiles();
                }
            }
            else
            {
                gcFilePercSelection.AllowEditing = gcFileSelectionBasket.AllowEditing =
                    gcClientCode.AllowEditing = gcClientName.AllowEditing = gcdtOpening.AllowEditing =
                        gcdtCloseOut.AllowEditing = gcPickLTD.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                gcSSO3FileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                gcMarketDate.AllowEditing = gcResult.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            obj = null;
        }

        /// <summary>
        /// Picks a file for the selected row and uploads it. The upload name is kept only in
        /// lcSpanInterestOnFile, and no grid cell is written on success.
        /// </summary>
        private void ctxtFileName_DefaultButtonClick(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                var objchkTrades = vwBasketBreakupPos.DataControl.SelectedItem as ExchSpanMarginSC;
                if (objchkTrades == null) return;
                var dlg = new Microsoft.Win32.OpenFileDialog();

                // brImpindfile2424 accepts only CSV files; every other option accepts any file.
                if (OptionName == "brImpindfile2424")
                {
                    dlg.Filter = "CSV files (*.csv)|*.csv";
                }
                else
                {
                    dlg.Filter = "All files (*.*)|*.*";
                }
                var objUpload = new UploadControl();
                dlg.Multiselect = false;
                // If the row's NEWFILENAME already names an existing file, the || short-circuits
                // and the dialog never opens. File.Exists resolves a relative name against the
                // current directory.
                if ((!string.IsNullOrWhiteSpace(objchkTrades.NEWFILENAME) && File.Exists(objchkTrades.NEWFILENAME)) || (dlg.ShowDialog() == true))
                {
                    // Reuses the existing file as the picked file, so the original path and the
                    // upload below use it.
                    if (!string.IsNullOrWhiteSpace(objchkTrades.NEWFILENAME) && File.Exists(objchkTrades.NEWFILENAME)) dlg.FileName = objchkTrades.NEWFILENAME;
                    objchkTrades.tcOriginalPath = dlg.FileName;
                    // NEWFILENAME is rebuilt from the exchange code and the extension after
                    // tcOriginalPath is recorded. For example, "CSVFILE.csv" on exchange "BSE"
                    // becomes "BSEExchImp.csv".
                    objchkTrades.NEWFILENAME = objchkTrades.EXCHCODE + "ExchImp" + Path.GetExtension(dlg.FileName);
                    lcSpanInterestOnFile = UploadFile(new FileInfo(dlg.FileName), objchkTrades.NEWFILENAME, objUpload,
                        "btnPath1");
                    vwBasketBreakupPos.DataControl.CurrentColumn = grdBasketBreakup.Columns["TNEXTRAMARGIN"];
                }
                else
                {
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                    grdBasketBreakup.SetCellValue(grdBasketBreakup.View.FocusedRowHandle, grdBasketBreakup.Columns["TCEXCHMARGINFILE"], string.Empty);

                    return;
                }
                dlg = null;
                objUpload = null;
                objchkTrades = null;
            }
            catch (Exception objex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(objex.Message, objex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Remembers the check box in mCheckEdit and hooks its value-change handler. It then
        /// unhooks Loaded so the hook is added once, even though Loaded can fire again when the
        /// control is reloaded. For brexpindfl2473 the box is relabelled first.
        /// </summary>
        private void chkPickLTD_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            mCheckEdit = (CheckEdit)sender;
            if (OptionName == "brexpindfl2473")
            {
                mCheckEdit.Content = "Include Internal Shortage";
            }
            mCheckEdit.EditValueChanged += chkPickLTD_EditValueChanged;
            mCheckEdit.Loaded -= chkPickLTD_Loaded;
        }

        private void AddonProxy_ShortageTradeFileScCompleted(object sender, ShortageTradeFileScCompletedEventArgs e)
        {
            // Unhooking first stops a later request on the same proxy from running this handler
            // twice.
            AddonProxy.ShortageTradeFileScCompleted -= new EventHandler<ShortageTradeFileScCompletedEventArgs>(AddonProxy_ShortageTradeFileScCompleted);
            IsLoading = false;
            // The timer is stopped before the result is checked, so it stops on both success and
            // failure.
            myTimer.StopTimer();
            List<ListContainer> ltContent = null;
            // The reply must unpack into at least two containers. Index 0 holds the grid rows and
            // index 1 holds ldData, which is either used for the trade upload or saved as a zip.
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute(e.Result, out ltContent))
            {
                var ldData = ltContent[1].ListItem;
                grdBasketBreakup.RefreshData();
                grdBasketBreakup.ItemsSource = DeCompressor.Execute<List<ExchSpanMarginSC>>(ltContent[0].ListItem);
                if (ldData != null)
                {
                    // With trade upload ticked, the rows become settlement records for a new Auto
                    // Trade Upload tab instead of a download.
                    if (chkTradeUpload.IsChecked == true)
                    {
                        var objAuto = new List<ModSettleExchMast>();
                        var ExchSpanMar = grdBasketBreakup.ItemsSource as List<ExchSpanMarginSC>;
                        // The first selected row supplies the transaction date for every record.
                        // With nothing selected the date is DateTime.MinValue.
                        var objSelected = ExchSpanMar.Where(x => x.Nselect).ToList();
                        // A record is built for every row, keeping its Nselect, and only the
                        // selected records are passed on below. Convert.ToInt32 on spnSettle.Text
                        // throws if the settlement box is not numeric. CSEGMENTPERMITTED is read
                        // from the first row of _ExchSpanMar, not from the reply rows.
                        for (int i = 0; i < ExchSpanMar.Count; i++)
                        {
                            objAuto.Add(new ModSettleExchMast
                            {
                                CEXCHANGE = ExchSpanMar[i].EXCHCODE,
                                CBOOKTYPE = "AUCTION",
                                CBOOKTYPECODE = "NA",
                                COPERATION = ExchSpanMar[i].OPERATION,
                                NSETTLEMENTNO = Convert.ToInt32(spnSettle.Text),
                                CFILETYPE = "Shortage",
                                CFILENAME = Path.GetFileName(ExchSpanMar[i].NEWFILENAME),
                                CNEWFILENAME = Path.GetFileName(ExchSpanMar[i].NEWFILENAME),
                                CSEGMENTPERMITTED = _ExchSpanMar[0].CSEGMENTPERMITTED,
                                DTRANDATE = objSelected.Count > 0 ? Convert.ToDateTime(objSelected[0].TDCLOSEOUT) : DateTime.MinValue,
                                OPTIONNAME = "brexpindfl2473",
                                NSelect = ExchSpanMar[i].Nselect
                            });
                        }

                        // The upload screen receives only the rows flagged NSelect, under option
                        // brImpindfile2328.
                        objTradeUpload = new AutoTransUpload("brImpindfile2328", objAuto.Where(x => x.NSelect == true).ToList());

                        AddTabItem(objTradeUpload, "Auto Trade Upload");
                    }
                    else
                    {
                        var msResult = MessageHelper.Show(@"Data Exported Successfully. Click OK to Save", @"Export Completed");
                        try
                        {
                            // A new Guid in the suggested name keeps repeated exports from
                            // proposing the same file name.
                            var dlg = new SaveFileDialog
                            {
                                DefaultExt = "*.zip",
                                Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*",
                                FileName = "ShortageTrade" + Guid.NewGuid() + ".zip",
                                FilterIndex = 1
                            };
                            if (dlg.ShowDialog() == true)
                            {
                                // Writes ldData to the file the user chose. Declining the
                                // follow-up prompt skips opening the zip.
                                var myStream = new BinaryWriter(dlg.OpenFile());
                                myStream.Write(ldData);
                                myStream.Close();
                                var msResult1 = MessageHelper.Show("Files saved successfully", "Saved Completed",
                                    MsgBoxBtnType.YesNo);
                                if (msResult1 == ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(dlg.FileName);
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
                else MessageHelper.Show(@"File do not have any record");

                // Generate is disabled and the proxy released only when the reply unpacked; on
                // failure both stay as they were.
                btnbasic.EnableButton(ButtonType.Generate, false);
                AddonProxy = null;
            }
        }

        /// <summary>
        /// Loads the close-out rows into _ExchSpanMar, the list the select-all box works on. The
        /// grid is bound only when at least one row came back.
        /// </summary>
        private void AddonProxy_getArbitrialCloseOutCompleted(object sender, getArbitrialCloseOutCompletedEventArgs e)
        {
            AddonProxy.getArbitrialCloseOutCompleted -= new EventHandler<getArbitrialCloseOutCompletedEventArgs>(AddonProxy_getArbitrialCloseOutCompleted);
            IsLoading = false;
            List<ListContainer> ltContent = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ltContent))
            {
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(ltContent[0].ListItem);
                if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                {
                    grdBasketBreakup.RefreshData();
                    grdBasketBreakup.ItemsSource = _ExchSpanMar;
                    // Focuses the first column so keyboard entry starts at the left of the grid.
                    grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                    grdBasketBreakup.Focus();
                }
            }
            else
            {
                // On an error or an unreadable reply, only the timer is stopped and AddonProxy is
                // kept.
                myTimer.StopTimer();
                return;
            }
            myTimer.StopTimer();
            AddonProxy = null;
        }




        /// <summary>
        /// The UserState of the request decides the path. An export tag means the reply is a zip to
        /// save; otherwise OptionName picks which row type to unpack into grdScripDet.
        /// </summary>
        private void AddonProxy_GetSolvazaScripCompleted(object sender, GetSolvazaScripCompletedEventArgs e)
        {
            AddonProxy.GetSolvazaScripCompleted -= new EventHandler<GetSolvazaScripCompletedEventArgs>(AddonProxy_GetSolvazaScripCompleted);
            IsLoading = false;
            List<ExchSpanMarginSC> ltExchSpan1 = null;
            List<TitanFin> ltExchSpan2 = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Export replies carry ZipStream and ZipName. The user is asked first and can
                // cancel before any dialog opens.
                if (Convert.ToString(e.UserState).Contains("brperadd22946Export"))
                {
                    var lstZip = e.Result.ZipStream;
                    var result2 = MessageHelper.Show("Would you like to Download File ?", "File Download",
                        MsgBoxBtnType.OkCancel);
                    if (result2 == ErrorWindow.Result.Ok)
                    {
                        var dlg = new SaveFileDialog
                        {
                            DefaultExt = "*.zip",
                            Filter = "All files (*.Zip)|*.Zip",
                            FileName = e.Result.ZipName,
                            FilterIndex = 1
                        };
                        if (dlg.ShowDialog() == true)
                        {
                            var myStream = new BinaryWriter(dlg.OpenFile());
                            myStream.Write(lstZip);
                            myStream.Close();
                            var result3 = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.YesNo);
                            if (result3 == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(dlg.FileName);
                        }
                    }
                }
                else if ((OptionName == "braddonpart22432") && DeCompressor.Execute(e.Result, out ltExchSpan1) || (OptionName == "brperadd22946") && DeCompressor.Execute(e.Result, out ltExchSpan2))
                {

                    // The condition above groups as (braddonpart22432 and unpack as
                    // ExchSpanMarginSC) or (brperadd22946 and unpack as TitanFin), so at most one
                    // of the two lists is filled here.
                    if (ltExchSpan1 != null && ltExchSpan1.Count > 0)
                    {
                        grdScripDet.ItemsSource = ltExchSpan1;
                        grdScripDet.CurrentColumn = grdScripDet.Columns[0];
                        grdScripDet.Focus();

                    }
                    else if (ltExchSpan2 != null && ltExchSpan2.Count > 0)
                    {
                        // Keeps the zip name without its extension in fileName for the TitanFin
                        // rows.
                        fileName = Path.GetFileNameWithoutExtension(e.Result.ZipName);
                        grdScripDet.ItemsSource = ltExchSpan2;
                    }
                    else
                    {
                        // An empty result stops the timer and returns early, leaving AddonProxy
                        // set.
                        MessageHelper.Show("No record found for selected Date criteria ", "Select Date Problem",
                        grdBasketBreakup);
                        myTimer.StopTimer();
                        return;
                    }


                }

            }
            // Reached after a save, a bind or a service error. It stops the timer and releases the
            // proxy.
            myTimer.StopTimer();
            AddonProxy = null;
        }
    }
}
