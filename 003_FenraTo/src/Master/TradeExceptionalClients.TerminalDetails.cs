/*
 * Handles the master service's replies for this screen and for the sibling modes chosen by
 * tcOptionname. The fetch replies (getTerm, getrmschildcat, getExchBookTypeCombo) and the save
 * replies (setTerm, setrmscatlookup, setrmschildcat) each arrive in a handler. Every completion
 * handler clears IsLoading and detaches itself from mClient, so the next request does not run it
 * twice. It then passes e.Error to DeCompressor.ErrorHandle and unpacks a List<ListContainer>
 * whose slots are read by position. Fetch replies are routed by lcCallingfrom: "Normal"/"Fetching"
 * bind the first record, "Browse" opens a grid tab and "Excel" exports. Save replies commit or
 * cancel the crud transaction according to CurrCRUDState.
 */
#region
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Reflection;
    using DevExpress.Xpf.Editors;
    using FenraTo.MasterProxy;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using Model;
    using System.Linq;
    using TalteTra;
    using AppControls;
#endregion

namespace FenraTo.Master
{
    public partial class TradeExceptionalClients : BaseControl, IBaseControl
    {
        #region MasterClient_setTermCompleted
        /// <summary>
        /// Completion of setTermAsync, which txtTerminalCode_LostFocus starts for an insert. It
        /// shows the outcome, then picks follow-up steps from CurrCRUDState: Inserted, Updated or
        /// Deleted, with e.UserState as a last check.
        /// </summary>
        void mClient_setTermCompleted(object sender, setTermCompletedEventArgs e)
        {
            IsLoading = false;
            // txtTerminalCode_LostFocus attaches this handler with += before each setTermAsync, so
            // removing it here keeps a later save from running it once per earlier subscription.
            mClient.setTermCompleted -= new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
            // The pager is re-enabled before the error check, so it is usable again on failure as
            // well as on success.
            myPager.IsEnabled = true;
            // When ErrorHandle returns false, the else branch below shows e.Error and cancels the
            // transaction.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                // Only an exact "99~" reply leads to the success message. Any other reply skips to
                // the CancelTransaction call after this block.
                if (e.Result == "99~")
                {
                    // The text is built from CurrCRUDState. For example, a state of "Updated"
                    // gives "Record Updated Successfully".
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully");
                    crud.SetEnable(ButtonType.WorkDataGrid, true);
                    // The follow-up steps run only when the message is closed with Ok. Any other
                    // result takes the else branch, which shows the duplicate terminal text and
                    // cancels.
                    if (result == ErrorWindow.Result.Ok)
                    {
                        // BeginInvoke queues the focus change on the UI dispatcher, so it runs
                        // after this handler returns rather than in the middle of the updates
                        // below.
                        Dispatcher.BeginInvoke(() =>
                        {
                            txtTerminalCode.Focus();
                        });
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            // After an insert the form is cleared and made editable for the next
                            // entry, and this branch cancels the transaction instead of committing
                            // it.
                            ClearControls();
                            IsReadOnlyControls(false);
                            crud.CancelTransaction();
                            // For options other than brGeneralMas2913, ClearControls runs a second
                            // time after CancelTransaction. For brGeneralMas2913 it runs only
                            // once.
                            if(tcOptionname!="brGeneralMas2913")
                                ClearControls();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                txtTerminalCode.Focus();
                            });
                            // The saved record is reloaded in "Normal" mode from position 0 before
                            // the controls are locked.
                            FillData("Normal", 0);
                            // Most options lock the form after an update. brGeneralMas2913 leaves
                            // its four login-message controls open for further edits.
                            if (tcOptionname != "brGeneralMas2913")
                                IsReadOnlyControls(true);
                            else
                            {
                                // The chained assignment gives all four controls the same value.
                                // The next line clears their read-only flag the same way.
                                dtStart.IsEnabled = dtEnd.IsEnabled = ctxtMessage.IsEnabled = CboCircularFor.IsEnabled = true;
                                dtStart.IsReadOnly = dtEnd.IsReadOnly = ctxtMessage.IsReadOnly = CboCircularFor.IsReadOnly = false;
                            }
                            // The Updated and Deleted branches commit. The Inserted branch above
                            // cancels.
                            crud.CommitTransaction();
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                txtTerminalCode.Focus();
                            });
                            // After a delete, the fields are cleared before the reload, so only
                            // rows returned by FillData repopulate the form.
                            ClearControls();
                            FillData("Normal", 0);
                            crud.CommitTransaction();
                            IsReadOnlyControls(true);
                        }
                        else if (e.UserState == "Deleted")
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                txtTerminalCode.Focus();
                            });
                            ClearControls();
                            FillData("Normal", 0);
                            crud.CommitTransaction();
                            IsReadOnlyControls(true);
                        }
                    }
                    else
                    {
                        // Reached when the success message was not closed with Ok. The
                        // terminal-code text shown here is fixed.
                        MessageHelper.Show("Duplicate Terminal code. Terminal code is in existence");
                        crud.CancelTransaction();
                    }
                }
                // Runs whenever ErrorHandle returns true, after whichever branch above has
                // completed.
                crud.CancelTransaction();
            }
            else
            {
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
        }
        #endregion
        /// <summary>
        /// Completion of a setrmscatlookup save. It follows the setTerm pattern without the focus
        /// handling and without option checks. Its delete branch is keyed only on e.UserState, and
        /// its non-Ok message is fixed to "Date is in existence".
        /// </summary>
        void mClient_setrmscatlookupCompleted(object sender, setrmscatlookupCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching here keeps the handler from stacking when another save subscribes again.
            mClient.setrmscatlookupCompleted -= new EventHandler<setrmscatlookupCompletedEventArgs>(mClient_setrmscatlookupCompleted);
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (e.Result == "99~")
                {
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully");
                    crud.SetEnable(ButtonType.WorkDataGrid, true);
                    if (result == ErrorWindow.Result.Ok)
                    {
                        // After an insert, the form is cleared and made editable, the transaction
                        // is cancelled and ClearControls runs once more.
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            ClearControls();
                            IsReadOnlyControls(false);
                            crud.CancelTransaction();
                            ClearControls();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            // An update reloads the data in "Normal" mode from position 0, then
                            // locks the form and commits.
                            FillData("Normal", 0);
                            IsReadOnlyControls(true);
                            crud.CommitTransaction();
                        }
                        else if (e.UserState == "Deleted")
                        {
                            ClearControls();
                            crud.CommitTransaction();
                            IsReadOnlyControls(true);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Date is in existence");
                        crud.CancelTransaction();
                    }
                }
                crud.CancelTransaction();
                crud.CommitTransaction();
            }
            else
            {
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
        }
        /// <summary>
        /// Completion of a setrmschildcat save, with the same steps as the setrmscatlookup handler:
        /// the success message on "99~" and Ok, then state-specific clearing, reloading and
        /// committing.
        /// </summary>
        void mClient_setrmschildcatCompleted(object sender, setrmschildcatCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching here keeps the handler from stacking when another save subscribes again.
            mClient.setrmschildcatCompleted -= new EventHandler<setrmschildcatCompletedEventArgs>(mClient_setrmschildcatCompleted);
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (e.Result == "99~")
                {
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully");
                    crud.SetEnable(ButtonType.WorkDataGrid, true);
                    if (result == ErrorWindow.Result.Ok)
                    {
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            ClearControls();
                            IsReadOnlyControls(false);
                            crud.CancelTransaction();
                            ClearControls();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            // An update reloads the data in "Normal" mode from position 0, then
                            // locks the form and commits.
                            FillData("Normal", 0);
                            IsReadOnlyControls(true);
                            crud.CommitTransaction();
                        }
                        else if (e.UserState == "Deleted")
                        {
                            ClearControls();
                            crud.CommitTransaction();
                            IsReadOnlyControls(true);
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Date is in existence");
                        crud.CancelTransaction();
                    }
                }
                crud.CancelTransaction();
                crud.CommitTransaction();
            }
            else
            {
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
        }

        #region getExchBookTypeComboCompleted
        /// <summary>
        /// Fills the exchange and book-type combos from one reply. Slot 0 holds getExchangemaster
        /// rows and slot 1 holds Booktype rows. The full book-type list is kept in _listBooktype
        /// for GetBooktype to look up.
        /// </summary>
        void mClient_getExchBookTypeComboCompleted(object sender, getExchBookTypeComboCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getExchBookTypeComboCompleted -= new EventHandler<getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
                List<ListContainer> mList = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mList))
                    {
                        // The first exchange's CODE becomes the shown text. An empty slot 0 list
                        // throws here, and the catch below logs it, so the book-type combo is then
                        // left unfilled.
                        lstExchange = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem, string.Empty);
                        cboExchange.ItemsSource = lstExchange;
                        cboExchange.Text = lstExchange[0].CODE;


                        // _listBooktype keeps every row, including repeated book types, because
                        // GetBooktype searches it by display text.
                        _listBooktype = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem, string.Empty);
                        // Keeps the first row for each BookType and sorts by name. For example,
                        // rows (FO,G3), (EQ,G1), (EQ,G2) become EQ(G1), FO(G3), so the combo never
                        // lists a book type twice.
                        List<Booktype> ListBooktype = _listBooktype.GroupBy(p => p.BookType)
                                                                   .Select(g => g.First())
                                                                    .OrderBy(s=> s.BookType)
                                                                    .ToList();
                        cboBookType.ItemsSource = ListBooktype;
                        // An empty list makes FirstOrDefault return null, and the exception that
                        // follows is logged by the catch below.
                        cboBookType.SelectedItem = ListBooktype.FirstOrDefault().GroupCode;
                        cboBookType.Text = ListBooktype[0].BookType;
                        // The combo displays BookType and uses GroupCode as its value, matching
                        // the GroupCode given as SelectedItem above.
                        cboBookType.DisplayMember = "BookType";
                        cboBookType.ValueMember = "GroupCode";

                    }
                }
                mList = null;
            }
            catch (Exception ex)
            {
                // The exception is only logged, with the method name taken through reflection.
                // Nothing is rethrown, so the combos keep whatever was set before the failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region GetBooktype
        /// <summary>
        /// Turns the book type shown in cboBookType into its group code in lcBooktypecode. It
        /// searches the full _listBooktype by display text and takes the first match in service
        /// order. If nothing matches, lcBooktypecode keeps its previous value.
        /// </summary>
        private void GetBooktype()
        {
            try
            {
                // ItemsSource is null until getExchBookTypeCombo has filled the combo, so this
                // guard skips the lookup before the book types have loaded.
                if (cboBookType.ItemsSource != null)
                {
                    string lcStr = cboBookType.Text;
                    // Because repeats are kept, the text EQ with rows (EQ,G1) and (EQ,G2) yields
                    // G1, the same row the de-duplicated combo kept.
                    var MyList = _listBooktype.Where(p => p.BookType == cboBookType.Text).ToList();
                    if(MyList.Count>0)
                    {
                        lcBooktypecode = MyList[0].GroupCode;
                        lcStr = null;
                        MyList = null;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Despite its name, this handler receives DevExpress validation events. It acts only when
        /// the value itself changed and the terminal code, client code and client name are all
        /// filled in.
        /// </summary>
        private void txtTerminalCode_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanged)
            {
                if (!string.IsNullOrEmpty(txtTerminalCode.Text) && !string.IsNullOrEmpty(ctxtClientCode.Text) && !string.IsNullOrEmpty(ctxtClientName.Text))
                {
                    // Each qualifying change creates a new client and attaches getTermCompleted
                    // before choosing a branch. The getTerm handler then detaches itself when its
                    // reply arrives.
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getTermCompleted += new EventHandler<getTermCompletedEventArgs>(mClient_getTermCompleted);
                    // For brGeneralMas2841 and brGeneralMas2872, a request is sent only in Search
                    // state. It carries the current state, the option name and "Search" as user
                    // state.
                    if (tcOptionname == "brGeneralMas2841" || tcOptionname == "brGeneralMas2872")
                    {
                        if ( CurrCRUDState == "Search")
                            mClient.getTermAsync(string.Empty, 0, CurrCRUDState, tcOptionname, "Search");
                    }
                    else
                    {
                        if (CurrCRUDState == "Search")
                        {
                            // Other options search under the fixed option name "brGeneralMas2698"
                            // with an empty state argument. The "Search" user state drives the
                            // search-box fill in the completion handler.
                            mClient.getTermAsync(string.Empty, 0, String.Empty, "brGeneralMas2698", "Search");
                        }
                        else
                        {
                            // In Inserted state the current TEC record is saved. The null user
                            // state means the completion handler's UserState check cannot match
                            // "Deleted".
                            if (CurrCRUDState == "Inserted")
                            {
                                mClient.setTermCompleted += new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
                                mClient.setTermAsync(TEC, CurrCRUDState, CurrCRUDState, splitmodify, _LoginMessageMaster, null);
                            }
                        }
                    }
                }
            }
        }
        #region Terminal Details
        /// <summary>
        /// Binds getTerm results according to tcOptionname. brGeneralMas2841/2872 use slot 4,
        /// brGeneralMas2913 uses the login messages in slot 5, and every other option uses slot 0.
        /// brGeneralMas2872 also loads the file-directory rows from slot 3 into cboExchange.
        /// </summary>
        void mClient_getTermCompleted(object sender, getTermCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getTermCompleted -= new EventHandler<getTermCompletedEventArgs>(mClient_getTermCompleted);

            try
            {
                List<ListContainer> mList = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    if (DeCompressor.Execute(e.Result, out mList))
                    {
                        // Role rights from the reply are applied to the crud buttons before any
                        // data is bound.
                        RolesDet = e.RoleButton;
                        Helper.RoleButton(crud, RolesDet);
                        List<TerminalEntity> mlist1 = DeCompressor.Execute<List<TerminalEntity>>(mList[0].ListItem, string.Empty);
                        // Slots 0, 4 and 5 are deserialized for every option, so a reply must
                        // carry at least six containers whichever branch is taken.
                        List<TerminalEntity> mlist2 = DeCompressor.Execute<List<TerminalEntity>>(mList[4].ListItem, string.Empty);
                        List<filedirectory> mclistfiledir = new List<filedirectory>();
                        _listloginmessage = DeCompressor.Execute<List<LoginMessageMaster>>(mList[5].ListItem, string.Empty);
                        if (tcOptionname == "brGeneralMas2841" || tcOptionname == "brGeneralMas2872")
                        {
                            if (tcOptionname == "brGeneralMas2872")
                            {
                                // For brGeneralMas2872 the exchange combo is refilled with
                                // filedirectory rows, and the record's ClientCode is later set as
                                // its EditValue.
                                mclistfiledir = DeCompressor.Execute<List<filedirectory>>(mList[3].ListItem, string.Empty);
                                cboExchange.ItemsSource = mclistfiledir;

                            }
                            // An empty slot 4 list binds nothing and shows no message in this
                            // branch.
                            if (mlist2.Count > 0)
                            {
                                if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
                                {
                                    // "Fetching" leaves the pager as it is. "Normal"
                                    // re-initializes it with the row count of the returned list.
                                    if (lcCallingfrom != "Fetching")
                                        myPager.InitializePager(mlist2.Count);
                                    TEC = mlist2[0];
                                    if (tcOptionname == "brGeneralMas2872")
                                    {
                                        if (mlist2 != null && mlist2.Count > 0)
                                            if (!string.IsNullOrWhiteSpace(mlist2[0].ClientCode))
                                                cboExchange.EditValue = mlist2[0].ClientCode;
                                    }
                                    else
                                    {
                                        ctxtClientCode.Text = mlist2[0].ClientCode;
                                       // For brGeneralMas2881, ClientCode is copied into both the
                                       // client code and the client secret boxes.
                                       if(tcOptionname=="brGeneralMas2881")   ctxtClientSecret.Text = mlist2[0].ClientCode;
                                        ctxtClientName.Text = mlist2[0].ClientName;
                                        txtbankURL.Text = mlist2[0].cbankurl;
                                        txtbankresponceurl.Text = mlist2[0].cdownloaddocresponceurl;
                                        txtcancelurl.Text = mlist2[0].ccancelesignresponceurl;
                                    }
                                    // Clearing DataContext before assigning TEC makes the bindings
                                    // re-evaluate even when TEC is the same object as before.
                                    LayoutRoot.DataContext = null;
                                    LayoutRoot.DataContext = TEC;
                                }
                                // The whole list goes to the browse grid, and a tab titled
                                // "<TitleHint> - Browse Window" is opened.
                                if (lcCallingfrom == "Browse")
                                {
                                    lo_BrwsGrid.GridControl.ItemsSource = mlist2;
                                    lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                                    AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0} - Browse Window", TitleHint));
                                }
                                // e.UserState is the last argument given to getTermAsync, so the
                                // search grid is filled only for requests sent with "Search" and
                                // not in Browse mode.
                                if (e.UserState == "Search" && lcCallingfrom != "Browse")
                                {
                                    mSearchBox.GridControl.ItemsSource = mlist2;
                                    mSearchBox.GridControl.ShowLoadingPanel = false;
                                }
                            }
                        }
                        else if(tcOptionname == "brGeneralMas2913")
                        {
                            if (_listloginmessage.Count > 0)
                            {
                                if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
                                {
                                    // The pager is sized from _listloginmessage (slot 5), the list
                                    // this branch shows.
                                    if (lcCallingfrom != "Fetching")
                                        myPager.InitializePager(_listloginmessage.Count);
                                    // The first login message becomes _LoginMessageMaster, which
                                    // the setTerm insert call sends as its fifth argument.
                                    _LoginMessageMaster = _listloginmessage[0];
                                    if (tcOptionname == "brGeneralMas2913")
                                    {
                                        // The date, message and target fields are set directly as
                                        // well as through the DataContext set below. The tooltip
                                        // repeats the full message text.
                                        dtStart.EditValue= _listloginmessage[0].tdStartdt;
                                        dtEnd.EditValue= _listloginmessage[0].tdEnddt;
                                        ctxtMessage.Text = _listloginmessage[0].LoginMessage;
                                        ctxtMessage.ToolTip=_listloginmessage[0].LoginMessage;
                                        CboCircularFor.Text = _listloginmessage[0].cLoginmessageFor;
                                    }
                                    LayoutRoot.DataContext = null;
                                    LayoutRoot.DataContext = _LoginMessageMaster;
                                }
                                if (lcCallingfrom == "Browse")
                                {
                                    lo_BrwsGrid.GridControl.ItemsSource = _listloginmessage;
                                    lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                                    AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0} - Browse Window", TitleHint));
                                }
                                // The export header includes the company's financial year. The
                                // returned string is shown only when it is not blank.
                                if(lcCallingfrom == "Excel")
                                {
                                    string xcelhead1;
                                    xcelhead1 = "Login Message Details for Financial Year : " + CurrentCompany.FinancialYear;
                                    lo_BrwsGrid.GridControl.ItemsSource = _listloginmessage;
                                    if (lo_BrwsGrid.GridControl.ItemsSource != null)
                                    {
                                        if (tcOptionname == "brGeneralMas2913")
                                            lcstr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "Circular Details", "Circular Details", xcelhead1, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);

                                        if (!string.IsNullOrWhiteSpace(lcstr))
                                            MessageHelper.Show(lcstr, "Export Done");

                                    }

                                }
                            }
                            else
                            {
                                // An empty slot 5 list clears the dates and the message text.
                                // CboCircularFor keeps its previous value.
                                MyMessageHelper.ShowMessage("No Record Found");
                                dtStart.EditValue = string.Empty;
                                dtEnd.EditValue = string.Empty;
                                ctxtMessage.Text= string.Empty;
                            }
                        }
                        else
                        {
                            // The default path reads the slot 0 terminal list.
                            if (mlist1.Count > 0)
                            {
                                if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
                                {
                                    if (lcCallingfrom != "Fetching")
                                        myPager.InitializePager(mlist1.Count);
                                    TEC = mlist1[0];
                                    LayoutRoot.DataContext = null;
                                    LayoutRoot.DataContext = TEC;
                                    // For brGeneralMas2881 the fields are shifted: CTERMINALCODE
                                    // goes to txtURL and ClientCode goes to ctxtClientSecret,
                                    // instead of the terminal and client code boxes.
                                    if(tcOptionname=="brGeneralMas2881")
                                    {
                                        txtURL.Text = mlist1[0].CTERMINALCODE;
                                        ctxtClientSecret.Text = mlist1[0].ClientCode;
                                        ctxtClientName.Text = mlist1[0].ClientName;
                                        txtbankURL.Text = mlist1[0].cbankurl;
                                        txtbankresponceurl.Text = mlist1[0].cdownloaddocresponceurl;
                                        txtcancelurl.Text = mlist1[0].ccancelesignresponceurl;
                                    }
                                    else
                                    {
                                        txtTerminalCode.Text = mlist1[0].CTERMINALCODE;
                                        ctxtClientCode.Text = mlist1[0].ClientCode;
                                        ctxtClientName.Text = mlist1[0].ClientName;
                                    }
                                }
                                if (lcCallingfrom == "Browse")
                                {
                                    lo_BrwsGrid.GridControl.ItemsSource = mlist1;
                                    lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                                    AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0} - Browse Window", TitleHint));
                                }
                                if (e.UserState == "Search" && lcCallingfrom != "Browse")
                                {
                                    mSearchBox.GridControl.ItemsSource = mlist1;
                                    mSearchBox.GridControl.ShowLoadingPanel = false;

                                }
                            }
                            // This check sits outside the row-count check, so an export runs even
                            // when slot 0 is empty. Every mode other than Excel ends by cancelling
                            // the transaction.
                            if (lcCallingfrom == "Excel")
                            {
                                string cFileName = string.Empty;
                                mSearchBox.Hide();
                                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
                                lo_BrwsGrid.GridControl.ItemsSource = mlist1;
                                // The file name and header come from the option. For example,
                                // brGeneralMas2841 gives "RiskExceptionalclients" and a header
                                // ending in the financial year. brGeneralMas2881 and other options
                                // only change the header.
                                if(tcOptionname=="brGeneralMas2841")
                                {
                                    cFileName = "RiskExceptionalclients";
                                    xcelhead = "Risk Exceptional Clients Record " + CurrentCompany.FinancialYear;
                                }
                                else if (tcOptionname == "brGeneralMas2872")
                                {
                                    cFileName = "OptionExceptional";
                                    xcelhead = "Option Exceptional Record " + CurrentCompany.FinancialYear;
                                }
                                else if (tcOptionname == "brGeneralMas2881")
                                    xcelhead = "Clients Record " + CurrentCompany.FinancialYear;

                                else
                                {
                                    xcelhead = "Trade Exceptional Clients Record " + CurrentCompany.FinancialYear;
                                }
                                // Only brGeneralMas2841/2872 use their own file name. Every other
                                // option exports under "TradeExceptionalclients" with the header
                                // chosen above.
                                if (tcOptionname == "brGeneralMas2841" || tcOptionname == "brGeneralMas2872")
                                    lcstr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, cFileName, cFileName, xcelhead, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                                else
                                        lcstr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "TradeExceptionalclients", "TradeExceptionalclients", xcelhead, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);

                                if (!string.IsNullOrWhiteSpace(lcstr))
                                    MessageHelper.Show(lcstr, "Export Done");
                            }
                            else
                                crud.CancelTransaction();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // The search box's loading panel is turned off so a failure does not leave it
                // showing, and the error is logged rather than rethrown.
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// Binds getrmschildcat results from slot 0 as rmschildcat rows. It unpacks into the
        /// class's mList field instead of a local variable, and uses the same lcCallingfrom routing
        /// as the terminal handler.
        /// </summary>
        void mClient_getrmschildcatCompleted(object sender, getrmschildcatCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getrmschildcatCompleted -= new EventHandler<getrmschildcatCompletedEventArgs>(mClient_getrmschildcatCompleted);

            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty))
                {
                    if (DeCompressor.Execute(e.Result, out mList))
                    {
                        List<rmschildcat> mlist1 = DeCompressor.Execute<List<rmschildcat>>(mList[0].ListItem, string.Empty);
                        if (mlist1.Count > 0)
                        {
                            if (lcCallingfrom == "Normal" || lcCallingfrom == "Fetching")
                            {
                                if (lcCallingfrom != "Fetching")
                                    myPager.InitializePager(mlist1.Count);
                                // The first row becomes rmschild, the DataContext object, and its
                                // values are also written directly into each control.
                                rmschild = mlist1[0];
                                LayoutRoot.DataContext = null;
                                LayoutRoot.DataContext = rmschild;
                                ctxtalllevelcat.Text = mlist1[0].CALLLEVELCATEGORY;
                                // ToString is called on the product description and UCC category.
                                // A null value there throws, and the catch below logs it, which
                                // leaves the remaining fields unset.
                                cbproductcode.Text = mlist1[0].CPRODUCTDESCRIPTION.ToString();
                                cbcUccCategory.EditValue = mlist1[0].CUCCCATEGORY.ToString();
                                ctxtchildlevelcat.Text = mlist1[0].CCHILDLEVELCATEGORY;
                                // The numeric limits are shown as plain ToString text, for example
                                // 5000 becomes "5000", with no formatting applied.
                                ctxtexposurelimit.Text = mlist1[0].NEXPOSURELIMIT.ToString();
                                  ctxtturnoverlimit.Text = mlist1[0].NTURNOVERLIMIT.ToString();
                                ctxtgrossexlimit.Text = mlist1[0].NGROSSEXPOSUREDERLIMIT.ToString();
                                ctxtcombinedlimit.Text = mlist1[0].NCOMBINEDLIMIT.ToString();
                                cboSegment.EditValue = mlist1[0].CSEGMENT;
                            }
                            if (lcCallingfrom == "Browse")
                            {
                                lo_BrwsGrid.GridControl.ItemsSource = mlist1;
                               
                                lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                                AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0} - Browse Window", TitleHint));
                            }
                            if (e.UserState == "Search" && lcCallingfrom != "Browse")
                            {
                                mSearchBox.GridControl.ItemsSource = mlist1;
                                mSearchBox.GridControl.ShowLoadingPanel = false;

                            }
                            // Unlike the terminal handler, the export here sits inside the
                            // row-count check, so an empty result neither exports nor cancels the
                            // transaction.
                            if (lcCallingfrom == "Excel")
                            {
                                mSearchBox.Hide();
                                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
                                lo_BrwsGrid.GridControl.ItemsSource = mlist1;

                                xcelhead = "RMS Child Category Record " + CurrentCompany.FinancialYear;

                                // The export always uses the fixed name "RMS Child Category", and
                                // the result string is shown only when it is not blank.
                                lcstr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "RMS Child Category", "RMS Child Category", xcelhead, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                                if (!string.IsNullOrWhiteSpace(lcstr))
                                    MessageHelper.Show(lcstr, "Export Done");
                            }
                            else
                                crud.CancelTransaction();
                        }


                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are only logged, so a failure leaves the form as it was before the reply.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }


    }
}
