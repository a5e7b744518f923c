/*
 * Connects a shared CRUD toolbar to this master screen and loads its data. The screen serves
 * several option screens, and tcOptionname picks the controls, role codes and service calls for
 * each one. CrudCall sends each toolbar action to a button handler after storing the mode in
 * CurrCRUDState, which FillData reads later when it builds its fetch request. CheckRole asks the
 * addon service for add, edit and delete rights and enables the toolbar buttons from the reply,
 * and ShortCutBind fills the shortcut help grid to match. FillData and FillExch each put a new
 * master service client in mClient, subscribe a completion handler, and start an asynchronous
 * call.
 */
#pragma warning disable 1591
namespace FenraTo.Master
{
    using System;
    using System.Windows;
    
    /// <summary>
    /// TradeExceptionalClients
    /// </summary>
    public partial class TradeExceptionalClients : AppControls.BaseControl, AppControls.IBaseControl, System.Windows.Markup.IComponentConnector
    {
        
        /// <summary>
        /// Sets up the toolbar delegates once. Each delegate always returns true, so the toolbar
        /// never sees a refusal from here. Any validation has to happen inside the button handlers.
        /// </summary>
        private void CrudCall()
        {
            // Keeps a reference to the toolbar in the shared field so other members can reach it.
            _CurrCRUDControl = crud;
            // Add, Edit, Delete, Find, Browse and Excel store their mode in CurrCRUDState before
            // they run the handler. The handler and any FillData call it makes therefore see the
            // new mode. If the assignment moves after the call, the handler reads the previous
            // mode.
            crud.AddFunc = new Func<bool>(() =>
            {
                CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true ; });
            crud.EditFunc = new Func<bool>(() =>{ CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; });
            crud.DeleteFunc = new Func<bool>(() => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; });
            crud.SearchFunc = new Func<bool>(() => { CurrCRUDState = "Find"; btnFind_Click(null, null); return true; });
            crud.BrowseFunc = new Func<bool>(() => { CurrCRUDState = "Browse"; btnBrws_Click(null, null); return true; });
            crud.ExcelFunc = new Func<bool>(() => { CurrCRUDState = "Excel"; btnExcel_Click(null, null);  return true; });
            // Save leaves CurrCRUDState unchanged, so the save handler can still tell whether it
            // follows an Add ("Inserted"), Edit ("Updated") or Delete ("Deleted").
            crud.SaveFunc = new Func<bool>(() => { btnSave_Click(null, null); return true; });
            // Info only sets the base flag that shows the shortcut help built in ShortCutBind.
            crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
            // Cancel locks the inputs again and reloads from row 0 in "Normal" mode. FillData
            // turns "Normal" into "Fetching" for the service.
            crud.CancelFunc = new Func<bool>(() => { IsReadOnlyControls(true); FillData("Normal", 0);
            // Sets the record counter and the pager back to the first record and turns paging on
            // again, so navigation starts from record 1 after a cancel.
            ln_RecNo = 1; myPager._CurrRec = 1; myPager.IsEnabled = true;

            // Only brGeneralMas2702 has the file type combo and the extra layouts. Every other
            // option gets its focus on the terminal code box.
            if (tcOptionname == "brGeneralMas2702")
            {
                // The focus call is queued on the Dispatcher and runs after the current work
                // finishes. A direct Focus() here could run before the reloaded controls are
                // ready.
                AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new System.Action(() =>
                {
                    cbFileType.Focus();
                }));
                // Shows the book type, bank code and file format layouts for this option after a
                // cancel.
                booktype.Visibility = lybankcode.Visibility = lyfileformat.Visibility = Visibility.Visible;
            }
            else
            {
                // Same deferred focus pattern as above, aimed at the terminal code field.
                AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new System.Action(() =>
                {
                    txtTerminalCode.Focus();
                }));
            }
            // This return closes the Cancel delegate; it is not the end of CrudCall.
            return true;}); 
        }


        /// <summary>
        /// p = true locks the inputs: IsReadOnly becomes true and IsEnabled becomes false. p =
        /// false does the reverse. Each option locks only its own controls. Options without their
        /// own branch, such as brGeneralMas2841 and brGeneralMas2881, fall through to the URL and
        /// client field set at the end.
        /// </summary>
        private void IsReadOnlyControls(bool p)
        {
            if (tcOptionname == "brGeneralMas2702")
            {
                // Both properties are set in one chained assignment each, so every control in the
                // chain ends up in the same state.
                cboExchange.IsReadOnly = cboBookType.IsReadOnly = cbFileType.IsReadOnly = ctxtfiledirectory.IsReadOnly = ctxtfileformat.IsReadOnly = ctxtfilename.IsReadOnly = ctxtbankcode.IsReadOnly = p;
                cboExchange.IsEnabled = cboBookType.IsEnabled = cbFileType.IsEnabled = ctxtfiledirectory.IsEnabled = ctxtfileformat.IsEnabled = ctxtfilename.IsEnabled = ctxtbankcode.IsEnabled = !p;
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                ctxtturnoverlimit.IsReadOnly = ctxtcombinedlimit.IsReadOnly = ctxtgrossexlimit.IsReadOnly = ctxtexposurelimit.IsReadOnly = ctxtuserlevelcat.IsReadOnly = cbcUccCategory.IsReadOnly = cbproductcode.IsReadOnly = ctxtalllevelcat.IsReadOnly = p; 
                ctxtturnoverlimit.IsEnabled = ctxtcombinedlimit.IsEnabled = ctxtgrossexlimit.IsEnabled = ctxtexposurelimit.IsEnabled = ctxtuserlevelcat.IsEnabled = cbcUccCategory.IsEnabled = cbproductcode.IsEnabled = ctxtalllevelcat.IsEnabled = !p; 
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                // Same as the brPersonalAd2754 set, plus cboSegment, with ctxtchildlevelcat in
                // place of ctxtuserlevelcat.
                cboSegment.IsReadOnly = ctxtturnoverlimit.IsReadOnly = ctxtcombinedlimit.IsReadOnly = ctxtgrossexlimit.IsReadOnly = ctxtexposurelimit.IsReadOnly = ctxtchildlevelcat.IsReadOnly = cbcUccCategory.IsReadOnly = cbproductcode.IsReadOnly = ctxtalllevelcat.IsReadOnly = p;
                cboSegment.IsEnabled = ctxtturnoverlimit.IsEnabled = ctxtcombinedlimit.IsEnabled = ctxtgrossexlimit.IsEnabled = ctxtexposurelimit.IsEnabled = ctxtchildlevelcat.IsEnabled = cbcUccCategory.IsEnabled = cbproductcode.IsEnabled = ctxtalllevelcat.IsEnabled = !p;
            }
            else if (tcOptionname == "brGeneralMas2872")
            { cboExchange.IsReadOnly = p; cboExchange.IsEnabled = !p; }
            else if (tcOptionname == "brGeneralMas2913")
            {
                // The message box and the circular-for and date controls take the same flag, split
                // over two pairs of lines.
                ctxtMessage.IsReadOnly = p;
                ctxtMessage.IsEnabled = !p;
                CboCircularFor.IsReadOnly = dtEnd.IsReadOnly = dtStart.IsReadOnly = p;
                CboCircularFor.IsEnabled = dtEnd.IsEnabled = dtStart.IsEnabled = !p;

            }
            else
            {
                // Fallback control set for every option not matched above.
                txtURL.IsReadOnly = txtbankURL.IsReadOnly = ctxtClientSecret.IsReadOnly = ctxtClientName.IsReadOnly = ctxtClientCode.IsReadOnly = txtcancelurl.IsReadOnly = txtbankresponceurl.IsReadOnly = txtTerminalCode.IsReadOnly = p;
                txtURL.IsEnabled = txtbankURL.IsEnabled = ctxtClientSecret.IsEnabled = ctxtClientName.IsEnabled = ctxtClientCode.IsEnabled = txtcancelurl.IsEnabled = txtbankresponceurl.IsEnabled = txtTerminalCode.IsEnabled = !p;
            }
        }


        /// <summary>
        /// The base class reads this flag to show the shortcut key info that ShortCutBind loaded.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Requests the user's rights for add, edit and delete, in that order, with role codes
        /// chosen by option. An empty string is sent as the edit role for brGeneralMas2841 and
        /// brGeneralMas2872. Those two screens also have no Edit row in ShortCutBind.
        /// brGeneralMas2881 sends the same code for all three. Options without a branch subscribe
        /// the handler but send no request, so the toolbar keeps its current button states.
        /// </summary>
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted+=new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (tcOptionname == "brPersonalAd2755")
                _AddonProxy.GetRolesDetailsAsync("RMSCHILDCATEGORYADD", "RMSCHILDCATEGORYEDIT", "RMSCHILDCATEGORYDEL", null);
            else if (tcOptionname == "brGeneralMas2841")
                _AddonProxy.GetRolesDetailsAsync("RISKEXCEPTCLIENTADD", "", "RISKEXCEPTCLIENTDEL", null);
            else if (tcOptionname == "brGeneralMas2881")
                _AddonProxy.GetRolesDetailsAsync("DIGIOESIGNDETAILS", "DIGIOESIGNDETAILS", "DIGIOESIGNDETAILS", null);
            else if (tcOptionname == "brPersonalAd2754")
                _AddonProxy.GetRolesDetailsAsync("RMSCATEGORYLOOKUPADD", "RMSCATEGORYLOOKUPEDIT", "RMSCATEGORYLOOKUPDEL", null);
            else if (tcOptionname == "brGeneralMas2872")
                _AddonProxy.GetRolesDetailsAsync("OPTEXCEPTIONALADD", "", "OPTEXCEPTIONALDEL", null); 
            else if (tcOptionname == "brGeneralMas2913")
                _AddonProxy.GetRolesDetailsAsync("LOGINMSGADD", "LOGINMSGEDIT", "LOGINMSGDEL", null);
        }


        /// <summary>
        /// Reads the reply positionally: Result[0] drives Add, Result[1] drives Edit and Result[2]
        /// drives Delete, each converted with Convert.ToBoolean. On an error the message is shown
        /// and no buttons change. A null or empty result also leaves the buttons unchanged.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler unsubscribes itself first, so each subscription handles only one reply.
            // A new delegate instance can remove the old one because delegates compare equal when
            // they share target and method.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                AppControls.MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                crud.SetEnable(AppControls.ButtonType.Add, Convert.ToBoolean(e.Result[0]));
                crud.SetEnable(AppControls.ButtonType.Edit, Convert.ToBoolean(e.Result[1]));
                crud.SetEnable(AppControls.ButtonType.Delete, Convert.ToBoolean(e.Result[2]));
            }
        }


        /// <summary>
        /// Builds the rows of the shortcut help grid. STr1 holds the action, STr2 the key chord,
        /// STr3 the description, and STr4 the role code where one is set. The option-specific rows
        /// come first, then the common rows. The grid therefore lists Add, Edit and Delete before
        /// Save, Search, Cancel, Browse and Excel.
        /// </summary>
        private void ShortCutBind()
        {
            System.Collections.Generic.List<AppControls.tbllds> lstShortcutvals = new System.Collections.Generic.List<AppControls.tbllds>();
            if (tcOptionname == "brGeneralMas2702")
            {
                // For brGeneralMas2702 the role codes here are the FILEDIRECTORY ones. CheckRole
                // has no branch for this option.
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "FILEDIRECTORYADD" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "FILEDIRECTORYEDIT" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "FILEDIRECTORYDELETE" });
            }
            else if (tcOptionname == "brGeneralMas2881")
            {
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "DIGIOESIGNDETAILS" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "DIGIOESIGNDETAILS" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "DIGIOESIGNDETAILS" });

            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RMSCATEGORYLOOKUPADD" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RMSCATEGORYLOOKUPEDIT" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RMSCATEGORYLOOKUPDEL" });
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RMSCHILDCATEGORYADD" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RMSCHILDCATEGORYEDIT" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RMSCHILDCATEGORYDEL" });
            }
            else if (tcOptionname == "brGeneralMas2841")
            {
                // Only Add and Delete are listed here, which matches the empty edit role CheckRole
                // sends for this option. brGeneralMas2872 below follows the same pattern.
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RISKEXCEPTCLIENTADD" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RISKEXCEPTCLIENTDEL" });
            }
            else if (tcOptionname == "brGeneralMas2872")
            {
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "OPTEXCEPTIONALADD" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "OPTEXCEPTIONALDEL" });
            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "LOGINMSGADD" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "LOGINMSGEDIT" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "LOGINMSGDEL" });
            }
            else
            {
                // The fallback rows carry no role code in STr4.
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
                lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data" });
            }
            // These five rows are added for every option, after the option-specific ones.
            lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutvals.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            // Passes the finished list to the shortcut grid in one call, so the grid shows every
            // row at once.
            ShortcutKeyInfo.FillGrid(lstShortcutvals, false);
        }

        /// <summary>
        /// Fills the file type combo from a fixed list. DisplayMember and ValueMember are both
        /// Str1, so the selected value is the displayed text itself. Any comparison or stored value
        /// must match an entry character for character.
        /// </summary>
        public void FillFileType()
        {
            lstFileType = new System.Collections.Generic.List<Model.tblld>();
            lstFileType.Add(new Model.tblld { Str1 = "RMS Fee" });
            lstFileType.Add(new Model.tblld { Str1 = "Market Rate" });
            lstFileType.Add(new Model.tblld { Str1 = "RBI Rate" });
            lstFileType.Add(new Model.tblld { Str1 = "Bank Reco" });
            lstFileType.Add(new Model.tblld { Str1 = "POA-Ben Stocks" });
            lstFileType.Add(new Model.tblld { Str1 = "POA-Ben Stocks-Margin Pledge" });
            lstFileType.Add(new Model.tblld { Str1 = "Span Margin" });
            lstFileType.Add(new Model.tblld { Str1 = "Span Margin (1)" });
            // This entry ends with a space. Because the text is also the value, removing the space
            // changes the value that is selected and sent.
            lstFileType.Add(new Model.tblld { Str1 = "Span Margin (2) " });
            lstFileType.Add(new Model.tblld { Str1 = "Span Margin (3)" });
            lstFileType.Add(new Model.tblld { Str1 = "Payin Stock" });
            lstFileType.Add(new Model.tblld { Str1 = "Payout Stock" });
            lstFileType.Add(new Model.tblld { Str1 = "Trade Upload" });
            lstFileType.Add(new Model.tblld { Str1 = "Beneficiary Upload" });
            lstFileType.Add(new Model.tblld { Str1 = "Issue Size" });
            lstFileType.Add(new Model.tblld { Str1 = "Exchange Span" });
            lstFileType.Add(new Model.tblld { Str1 = "Exchange Obligation" });
            lstFileType.Add(new Model.tblld { Str1 = "Exchange Obligation File - 1" });
            lstFileType.Add(new Model.tblld { Str1 = "Final Obligation" });
            lstFileType.Add(new Model.tblld { Str1 = "STT File" });
            lstFileType.Add(new Model.tblld { Str1 = "VAR Margin" });
            lstFileType.Add(new Model.tblld { Str1 = "Payment Request" });
            lstFileType.Add(new Model.tblld { Str1 = "Mutual Trades" });
            lstFileType.Add(new Model.tblld { Str1 = "Redemption File" });
            lstFileType.Add(new Model.tblld { Str1 = "Illiquid Scrips" });
            lstFileType.Add(new Model.tblld { Str1 = "NAV Details" });
            lstFileType.Add(new Model.tblld { Str1 = "Order File" });
            lstFileType.Add(new Model.tblld { Str1 = "Adhoc Amount" });
            lstFileType.Add(new Model.tblld { Str1 = "Havala Rate" });
            lstFileType.Add(new Model.tblld { Str1 = "SSO3 File (1)" });
            lstFileType.Add(new Model.tblld { Str1 = "SSO3 File (2)" });
            lstFileType.Add(new Model.tblld { Str1 = "SSO3 File (3)" });
            lstFileType.Add(new Model.tblld { Str1 = "SSO3 File (4)" });
            lstFileType.Add(new Model.tblld { Str1 = "Delivery File" });
            lstFileType.Add(new Model.tblld { Str1 = "RTGS-NEFT Code" });
            lstFileType.Add(new Model.tblld { Str1 = "No-Delivery" });
            lstFileType.Add(new Model.tblld { Str1 = "Market Postion" });
            lstFileType.Add(new Model.tblld { Str1 = "Client Position" });
            lstFileType.Add(new Model.tblld { Str1 = "TM Position" });
            lstFileType.Add(new Model.tblld { Str1 = "Exposure Margin" });
            lstFileType.Add(new Model.tblld { Str1 = "Beneficiary Transaction" });
            lstFileType.Add(new Model.tblld { Str1 = "Pool Transaction" });
            lstFileType.Add(new Model.tblld { Str1 = "SEBI MTF Scrips" });
            lstFileType.Add(new Model.tblld { Str1 = "Commodity Position" });
            lstFileType.Add(new Model.tblld { Str1 = "MG17 File" });
            lstFileType.Add(new Model.tblld { Str1 = "Global Margin" });
            lstFileType.Add(new Model.tblld { Str1 = "Booktype Transfer" });
            lstFileType.Add(new Model.tblld { Str1 = "NSE Booktype Transfer" });
            lstFileType.Add(new Model.tblld { Str1 = "MG13 File" });
            lstFileType.Add(new Model.tblld { Str1 = "Approved Collateral" });
            lstFileType.Add(new Model.tblld { Str1 = "DMD File" });
            lstFileType.Add(new Model.tblld { Str1 = "NSE Open Interest" });
            lstFileType.Add(new Model.tblld { Str1 = "Hair-Cut" });
            lstFileType.Add(new Model.tblld { Str1 = "CN01 file" });
            lstFileType.Add(new Model.tblld { Str1 = "STT Provisional" });
            lstFileType.Add(new Model.tblld { Str1 = "Exchange Obligation Prov" });
            lstFileType.Add(new Model.tblld { Str1 = "PS03" });
            lstFileType.Add(new Model.tblld { Str1 = "DP Pledge Security Stocks" });
            // The item source is assigned before the member names, and the combo binds both to
            // Str1.
            cbFileType.ItemsSource = lstFileType;
            cbFileType.DisplayMember = "Str1";
            cbFileType.ValueMember = "Str1";
        }

        /// <summary>
        /// Starts an asynchronous load for the current option. The completion handler subscribed in
        /// each branch receives the result. tnRowNum is the row position to fetch; some branches
        /// ignore it.
        /// </summary>
        private void FillData(string tcOption, double tnRowNum)
        {
            // Keeps the caller's original mode before it is rewritten, so the brGeneralMas2702
            // branch can still send "Find", "Normal" or "Excel" to the service.
            lcCallingfrom = tcOption;
            // The four read modes are sent as "Fetching" to the generic term service. Example:
            // FillData("Find", 3) on a fallback option stores "Find" in lcCallingfrom and calls
            // getTermAsync("Fetching", 3, "", tcOptionname, null). Other modes pass through
            // unchanged.
            if (tcOption == "Browse" || tcOption == "Find" || tcOption == "Normal" || tcOption == "Excel")
                tcOption = "Fetching";
            
            // Marks the screen as loading and locks the inputs before the request starts, so
            // nothing can be edited while the data is on its way.
            IsLoading = true; IsReadOnlyControls(true);
            // A new client is created on every call. Each handler below is therefore subscribed on
            // a fresh instance, and one load cannot trigger handlers stacked up by earlier loads.
            mClient = ServiceFactory.CreateMasterClient();
            if (tcOptionname == "brGeneralMas2702")
            {
                mClient.insertfilefetchCompleted += new EventHandler<FenraTo.MasterProxy.insertfilefetchCompletedEventArgs>(mClient_insertfilefetchCompleted);
                // In Browse state the literal "Browse" is sent as the calling mode. Example:
                // FillData("Browse", 5) with CurrCRUDState "Browse" calls insertfilefetchAsync(5,
                // "Browse", "Browse", null). Otherwise the stored original mode is sent along with
                // the current state.
                if (CurrCRUDState == "Browse") mClient.insertfilefetchAsync(tnRowNum, "Browse", CurrCRUDState, null);
                else mClient.insertfilefetchAsync(tnRowNum, lcCallingfrom, CurrCRUDState, null);
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                mClient.getrmscatlookupCompleted +=new EventHandler<FenraTo.MasterProxy.getrmscatlookupCompletedEventArgs>(mClient_getrmscatlookupCompleted);
                // This option sends the objrmslookup field as the criteria. The second argument is
                // "Browse" only in Browse state and null otherwise; tnRowNum is not used.
                if (CurrCRUDState == "Browse")
                    mClient.getrmscatlookupAsync(objrmslookup, "Browse");
                else
                    mClient.getrmscatlookupAsync(objrmslookup,null);
            }
            else if(tcOptionname == "brPersonalAd2755")
            {
                mClient.getrmschildcatCompleted += new EventHandler<FenraTo.MasterProxy.getrmschildcatCompletedEventArgs>(mClient_getrmschildcatCompleted);
                // This option loads the whole child category set and ignores both the mode and the
                // row number.
                mClient.getrmschildcatAsync(null);
            }
            else
            {

                // These two options write an option history entry and then request their full
                // list. The mode and row number are replaced by empty or zero values.
                if (tcOptionname == "brGeneralMas2841" || tcOptionname == "brGeneralMas2872")
                {
                    var _AddonProxy = null as FenraTo.AddonProxy.AddonServiceClient;
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    // The history call runs on its own addon client with no completion handler
                    // attached, so nothing waits for its result.
                    _AddonProxy.OptionHistoryAsync("Master - General Master III - ", "Option Exceptional - Excel Click", 2872, null);  
                    mClient.getTermCompleted += new EventHandler<FenraTo.MasterProxy.getTermCompletedEventArgs>(mClient_getTermCompleted);
                    // The option name is passed so the generic term service knows which data set
                    // to return.
                    mClient.getTermAsync("", 0, "", tcOptionname, null);
                }
                else
                {
                    if (tcOption == "Excel" && tcOptionname == "brGeneralMas2881")
                    {
                        var _AddonProxy = null as FenraTo.AddonProxy.AddonServiceClient;
                        _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                        _AddonProxy.OptionHistoryAsync("Master - General Master III - ", "Client Secret - Excel Click", 2881, null);                      
                    }

                    if (tcOption == "Excel" && tcOptionname == "brGeneralMas2913")
                    {
                        var _AddonProxy = null as FenraTo.AddonProxy.AddonServiceClient;
                        _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                        _AddonProxy.OptionHistoryAsync("Master - General Master III - ", "Login Message - Excel Click", 2913, null);
                    }

                    // Shared path for every remaining option. The mode after the rewrite and the
                    // row number go to the same term service, and the result arrives in
                    // mClient_getTermCompleted.
                    mClient.getTermCompleted += new EventHandler<FenraTo.MasterProxy.getTermCompletedEventArgs>(mClient_getTermCompleted);
                    if (tcOption == "Browse") mClient.getTermAsync("", 0, "", tcOptionname, "Browse");
                    else mClient.getTermAsync(tcOption, tnRowNum, "", tcOptionname, null);
                }

            }
        }
        /// <summary>
        /// Requests the exchange and book type combo data. It puts a new client in the same mClient
        /// field that FillData uses, so whichever of the two calls runs last owns that field.
        /// </summary>
        private void FillExch()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getExchBookTypeComboCompleted += new EventHandler<FenraTo.MasterProxy.getExchBookTypeComboCompletedEventArgs>(mClient_getExchBookTypeComboCompleted);
            // The combo is filled only when mClient_getExchBookTypeComboCompleted receives the
            // reply. Code that needs the exchange list must wait for that handler.
            mClient.getExchBookTypeComboAsync(null);
        }
    }
}
