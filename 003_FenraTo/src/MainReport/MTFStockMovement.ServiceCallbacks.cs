/*
 * Completion handlers for the asynchronous service calls made by the MTFStockMovement report
 * control, plus its window title and default focus target. Most handlers detach themselves from
 * their proxy's Completed event, clear IsLoading, check e.Error through DeCompressor.ErrorHandle,
 * unpack the compressed payload with DeCompressor.Execute and bind the resulting list to a grid or
 * lookup. grdmtfstock is shared by several handlers, and the getregofsec handler branches on
 * tcoptionname and on e.UserState to decide which grid to fill. The export handlers write returned
 * zip bytes to a file the user picks and can open it afterwards. Most handlers catch exceptions
 * and log them through LDErrorWriter or show them in a message instead of rethrowing.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.IO;
using FenraTo.LDErrorWriter;
using AppControls;
using Model;
using FenraTo.MasterProxy;
using FenraTo.UtilityServiceProxy;
using System.Windows.Threading;
using System.Linq;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Grid;
using DevExpress.XtraReports.UI;
using FenraTo.DayToDayProxy;
using System.ServiceModel;
using FenraTo.AddonProxy;

namespace FenraTo.MainReport
{
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {
        #region Methods
        private void loData_GetmasterCompleted(object sender, FenraTo.DayToDayProxy.GetmasterCompletedEventArgs e)
        {
        }

        /// <summary>
        /// Fills the pledgee lookup from the seventh container (index 6) of the Getmaster reply and
        /// preselects its first entry.
        /// </summary>
        private void mClient_GetmasterCompleted(object sender, FenraTo.DayToDayProxy.GetmasterCompletedEventArgs e)
        {
            // Unsubscribing first makes this handler run once per subscription, so each new
            // Getmaster request must attach it again before the call.
            mClient.GetmasterCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetmasterCompletedEventArgs>(mClient_GetmasterCompleted);
            IsLoading = false;
            try
            {
                List<Model.ListContainer> result = new List<Model.ListContainer>();
                // The && short-circuit means the payload is decompressed into result only after
                // ErrorHandle has accepted e.Error.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out result))
                {
                    if (result != null && result.Count > 0)
                        _listPledgeeDetails = DeCompressor.Execute<List<Model.PledgeeDetails>>(result[6].ListItem);
                    lePledgeedpid.ItemsSource = _listPledgeeDetails;
                    // Selecting index 0 makes the lookup show a value at once instead of staying
                    // blank.
                    if (_listPledgeeDetails != null && _listPledgeeDetails.Count > 0)
                        lePledgeedpid.SelectedIndex = 0;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the list of mtfstockmovement rows returned by the service to grdmtfstock.
        /// </summary>
        private void mClient_mtfstockmovementCompleted(object sender, FenraTo.DayToDayProxy.mtfstockmovementCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.mtfstockmovementCompleted -= new EventHandler<FenraTo.DayToDayProxy.mtfstockmovementCompletedEventArgs>(mClient_mtfstockmovementCompleted);
                List<Model.mtfstockmovement> result = null;

                // Both the error check and the decompression must succeed before the grid is
                // touched.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.mtfstockmovement>>(e.Result, out result))
                {
                    // An empty reply leaves grdmtfstock showing whatever it was bound to before.
                    if (result.Count > 0 && result != null)
                        grdmtfstock.ItemsSource = result;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the save reply, whose result is a status string: "99~" is treated as success,
        /// and any other text is shown to the user as it is.
        /// </summary>
        private void _master_setrmschildcatCompleted(object sender, FenraTo.MasterProxy.setrmschildcatCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _master.setrmschildcatCompleted -= new EventHandler<FenraTo.MasterProxy.setrmschildcatCompletedEventArgs>(_master_setrmschildcatCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // On success the client and pledge fields are cleared and dtStart is reset to
                    // the current time, and the early return skips the cheque field reset below.
                    if (e.Result == "99~")
                    {
                        MessageHelper.Show("Record Successfully Updated");
                        txtClName.Text = txtdpcode.Text = ctxtClientCode.Text = lePledgeedpid.Text = string.Empty;
                        grdmtfstock.ItemsSource = lePledgeedpid.ItemsSource == null;
                        dtStart.DateTime = DateTime.Now;
                        return;
                    }
                    else
                        MessageHelper.Show(e.Result);
                }
             // Reached when ErrorHandle rejected the reply or the service returned a message other
             // than "99~"; the three cheque fields are cleared in both cases.
             txtnewchqno.Text = txtrecno.Text = txtoldchqno.Text = string.Empty;

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the ipofileex rows returned by the utility service to grdmtfstock, following the
        /// same pattern as the mtfstockmovement handler.
        /// </summary>
        private void lodata_ipofileexpCompleted(object sender, FenraTo.UtilityServiceProxy.ipofileexpCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                lodata.ipofileexpCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.ipofileexpCompletedEventArgs>(lodata_ipofileexpCompleted);
                List<Model.ipofileex> result = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ipofileex>>(e.Result, out result))
                {
                    // An empty reply leaves the grid's earlier contents in place.
                    if (result.Count > 0 && result != null)
                        grdmtfstock.ItemsSource = result;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the dealer password rows in grdmtfstock and, when the reply also carries a zip
        /// file, offers to save it; unlike most handlers here, only the save step sits inside a
        /// try.
        /// </summary>
        private void lodata_dealer2fapswCompleted(object sender, FenraTo.UtilityServiceProxy.dealer2fapswCompletedEventArgs e)
        {
            lodata.dealer2fapswCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.dealer2fapswCompletedEventArgs>(lodata_dealer2fapswCompleted);
            IsLoading = false;
            SaveFileDialog save;
            // The decompressed list lands in the lstdealer field, so it stays available after this
            // handler returns.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.dealerpsw>>(e.Result, out lstdealer))
            {
                // A zero count clears the grid and tells the user nothing matched, and no file is
                // offered.
                if (lstdealer.Count == 0)
                {
                   grdmtfstock.ItemsSource = null;                  
                   MessageHelper.Show(@" Details does not exist for Criteria Specified");
                }
                else
                {
                    grdmtfstock.ItemsSource = lstdealer;
                    // The rows are bound even when no file is attached; in that case the user only
                    // gets a message.
                    if (e.tcdealerfile != null)
                    {
                        AppControls.ErrorWindow.Result result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
                        try
                        {
                            save = new SaveFileDialog();
                            save.DefaultExt = "*.zip";
                            save.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            // A fresh GUID makes each suggested name different, e.g.
                            // "DealerMapping" followed by a 36-character GUID and ".zip".
                            save.DefaultFileName = "DealerMapping" + System.Guid.NewGuid().ToString() + ".zip";
                            // FilterIndex is 1-based, so 1 picks the zip entry, which comes first
                            // in the filter string.
                            save.FilterIndex = 1;
                            if (save.ShowDialog() == true)
                            {
                                // OpenFile gives a stream to the chosen file, the raw ZipStream
                                // bytes go through BinaryWriter, and Close also closes that
                                // underlying stream.
                                BinaryWriter bw = new BinaryWriter(save.OpenFile());
                                bw.Write(e.tcdealerfile.ZipStream);
                                bw.Close();
                                AppControls.ErrorWindow.Result results = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OKandOpen);
                                // Choosing the open button passes the saved path to
                                // DeCompressor.UnZipFileOpen.
                                if (results == AppControls.ErrorWindow.Result.OKandOpen)
                                    DeCompressor.UnZipFileOpen(save.FileName);
                            }
                        }
                        catch (Exception gEx)
                        {
                            // Failures while saving or opening the file are shown to the user, not
                            // written to the error log.
                            MessageHelper.Show(gEx.Message, "Error");
                        }
                    }
                    else
                        MessageHelper.Show("File do not have any record");
                }
            }
        }

        /// <summary>
        /// Routes one shared completion to one of four grids by the UserState tag passed with the
        /// request, binding the decompressed list and hiding that grid's loading panel.
        /// </summary>
        private void loaddonpro_getCanclibankCompleted(object sender, FenraTo.AddonProxy.getCanclibankCompletedEventArgs e)
        {
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // A UserState that matches none of the four tags leaves every grid unchanged.
                    if (e.UserState == "SelvetoClient")
                    {
                        // The grid is bound to whatever Execute placed in listcanclient; its
                        // return value is not checked.
                        DeCompressor.Execute<List<Model.canclient>>(e.Result, e.Error, out listcanclient);
                        gridCanaraclient.ItemsSource = listcanclient;
                        gridCanaraclient.ShowLoadingPanel = false;
                    }
                    else if (e.UserState == "SelvetoClientBank")
                    {
                        DeCompressor.Execute<List<Model.canclibank>>(e.Result, e.Error, out listcanclibank);
                        gridCanaraclientbnk.ItemsSource = listcanclibank;
                        gridCanaraclientbnk.ShowLoadingPanel = false;
                    }
                    else if (e.UserState == "SelvetoDP")
                    {
                        DeCompressor.Execute<List<Model.candp>>(e.Result, e.Error, out listcandp);
                        gridCanaradp.ItemsSource = listcandp;
                        gridCanaradp.ShowLoadingPanel = false;
                    }
                    else if (e.UserState == "ProductDet")
                    {
                        DeCompressor.Execute<List<Model.ProductDet>>(e.Result, e.Error, out listProductDet);
                        gridProductDet.ItemsSource = listProductDet;
                        gridProductDet.ShowLoadingPanel = false;
                    }
                }
                else
                {
                    // The failed request cannot be tied to one grid here, so all four loading
                    // panels are hidden.
                    gridCanaraclient.ShowLoadingPanel = gridCanaraclientbnk.ShowLoadingPanel = gridCanaradp.ShowLoadingPanel = gridProductDet.ShowLoadingPanel= false;
                    // The handler is detached only on this error path, so after a successful reply
                    // it stays attached and keeps serving later requests with any of the four
                    // tags.
                    loaddonpro.getCanclibankCompleted -= new EventHandler<FenraTo.AddonProxy.getCanclibankCompletedEventArgs>(loaddonpro_getCanclibankCompleted);
                }
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message, "Error");
            }
        }

        /// <summary>
        /// Saves the export file returned by the addon service: e.Result carries both a file name
        /// and the zip bytes.
        /// </summary>
        private void loaddonpro_getcanaraexportCompleted(object sender, FenraTo.AddonProxy.getcanaraexportCompletedEventArgs e)
        {
            loaddonpro.getcanaraexportCompleted -= new EventHandler<FenraTo.AddonProxy.getcanaraexportCompletedEventArgs>(loaddonpro_getcanaraexportCompleted);
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    SaveFileDialog save = new SaveFileDialog();
                    save.DefaultExt = "*.Zip";
                    save.Filter = "All files (*.Zip)|*.Zip";
                    tcfilename = e.Result.ZipName;
                    // The service names the file with a .txt suffix that is swapped for .zip, e.g.
                    // "report.txt" becomes "report.zip"; names without ".txt" are kept unchanged.
                    tcfilename = tcfilename.Replace(".txt", ".zip");
                    save.DefaultFileName = tcfilename;
                    if (save.ShowDialog() == true)
                    {
                        // WriteAllBytes creates the file or overwrites an existing one at the
                        // chosen path.
                        File.WriteAllBytes(save.FileName, e.Result.ZipStream);
                        AppControls.ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.OKandOpen);
                        {
                            if (result == AppControls.ErrorWindow.Result.OKandOpen)
                            {
                               DeCompressor.UnZipFileOpen(save.FileName);
                            }
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                // Errors, including a cancelled or failed write, are logged and not shown to the
                // user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebinding ItemsSource moves the grid's focus, so the focused row handle is captured
        /// first and restored afterwards; if row handle 3 was focused, row handle 3 of the new list
        /// is focused again, matched by position rather than by content.
        /// </summary>
        private void getGrid(DevExpress.Xpf.Grid.GridControl loGrid, List<Model.livestatic> _livestatic)
        {
            int refCurrRow = loGrid.View.FocusedRowHandle;
            loGrid.ItemsSource = _livestatic;
            loGrid.SelectItem(refCurrRow);
            loGrid.View.FocusedRowHandle = refCurrRow;
        }

        /// <summary>
        /// Serves three modes picked by tcoptionname: physicalflag rows from container 3 for the
        /// option titled Refer-A-Friend, livestatic rows from containers 1 and 2 for the option
        /// titled Live Statistics, and regofsec rows from container 0 for every other option.
        /// </summary>
        private void loqwry_getregofsecCompleted(object sender, FenraTo.QueryDataProxy.getregofsecCompletedEventArgs e)
        {
            if (tcoptionname == "brclistats2918")
            {
                     loqwry.getregofsecCompleted -= new EventHandler<FenraTo.QueryDataProxy.getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                IsLoading = false;
                List<Model.physicalflag> result = new List<Model.physicalflag>();
                // The decompressed containers are kept in the mlist field; the rows are read from
                // the container at index 3.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mlist))
                {
                    result = DeCompressor.Execute<List<Model.physicalflag>>(mlist[3].ListItem);
                    grdmtfstock.ItemsSource = result;
                    grdmtfstock.ShowLoadingPanel = false;
                }
            }
            else
            {
                // Only the Live Statistics option keeps this handler attached, so its repeated
                // requests keep arriving here; every other option detaches after one reply.
                if (tcoptionname != "brMISReports2780")
                    loqwry.getregofsecCompleted -= new EventHandler<FenraTo.QueryDataProxy.getregofsecCompletedEventArgs>(loqwry_getregofsecCompleted);
                IsLoading = false;
                // With spintimer at 0, the grid chosen by UserState is emptied and its loading
                // panel hidden before new data arrives; for example, a UserState of 3 clears
                // gridCanaradp.
                if (spintimer.Value == 0)
                {
                    // This panel is hidden whatever the UserState, before the case for the chosen
                    // grid runs.
                    gridCanaraclientbnk.ShowLoadingPanel = false;
                    // UserState is converted to a number in the range 1 to 5; any other number
                    // matches no case and no grid is cleared.
                    switch (Convert.ToInt16(e.UserState))
                    {
                        case 1:
                            {
                                gridCanaraclient.ItemsSource = null;
                                gridCanaraclient.ShowLoadingPanel = false;
                                break;
                            }
                        case 2:
                            {
                                gridCanaraclientbnk.ItemsSource = null;
                                gridCanaraclientbnk.ShowLoadingPanel = false;
                                break;
                            }
                        case 3:
                            {
                                gridCanaradp.ItemsSource = null;
                                gridCanaradp.ShowLoadingPanel = false;
                                break;
                            }
                        case 4:
                            {
                                gridProductDet.ItemsSource = null;
                                gridProductDet.ShowLoadingPanel = false;
                                break;
                            }
                        case 5:
                            {
                                gridIntro.ItemsSource = null;
                                gridIntro.ShowLoadingPanel = false;
                                break;
                            }
                    }
                }
                try
                {
                    List<Model.regofsec> result = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mlist))
                    {
                        // Every option except Live Statistics binds the regofsec rows from the
                        // first container to grdmtfstock.
                        if (tcoptionname != "brMISReports2780")
                        {
                            result = DeCompressor.Execute<List<Model.regofsec>>(mlist[0].ListItem);
                            grdmtfstock.ItemsSource = result;
                            grdmtfstock.ShowLoadingPanel = false;
                        }
                        else
                        {
                           
                            // Container 1 holds the live rows; its first row also carries the last
                            // cash and FO update times shown in the two header controls.
                            List<Model.livestatic> _livestatic = DeCompressor.Execute<List<Model.livestatic>>(mlist[1].ListItem);
                            if (_livestatic != null && _livestatic.Count > 0)
                            {
                                txtcashlast.Content = _livestatic[0].CLASTCASHUPDATETIME;
                                txtfolast.Content = _livestatic[0].CLASTFOUPDATETIME;
                                switch (Convert.ToInt16(e.UserState))
                                {
                                    // Only the first grid's refresh also reads container 2 for the
                                    // percentage changes shown in the headers.
                                    case 1:
                                        {
                                            getGrid(gridCanaraclient, _livestatic);
                                            List<Model.livestatic> _chane = DeCompressor.Execute<List<Model.livestatic>>(mlist[2].ListItem);
                                            // A positive change shows an up arrow; zero or a
                                            // negative change shows a down arrow with the absolute
                                            // value, e.g. NCASHINCDEC of -1.5 gives "↓  1.5  %"
                                            // and 0 gives "↓  0  %".
                                            if (_chane[0].NCASHINCDEC > 0)
                                                txtcashlast.Header = "Cash Last Trade              ↑  " + _chane[0].NCASHINCDEC + "  %";
                                            else
                                                txtcashlast.Header = "Cash Last Trade              ↓  " + Math.Abs(_chane[0].NCASHINCDEC) + "  %";
                                            if (_chane[0].NFOINCDEC > 0)
                                                txtfolast.Header = "FO Last Trade              ↑  " + _chane[0].NFOINCDEC + "  %";
                                            else
                                                txtfolast.Header = "FO Last Trade              ↓  " + Math.Abs(_chane[0].NFOINCDEC) + "  %";
                                            break;
                                        }
                                    case 2:
                                        {
                                            // Cases 2 to 5 only rebind their grid through getGrid,
                                            // keeping the focused row.
                                            getGrid(gridCanaraclientbnk, _livestatic);
                                            break;
                                        }
                                    case 3:
                                        {
                                            getGrid(gridCanaradp, _livestatic);
                                            break;
                                        }
                                    case 4:
                                        {
                                            getGrid(gridProductDet, _livestatic);
                                            break;
                                        }
                                    case 5:
                                        {
                                            getGrid(gridIntro, _livestatic);
                                            break;
                                        }
                                }
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    // The loading panel and IsLoading are reset here as well, so a failed reply
                    // does not leave the grid showing as busy.
                    grdmtfstock.ShowLoadingPanel = false;
                    IsLoading = false;
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }
        }

        /// <summary>
        /// Fills the firm combo from the first container, showing and storing CUSERFIRMCODE, then
        /// selects the entry matching the current company's firm number; this handler does not
        /// detach itself.
        /// </summary>
        private void lodata_GetFirmListForMaxPosCompleted(object sender, FenraTo.UtilityServiceProxy.GetFirmListForMaxPosCompletedEventArgs e)
        {
            try
            {
                List<Model.ListContainer> dsItemss = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out dsItemss))
                {
                    ccboFirm.ItemsSource = DeCompressor.Execute<List<Model.GetFirmMaster>>(dsItemss[0].ListItem);
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    // The list just assigned is cast back from ItemsSource so that its codes can
                    // be compared.
                    List<Model.GetFirmMaster> tempcompanies = (List<Model.GetFirmMaster>)ccboFirm.ItemsSource;
                    int count = ccboFirm.Items.Count;
                    // The loop does not stop at a match, so with duplicate codes the last match
                    // stays selected; without a match the selection is left as it was.
                    for (int i = 0; i <= (tempcompanies.Count - 1); i++)
                    {
                        if (tempcompanies[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                        {
                            ccboFirm.SelectedIndex = i;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the client list from the first container to the search control, with the outcome
        /// depending on the UserState tag and the chkUDS checkbox.
        /// </summary>
        private void _master_GetMainClientCompleted(object sender, FenraTo.MasterProxy.GetMainClientCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<Model.ListContainer> result = null;
                // The search grid's loading panel is hidden before the error check, so it clears
                // even when the call failed.
                search.GridControl.ShowLoadingPanel = false;
                _master.GetMainClientCompleted -= new EventHandler<FenraTo.MasterProxy.GetMainClientCompletedEventArgs>(_master_GetMainClientCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out result))
                {
                    _listclient = DeCompressor.Execute<List<Model.getClientlisttable>>(result[0].ListItem);
                    // For a "ClientSerch" request with chkUDS unchecked, an empty list is still
                    // bound, clearing the search grid, and the user is told nothing was found.
                    if (e.UserState == "ClientSerch" && chkUDS.IsChecked == false)
                    {
                        if (_listclient.Count > 0 && _listclient != null)
                        search.ItemsSource = _listclient;
                        else
                        {
                            search.ItemsSource = _listclient;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }
                    else
                    {
                        // With chkUDS checked the list is bound whatever the tag; for any other
                        // tag with chkUDS unchecked, _listclient is updated but the search control
                        // is not rebound.
                        if (chkUDS.IsChecked == true)
                            search.ItemsSource = _listclient;
                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Space opens the firm drop-down from the keyboard unless the combo is read-only.
        /// </summary>
        private void ccboFirm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space && !ccboFirm.IsReadOnly)
            {
                ccboFirm.ShowPopup();
            }
        }

        /// <summary>
        /// Receives the local path of a finished download and offers to open it through
        /// DeCompressor.UnZipFileOpen.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            AppControls.ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OKandOpen);
            if (result == AppControls.ErrorWindow.Result.OKandOpen)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }
        }

        /// <summary>
        /// Maps tcoptionname to the window caption, stores it in _Title and returns it; any option
        /// not listed, null included, gets the stock movement report title, e.g. "brMISReports2780"
        /// gives "Live Statistics".
        /// </summary>
        public string GetTitle()
        {
            if (tcoptionname == "brAsianCERCF1403")
            {
                // This caption ends with a trailing space after "IPO".
                _Title = "IPO" + " ";
                return _Title;
            }
            else if (tcoptionname == "brOmnesys2744")
            {
                _Title = "Dealer 2 FA Password";
                return _Title;
            }
            else if (tcoptionname == "brPersonalAd2761")
            {
                _Title = "Selveto Client Bank";
                return _Title;
            }
            else if (tcoptionname == "brInspection2760")
            {
                _Title = "Register of Securities";
                return _Title;
            }
            else if (tcoptionname == "brMISReports2780")
            {
                _Title = "Live Statistics";
                return _Title;
            }
            else if (tcoptionname == "brPersonalAd2850")
            {
                _Title = "Cheque Number Rectification";
                return _Title;
            }
            else if (tcoptionname == "brDpPoolDeta2910")
            {
                _Title = "Client Pledge/Re-Pledge Details";
                return _Title;
            }
            else if (tcoptionname == "brclistats2918")
            {
                _Title = "Refer-A-Friend";
                return _Title;
            }
            else if (tcoptionname == "brPersonalAd2923")
            {
                _Title = "FII Brokerage Details";
                return _Title;
            }
            else if (tcoptionname == "brperadd22948")
            {
                _Title = "Upfront Brokerage Reversal";
                return _Title;
            }
            else if (tcoptionname == "brInspection2962")
            {
                _Title = "Trade Details";
                return _Title;
            }
            else if (tcoptionname == "brInspection2963")
            {
                _Title = "Client Open Information";
                return _Title;
            }
            else if (tcoptionname == "brInspection2964")
            {
                _Title = "Client Settlement Information";
                return _Title;
            }
            else if (tcoptionname == "brInspection2969")
            {
                _Title = "UCC Modification Details";
                return _Title;
            }
            else if (tcoptionname == "brperadd22972")
            {
                _Title = "Super Saver GA Reconcilation";
                return _Title;
            }
            else if (tcoptionname == "brexpindfl2982")
            {
                _Title = "AP Clients Details";
                return _Title;
            }
            else if (tcoptionname == "brperadd22984")
            {
                _Title = "POA-Non POA Transfer";
                return _Title;
            }
            else
            {
                _Title = "SEBI MTF Stock Movement Report";
                return _Title;
            }
        }
        #endregion

        /// <summary>
        /// Returns dtStart, so the start date picker is the control that takes focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return dtStart;
            }
        }
    }
}
