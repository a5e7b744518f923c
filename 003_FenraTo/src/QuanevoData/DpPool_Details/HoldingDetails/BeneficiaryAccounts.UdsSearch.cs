/*
 * Lets the user pick scrip or client accounts from a pop-up search grid, mSearchBox, and copies
 * the picks back into the usrBillPrintOption form. A radio-button click builds a SQL filter
 * fragment in tcMainstring from the chosen first character. It then calls one of two asynchronous
 * services, picked by OptionName. Each completion callback decompresses the reply into
 * mListContainer and fills the grid, using GridSearchColumnGenerator for the columns. When the
 * search ends, UdsSearch_SearchDone writes the current or ticked rows into range boxes, the
 * strFrom/strTo/strAccountFrom/strAccountTo codes, or comma lists.
 */
#region Using Directives

using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
#endregion

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
    /// <summary>
    /// Interaction logic for BeneficiaryAccounts.xaml
    /// </summary>
    public partial class BeneficiaryAccounts : BaseControl, IBaseControl
    {
        /// <summary>
        /// Runs on each filter radio button of the search box. "All", "0-9" and single-character
        /// labels reload the grid with a first-character filter, "Refresh" reloads it with no
        /// filter, and "Confirm" only resets the shared state below.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Clears the filter, reply container and grid data context left by an earlier
                // click, so each request starts from an empty filter.
                tcMainstring = string.Empty;
                mListContainer = null;
                // The handler subscribes itself here, and each branch that starts a service call
                // removes it just before calling.
                mSearchBox.RadioButtonChecked += UdsSearch_RadioButtonChecked;
                mSearchBox.DataContext = null;
                bool tOPRequired = false;
                // Every request from this handler sorts on the account name column.
                mOrderBy = "FIBSACCT";
                // The filter comes from the clicked control's label, so the sender must be a
                // ContentControl. A button captioned "B" gives lcFilter "B".
                lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    // "All" leaves tcMainstring empty, so the service gets no extra condition.
                    if (lcFilter == "All")
                        tcMainstring = "";
                    else if (lcFilter == "0-9")
                    {
                        // The "0-9" fragment matches names whose first character code is below 65
                        // or above 90, that is, not an uppercase A–Z letter. A name starting with
                        // '7' (code 55) matches, for example.
                        if (OptionName == "brMISReports1367")
                        {
                            // For the brMISReports1367 screen, only the scrip pickers (CompUDS,
                            // CompFrom, CompTo) skip the extra condition that drops 'Bank' and
                            // 'Cash' account types.
                            if (usrBillPrintOption.CommonCalledOption == "CompUDS" || usrBillPrintOption.CommonCalledOption == "CompFrom" || usrBillPrintOption.CommonCalledOption == "CompTo")
                                tcMainstring = " and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) ";
                            else
                                tcMainstring = "  and (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        }
                        else
                            tcMainstring = " and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) ";
                    }
                    else
                    {
                        if (OptionName == "brMISReports1367")
                        {
                            if (usrBillPrintOption.CommonCalledOption == "CompUDS" || usrBillPrintOption.CommonCalledOption == "CompFrom" || usrBillPrintOption.CommonCalledOption == "CompTo")
                                tcMainstring = tcMainstring + " and Fibsacct like '" + lcFilter.Replace("'", "''") + "%'";
                            else
                                tcMainstring = tcMainstring + " and fibsacct like '" + lcFilter.Replace("'", "''") + "%' and (Ldfibs.Fibstype!='Bank' and Ldfibs.Fibstype!='Cash')";
                        }
                        else
                            tcMainstring = tcMainstring + " and Fibsacct like '" + lcFilter.Replace("'", "''") + "%'";
                    }

                    // Scrip pickers get an explicit order by in the fragment. The other pickers
                    // instead pass tOPRequired = true to the service.
                    if (usrBillPrintOption.CommonCalledOption == "CompUDS" || usrBillPrintOption.CommonCalledOption == "CompFrom" || usrBillPrintOption.CommonCalledOption == "CompTo")
                        tcMainstring += " order by Fibsacct ";
                    else
                        tOPRequired = true;

                    // brMISReports1367 uses the QuanevoData service, which already returns
                    // SearchCompany rows. Every other screen uses the master company list and
                    // projects its rows.
                    if (OptionName == "brMISReports1367")
                    {
                        loData = ServiceFactory.CreateQuanevoDataClient();
                        // The completion callback runs after the async call returns. The reply is
                        // read only when ErrorHandle reports no error and decompression succeeds,
                        // with the payload taken from the first container's ListItem.
                        loData.GetStockAgeingRangeUDSCompleted += (src, ea) =>
                        {
                            mListContainer = null;
                            if (DeCompressor.ErrorHandle(ea.Error, "", null) && DeCompressor.Execute(ea.Result, out mListContainer))
                            {
                                AssignSearchData(DeCompressor.Execute<List<SearchCompany>>(mListContainer[0].ListItem));
                            }
                            mListContainer = null;
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        };
                        // Removed just before the call, which pairs with the subscription at the
                        // top of the handler.
                        mSearchBox.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                        loData.GetStockAgeingRangeUDSAsync(1, tcMainstring, "", mOrderBy, tOPRequired, "brMISReports1367");
                    }
                    else
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        // Master-service callback. It projects GetCompanyListTbl rows to
                        // SearchCompany with NSelect false, so no row starts ticked, then rebuilds
                        // the columns and binds the list.
                        mClient.GetcompanylisttblCompleted += new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(delegate(object src, FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs eE)
                        {
                            mListContainer = null;
                            if (DeCompressor.ErrorHandle(eE.Error, "", null) && DeCompressor.Execute(eE.Result, out mListContainer))
                            {
                                List<Model.GetCompanyListTbl> mSearchListTemp = DeCompressor.Execute<List<GetCompanyListTbl>>(mListContainer[0].ListItem);
                                List<Model.SearchCompany> mSearchList = mSearchListTemp.Select(p => new SearchCompany { NSelect = false, OOWNCODE = p.OOWNCODE, FIBSACCT = p.FIBSACCT }).ToList<SearchCompany>();

                                // Columns are cleared and rebuilt on every reply, so they always
                                // match the current CommonCalledOption.
                                mSearchBox.Columns.Clear();
                                GridSearchColumnGenerator(usrBillPrintOption.CommonCalledOption);

                                // An empty result unbinds the grid and shows "No Data Found"
                                // instead of leaving the previous rows on screen.
                                if (mSearchList.Count > 0)
                                {
                                    mSearchBox.ItemsSource = mSearchList;
                                }
                                else
                                {
                                    mSearchBox.ItemsSource = null;
                                    MessageHelper.Show("No Data Found", "Data");
                                }
                                mSearchBox.GridControl.ShowLoadingPanel = false;
                                mSearchListTemp = null;
                                mSearchList = null;
                            }
                            mListContainer = null;
                        });
                        mSearchBox.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                        mClient.GetcompanylisttblAsync(1, tcMainstring);
                    }
                    // The loading panel is shown after the request starts, and the completion
                    // callbacks hide it again.
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }

                // Refresh reloads with an empty filter. tOPRequired is still false here, because
                // it is only set in the filtered branch above.
                if (lcFilter == "Refresh")
                {
                    tcMainstring = string.Empty;
                    if (OptionName == "brMISReports1367")
                    {
                        loData = ServiceFactory.CreateQuanevoDataClient();
                        loData.GetStockAgeingRangeUDSCompleted += (src, ea) =>
                        {
                            mListContainer = null;
                            if (DeCompressor.ErrorHandle(ea.Error, "", null) && DeCompressor.Execute(ea.Result, out mListContainer))
                            {
                                // Same reply handling as the filtered QuanevoData request:
                                // decompress, then AssignSearchData builds columns if needed and
                                // binds the rows.
                                List<SearchCompany> lsOpCode = DeCompressor.Execute<List<SearchCompany>>(mListContainer[0].ListItem);
                                AssignSearchData(lsOpCode);
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            mListContainer = null;
                        };
                        mSearchBox.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                        loData.GetStockAgeingRangeUDSAsync(1, tcMainstring, "", mOrderBy, tOPRequired, "brMISReports1367");
                    }
                    else
                    {
                        mClient = ServiceFactory.CreateMasterClient();
                        // Mirrors the filtered master-service callback, with an empty filter
                        // passed to GetcompanylisttblAsync.
                        mClient.GetcompanylisttblCompleted += new EventHandler<FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs>(delegate(object src, FenraTo.MasterProxy.GetcompanylisttblCompletedEventArgs eE)
                        {
                            mListContainer = null;
                            if (DeCompressor.ErrorHandle(eE.Error, "", null) && DeCompressor.Execute(eE.Result, out mListContainer))
                            {
                                List<GetCompanyListTbl> mSearchListTemp = DeCompressor.Execute<List<GetCompanyListTbl>>(mListContainer[0].ListItem);
                                List<Model.SearchCompany> mSearchList = mSearchListTemp.Select(p => new SearchCompany { NSelect = false, OOWNCODE = p.OOWNCODE, FIBSACCT = p.FIBSACCT }).ToList<SearchCompany>();
                                mSearchBox.Columns.Clear();
                                GridSearchColumnGenerator(usrBillPrintOption.CommonCalledOption);

                                if (mSearchList.Count > 0)
                                {
                                    mSearchBox.ItemsSource = mSearchList;
                                }
                                else
                                {
                                    mSearchBox.ItemsSource = null;
                                    MessageHelper.Show("No Data Found", "Data");
                                }
                                mSearchBox.GridControl.ShowLoadingPanel = false;
                                mSearchListTemp = null;
                                mSearchList = null;
                            }
                            mListContainer = null;
                        });
                        mSearchBox.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                        mClient.GetcompanylisttblAsync(1, tcMainstring);
                    }
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
                // Clears the label so a later click starts with no leftover filter value.
                lcFilter = null;
            }
            catch (Exception ex)
            {
                // Any exception in building or starting the requests is logged under this method's
                // name and not rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the grid title and fills six pipe-separated column strings, then hands them to
        /// generateCol.Generate. The same position in each string describes one column. For
        /// example, in "Select|Scrip Code|Scrip Name" with widths "60|100|250", the first column is
        /// Select, 60 wide, bound to NSelect.
        /// </summary>
        private void GridSearchColumnGenerator(string vCalledFrom = "")
        {
            try
            {
                // These two screens choose the layout from vCalledFrom. Multi-select pickers
                // (CompUDS, UDS) get a leading Select column, while range pickers show only code
                // and name.
                if (OptionName == "brMISReports1367" || OptionName.Equals("brHoldingDet1625"))
                {
                    mSearchBox.Columns.Clear();
                    if (vCalledFrom == "CompUDS")
                    {
                        mSearchBox.Title = "Uds Search Window";
                        lcFieldHeader = "Select|Scrip Code|Scrip Name";
                        lcFieldName = "NSelect|OOWNCODE|FIBSACCT";
                        lcColumnVisible = "Y|Y|Y";
                        lcColumnWidth = "60|100|250";
                        lcDataType = "K|C|C";
                        lcColumnSummary = "N|N|N";
                    }
                    if (vCalledFrom == "UDS")
                    {
                        mSearchBox.Title = "Uds Search Window";
                        lcFieldHeader = "Select|Client Code|Client Name";
                        lcFieldName = "NSelect|OOWNCODE|FIBSACCT";
                        lcColumnWidth = "70|100|250";
                        lcDataType = "K|C|C";
                        lcColumnVisible = "Y|Y|Y";
                        lcColumnSummary = "N|N|N";
                    }
                    // Range pickers reuse the control's own Title, so a Title of "Holding" gives
                    // "Holding Range Window".
                    if (vCalledFrom == "CompFrom" || vCalledFrom == "CompTo")
                    {
                        mSearchBox.Title = Title + " Range Window";
                        lcFieldHeader = "Scrip Code|Scrip Name";
                        lcFieldName = "OOWNCODE|FIBSACCT";
                        lcColumnVisible = "Y|Y";
                        lcColumnWidth = "100|250";
                        lcDataType = "C|C";
                        lcColumnSummary = "N|N";
                    }
                    if (vCalledFrom == "ClientFrom" || vCalledFrom == "ClientTo")
                    {
                        mSearchBox.Title = Title + " Range Window";
                        lcFieldHeader = "Client Code|Client Name";
                        lcFieldName = "OOWNCODE|FIBSACCT";
                        lcColumnWidth = "100|250";
                        lcDataType = "C|C";
                        lcColumnVisible = "Y|Y";
                        lcColumnSummary = "N|N";
                    }
                }
                else
                {
                    // Other screens choose the layout from the form's radio buttons instead of
                    // vCalledFrom. If both are checked, the rdCompRange block runs last and its
                    // values win.
                    if (usrBillPrintOption.rdCompUds.IsChecked == true)
                    {
                        mSearchBox.Columns.Clear();
                        mSearchBox.Title = usrBillPrintOption.rdRange.IsChecked == true ? "Range Search Window" : "Uds Search Window";
                        lcFieldHeader = "Select|Scrip Code|Scrip Name";
                        lcFieldName = "NSelect|OOWNCODE|FIBSACCT";
                        lcColumnVisible = "Y|Y|Y";
                        lcColumnWidth = "60|100|250";
                        lcDataType = "K|C|C";
                        lcColumnSummary = "N|N|N";
                    }
                    if (usrBillPrintOption.rdCompRange.IsChecked == true)
                    {
                        mSearchBox.Columns.Clear();
                        mSearchBox.Title = usrBillPrintOption.rdRange.IsChecked == true ? "Range Search Window" : "Uds Search Window";
                        lcFieldHeader = "Scrip Code|Scrip Name";
                        lcFieldName = "OOWNCODE|FIBSACCT";
                        lcColumnVisible = "Y|Y";
                        lcColumnWidth = "100|250";
                        lcDataType = "C|C";
                        lcColumnSummary = "N|N";
                    }
                }
                // If no branch above matched, Generate is called with whatever column strings the
                // fields still hold from an earlier call.
                generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds a SearchCompany list to the grid. It builds columns only when the grid has none,
        /// and shows "No Data Found" for an empty list.
        /// </summary>
        private void AssignSearchData(List<SearchCompany> vSearchList)
        {
            if (mSearchBox.Columns.Count == 0)
            {
                mSearchBox.Columns.Clear();
                GridSearchColumnGenerator(usrBillPrintOption.CommonCalledOption);
            }

            if (vSearchList.Count > 0)
                mSearchBox.ItemsSource = vSearchList;
            else
            {
                mSearchBox.ItemsSource = null;
                MessageHelper.Show("No Data Found", "Data");
            }
        }

        /// <summary>
        /// Runs when the search box closes. When completedWork is true, it copies the current grid
        /// row and any ticked rows into the form fields that match CommonCalledOption, then hides
        /// the box.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (true == completedWork)
                {
                    // Range pickers use the grid's current row. If that row is not a
                    // SearchCompany, none of the updates below run.
                    SearchCompany lStockAgeingRange = mSearchBox.GridControl.CurrentItem as SearchCompany;
                    if (lStockAgeingRange != null)
                    {
                        // Scrip range handling applies only when the form's chkEntComp box is
                        // unchecked and rdCompRange is checked.
                        if ((usrBillPrintOption.CommonCalledOption == "CompFrom" || usrBillPrintOption.CommonCalledOption == "CompTo") && usrBillPrintOption.chkEntComp.IsChecked == false && usrBillPrintOption.rdCompRange.IsChecked == true)
                        {
                            // The From pick is taken only while the From name box is empty. A
                            // CompFrom pick with From already filled changes nothing.
                            if (usrBillPrintOption.CommonCalledOption == "CompFrom" && usrBillPrintOption.ctxtCompNamFrom.Text == string.Empty)
                            {
                                usrBillPrintOption.ctxtCompNamFrom.Text = lStockAgeingRange.FIBSACCT;
                                strFrom = lStockAgeingRange.OOWNCODE;
                            }
                            else
                            {
                                if (usrBillPrintOption.CommonCalledOption == "CompTo" && usrBillPrintOption.ctxtCompNamFrom.Text != string.Empty)
                                {
                                    // The To pick must not sort before the From name. From "Beta"
                                    // with pick "Alpha" gives Compare > 0, so the message shows
                                    // and To is cleared, while "Gamma" is accepted along with its
                                    // code.
                                    if (string.Compare(usrBillPrintOption.ctxtCompNamFrom.Text, lStockAgeingRange.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        usrBillPrintOption.ctxtCompNamTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        usrBillPrintOption.ctxtCompNamTo.Text = lStockAgeingRange.FIBSACCT;
                                        strTo = lStockAgeingRange.OOWNCODE;
                                    }
                                }
                            }
                        }

                        // Client range handling follows the same From/To rules, gated on chkEntAcc
                        // being unchecked and rdRange being checked.
                        if ((usrBillPrintOption.CommonCalledOption == "ClientFrom" || usrBillPrintOption.CommonCalledOption == "ClientTo") && usrBillPrintOption.chkEntAcc.IsChecked == false && usrBillPrintOption.rdRange.IsChecked == true)
                        {
                            if (usrBillPrintOption.rdRange.IsChecked == true)
                            {
                                if (usrBillPrintOption.CommonCalledOption == "ClientFrom" && usrBillPrintOption.ctxtClientFrom.Text == string.Empty)
                                {
                                    usrBillPrintOption.ctxtClientFrom.Text = lStockAgeingRange.FIBSACCT;
                                    strAccountFrom = lStockAgeingRange.OOWNCODE;
                                }
                                else
                                {
                                    if (usrBillPrintOption.CommonCalledOption == "ClientTo" && usrBillPrintOption.ctxtClientFrom.Text != string.Empty)
                                    {
                                        if (string.Compare(usrBillPrintOption.ctxtClientFrom.Text, lStockAgeingRange.FIBSACCT) > 0)
                                        {
                                            MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                            usrBillPrintOption.ctxtClientTo.Text = string.Empty;
                                        }
                                        else
                                        {
                                            usrBillPrintOption.ctxtClientTo.Text = lStockAgeingRange.FIBSACCT;
                                            strAccountTo = lStockAgeingRange.OOWNCODE;
                                        }
                                    }
                                }
                            }
                        }

                        // Multi-select scrip picker. It appends the codes of ticked rows to the
                        // existing comma list in ctxtCompUdsSel.
                        if (usrBillPrintOption.CommonCalledOption == "CompUDS" && usrBillPrintOption.rdCompUds.IsChecked == true)
                        {
                            // A comma is added after existing text, so new codes join the list
                            // rather than replacing it.
                            string tcFieldName = usrBillPrintOption.ctxtCompUdsSel.Text + (usrBillPrintOption.ctxtCompUdsSel.Text.Trim() == string.Empty ? "" : ",");

                            List<SearchCompany> mSelectedItems = new List<SearchCompany>();
                            // molSelectedItems holds key/value pairs whose values are lists of
                            // rows. The lists are flattened into one list before checking ticks.
                            for (short i = 0; i < mSearchBox.molSelectedItems.Count; i++)
                            {
                                KeyValuePair<string, object> kvp = mSearchBox.molSelectedItems.ElementAt(i);
                                foreach (var item in (kvp.Value as IList<object>))
                                {
                                    object obj = item;
                                    mSelectedItems.Add(obj as SearchCompany);
                                }
                            }
                            foreach (var item in mSelectedItems)
                            {
                                SearchCompany objUdsSearch = item as SearchCompany;
                                // Only rows with NSelect true contribute their code, each followed
                                // by a comma.
                                if (objUdsSearch.NSelect)
                                {
                                    tcFieldName = tcFieldName + objUdsSearch.OOWNCODE + ",";
                                }
                            }

                            // Drops the trailing comma. Existing "A1" plus ticked B2 and C3 gives
                            // "A1,B2,C3,", trimmed to "A1,B2,C3". With an empty box and nothing
                            // ticked the string is empty, and the text is left as it was.
                            if (tcFieldName.Length > 0)
                            {
                                usrBillPrintOption.ctxtCompUdsSel.Text = tcFieldName.Substring(0, tcFieldName.Length - 1);
                            }
                            mSelectedItems = null;
                            tcFieldName = null;
                        }

                        // Same comma-list building for the client picker, written into ctxtUdsSel
                        // when rdUds is checked.
                        if (usrBillPrintOption.CommonCalledOption == "UDS" && usrBillPrintOption.rdUds.IsChecked == true)
                        {
                            string tcFieldName = usrBillPrintOption.ctxtUdsSel.Text + (usrBillPrintOption.ctxtUdsSel.Text.Trim() == string.Empty ? "" : ",");
                            List<SearchCompany> mSelectedItems = new List<SearchCompany>();
                            for (short i = 0; i < mSearchBox.molSelectedItems.Count; i++)
                            {
                                KeyValuePair<string, object> kvp = mSearchBox.molSelectedItems.ElementAt(i);
                                foreach (var item in (kvp.Value as IList<object>))
                                {
                                    object obj = item;
                                    mSelectedItems.Add(obj as SearchCompany);
                                }
                            }
                            foreach (var item in mSelectedItems)
                            {
                                SearchCompany objUdsSearch = item as SearchCompany;
                                if (objUdsSearch.NSelect)
                                {
                                    tcFieldName = tcFieldName + objUdsSearch.OOWNCODE + ",";
                                }
                            }

                            if (tcFieldName.Length > 0)
                            {
                                usrBillPrintOption.ctxtUdsSel.Text = tcFieldName.Substring(0, tcFieldName.Length - 1);
                            }
                            mSelectedItems = null;
                            tcFieldName = null;
                        }
                    }
                    lStockAgeingRange = null;
                }
                // The box is hidden and the radio handler detached whether or not the search
                // completed.
                mSearchBox.Hide();
                completedWork = false;
                mSearchBox.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
