/*
 * Completion handlers for the ImportExchange control's asynchronous service calls. Each handler
 * checks the call's error with DeCompressor.ErrorHandle, unpacks the result into a list of
 * ListContainer, and deserializes each container's ListItem into typed rows. Those rows are bound
 * to grdImportExchange, grdTabCloseout1 or the search popup. The handlers share the fields
 * _ExchSpanMar, _Foclostab, _Companylist, _MainClientDeatails and _OrderUpd, plus the IsLoading
 * flag and myTimer. Most handlers remove themselves from the client event on entry, so each new
 * call must subscribe again. On an exception a handler logs through LDErrorWriter, and most also
 * clear IsLoading and stop the timer.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using Model;
using AppControls;
using FenraTo.SystemSupportProxy;
using System.Data;
using DevExpress.Printing;
using FenraTo;
using FenraTo.MasterProxy;
using FenraTo.SystemSupport.TransactionUpload;

namespace FenraTo.SystemSupport.ImportDataFile
{
    /// <summary>
    /// Interaction logic for ImportExchange.xaml
    /// </summary>
    public partial class ImportExchange : AppControls.BaseControl
    {
        /// <summary>
        /// Receives a list of clsZipFile. Element 1 holds the packed container list, and element 0
        /// carries ZipName and ZipStream. When trade upload is checked, the selected rows are
        /// turned into ModSettleExchMast entries and opened in an upload tab; otherwise the user
        /// may save the zip. After either branch, and also when there is no data, the close-out
        /// grids are refilled from the same containers. This handler does not unsubscribe itself.
        /// </summary>
        void mClient_focloseoutCompleted(object sender, focloseoutCompletedEventArgs e)
        {
            
            try
            {
                List<ListContainer> lstContainer= new List<ListContainer>();
                List<ListContainer> lstFOTable = new List<ListContainer>();
                List<clsZipFile> lstZipFile = new List<clsZipFile>();

                // lstZipFile stays the empty list created above when the call failed or returned
                // null.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
                    lstZipFile = e.Result;

                IEnumerator enumCloseOut = lstZipFile.GetEnumerator();

                // ErrorHandle is evaluated first, so lstZipFile[1] is only read after the error
                // check passes. The out overload of Execute acts as the condition and fills
                // lstContainer.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(lstZipFile[1], out lstContainer, true, "", ""))
                {
                    // The "No Data Found" text in the first zip's name skips both the upload and
                    // the save prompt, but the grid refresh below still runs.
                    if (!System.Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                    {
                        // IsChecked is a nullable bool, so an indeterminate checkbox counts as
                        // unchecked here.
                        if (chkTradeUpload.IsChecked == true)
                        {
                            List<ExchSpanMarginSC> lstTradeFile = new List<ExchSpanMarginSC>();

                            // Container 0 holds the list of FO table blocks and container 1 the
                            // exchange rows. Both are read again after this branch.
                            lstFOTable = DeCompressor.Execute<List<Model.ListContainer>>(lstContainer[0].ListItem, "");
                            _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(lstContainer[1].ListItem, "");

                            List<ModSettleExchMast> objExchMast = new List<ModSettleExchMast>();
                            // Only rows with Nselect set become upload entries.
                            lstTradeFile = _ExchSpanMar.Where(x => x.Nselect).ToList();

                            for (int item = 0; item < lstTradeFile.Count; item++)
                            {
                                // For brexpindfl2367 the row's own columns and the file type
                                // "CloseOut" are copied as they are. Other options use the
                                // TRF-prefixed columns and look up operation and segment from the
                                // exchange master.
                                if (OptionName == "brexpindfl2367")
                                    objExchMast.Add(new ModSettleExchMast { CEXCHANGE = lstTradeFile[item].EXCHCODE, CBOOKTYPE = lstTradeFile[item].GROUPNAME, CBOOKTYPECODE = lstTradeFile[item].GROUPCODE, COPERATION = lstTradeFile[item].OPERATION, NSETTLEMENTNO = lstTradeFile[item].VALLAN, IgnoreBrokerage = lstTradeFile[item].IgnoreBrokerage, CFILETYPE = "CloseOut", CFILENAME = lstTradeFile[item].NEWFILENAME, CNEWFILENAME = lstTradeFile[item].NEWFILENAME, CSEGMENTPERMITTED = lstTradeFile[item].CSEGMENTPERMITTED, DTRANDATE = dtTransaction.DateTime, OPTIONNAME = "brexpindfl2367", NSelect = lstTradeFile[item].Nselect, cMainmember = lstTradeFile[item].cMainmember,MemberCode=lstTradeFile[item].MemberCode});

                                else
                                {
                                    // Trimmed because it is compared for exact equality with
                                    // CEXCHANGE and is also stored in the entry.
                                    string lcExchange = lstTradeFile[item].TRFEXCHCODE.Trim();

                                    // The first exchange master entry with this code supplies
                                    // OPERATION and CSEGMENTPERMITTED for the entry.
                                    getExchangemaster objExchange = listExchange.Where(m => m.CEXCHANGE == lcExchange).FirstOrDefault();
                                    // The book type code comes from the first _BookType entry
                                    // whose GroupName equals the row's TRFGROUPNAME.
                                    string GroupCode=(_BookType.Where(x => x.GroupName == lstTradeFile[item].TRFGROUPNAME).FirstOrDefault()).GroupCode;
                                    // CFILETYPE is "Terminal" only when the option is
                                    // brImpindfile2735, the exchange is "BSE" and the group is
                                    // "AF"; any other combination gives "Shortage". OPTIONNAME is
                                    // set to "brexpindfl2367" in this branch as well.
                                    objExchMast.Add(new ModSettleExchMast { CEXCHANGE = lcExchange, CBOOKTYPE = lstTradeFile[item].TRFGROUPNAME, CBOOKTYPECODE = GroupCode, COPERATION = objExchange.OPERATION, NSETTLEMENTNO = lstTradeFile[item].TRFVALLAN, IgnoreBrokerage = lstTradeFile[item].IgnoreBrokerage, CFILETYPE = (OptionName == "brImpindfile2735" && lcExchange.Trim() == "BSE" && lstTradeFile[item].TRFGROUPNAME == "AF") ? "Terminal" : "Shortage", CFILENAME = lstTradeFile[item].NEWFILENAME, CNEWFILENAME = lstTradeFile[item].NEWFILENAME, CSEGMENTPERMITTED = objExchange.CSEGMENTPERMITTED, DTRANDATE = dtTransaction.DateTime, OPTIONNAME = "brexpindfl2367", NSelect = lstTradeFile[item].Nselect, cMainmember = lstTradeFile[item].cMainmember,MemberCode=lstTradeFile[item].MemberCode});
                                }
                            }
                            // The upload control is built with the option string
                            // "brImpindfile2328" and the selected entries, then added as a tab
                            // titled "Auto Trade Upload".
                            objAutoTrade = new AutoTransUpload("brImpindfile2328", objExchMast.Where(x=>x.NSelect).ToList(), null, null);
                            AddTabItem((FrameworkElement)objAutoTrade, "Auto Trade Upload");
                            this.TabIndex = 1;
                            
                        }
                        else
                        {
                            // Save path: only the btnSave answer continues; any other answer
                            // leaves the file unsaved.
                            ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.SaveCancel);
                            if (result == ErrorWindow.Result.btnSave)
                            {
                                
                                var dialog = new SaveFileDialog();
                                // DefaultFileName pre-fills the server's zip name, and FilterIndex
                                // 1 makes the zip filter the initial choice.
                                dialog.DefaultExt = "*.zip";
                                dialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                                dialog.DefaultFileName = e.Result[0].ZipName;
                                dialog.FilterIndex = Convert.ToInt32(1);
                                if (dialog.ShowDialog() == true)
                                {
                                    // The server's zip bytes are written unchanged to the chosen
                                    // file, and the writer is closed to flush them.
                                    BinaryWriter bw = new BinaryWriter(dialog.OpenFile());
                                    bw.Write(e.Result[0].ZipStream);
                                    bw.Close();

                                    ErrorWindow.Result msgResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);

                                    // The saved archive is opened only when the message result is
                                    // btnStartFile.
                                    if (msgResult == ErrorWindow.Result.btnStartFile)
                                    {
                                        DeCompressor.UnZipFileOpen(dialog.FileName);
                                    }

                                    grdImportExchange.Focus();
                                }
                            }
                        }
                    }

                    // Deserialized again here so the grids refresh in every case, including when
                    // the upload or save branch was skipped.
                    lstFOTable = DeCompressor.Execute<List<Model.ListContainer>>(lstContainer[0].ListItem, "");
                    _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(lstContainer[1].ListItem, "");
                    // Cleared first so close-out rows from an earlier call do not pile up with the
                    // new ones.
                    _Foclostab.Clear();

                    // Each FO table block holds its own packed list of close-out rows, and these
                    // are appended in order.
                    for (int i = 0; i <= lstFOTable.Count - 1; i++)
                    {
                        var FOCloseTabOut = DeCompressor.Execute<List<tblFocloseTbl1SC>>(lstFOTable[i].ListItem, "");
                        _Foclostab.AddRange(FOCloseTabOut);
                    }
                    // Setting the source to null first forces the grid to rebind even when it
                    // receives the same list instance again.
                    grdImportExchange.ItemsSource = null;
                    grdImportExchange.ItemsSource = _ExchSpanMar;
                    if (_Foclostab == null || _Foclostab.Count == 0)
                    {
                        MessageHelper.Show("Close Out Details Not Found", "No Details", grdImportExchange);
                    }
                    else
                    {
                        // The focused row's exchange-book cell text is the filter key. A close-out
                        // row matches when its Exchange and BookType joined together equal that
                        // text, e.g. "BSE" + "AF" gives "BSEAF".
                        string TextSelected = grdImportExchange.GetCellValue(grdImportExchange.View.FocusedRowHandle, gcExchBook) as string;
                        if (TextSelected != null)
                        {
                            List<tblFocloseTbl1SC> myCareer = _Foclostab.Where(x => x.Exchange + x.BookType == TextSelected).ToList();
                            if (myCareer  != null)
                            {
                                grdTabCloseout1.ItemsSource = myCareer.ToList();
                                 // The tab header depends on the option: " FO Delivery" for
                                 // brImpindfile2735 and " Close Out Details" otherwise.
                                 TabCloseout1.Header = (OptionName == "brImpindfile2735") ? " FO Delivery": " Close Out Details";
                            }
                            else
                            {
                                grdTabCloseout1.ItemsSource = null;

                            }
                        }
                    }

                }

                // Reset on normal completion. The catch block repeats both steps because this code
                // is not in a finally block.
                IsLoading = false;
                myTimer.StopTimer();

            }
            catch (Exception objException)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                
            }
        }
        /// <summary>
        /// Container 0 holds the exchange rows shown in the main grid. For brAddonUtili1401,
        /// container 1 also holds order details shown in grdTabCloseout1. The handler unsubscribes
        /// first, so it runs once for each subscription.
        /// </summary>
        void mClient_ImportExchangeCompleted(object sender, ImportExchangeCompletedEventArgs e)
        {
            try
            {
                mClient.ImportExchangeCompleted -= new EventHandler<ImportExchangeCompletedEventArgs>(mClient_ImportExchangeCompleted);
                IsLoading = false;
                List<Model.ListContainer> lstContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(lstContainer[0].ListItem, "");
                    // When no rows come back, the grid keeps whatever it showed before.
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        grdImportExchange.RefreshData();
                        grdImportExchange.ItemsSource = _ExchSpanMar;
                        // Puts the cursor on the first column so keyboard entry starts there.
                        grdImportExchange.CurrentColumn = grdImportExchange.Columns[0];
                        grdImportExchange.Focus();
                        if (OptionName == "brAddonUtili1401")
                        {
                            _OrderUpd = DeCompressor.Execute<List<Model.ModOrderDetailSC>>(lstContainer[1].ListItem, "");
                            // An empty or null order list clears the lower grid instead of leaving
                            // old orders visible.
                            if (_OrderUpd != null && _OrderUpd.Count > 0)
                            {
                                grdTabCloseout1.ItemsSource = _OrderUpd;
                            }
                            else
                            {
                                grdTabCloseout1.ItemsSource = null;
                            }
                        }
                    }
                }
                // The timer stops whether or not unpacking succeeded.
                myTimer.StopTimer();


            }
            catch (Exception objException)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// Same flow as the exchange import, except that the grid shows a deduplicated copy.
        /// _ExchSpanMar still keeps every row as received.
        /// </summary>
        void mClient_ImportIlliquidCompleted(object sender, ImportIlliquidCompletedEventArgs e)
        {
            try
            {
                mClient.ImportIlliquidCompleted -= new EventHandler<ImportIlliquidCompletedEventArgs>(mClient_ImportIlliquidCompleted);
                IsLoading = false;
                List<Model.ListContainer> lstContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(lstContainer[0].ListItem, "");
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        // Distinct uses ListComparer's equality and keeps the first occurrence of
                        // each duplicate, in the original order.
                        List<ExchSpanMarginSC> nlist = _ExchSpanMar.Distinct(new ListComparer()).ToList();
                        List<ExchSpanMarginSC> ndist = nlist;
                        grdImportExchange.RefreshData();
                        grdImportExchange.ItemsSource = ndist;
                        grdImportExchange.CurrentColumn = grdImportExchange.Columns[0];
                        grdImportExchange.Focus();
                    }
                }
                myTimer.StopTimer();


            }
            catch (Exception objException)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        #region CompanyService 

        /// <summary>
        /// UserState picks the target. "SearchWindow" fills the search popup. "LostF" writes the
        /// first company's FIBSACCT into the focused row's CSCRIPNAME cell. This handler does not
        /// stop myTimer.
        /// </summary>
        void mClient_GetcompanylisttblCompleted(object sender, GetcompanylisttblCompletedEventArgs e)
        {
            try
            {
                mClientDt.GetcompanylisttblCompleted -= new EventHandler<GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                List<Model.ListContainer> lstContainer = null;
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    _Companylist = DeCompressor.Execute<List<Model.GetCompanyListTbl>>(lstContainer[0].ListItem, "");
                    if (e.UserState.ToString() == "SearchWindow")
                    {
                        // The loading panel is hidden before binding so it does not stay over the
                        // results.
                        search.GridControl.ShowLoadingPanel = false;
                        if (_Companylist.Count > 0)
                        {
                            search.ItemsSource = _Companylist;
                        }
                        else
                        {
                            // The empty list is still bound, so rows from an earlier search are
                            // cleared before the message is shown.
                            search.ItemsSource = _Companylist;
                            MessageHelper.Show("No data found", "Data");
                        }
                    }
                    if (e.UserState.ToString() == "LostF")
                    {
                        if (_Companylist.Count > 0 && _Companylist != null)
                        {
                            // Only the first returned company is used, even if several match.
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CSCRIPNAME"], _Companylist.FirstOrDefault().FIBSACCT);
                            grdImportExchange.CurrentColumn = gcScripName;
                            grdImportExchange.Focus();
                        }
                        else
                        {
                            // A single space clears the visible cell. Focus moves to the scrip
                            // name column so the user can re-enter the code.
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CSCRIPNAME"], " ");
                            grdImportExchange.CurrentColumn = gcScripName;
                            MessageHelper.Show("Scrip Code not found", "No Data", grdImportExchange);
                            return;
                        }
                    }
                }

            }
            catch (Exception objException)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        #endregion

        #region Search Clients  Grid Details
        /// <summary>
        /// UserState "ClientSerch" fills the search popup, and "ClientLost" fills the focused row's
        /// FIBSACCT cell. The Equals call compares string values. This handler does not stop
        /// myTimer.
        /// </summary>
        void mClient_GetMainClientCompleted(object sender, GetMainClientCompletedEventArgs e)
        {
            try
            {
                mClientDt.GetMainClientCompleted -= new EventHandler<GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                List<Model.ListContainer> lstContainer = null;
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    _MainClientDeatails = DeCompressor.Execute<List<Model.getClientlisttable>>(lstContainer[0].ListItem, "");
                    if (e.UserState.Equals("ClientSerch"))
                    {
                        // The loading panel is hidden before binding so it does not stay over the
                        // results.
                        search.GridControl.ShowLoadingPanel = false;
                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                        {
                            search.ItemsSource = _MainClientDeatails;
                        }
                        else
                        {
                            // The empty list is still bound, so stale search rows are cleared
                            // before the message is shown.
                            search.ItemsSource = _MainClientDeatails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }
                    }
                    else if (e.UserState.Equals("ClientLost"))
                    {
                        if (_MainClientDeatails.Count > 0 && _MainClientDeatails != null)
                        {
                            // Only the first returned client is used, even if several match.
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["FIBSACCT"], _MainClientDeatails.FirstOrDefault().FIBSACCT);
                            grdImportExchange.CurrentColumn = gcClientName;
                            grdImportExchange.Focus();
                        }
                        else
                        {
                            // A single space clears the cell, and the cursor returns to the client
                            // name column for re-entry.
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["FIBSACCT"], " ");
                            grdImportExchange.CurrentColumn = gcClientName;
                            MessageHelper.Show("Client Code not found", "No Data", grdImportExchange);
                            return;
                        }

                    }
                }

            }
            catch (Exception objException)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion

        /// <summary>
        /// IsLoading is cleared before the try block, so it is reset even if the update loop
        /// throws. The handler neither unsubscribes nor stops myTimer.
        /// </summary>
        void mClient_prodCodeUpdateCompleted(object sender, prodCodeUpdateCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                if(DeCompressor.ErrorHandle(e.Error, "",null, ""))
                {
                    List<ExchSpanMarginSC> objExch=new List<ExchSpanMarginSC>();
                    // The rows are taken from the grid's current source, which must be a
                    // List<ExchSpanMarginSC>, so the flags are set on the rows the user sees.
                    objExch = (List<ExchSpanMarginSC>)grdImportExchange.ItemsSource;
                    // UserState carries the text that identifies the updated exchange file(s).
                    string lstExchFile = e.UserState.ToString();
                    foreach (ExchSpanMarginSC Obj in objExch)
                    {
                        // Matching is by substring containment, not equality. For example, a row
                        // with VALLAN 12 matches any state text containing "12", such as "123".
                        // All three values must appear.
                        if (lstExchFile.Contains(Obj.EXCHCODE) && lstExchFile.Contains(Obj.GROUPCODE) && lstExchFile.Contains(Obj.VALLAN.ToString()))
                            Obj.ErrorFlag=e.Result;
                    }
                    // The same list is assigned again and then RefreshData runs, so the changed
                    // ErrorFlag values are shown.
                    grdImportExchange.ItemsSource = objExch;
                    grdImportExchange.RefreshData();
                    objExch = null;
                    lstExchFile = null;
                }
            }
            catch (Exception objExp)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objExp.Message, objExp.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the exchange import: container 0 holds the rows for the main grid, and
        /// nothing changes when the result is empty.
        /// </summary>
        void mClient_ImportNavDetailsCompleted(object sender, ImportNavDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.ImportNavDetailsCompleted -= new EventHandler<ImportNavDetailsCompletedEventArgs>(mClient_ImportNavDetailsCompleted);
                IsLoading = false;
                List<Model.ListContainer> lstContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(lstContainer[0].ListItem, "");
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
            catch (Exception objException)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Same flow as the NAV import, for settlement master rows. The handler unsubscribes first
        /// and stops the timer on both paths.
        /// </summary>
        void mClient_getSettleMastImportCompleted(object sender, getSettleMastImportCompletedEventArgs e)
        {
            try
            {
                mClient.getSettleMastImportCompleted -= new EventHandler<getSettleMastImportCompletedEventArgs>(mClient_getSettleMastImportCompleted);
                IsLoading = false;
                List<Model.ListContainer> lstContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    // When the result is empty, the grid and its focus stay as they were.
                    _ExchSpanMar = DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(lstContainer[0].ListItem, "");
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
            catch (Exception objException)
            {
                myTimer.StopTimer();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(objException.Message, objException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
            
        }
    }

}
