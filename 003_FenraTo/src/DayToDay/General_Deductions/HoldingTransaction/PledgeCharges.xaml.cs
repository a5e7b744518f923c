/*
 * Runs a screen that posts pledge and un-pledge charges to finance for one income account.
 * Construction starts an asynchronous fetch of four lookup lists (series, exchange, narration,
 * pledgee DP), which fill the combo boxes when they arrive. Account codes are checked through one
 * Addon-service completion handler, which reads the UserState tag to tell a search-window listing,
 * a lost-focus name lookup and the final Save lookup apart. Save validates the form and then
 * starts that Save lookup. Only when its reply confirms the account does the handler call the
 * pledge-charge procedure, whose returned rows fill grdPldge. Each async call subscribes its
 * handler just before starting, and each handler unsubscribes itself when it runs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using Model;
namespace FenraTo.DayToDay.General_Deductions.HoldingTransaction
{
    public partial class PledgeCharges : AppControls.BaseControl, AppControls.IBaseControl, System.Windows.Markup.IComponentConnector
    {
     /// <summary>
     /// Rows returned by ExProcPldgeeCharges; they are bound to grdPldge only when the list has at
     /// least one row.
     /// </summary>
     List<Model.Modtempjourimportstatus> _TempGrid = null;
        #region Variable
        /// <summary>
        /// A new client is made for each day-to-day request (LoadData and the Save path), so this
        /// field always holds the latest one, and Dispose can only detach and abort that one.
        /// </summary>
        DayToDayServiceClient _DayToDayService = null;
        /// <summary>
        /// These four lists come from the lookup reply in fixed positions 0 to 3; _Narr is also
        /// searched by CODE when the narration selection changes.
        /// </summary>
        List<getSeriesmaster> _Series = null;
        List<getExchangemaster> _Exch = null;
        List<getNarrationmaster> _Narr = null;
        List<SCGetPledgeeMaster> _Dp = null;
        /// <summary>
        /// Rows shown in the shortcut-key grid, built once by ShortCutBind.
        /// </summary>
        List<AppControls.tbllds> listshortcutinfo = null;
        /// <summary>
        /// Replaced with a fresh client for every account lookup: Save, lost focus and each
        /// search-window filter.
        /// </summary>
        AddonServiceClient _AddonService = null;
        /// <summary>
        /// One search window is created per screen and is hidden and shown again rather than
        /// rebuilt; Dispose sets it to null.
        /// </summary>
        AppControls.LDSearchWindow search = new AppControls.LDSearchWindow();
        AppControls.SearchBox generateCol = null;
        /// <summary>
        /// Latest account list from any of the three lookups; later lookups overwrite it.
        /// </summary>
        List<getClientlisttable> loCcodeType = null;
        /// <summary>
        /// Account name (FIBSACCT) matched to the typed code; FirstOrDefault leaves it null when no
        /// code matches.
        /// </summary>
        string ClientName = string.Empty;
        #endregion

        #region Constructor
        /// <summary>
        /// InitializeComponent must run first because the later calls touch btnSave, the grid and
        /// the combos. CrudNavigation binds the Save and Info buttons, and LoadData starts the
        /// lookup fetch.
        /// </summary>
        public PledgeCharges()
        {
            InitializeComponent();
            _CurrActionControl = btnSave;
            CrudNavigation();
            LoadData();
            ShortCutBind();

            // The window stays hidden until SearchInfo_Click opens it. SearchDone is subscribed
            // here and re-subscribed in search_Closed.
            search.Hide();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }

        #endregion

        #region Event Service
        /// <summary>
        /// Detaching first means the handler runs once per subscription; every caller re-subscribes
        /// before it starts its request.
        /// </summary>
        private void _AddonService_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            _AddonService.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_AddonService_getClientlisttableCompleted);
            search.GridControl.ShowLoadingPanel = false;

            List<ListContainer> loDSet = null;
            IsLoading = false;

            // Only the first container of the reply is read; it holds the account rows.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loDSet))
            {
                loCcodeType = DeCompressor.Execute<List<getClientlisttable>>(loDSet[0].ListItem);

                // A null or empty account list goes to the else branch for every tag, which clears
                // the name and reports the code as missing.
                if (loCcodeType != null && loCcodeType.Count > 0)
                {
                    // Search-window listing: the rows become the window's grid source.
                    if (e.UserState.ToString() == "ClientSearch")
                    {
                        if (loCcodeType.Count > 0 && loCcodeType != null)
                        {
                            search.ItemsSource = loCcodeType.ToList();
                            cboNarr.Focus();
                        }
                        else
                        {
                            search.ItemsSource = null;
                            AppControls.MessageHelper.Show("No data found", "Data", ctxtAccountcode);
                            return;
                        }
                    }
                    // Lost-focus lookup: the typed code is trimmed on both sides before matching,
                    // so " A1 " matches an OOWNCODE of "A1 ".
                    if (e.UserState.ToString() == "ClientLostFcs")
                    {
                        if (!string.IsNullOrEmpty(ctxtAccountcode.Text))
                        {
                            ClientName = loCcodeType.Where(x => x.OOWNCODE.Trim() == ctxtAccountcode.Text.Trim()).Select(x => x.FIBSACCT).FirstOrDefault();
                            ctxtAccountname.Text = ClientName;
                            cboNarr.Focus();
                        }
                    }
                    // Final step of Save. The account is re-resolved here, and a missing name
                    // clears both boxes and stops before the procedure is called.
                    if (e.UserState.ToString() == "ClientOkButton")
                    {
                        grdPldge.ItemsSource = null;
                        ClientName = loCcodeType.Where(x => x.OOWNCODE.Trim() == ctxtAccountcode.Text.Trim()).Select(x => x.FIBSACCT).FirstOrDefault();
                        ctxtAccountname.Text = ClientName;
                        if (string.IsNullOrEmpty(ClientName))
                        {
                            ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                            AppControls.MessageHelper.Show("Account code does not exist in the Master File", "Account Code Problem", ctxtAccountcode);
                            return;
                        }
                        // The completion handler is attached before the async call so the reply
                        // cannot be missed.
                        _DayToDayService = ServiceFactory.CreateDayToDayClient();
                        _DayToDayService.ExProcPldgeeChargesCompleted += new EventHandler<ExProcPldgeeChargesCompletedEventArgs>(_DayToDayService_ExProcPldgeeChargesCompleted);
                        Model.WriteOffExProcParam param = new Model.WriteOffExProcParam();

                        param.icfirmnumber = CurrentCompany.Firmnumber.ToString();
                        param.icfinancialyear = CurrentCompany.FinancialYear;

                        // Dates are sent as text with a two-digit day, the month's abbreviated
                        // name in the current culture, and a four-digit year.
                        param.idjournaldate = dtEntry.DateTime.ToString("dd-MMM-yyyy");
                        param.idmarketratedate = dtMkt.DateTime.ToString("dd-MMM-yyyy");
                        param.idstartpledgedate = dtFrom.DateTime.ToString("dd-MMM-yyyy");
                        param.idendpledgedate = dtTo.DateTime.ToString("dd-MMM-yyyy");

                        // Needs a selected exchange; the lookup handler selects the first one on
                        // load. The series, by contrast, goes by the combo's text.
                        param.icexchangecode = (cboExch.SelectedItem as Model.getExchangemaster).CODE;
                        param.icseriescode = cboSeries.Text;

                        param.inpledgerateperentry = Convert.ToDouble(ntxtPlgRate.EditValue);
                        param.inpledgepercentage = Convert.ToDouble(ntxtPlgPer.EditValue);
                        param.inunpledgerateperentry = Convert.ToDouble(ntxtUnPlgRat.EditValue);
                        param.inunpledgepercentage = Convert.ToDouble(ntxtUnPlgPer.EditValue);

                        param.icaccountcode = ctxtAccountcode.Text;
                        param.icnarrationline1 = ctxtNarration1.Text;
                        param.icnarrationline2 = ctxtNarration2.Text;
                        param.icnarrationline3 = ctxtNarration3.Text;
                        param.icnarrationline4 = ctxtNarration4.Text;

                        // Both the DP code and the DP id come from the same selected pledgee row.
                        param.icpledgedpcode = (cboDpcode.SelectedItem as Model.SCGetPledgeeMaster).DPCode;
                        param.icpledgedpid = (cboDpcode.SelectedItem as Model.SCGetPledgeeMaster).DPID;

                        // Start with 1 if rdPlg is checked, else 2; a checked rdRePlg then sets 3,
                        // and a checked rdReUnPlg sets 4. The last checked test wins.
                        param.infilegeneration = rdPlg.IsChecked == true ? 1 : 2;
                        if (rdRePlg.IsChecked == true)
                            param.infilegeneration = 3;

                        if (rdReUnPlg.IsChecked == true)
                            param.infilegeneration = 4;

                        // IsLoading stays true until _DayToDayService_ExProcPldgeeChargesCompleted
                        // clears it.
                        _DayToDayService.ExProcPldgeeChargesAsync(param);
                        IsLoading = true;

                    }
                }
                else
                {
                    ctxtAccountname.Text = string.Empty;
                    AppControls.MessageHelper.Show("Account code does not exist in the Master File", "Account Code Problem", ctxtAccountcode);
                }
            }
        }
        /// <summary>
        /// Receives the procedure's result. It detaches itself, and on success binds any returned
        /// rows and confirms the posting.
        /// </summary>
        private void _DayToDayService_ExProcPldgeeChargesCompleted(object sender, FenraTo.DayToDayProxy.ExProcPldgeeChargesCompletedEventArgs e)
        {
            _DayToDayService.ExProcPldgeeChargesCompleted -= new EventHandler<ExProcPldgeeChargesCompletedEventArgs>(_DayToDayService_ExProcPldgeeChargesCompleted);
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Modtempjourimportstatus>>(e.Result, out _TempGrid))
            {
                if (_TempGrid.Count > 0 && _TempGrid != null)
                {
                    grdPldge.ItemsSource = _TempGrid;
                }
                // Shown on every successful reply, even when no rows came back and the grid stays
                // empty.
                AppControls.MessageHelper.Show("Pledge Charges details updated to Finance", "Pledge Charges Updation", dtEntry);
            }

        }
        #endregion
        #region Event functionality

        /// <summary>
        /// Fills the lookups requested by LoadData. When RoleButton has values, its first entry
        /// decides whether the Info button is enabled.
        /// </summary>
        private void _DayToDay_getPledgeChargesDetailCompleted(object sender, FenraTo.DayToDayProxy.getPledgeChargesDetailCompletedEventArgs e)
        {
            _DayToDayService.getPledgeChargesDetailCompleted -= new EventHandler<getPledgeChargesDetailCompletedEventArgs>(_DayToDay_getPledgeChargesDetailCompleted);
            IsLoading = false;

            List<ListContainer> _Display = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _Display))
            {
                if (e.RoleButton != null && e.RoleButton.Count > 0)
                    btnSave.EnableButton(AppControls.ButtonType.BtnInfo, Convert.ToBoolean(e.RoleButton[0]));
                 // Containers are read by position: 0 series, 1 exchange, 2 narration, 3 pledgee
                 // DP.
                 _Series = DeCompressor.Execute<List<getSeriesmaster>>(_Display[0].ListItem);
                _Exch = DeCompressor.Execute<List<getExchangemaster>>(_Display[1].ListItem);
                _Narr = DeCompressor.Execute<List<getNarrationmaster>>(_Display[2].ListItem);
                _Dp = DeCompressor.Execute<List<SCGetPledgeeMaster>>(_Display[3].ListItem);

                // Each combo starts on its first item, so SaveClick and the Save lookup find a
                // selection even when the user changes nothing.
                cboSeries.ItemsSource = _Series;                
                cboSeries.SelectedIndex = 0;

                cboExch.ItemsSource = _Exch;
                cboExch.SelectedIndex = 0;

                cboNarr.ItemsSource = _Narr;
                cboNarr.SelectedIndex = 0;

                cboDpcode.ItemsSource = _Dp;
                cboDpcode.SelectedIndex = 0;

                // All four dates default to the current moment; SaveClick checks them against the
                // company period.
                dtEntry.DateTime = DateTime.Now;
                dtMkt.DateTime = DateTime.Now;
                dtFrom.DateTime = DateTime.Now;
                dtTo.DateTime = DateTime.Now;
            }
        }
        #endregion

        #region Grid
        /// <summary>
        /// Rebuilds the search window's columns for account rows. The pipe-separated strings line
        /// up by position: the second column, "Account Name", binds FIBSACCT at width 280.
        /// </summary>
        public void GridColumnGenerator()
        {
            generateCol = new AppControls.SearchBox();
            // Clearing the columns and filter first keeps repeated openings from stacking columns
            // or keeping an old filter.
            this.search.Columns.Clear();
            search.GridControl.FilterString = string.Empty;
            search.Title = "Account Search";
            string sCaption, sFieldName, sVisible, sWidth, sAlign, sFormat;
            sCaption = "Account Code|Account Name|Branch Code|Account Type";
            sFieldName = "OOWNCODE|FIBSACCT|BRCODE|FIBSTYPE";
            sVisible = "Y|Y|Y|Y";
            sWidth = "120|280|100|200";
            sAlign = "C|C|C|C";
            sFormat = "N|N|N|N";

            generateCol.Generate(sCaption, sFieldName, sVisible, sWidth, sAlign, sFormat, search.GridControl,"",false,"",""); 
        }
        /// <summary>
        /// Lays out the result grid and requests the lookup lists; the combos are filled later by
        /// _DayToDay_getPledgeChargesDetailCompleted.
        /// </summary>
        private void LoadData()
        {
            GenerateBrowseWindow();

            _DayToDayService = ServiceFactory.CreateDayToDayClient();
            _DayToDayService.getPledgeChargesDetailCompleted += new EventHandler<getPledgeChargesDetailCompletedEventArgs>(_DayToDay_getPledgeChargesDetailCompleted);
            _DayToDayService.getPledgeChargesDetailAsync();

            grdPldge.ItemsSource = null;
            IsLoading = true;
        }

        /// <summary>
        /// Defines grdPldge's three columns (voucher number, description, value) in the same
        /// positional pipe-separated form.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            string sCaption, sAlign, sFieldName, sWidth, sVisible, sFormat;
            sCaption = "Voucher Number|Description|Voucher Value";
            sAlign = "C|C|C";
            sFieldName = "CVOUCHERNUMBER|CDESCRIPTION|CVOUCHERVALUE";
            sWidth = "150|280|150";
            sVisible = "Y|Y|Y";

            sFormat = "N|N|N";
            generateCol = new AppControls.SearchBox();
            generateCol.Generate(sCaption, sFieldName, sVisible, sWidth, sAlign, sFormat, this.grdPldge); 
        }
        #endregion

        #region CRUD


        /// <summary>
        /// Both delegates return true at once. Save's real work continues asynchronously through
        /// the account lookup and the procedure call.
        /// </summary>
        private void CrudNavigation()
        {
            btnSave.SaveFunc = () => { SaveClick(); return true; };
            btnSave.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Each check shows a message on the failing control and returns. Passing every check leads
        /// to the account lookup tagged "ClientOkButton", whose reply triggers the posting.
        /// </summary>
        private void SaveClick()
        {
            // Entry and market dates must fall in the company's period, and the from/to pair is
            // checked as a range within it.
            if (Helper.DateCheck(this.dtEntry, CurrentCompany.Startdate, CurrentCompany.Enddate) && Helper.DateCheck(this.dtMkt, CurrentCompany.Startdate, CurrentCompany.Enddate) && Helper.DateCheck(this.dtFrom, this.dtTo, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
            {
                Model.getSeriesmaster series = (Model.getSeriesmaster)cboSeries.SelectedItem;
                // A monthly series must match the entry month as two digits: a March entry gives
                // "03", so a SERIESMONTH of "3" fails.
                if (series.SERIESTYPE == "Monthly")
                {
                    if (series.SERIESMONTH != dtEntry.DateTime.ToString("MM"))
                    {
                        AppControls.MessageHelper.Show("Series not available for the month selected", "Series Selection Problem", cboSeries);
                        return;
                    }
                }
                // A daily series needs a SERIESDATE on the entry's calendar day; the time part is
                // ignored.
                if (series.SERIESTYPE == "Daily")
                {
                    if (series.SERIESDATE == null || series.SERIESDATE.Value.Date != dtEntry.DateTime.Date)
                    {
                        AppControls.MessageHelper.Show("Series not available for the Series date selected", "Series Selection Problem", cboSeries);
                        return;
                    }
                }
                // Zero is accepted for all four rate and percentage fields; only negatives are
                // refused.
                if (Convert.ToDouble(ntxtPlgRate.EditValue) < 0)
                {
                    AppControls.MessageHelper.Show("Pledge Rate can not be less than Zero", "Pledge Rate Problem", ntxtPlgRate);
                    return;
                }
                if (Convert.ToDouble(ntxtPlgPer.EditValue) < 0)
                {
                    AppControls.MessageHelper.Show("Pledge Percentage can not be less than Zero", "Pledge Percentage Problem", ntxtPlgPer);
                    return;
                }
                if (Convert.ToDouble(ntxtUnPlgRat.EditValue) < 0)
                {
                    AppControls.MessageHelper.Show("Un-Pledge Rate can not be less than Zero", "Un-Pledge Rate Problem", ntxtUnPlgRat);
                    return;
                }
                if (Convert.ToDouble(ntxtUnPlgPer.EditValue) < 0)
                {
                    AppControls.MessageHelper.Show("Un-Pledge Percentage can not be less than Zero", "Un-Pledge Percentage Problem", ntxtUnPlgPer);
                    return;
                }
                if (string.IsNullOrEmpty(this.cboDpcode.Text))
                {
                    AppControls.MessageHelper.Show("Pledgee Dp Code can not be left empty", "Pledgee Dp Code Problem", cboDpcode);
                    return;
                }
                if (string.IsNullOrEmpty(this.ctxtAccountcode.Text))
                {
                    AppControls.MessageHelper.Show("Credit Account Code Code can not be left empty", "Credit Account Code Problem", ctxtAccountcode);
                    return;
                }
                // If a code is typed but no name has been filled (for example, the lost-focus
                // reply has not arrived or found nothing), Save ends here without a message.
                if (!string.IsNullOrWhiteSpace(ctxtAccountcode.Text) && !string.IsNullOrWhiteSpace(ctxtAccountname.Text))
                {
                    Int32 iStart = 58;
                    Int32 iEnd = 0;
                    string sCondition = string.Empty, sParameter = string.Empty;
                    // Restricts the lookup to Income accounts with exactly this code. Single
                    // quotes are doubled, so O'K is sent as O''K.
                    string sOrder = " and Ldfibs.Fibstype='Income' And Ldfibs.oowncode='" + ctxtAccountcode.Text.Replace("'", "''") + "' ";
                    string sHaving = string.Empty;
                    // The fixed value "Oracle" is passed as the back-end argument here, while the
                    // search window passes CurrentCompany.BackEnd.
                    string sAccType = "Oracle";

                    _AddonService = ServiceFactory.CreateAddonServiceClient();

                    _AddonService.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_AddonService_getClientlisttableCompleted);
                    _AddonService.getClientlisttableAsync(iStart, iEnd, sCondition, sParameter, sOrder, sHaving, sAccType, "ClientOkButton");
                    IsLoading = true;
                    grdPldge.ItemsSource = null;
                }
            }
        }

        /// <summary>
        /// Shows the shortcut-key panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the Save and Info shortcut rows; only the Save row carries the screen key in
        /// STr4.
        /// </summary>
        private void ShortCutBind()
        {
            listshortcutinfo = new List<AppControls.tbllds>();
            listshortcutinfo.Add(new AppControls.tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "PLEDGECHARGES" });
            listshortcutinfo.Add(new AppControls.tbllds { STr1 = "Info", STr2 = "Alt + I", STr3 = "Info" });

            ShortcutKeyInfo.FillGrid(listshortcutinfo, true);
        }
        #endregion
        #region Search Control
        /// <summary>
        /// Detaching before attaching keeps exactly one RadioButtonChecked subscription, however
        /// often the window is opened.
        /// </summary>
        private void SearchInfo_Click(object sender, RoutedEventArgs e)
        {
            ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            GridColumnGenerator();
            // Modal, so the account fields are filled through search_SearchDone before focus
            // returns.
            search.ShowDialog();
        }

        /// <summary>
        /// The detach-then-attach pair leaves a single SearchDone subscription for the next
        /// opening; the radio handler is removed until SearchInfo_Click adds it again.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
            cboNarr.Focus();
        }

        /// <summary>
        /// When the window confirms a selection, copies the selected account's code and name into
        /// the form and hides the window.
        /// </summary>
        private void search_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                Model.getClientlisttable itemsource = search.TableView.DataControl.SelectedItem as Model.getClientlisttable;

                if (itemsource != null)
                {
                    ctxtAccountcode.Text = itemsource.OOWNCODE;
                    ctxtAccountname.Text = itemsource.FIBSACCT;
                    cboNarr.Focus();
                }
                search.DataContext = null;
                completedWork = false;
                search.Hide();
                search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
                itemsource = null;
            }
        }

        /// <summary>
        /// The clicked button's caption chooses the filter. "All" lists every Income account, "0-9"
        /// lists names whose first character code lies outside 65 to 90 (not uppercase A to Z), and
        /// any other caption such as "B" lists names starting with that text. "Confirm" sends
        /// nothing.
        /// </summary>
        private void search_RadioButtonChecked(object sender, EventArgs e)
        {
            search.ItemsSource = null;
            search.DataContext = null;
            _AddonService = ServiceFactory.CreateAddonServiceClient();
            Int32 iStart = 58;
            Int32 iEnd = 0;
            string sCondition = string.Empty, sParameter = string.Empty;
            string sOrder = string.Empty;
            string sHaving = string.Empty;
            string srt = (((System.Windows.Controls.ContentControl)(sender)).Content.ToString());
            if (srt != "Refresh" && srt != "Confirm")
            {
                if (srt == "All")
                    sOrder = " and Ldfibs.Fibstype='Income' ";

                else if (srt == "0-9")
                    sOrder = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) and Ldfibs.Fibstype='Income' )";
                else
                    sOrder = sOrder + " and Ldfibs.Fibstype='Income' And fibsacct like '" + srt.Replace("'", "''") + "%' ";
                _AddonService.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_AddonService_getClientlisttableCompleted);
                _AddonService.getClientlisttableAsync(iStart, iEnd, sCondition, sParameter, sOrder, sHaving, CurrentCompany.BackEnd, "ClientSearch");
                search.GridControl.ShowLoadingPanel = true;
            }
            // Refresh sends an empty sOrder, so this listing has no Income filter.
            if (srt == "Refresh")
            {
                _AddonService.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_AddonService_getClientlisttableCompleted);
                _AddonService.getClientlisttableAsync(iStart, iEnd, sCondition, sParameter, sOrder, sHaving, CurrentCompany.BackEnd, "ClientSearch");
                search.GridControl.ShowLoadingPanel = true;
            }
        }
        #endregion

        /// <summary>
        /// Looks up the selected narration in _Narr by CODE and makes that row the whole control's
        /// DataContext; FirstOrDefault gives null if no code matches.
        /// </summary>
        private void cboNarr_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboNarr.SelectedIndex != -1)
            {
                getNarrationmaster cbonarratonselecteditem = (getNarrationmaster)cboNarr.SelectedItem;
                getNarrationmaster haharow;
                haharow = new getNarrationmaster();
                haharow = _Narr.Where(x => x.CODE == cbonarratonselecteditem.CODE).FirstOrDefault();
                this.DataContext = haharow;

            }
        }

        /// <summary>
        /// Checks a typed account code as soon as the box loses focus. The "ClientLostFcs" reply
        /// fills the account name, which SaveClick requires.
        /// </summary>
        private void ctxtAccountcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrEmpty(ctxtAccountcode.Text))
            {
                Int32 iStart = 58;
                Int32 iEnd = 0;
                string sCondition = string.Empty, sParameter = string.Empty;
                string sOrder = " and Ldfibs.Fibstype='Income' And Ldfibs.oowncode='" + ctxtAccountcode.Text.Replace("'", "''") + "' ";
                string sHaving = string.Empty;
                string sAccType = "Oracle";

                _AddonService = ServiceFactory.CreateAddonServiceClient();
                _AddonService.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_AddonService_getClientlisttableCompleted);
                _AddonService.getClientlisttableAsync(iStart, iEnd, sCondition, sParameter, sOrder, sHaving, sAccType, "ClientLostFcs");
                IsLoading = true;
            }
        }

        /// <summary>
        /// Ignores a cleared selection; otherwise it shows the pledgee's name and puts the DP code
        /// into the combo text that SaveClick tests for emptiness.
        /// </summary>
        private void cboDpcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            SCGetPledgeeMaster Dp = cboDpcode.SelectedItem as SCGetPledgeeMaster;
            if (Dp == null)
                return;
            cboDpcode.Text = Dp.DPCode;
            ctxtDpName.Text = Dp.PledgeeName;
        }

        #region IBaseControl Members

        /// <summary>
        /// Detaches every handler this class attached, aborts both clients and drops references.
        /// The search window and grdPldge become null, so the control cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            if (_DayToDayService != null)
            {
                _DayToDayService.getPledgeChargesDetailCompleted -= new EventHandler<getPledgeChargesDetailCompletedEventArgs>(_DayToDay_getPledgeChargesDetailCompleted);
                _DayToDayService.ExProcPldgeeChargesCompleted -= new EventHandler<ExProcPldgeeChargesCompletedEventArgs>(_DayToDayService_ExProcPldgeeChargesCompleted);
                // Abort closes the channel at once without waiting for a pending reply.
                _DayToDayService.Abort();
                _DayToDayService = null;

            }
            if (_AddonService != null)
            {
                _AddonService.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(_AddonService_getClientlisttableCompleted);
                _AddonService.Abort();
                _AddonService = null;
            }
            cboDpcode.SelectedIndexChanged -= new RoutedEventHandler(cboDpcode_SelectedIndexChanged);
            cboNarr.SelectedIndexChanged -= new RoutedEventHandler(cboNarr_SelectedIndexChanged);            
            ctxtAccountcode.LostFocus -= new RoutedEventHandler(ctxtAccountcode_LostFocus);
            search.RadioButtonChecked -= new EventHandler(search_RadioButtonChecked);
            search.Closed -= new EventHandler(search_Closed);
            search.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(search_SearchDone);

            generateCol = null;
            _TempGrid = null;
            _Exch = null;
            _Dp = null;
            _Narr = null;
            _Series = null;
            if (listshortcutinfo != null)
                listshortcutinfo.Clear();
            listshortcutinfo = null;
            search = null;
            grdPldge.ItemsSource = null;
            grdPldge = null;
            this.DataContext = null;
        }

        /// <summary>
        /// Fixed caption for the screen.
        /// </summary>
        public string GetTitle()
        {
            return "Pledge Charges";
        }

        /// <summary>
        /// The entry date field receives the initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtEntry; }
        }

        #endregion
    }
}
