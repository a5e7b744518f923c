/*
 * Drives the pop-up search that fills lookup cells of the import grid. search_RadioButtonChecked
 * turns the label of the button the user picks into a filter fragment and starts an asynchronous
 * list request. Flagserach and OptionName choose which request is made. search_SearchDone copies
 * the chosen search row back into the grid's focused row. Flagserach selects the lookup: 1 fills
 * the client code and name, 2 the scrip code and name, and 3 the depository columns from pledgee
 * or depository master rows. The field tcMainstring carries the built filter, and closing the
 * search detaches the radio button handler, so that handler fires again only if it is reattached.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;

using System.Windows.Resources;
using System.Reflection;
using System.Windows.Threading;

using AppControls;


namespace FenraTo.SystemSupport.ImportDataFile
{
    /// <summary>
    /// Class responsible for importing data from an exchange file.
    /// </summary>
    public partial class ImportExchange : BaseControl, IBaseControl 
    {

        #region Methods

        /// <summary>
        /// Called when the Search operation is complete.
        /// </summary>
        /// <param name="completedWork">Flag indicating whether the search operation is completed or not.</param>
        private void search_SearchDone(bool completedWork)
        {
            try
            {
                // Cells are written only when the search reports completed work; in every case the
                // search is still hidden and unhooked below.
                if (completedWork == true)
                {
                    // Flagserach tells which lookup opened the search, and so which model type the
                    // selected row is expected to be.
                    if (Flagserach == 1)
                    {
                        // The `as` cast yields null when the selection is missing or of another
                        // type, and then the grid is left unchanged.
                        Model.getClientlisttable Editrow = search.TableView.DataControl.SelectedItem as Model.getClientlisttable;
                        if (Editrow != null)
                        {
                            // Both values go into the focused row, so the grid focus must not move
                            // while the search is open.
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["COOWNCODE"], Editrow.OOWNCODE);
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["FIBSACCT"], Editrow.FIBSACCT);
                            // Moving the current column to the client name and refocusing the grid
                            // lets typing resume after the looked-up columns.
                            grdImportExchange.CurrentColumn = gcClientName;
                            grdImportExchange.Focus();
                        }
                    }
                    else if (Flagserach == 2)
                    {
                        // For the scrip lookup, the row type is GetCompanyListTbl whichever
                        // OptionName is active.
                        Model.GetCompanyListTbl Editrow = search.TableView.DataControl.SelectedItem as Model.GetCompanyListTbl;
                        if (Editrow != null)
                        {
                            // Under this option, the scrip code is taken from OOWNCODE; otherwise
                            // the trading symbol CSYMBOL is used.
                            if (OptionName == "brexpindfl2884")
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CSCRIPCODE"], Editrow.OOWNCODE);
                            else
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CSCRIPCODE"], Editrow.CSYMBOL);
                            // The scrip name column is filled from FIBSACCT.
                            grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CSCRIPNAME"], Editrow.FIBSACCT);
                            grdImportExchange.CurrentColumn = gcScripName;
                            grdImportExchange.Focus();
                        }
                    }
                    else if (Flagserach == 3)
                    {
                        // Under this OptionName, the depository lookup lists pledgee rows; any
                        // other option lists depository master rows with different field names.
                        if (OptionName == "brexpindfl2884")
                        {
                            Model.PledgeeDetails Editrow = search.TableView.DataControl.SelectedItem as Model.PledgeeDetails;
                            if (Editrow != null)
                            {
                                // Pledgee rows map CDPID to the code, the pledgee name to the name
                                // column and CDPCODE to the depository column.
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["COOWNCODE"], Editrow.CDPID);
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["FIBSACCT"], Editrow.CPLEDGEENAME);
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CDEPOSITORY"], Editrow.CDPCODE);
                                grdImportExchange.CurrentColumn = gcClientName;
                                grdImportExchange.Focus();
                            }
                        }
                        else
                        {
                            // Depository master rows fill the same three columns from DpCode,
                            // DepositoryName and Depository.
                            Model.DpMasterSC Editrow = search.TableView.DataControl.SelectedItem as Model.DpMasterSC;
                            if (Editrow != null)
                            {
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["COOWNCODE"], Editrow.DpCode);
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["FIBSACCT"], Editrow.DepositoryName);
                                grdImportExchange.SetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CDEPOSITORY"], Editrow.Depository);
                                grdImportExchange.CurrentColumn = gcClientName;
                                grdImportExchange.Focus();
                            }
                        }
                    }
                }
                // Hiding the search and removing the radio button handler end the session. If an
                // exception is thrown while cells are written, these two steps are skipped.
                search.Hide();
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                // Errors are only logged together with the method name, so a failed lookup leaves
                // the grid as it was and raises nothing to the caller.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Called when the user checks a radio button for search options.
        /// </summary>
        /// <param name="sender">The sender of the event.</param>
        /// <param name="e">Event arguments.</param>
        private void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Clearing the filter first means a letter choice never builds on an earlier one.
                // It also means Refresh sends an empty filter, or the bare category condition for
                // Flagserach 2.
                tcMainstring = string.Empty;
                // The button's Content text is the choice itself: "All", "0-9", a single letter,
                // "Refresh" or "Confirm".
                string tcAlpha = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();

                // A new master client is created on every click, so each completion handler is
                // attached to a fresh instance.
                mClientDt = ServiceFactory.CreateMasterClient();
                if (Flagserach == 1)
                {
                    // Confirm starts no request and Refresh is handled separately below, so this
                    // block runs only for All, 0-9 or a letter.
                    if (tcAlpha != "Refresh" && tcAlpha != "Confirm")
                    {
                        // The "0-9" filter keeps names whose first character's ASCII code is
                        // outside 65 to 90, the range of the letters A to Z. For "B", the filter
                        // becomes " and FIBSACCT like 'B%' and (...Bank...Cash...)". Single quotes
                        // in the label are doubled so that they stay inside the quoted literal.
                        if (tcAlpha == "All")
                            tcMainstring = string.Empty;
                        else if (tcAlpha == "0-9")
                            tcMainstring = " and (ascii(substr(FIBSACCT, 1,1)) < 65 or ascii(substr(FIBSACCT, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        else
                            tcMainstring = tcMainstring + " and FIBSACCT like '" + tcAlpha.Replace("'", "''") + "%' " + "and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        // The handler is attached before the asynchronous call starts, so its
                        // completion event is received.
                        mClientDt.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClientDt.GetMainClientAsync(tcMainstring, "ClientSerch");
                        // The loading panel is shown while the request is outstanding.
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    if (tcAlpha == "Refresh")
                    {
                        mClientDt.GetMainClientCompleted += new EventHandler<MasterProxy.GetMainClientCompletedEventArgs>(mClient_GetMainClientCompleted);
                        mClientDt.GetMainClientAsync(tcMainstring, "ClientSerch");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
                else if (Flagserach == 2)
                {
                    if (tcAlpha != "Refresh" && tcAlpha != "Confirm")
                    {
                        // Every scrip filter begins with the category condition, so "All" still
                        // leaves out EQUITY rows.
                        if (tcAlpha == "All")
                            tcMainstring = " and category != 'EQUITY' ";
                        else if (tcAlpha == "0-9")
                            tcMainstring = " and category != 'EQUITY' And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                        else
                            tcMainstring = " and category != 'EQUITY' And fibsacct like '" + tcAlpha.Replace("'", "''") + "%' ";
                        string CScripType = "SearchWindow";
                        // Under this option, the filter is rewritten for another table. For "B", "
                        // and category != 'EQUITY' And fibsacct like 'B%' " becomes " All And
                        // tblpoaidmaster.cdpid like 'B%' ". The replacements are case-sensitive,
                        // so "And" and "fibsacct" must match exactly as written above.
                        if (OptionName == "brexpindfl2884")
                        {
                            tcMainstring = tcMainstring.Replace("and category != 'EQUITY'", "All");
                            tcMainstring = tcMainstring.Replace("fibsacct", "tblpoaidmaster.cdpid");
                        }
                        mClientDt.GetcompanylisttblCompleted += new EventHandler<MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                        // The list is requested with the fixed argument 98, the built filter and
                        // the type "SearchWindow".
                        mClientDt.GetcompanylisttblAsync(98, tcMainstring, CScripType);
                        search.GridControl.ShowLoadingPanel = true;
                    }
                    if (tcAlpha == "Refresh")
                    {
                        mClientDt.GetcompanylisttblCompleted += new EventHandler<MasterProxy.GetcompanylisttblCompletedEventArgs>(mClient_GetcompanylisttblCompleted);
                        mClientDt.GetcompanylisttblAsync(98, tcMainstring, "SearchWindow");
                        search.GridControl.ShowLoadingPanel = true;
                    }
                }
                else if (Flagserach == 3)
                {
                    if (OptionName == "brexpindfl2884")
                    {
                        if (tcAlpha != "Refresh" && tcAlpha != "Confirm")
                        {
                            // "All" sends an empty filter, so every pledgee row is listed. Letter
                            // filters test the first character of CPLEDGEENAME.
                            if (tcAlpha == "All")
                                tcMainstring = "";
                            else if (tcAlpha == "0-9")
                                tcMainstring = " and (ascii(substr(tblpledgeemst.CPLEDGEENAME, 1,1)) < 65 or ascii(substr(tblpledgeemst.CPLEDGEENAME, 1,1)) > 90) ";
                            else
                                tcMainstring = tcMainstring + " and tblpledgeemst.CPLEDGEENAME like '" + tcAlpha.Replace("'", "''") + "%' ";
                            // Pledgee rows come from the day-to-day service instead of the master
                            // client created above, and a new client is created for each request.
                            loData = ServiceFactory.CreateDayToDayClient();
                            loData.GetmasterCompleted += new EventHandler<DayToDayProxy.GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
                            loData.GetmasterAsync(tcMainstring, "", "DpSearch");
                            search.GridControl.ShowLoadingPanel = true;
                        }
                        if (tcAlpha == "Refresh")
                        {
                            loData = ServiceFactory.CreateDayToDayClient();
                            loData.GetmasterCompleted += new EventHandler<DayToDayProxy.GetmasterCompletedEventArgs>(loData_GetmasterCompleted);
                            loData.GetmasterAsync(tcMainstring, "", "DpSearch");
                            search.GridControl.ShowLoadingPanel = true;
                        }
                    }
                    else
                    {
                        if (tcAlpha != "Refresh" && tcAlpha != "Confirm")
                        {
                            // Depository master filters test the first character of
                            // tblDpmaster.cdepositoryname in the same way as the other lookups.
                            if (tcAlpha == "All")
                                tcMainstring = "";
                            else if (tcAlpha == "0-9")
                                tcMainstring = " and (ascii(substr(tblDpmaster.cdepositoryname, 1,1)) < 65 or ascii(substr(tblDpmaster.cdepositoryname, 1,1)) > 90) ";
                            else
                                tcMainstring = tcMainstring + " and tblDpmaster.cdepositoryname like '" + tcAlpha.Replace("'", "''") + "%' ";
                            // The completion handler is attached to the new client before
                            // GetDiectDPmasterAsync starts, as in the other branches.
                            mClientDt.GetDiectDPmasterCompleted += new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClientDt_GetDiectDPmasterCompleted);
                            mClientDt.GetDiectDPmasterAsync(tcMainstring, "DpSerch");
                            search.GridControl.ShowLoadingPanel = true;
                        }
                        if (tcAlpha == "Refresh")
                        {
                            mClientDt.GetDiectDPmasterCompleted += new EventHandler<MasterProxy.GetDiectDPmasterCompletedEventArgs>(mClientDt_GetDiectDPmasterCompleted);
                            mClientDt.GetDiectDPmasterAsync(tcMainstring, "DpSerch");
                            search.GridControl.ShowLoadingPanel = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure while the filter is built or the request starts is only logged, and
                // the loading panel may not have been shown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Methods
    }
}
