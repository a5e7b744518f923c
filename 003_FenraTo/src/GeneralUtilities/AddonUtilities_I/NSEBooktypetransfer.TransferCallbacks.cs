/*
 * Completion handlers for asynchronous utility, report and import service calls, plus the role
 * check that starts an import flow. Each handler clears the loading state, first passes the call's
 * error through DeCompressor.ErrorHandle, and only then unpacks the result with
 * DeCompressor.Execute into grids, lookups or message boxes. Many handlers and request paths
 * branch on the shared OptionName, so one handler serves several screens. Several handlers
 * unsubscribe themselves first, and follow-up requests create a fresh service client before
 * subscribing and calling the async method. Auction transfers either hand a one-row settlement
 * list to an AutoTransUpload tab or let the user save returned zip bytes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using AppControls;
using DevExpress.Xpf.Core;
using FenraTo.ImportProxy;
using FenraTo.MainReportProxy;
using FenraTo.SystemSupport.TransactionUpload;
using FenraTo.UtilityServiceProxy;
using Model;

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class NSEBooktypetransfer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Binds the NSE auction and trade rows, then either builds an auto trade upload tab or
        /// offers the zip for saving, depending on the auto trade checkbox.
        /// </summary>
        private void loUtilitySrv_NseAuctionFileTransferCompleted(object sender, NseAuctionFileTransferCompletedEventArgs e)
        {
            // Unsubscribing first means a later request on the same client won't run this handler
            // again for that call.
            loUtilitySrv.NseAuctionFileTransferCompleted -= loUtilitySrv_NseAuctionFileTransferCompleted;
            try
            {
                IsLoading = false;
                List<ListContainer> lstContainer = new List<ListContainer>();
                List<NSCAuctionFileSC> lstAuction = new List<NSCAuctionFileSC>();
                List<TradeFileSC> lstTrade = new List<TradeFileSC>();
                string lcFileName = string.Empty;
                loUtilitySrv.NseAuctionFileTransferCompleted -= loUtilitySrv_NseAuctionFileTransferCompleted;
                // The && short-circuits, so Execute runs only when ErrorHandle accepts the error;
                // Execute then replaces lstContainer through its out parameter.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    lcFileName = e.tcFileName;
                    // The container's order is fixed: index 0 holds auction rows, index 1 trade
                    // rows and index 2 the zip bytes used in the save branch.
                    lstAuction = DeCompressor.Execute<List<NSCAuctionFileSC>>(lstContainer[0].ListItem, "");
                    lstTrade = DeCompressor.Execute<List<TradeFileSC>>(lstContainer[1].ListItem, "");
                    gridObreTro.ItemsSource = lstAuction;
                    gridTrade.ItemsSource = lstTrade;
                    // IsChecked is a nullable bool, so comparing with true treats an indeterminate
                    // (null) state as unchecked.
                    if (chkAutoTrade.IsChecked == true)
                    {
                        string lcGroupCode = ((getSettlementMaster)leExchBookType.SelectedItem).GROUPCODE;
                        // Group code "AF" or "FE" selects the futures book type: for "FE" the row
                        // gets "EQ FUTURES AUC" with code "FE", while any other code such as "NA"
                        // gives "AUCTION" with code "NA".
                        bool isFutures = lcGroupCode == "AF" || lcGroupCode == "FE";
                        List<ModSettleExchMast> lstSettle = new List<ModSettleExchMast>();
                        // The single row combines the form's exchange, operation, settlement
                        // number and segment with the file name and operation date returned by the
                        // service.
                        lstSettle.Add(new ModSettleExchMast
                        {
                            CEXCHANGE = lcExchangecode,
                            CBOOKTYPE = isFutures ? "EQ FUTURES AUC" : "AUCTION",
                            CBOOKTYPECODE = isFutures ? "FE" : "NA",
                            COPERATION = lcExchOperation,
                            NSETTLEMENTNO = lnsettlement,
                            CFILETYPE = "Convert to CSV",
                            CFILENAME = Path.GetFileName(lcFileName),
                            CNEWFILENAME = Path.GetFileName(lcFileName),
                            CSEGMENTPERMITTED = lcSegmentPermitted,
                            DTRANDATE = e.opdate,
                            NSelect = true
                        });
                        // A new AutoTransUpload is assigned on every completed transfer, even when
                        // the tab branch below only removes an existing tab.
                        objAutoTrade = new AutoTransUpload("brImpindfile2328", lstSettle, null, null);
                        DXTabItem tabItem = TabControl.GetTabItem(1);
                        // Tab index 1 acts as a toggle: if a tab is already there it is removed
                        // and nothing is added, so the new upload control is shown only when that
                        // slot was empty.
                        if (tabItem != null)
                        {
                            TabControl.RemoveTabItem(1);
                        }
                        else
                        {
                            AddTabItem(objAutoTrade, "Auto Trade Upload");
                            TabIndex = 1;
                        }
                    }
                    else
                    {
                        byte[] zipBytes = lstContainer[2].ListItem;
                        // The message box result is not checked here, so the save dialog always
                        // follows; the BSE handler opens it only on Ok.
                        MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                        try
                        {
                            SaveFileDialog saveDialog = new SaveFileDialog();
                            saveDialog.DefaultExt = "*.zip";
                            saveDialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                            // Every ".dat" in the name is removed before ".zip" is appended, so
                            // "AUC01.dat" gives "AUC01.zip", while "AUC01.txt" gives
                            // "AUC01.txt.zip".
                            saveDialog.DefaultFileName = Path.GetFileName(lcFileName).Replace(".dat", "") + ".zip";
                            saveDialog.FilterIndex = 1;
                            if (saveDialog.ShowDialog() == true)
                            {
                                // The writer wraps the stream from OpenFile, and Close closes that
                                // stream too; any exception in this block is shown to the user by
                                // the inner catch rather than logged.
                                BinaryWriter writer = new BinaryWriter(saveDialog.OpenFile());
                                writer.Write(zipBytes);
                                writer.Close();
                                // Answering Yes passes the saved path to
                                // DeCompressor.UnZipFileOpen.
                                if (MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.YesNo) == AppControls.ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(saveDialog.FileName);
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the returned strike price rows in the main grid with a confirmation; an empty list
        /// leaves the grid unchanged and shows no message.
        /// </summary>
        private void lodata_GetAutoStrikemodificationCompleted(object sender, GetAutoStrikemodificationCompletedEventArgs e)
        {
            IsLoading = false;
            List<StrikePriceModiSC> lstStrike = new List<StrikePriceModiSC>();
            try
            {
                // This Execute overload also receives e.Error and fills lstStrike through its out
                // parameter.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<StrikePriceModiSC>>(e.Result, e.Error, out lstStrike))
                {
                    if (lstStrike.Count > 0)
                    {
                        gridObreTro.ItemsSource = lstStrike;
                        MessageHelper.Show("Record Updated Successfully");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the CC lookup combo and selects its first entry, using CCCCODE as both the shown
        /// text and the value.
        /// </summary>
        private void loUtilitySrv_getCCLookupCompleted(object sender, getCCLookupCompletedEventArgs e)
        {
            loUtilitySrv.getCCLookupCompleted -= loUtilitySrv_getCCLookupCompleted;
            List<CCLookUp> lstCCLookup = new List<CCLookUp>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<CCLookUp>>(e.Result, e.Error, out lstCCLookup))
                {
                    CboCCLookup.ItemsSource = lstCCLookup;
                    // The chained assignment sets ValueMember to "CCCCODE" and then DisplayMember
                    // to the same string.
                    CboCCLookup.DisplayMember = CboCCLookup.ValueMember = "CCCCODE";
                    CboCCLookup.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles every caller of GetObreTroLienDetails, so the branch is chosen by OptionName
        /// and not by the request. GridColumnGenerator runs before ItemsSource is set, so the
        /// columns exist when the rows bind.
        /// </summary>
        private void lodata_GetObreTroLienDetailsCompleted(object sender, GetObreTroLienDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<modObreTroSC> lstObreTro = new List<modObreTroSC>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<modObreTroSC>>(e.Result, e.Error, out lstObreTro))
                {
                    // For braddon32987 the import message is shown even when no rows come back,
                    // and the grid is rebound only when there are rows.
                    if (OptionName == "braddon32987")
                    {
                        MessageHelper.Show("File Imported Sucessfully");
                        if (lstObreTro.Count > 0)
                        {
                            GridColumnGenerator("braddon32987");
                            gridObreTro.ItemsSource = lstObreTro;
                        }
                    }
                    else if (OptionName == "brPersonalAd2778")
                    {
                        // This option binds to gribsesecalloc rather than the main grid.
                        if (lstObreTro.Count > 0)
                            gribsesecalloc.ItemsSource = lstObreTro;
                    }
                    else if (OptionName == "brImpindfile2901")
                    {
                        // Columns are generated here even for an empty result, so the grid layout
                        // switches although the old rows stay bound.
                        GridColumnGenerator("brImpindfile2901");
                        if (lstObreTro.Count > 0)
                            gridObreTro.ItemsSource = lstObreTro;
                    }
                    else if (OptionName == "brImpindfile2902" || OptionName == "braddon33000")
                    {
                        if (lstObreTro.Count > 0)
                            gridObreTro.ItemsSource = lstObreTro;
                    }
                    else if (OptionName == "brImpindfile2961")
                    {
                        GridColumnGenerator("brImpindfile2961");
                        // The segment column is hidden for BSE after the columns are generated,
                        // because GridColumnGenerator creates them anew and would otherwise show
                        // it again.
                        if (CboExchmg.Text == "BSE")
                            gridObreTro.Columns["lcsegment"].Visible = false;
                        if (lstObreTro.Count > 0)
                            gridObreTro.ItemsSource = lstObreTro;
                        // The Process button is re-enabled whether or not rows came back.
                        btnbasic.EnableButton(ButtonType.Process, true);
                    }
                    else
                    {
                        if (lstObreTro.Count > 0)
                        {
                            foreach (modObreTroSC item in lstObreTro)
                            {
                                // Only an empty string is replaced with "Success"; a null remark
                                // stays null.
                                if (item.CRemark == "")
                                    item.CRemark = "Success";
                            }
                            gridObreTro.ItemsSource = lstObreTro;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the physical flag rows in the main grid, or a "No records found." message when the
        /// service returns an empty list.
        /// </summary>
        private void loUtilitySrv_physicalflagCompleted(object sender, physicalflagCompletedEventArgs e)
        {
            IsLoading = false;
            loUtilitySrv.physicalflagCompleted -= loUtilitySrv_physicalflagCompleted;
            List<physicalflag> lstPhysical = new List<physicalflag>();
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<physicalflag>>(e.Result, out lstPhysical, true, "", ""))
                {
                    if (lstPhysical.Count > 0)
                        gridObreTro.ItemsSource = lstPhysical;
                    else
                        MessageHelper.Show("No records found.");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reports the book type transfer result, branching on OptionName; in the import branches a
        /// result starting with "99" means success and anything else is shown as the message with
        /// its "~" characters removed.
        /// </summary>
        private void lodata_TransferNseBooktypeCompleted(object sender, TransferNseBooktypeCompletedEventArgs e)
        {
            IsLoading = false;
            List<BookTypeTransfer> lstBookType = new List<BookTypeTransfer>();
            loUtilitySrv.TransferNseBooktypeCompleted -= lodata_TransferNseBooktypeCompleted;
            try
            {
                // For these two options the returned text is shown as it is, with no success
                // check.
                if (OptionName == "braddon32807" || OptionName == "braddon32990")
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                        MessageHelper.Show(e.Result, "Message");
                }
                else if (OptionName == "braddon32989")
                {
                    // A text shorter than 2 characters throws, and the outer catch only logs it.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        if (e.Result.Substring(0, 2) != "99")
                            MessageHelper.Show(e.Result.Replace("~", ""), "Message");
                        else
                            MessageHelper.Show(e.UserState + " Uploaded Successfully", "Import");
                    }
                }
                else if (OptionName == "braddon33000" || OptionName == "braddon33002")
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        // For example a result "01~File format error" is shown as "01File format
                        // error", while "99~" gives "<UserState> Uploaded Successfully".
                        if (e.Result.Substring(0, 2) != "99")
                        {
                            MessageHelper.Show(e.Result.Replace("~", ""), "Message");
                        }
                        else
                        {
                            MessageHelper.Show(e.UserState + " Uploaded Successfully", "Import");
                            // The columns are regenerated for both braddon33000 and braddon33002,
                            // but only braddon33000 reloads the details below.
                            GridColumnGenerator("braddon33000");
                            if (OptionName == "braddon33000")
                            {
                                // A fresh client is created before subscribing, so the details
                                // handler is attached once to the client that issues this request.
                                IsLoading = true;
                                loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                                loUtilitySrv.GetObreTroLienDetailsCompleted += lodata_GetObreTroLienDetailsCompleted;
                                // The reload passes the transferred file name, the current option
                                // and today's date, so the details handler's braddon33000 branch
                                // binds the result to the main grid.
                                loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, DateTime.Now, "", "", 1, null);
                            }
                        }
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result == "99~")
                {
                    EnableDisable(true);
                    MessageHelper.Show(e.UserState + " Uploaded Successfully", "Import");
                    if (OptionName == "brPersonalAd2778")
                    {
                        IsLoading = true;
                        loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                        loUtilitySrv.GetObreTroLienDetailsCompleted += lodata_GetObreTroLienDetailsCompleted;
                        loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, DateTime.Now, "", "", 1, null);
                    }
                    // Unlike the brPersonalAd2778 reload, this request passes the selected
                    // transaction date instead of the current time.
                    if (OptionName == "brImpindfile2901")
                    {
                        string lcCode1 = "";
                        string lcCode2 = "";
                        IsLoading = true;
                        loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
                        loUtilitySrv.GetObreTroLienDetailsCompleted += lodata_GetObreTroLienDetailsCompleted;
                        loUtilitySrv.GetObreTroLienDetailsAsync(lcNseTranferfile, OptionName, dtTransDate.DateTime, lcCode1, lcCode2, 1, null);
                    }
                }
                // These two lines run after every branch that returns without throwing, failed
                // results included, so the form is always unlocked; the catch below re-enables
                // controls but not the Process button.
                EnableDisable(true);
                btnbasic.EnableButton(ButtonType.Process, true);
                // lstBSEScripDet is read for brAddonUtili1135 whatever the result text was, and
                // the grid is rebound only when it holds rows.
                if (OptionName == "brAddonUtili1135")
                {
                    lstBookType = e.lstBSEScripDet;
                    if (lstBookType != null && lstBookType.Count > 0)
                        gridObreTro.ItemsSource = lstBookType;
                }
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when a file upload finishes and unlocks the controls that start the next upload.
        /// </summary>
        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // For brAddonUtili1507 only the path button is re-enabled; the Process button and
                // exchange combo stay as they are.
                if (OptionName == "brAddonUtili1507")
                {
                    btnPath.IsEnabled = true;
                }
                else
                {
                    btnbasic.EnableButton(ButtonType.Process, true);
                    btnPath.IsEnabled = true;
                    CboExch.IsEnabled = true;
                    // Focus is requested through the Dispatcher, not directly, so it is applied
                    // after the enable changes above.
                    MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => CboExch.Focus()));
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the book type lookup from the settlement master, with the filter chosen by
        /// OptionName, and sets focus and enabled state to match the result.
        /// </summary>
        private void loMainWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                loMainWebSrv.getSettlementmasterCompleted -= loMainWebSrv_getSettlementmasterCompleted;
                IsLoading = false;
                // For braddonpart21783 the result is a container: index 0 holds settlement rows,
                // filtered to segment "D", and index 1 holds member rows for the member combo.
                if (OptionName == "braddonpart21783")
                {
                    List<ListContainer> lstContainer = new List<ListContainer>();
                    // Here ErrorHandle also receives the transaction date control and a
                    // "Transaction Date problem" message.
                    if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dtTransDate, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, true, "", ""))
                    {
                        lstStlemntMstr = DeCompressor.Execute<List<getSettlementMaster>>(lstContainer[0].ListItem, "");
                        leExchBookType.ItemsSource = lstStlemntMstr.Where(p => p.SEGMENTPERMITTED.Equals("D")).ToList();
                        List<ModSettleExchMast> lstMember = DeCompressor.Execute<List<ModSettleExchMast>>(lstContainer[1].ListItem, "");
                        // When no member rows come back, the member combo keeps its previous
                        // items.
                        if (lstMember != null && lstMember.Count > 0)
                        {
                            cboMember.ItemsSource = lstMember;
                            cboMember.ValueMember = "MemberCode";
                            cboMember.DisplayMember = "MemberCode";
                        }
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dtTransDate, "") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, true, "", ""))
                {
                    if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                    {
                        // Filters by option: brAddonUtili1544 keeps operation "N",
                        // brAddonUtili1139 operation "B" with segment "C", brImpindfile2878
                        // operation "B" or "N", and the rest segment "D".
                        if (OptionName == "brAddonUtili1544")
                            leExchBookType.ItemsSource = lstStlemntMstr.Where(p => p.OPERATION.Equals("N")).ToList();
                        else if (OptionName == "brAddonUtili1139")
                            leExchBookType.ItemsSource = lstStlemntMstr.Where(p => p.OPERATION.Equals("B") && p.SEGMENTPERMITTED.Equals("C")).ToList();
                        else if (OptionName == "brImpindfile2878")
                            leExchBookType.ItemsSource = lstStlemntMstr.Where(p => p.OPERATION.Equals("B") || p.OPERATION.Equals("N")).ToList();
                        else
                            leExchBookType.ItemsSource = lstStlemntMstr.Where(p => p.SEGMENTPERMITTED.Equals("D")).ToList();

                        MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => leExchBookType.Focus()));
                        leExchBookType.IsEnabled = true;
                        // When flag is set, the first book type is selected and the popup closed
                        // handler is called directly, so the selection is processed as if the user
                        // had picked it.
                        if (flag)
                        {
                            leExchBookType.Focus();
                            leExchBookType.SelectedIndex = 0;
                            leExchBookType_PopupClosed(null, null);
                        }
                        else
                        {
                            MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => dtTransDate.Focus()));
                        }
                    }
                    else
                    {
                        // No settlement rows: the lookup is cleared and disabled and focus goes
                        // back to the transaction date so another date can be entered.
                        leExchBookType.IsEnabled = false;
                        leExchBookType.ItemsSource = null;
                        leExchBookType.Text = string.Empty;
                        MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => dtTransDate.Focus()));
                    }
                }
                else
                {
                    // On a service error the lookup is cleared the same way, but focus is not
                    // moved.
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null;
                    leExchBookType.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Works like the NSE auction handler but for a BSE auction file: the container holds
        /// auction rows at index 0 and the zip bytes at index 1, with no trade grid.
        /// </summary>
        private void loUtilitySrv_BseAuctionFileTransferCompleted(object sender, BseAuctionFileTransferCompletedEventArgs e)
        {
            loUtilitySrv.BseAuctionFileTransferCompleted -= loUtilitySrv_BseAuctionFileTransferCompleted;
            try
            {
                IsLoading = false;
                string lcFileType = string.Empty;
                List<ListContainer> lstContainer = new List<ListContainer>();
                List<BSCAuctionFileSC> lstAuction = new List<BSCAuctionFileSC>();
                string lcFileName = string.Empty;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    lcFileName = e.tcFileName;
                    lstAuction = DeCompressor.Execute<List<BSCAuctionFileSC>>(lstContainer[0].ListItem, "");
                    gridObreTro.ItemsSource = lstAuction;
                    // The file type passed to auto trade upload depends on the exchange:
                    // "Terminal" for BSE and "Convert to CSV" for any other code.
                    if (lcExchangecode == "BSE")
                        lcFileType = "Terminal";
                    else
                        lcFileType = "Convert to CSV";
                    if (chkAutoTrade.IsChecked == true)
                    {
                        List<ModSettleExchMast> lstSettle = new List<ModSettleExchMast>();
                        // The book type is always "AUCTION" with code "NA" here; there is no
                        // futures branch as in the NSE handler.
                        lstSettle.Add(new ModSettleExchMast
                        {
                            CEXCHANGE = lcExchangecode,
                            CBOOKTYPE = "AUCTION",
                            CBOOKTYPECODE = "NA",
                            COPERATION = lcExchOperation,
                            NSETTLEMENTNO = lnsettlement,
                            CFILETYPE = lcFileType,
                            CFILENAME = Path.GetFileName(lcFileName),
                            CNEWFILENAME = Path.GetFileName(lcFileName),
                            CSEGMENTPERMITTED = lcSegmentPermitted,
                            DTRANDATE = e.opdate,
                            NSelect = true
                        });
                        objAutoTrade = new AutoTransUpload("brImpindfile2328", lstSettle, null, null);
                        // Same toggle as in the NSE handler: an existing tab at index 1 is removed
                        // instead of being replaced.
                        DXTabItem tabItem = TabControl.GetTabItem(1);
                        if (tabItem != null)
                        {
                            TabControl.RemoveTabItem(1);
                        }
                        else
                        {
                            AddTabItem(objAutoTrade, "Auto Trade Upload");
                            TabIndex = 1;
                        }
                    }
                    else
                    {
                        byte[] zipBytes = lstContainer[1].ListItem;
                        // The save dialog opens only when the message box returns Ok.
                        if (MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            try
                            {
                                SaveFileDialog saveDialog = new SaveFileDialog();
                                saveDialog.DefaultExt = "*.zip";
                                saveDialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                                // A name such as "BSEAUC.dat" becomes the default "BSEAUC.zip".
                                saveDialog.DefaultFileName = Path.GetFileName(lcFileName).Replace(".dat", "") + ".zip";
                                saveDialog.FilterIndex = 1;
                                if (saveDialog.ShowDialog() == true)
                                {
                                    BinaryWriter writer = new BinaryWriter(saveDialog.OpenFile());
                                    writer.Write(zipBytes);
                                    writer.Close();
                                    if (MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.YesNo) == AppControls.ErrorWindow.Result.Yes)
                                        DeCompressor.UnZipFileOpen(saveDialog.FileName);
                                }
                            }
                            catch (Exception ex)
                            {
                                MessageHelper.Show(ex.Message, "Error");
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps OptionName to the role name to check, then sends the check on a new import client;
        /// the outcome arrives in loWebSrv_CheckTradeRoleCompleted.
        /// </summary>
        private void CheckTradeRole()
        {
            // The loading state is set before the request, so it stays on until the completion
            // handler runs.
            IsLoading = true;
            switch (OptionName)
            {
                case "braddon32740": strRoleName = "updatephysicalflag"; break;
                case "brPersonalAd2778": strRoleName = "BSESECTORALLOC"; break;
                case "brImpindfile2878": strRoleName = "NSECASHVARMG13"; break;
                case "brAddonUtili2503": strRoleName = "FATCAPOAGURIMPORT"; break;
                case "brAddonUtili2438": strRoleName = "NSEBKTYPETRF"; break;
                case "brImpindfile2818": strRoleName = "IMPORTTOKENMAST"; break;
                case "brSystemSupp2608": strRoleName = "LICENSEACTIVATION"; break;
                case "brPersonalAd2877": strRoleName = "IMPBSE52WEEKHIGHLOW"; break;
                case "braddon32807": strRoleName = "CLEARCORPSCRIPUPDATE"; break;
                case "brSEBIInspec2641": strRoleName = "IMPORTBANKBALANCE"; break;
                case "brImpindfile2902": strRoleName = "IMPCCPLEDGESECSTOCK"; break;
                case "brImpindfile2916": strRoleName = "IMPDPPLEDGESECSTOCK"; break;
                case "brImpindfile2901": strRoleName = "EXCHEPRESPONSEIMP"; break;
                case "braddon32989": strRoleName = "IMPPOAMARSHORTFALL"; break;
                case "braddon32987": strRoleName = "IMPCCREPLEDGEVALUATION"; break;
                case "braddon32951": strRoleName = "IMPEXREPLEDGEDTLS"; break;
                case "braddon33002": strRoleName = "IMPCCREPLEDGEDTLS"; break;
                case "brSEBIInspec2993": strRoleName = "SEGALLOCATERESPONSE"; break;
                case "brImpindfile2926": strRoleName = "IMPQRRESPONSE"; break;
                // Any option not listed, including the auction transfer screens, checks the
                // "AUTOTRADEUPLOAD" role.
                default: strRoleName = "AUTOTRADEUPLOAD"; break;
            }
            // The subscription is made on a newly created client, so each call attaches the
            // handler to the client that sends that request.
            loWebSrv = ServiceFactory.CreateImportClient();
            loWebSrv.CheckTradeRoleCompleted += loWebSrv_CheckTradeRoleCompleted;
            loWebSrv.CheckTradeRoleAsync(strRoleName, null);
        }
    }
}
