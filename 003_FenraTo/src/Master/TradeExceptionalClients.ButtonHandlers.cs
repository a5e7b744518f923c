/*
 * Runs the button actions of one master-maintenance screen whose controls and service calls depend
 * on the option name held in tcOptionname. Each handler branches on that string to decide which
 * fields to clear, lock, validate or send. Add and Edit only prepare the form. Save and Delete
 * build a filedirectory, an RMS lookup object, a login message or a TerminalEntity from the
 * controls and pass it, with CurrCRUDState, to an asynchronous call on a master service client;
 * the matching completed handler is subscribed just before each call. Search, Find, Browse and
 * Excel fill grids through getTermAsync, FillData and a SearchBox window.
 */
#region Using Directives

using System;
using System.Linq;

#endregion Using Directives

#region Using Directives

using System.Windows.Markup;
using System.Windows;
using System.Windows.Controls;
using System.Globalization;
using DevExpress.XtraReports.UI;

#region Windows to Control Namespaces

using DevExpress.Xpf.Docking;
using System.Reflection;
using System.ComponentModel;
using System.Windows.Threading;

#endregion Windows to Control Namespaces

#region Application Namespaces

using AppControls;
using System.IO;
using System.Diagnostics;

#endregion Application Namespaces

#region ServiceClient Namespaces

using FenraTo.MasterProxy;
using Model;
using System.Runtime.Serialization.Formatters.Binary;

#endregion ServiceClient Namespaces

#endregion Using Directives

namespace FenraTo.Master
{
    #region LDMain
    /// <summary>
    /// Interaction logic for TradeExceptionalClients.xaml
    /// </summary>
    public partial class TradeExceptionalClients : BaseControl, IBaseControl
    {


        #region Controls Event Handlers

        /// <summary>
        /// Prepares the form for a new record. For the two brPersonalAd options and
        /// brGeneralMas2881 it only clears and unlocks the controls; the other branches also set
        /// defaults or required fields.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            if (tcOptionname == "brPersonalAd2754" || tcOptionname == "brPersonalAd2755")
            {
                ClearControls();
                IsReadOnlyControls(false);
            }
            else if (tcOptionname == "brGeneralMas2881")
            {
                ClearControls();
                IsReadOnlyControls(false);
            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                // Both date pickers start at today's date, and the message field is emptied and
                // marked required.
                dtStart.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtEnd.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ctxtMessage.Text = string.Empty;
                IsReadOnlyControls(false);
                MyControlManager.SetIsRequired(ctxtMessage, true);

                // Focus is queued on the dispatcher, so it runs after the current click has been
                // handled and after the controls have been unlocked.
                this.Dispatcher.BeginInvoke(() => { dtStart.Focus(); });
            }
            else
            {
                // In the default branch, file type, directory and name become required, and the
                // pager is disabled while the new record is being entered.
                MyControlManager.SetIsRequired(cbFileType, true);
                MyControlManager.SetIsRequired(ctxtfiledirectory, true);
                MyControlManager.SetIsRequired(ctxtfilename, true);
                myPager.IsEnabled = false;
                ClearControls();
                IsReadOnlyControls(false);
            }
        }

        /// <summary>
        /// When completedWork is true, the selected grid row is read as a TerminalEntity and its
        /// terminal code, client code and client name are copied into the form. In both cases the
        /// loading flag is cleared and the window is hidden. If the selection is null or not a
        /// TerminalEntity, the property read throws; the catch logs it with the method name, and
        /// the window is then not hidden.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    TerminalEntity lo_filedirect = mSearchBox.GridControl.SelectedItem as TerminalEntity;
                    txtTerminalCode.Text = lo_filedirect.CTERMINALCODE;
                    ctxtClientCode.Text = lo_filedirect.ClientCode;
                    ctxtClientName.Text = lo_filedirect.ClientName;

                    completedWork = false;
                    IsLoading = false;
                    mSearchBox.Hide();
                    return;
                }
                IsLoading = false;
                mSearchBox.Hide();
                completedWork = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Unsubscribes the Closed and SearchDone handlers from mSearchBox and subscribes
        /// mSearchBox_RadioButtonChecked.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Empties only the controls that belong to the current option. For brGeneralMas2872, only
        /// the exchange selection is reset, by setting SelectedIndex to -1. The default branch
        /// clears the terminal, client and URL fields.
        /// </summary>
        void ClearControls()
        {
            if (tcOptionname == "brGeneralMas2702")
            {
                // The chained assignment gives every listed Text the value string.Empty.
                cboExchange.Text = cboBookType.Text = cbFileType.Text = ctxtfiledirectory.Text = ctxtfileformat.Text = ctxtfilename.Text = ctxtbankcode.Text = string.Empty;
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                ctxtalllevelcat.Text = cbproductcode.Text = cbcUccCategory.Text = ctxtuserlevelcat.Text = ctxtexposurelimit.Text = ctxtgrossexlimit.Text = ctxtcombinedlimit.Text = ctxtturnoverlimit.Text = string.Empty;
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                ctxtalllevelcat.Text = cbproductcode.Text = cbcUccCategory.Text = ctxtchildlevelcat.Text = ctxtexposurelimit.Text = ctxtgrossexlimit.Text = ctxtcombinedlimit.Text = ctxtturnoverlimit.Text = cboSegment.Text = string.Empty;
            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                ctxtMessage.Text = string.Empty;
            }
            else if (tcOptionname == "brGeneralMas2872")
                cboExchange.SelectedIndex = -1;
            else
            {
                txtTerminalCode.Text = ctxtClientCode.Text = ctxtClientName.Text = txtURL.Text = ctxtClientSecret.Text = txtbankURL.Text = txtbankresponceurl.Text = txtcancelurl.Text = string.Empty;
            }
        }

        /// <summary>
        /// Does nothing when LayoutRoot.DataContext is null. Otherwise it builds the same payloads
        /// as Save and calls the same service operations, passing CurrCRUDState so the server can
        /// tell the action apart. A new master client is created on every call.
        /// </summary>
        public void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();

            if (LayoutRoot.DataContext != null)
            {
                if (tcOptionname == "brGeneralMas2702")
                {
                    filedirectory lo_file = new filedirectory();
                    lo_file.cFiletype = cbFileType.Text;
                    lo_file.cExchcode = cboExchange.Text;
                    // A record with no book type gets a single space, as in the save path.
                    lo_file.cBooktypecode = cboBookType.EditValue == null ? " " : cboBookType.EditValue.ToString();
                    lo_file.cfiledirectory = ctxtfiledirectory.Text;
                    lo_file.cfileName = ctxtfilename.Text;
                    lo_file.cbankcode = ctxtbankcode.Text;
                    lo_file.cfileformat = ctxtfileformat.Text;
                    // icuseraction takes the whole state string, except that "Deleted" is
                    // shortened to "D".
                    lo_file.icuseraction = CurrCRUDState;
                    if (CurrCRUDState == "Deleted")
                        lo_file.icuseraction = "D";
                    mClient.insertfiledirectCompleted += new EventHandler<insertfiledirectCompletedEventArgs>(mClient_insertfiledirectCompleted);
                    // The second argument is the first letter of the state; for example, "Deleted"
                    // gives "D". An empty CurrCRUDState would make Substring throw.
                    mClient.insertfiledirectAsync(lo_file, CurrCRUDState.Substring(0, 1), CurrCRUDState);
                }
                else if (tcOptionname == "brPersonalAd2754")
                {
                    // The form is rebound to the lookup object that is sent, so the controls show
                    // the object passed to the service.
                    LayoutRoot.DataContext = objrmslookup;
                    mClient.setrmscatlookupCompleted += new EventHandler<setrmscatlookupCompletedEventArgs>(mClient_setrmscatlookupCompleted);
                    mClient.setrmscatlookupAsync(objrmslookup, CurrCRUDState, listrmscat);
                }
                else if (tcOptionname == "brPersonalAd2755")
                {
                    LayoutRoot.DataContext = rmschild;
                    mClient.setrmschildcatCompleted += new EventHandler<setrmschildcatCompletedEventArgs>(mClient_setrmschildcatCompleted);
                    mClient.setrmschildcatAsync(rmschild, CurrCRUDState);
                }
                else if (tcOptionname == "brGeneralMas2913")
                {
                    // The login message object takes its dates, text and target from the form; TEC
                    // is passed unchanged alongside it.
                    LayoutRoot.DataContext = _LoginMessageMaster;
                    _LoginMessageMaster.tdStartdt = dtStart.DateTime;
                    _LoginMessageMaster.tdEnddt = dtEnd.DateTime;
                    _LoginMessageMaster.LoginMessage = ctxtMessage.Text;
                    _LoginMessageMaster.cLoginmessageFor = CboCircularFor.Text;
                    mClient.setTermCompleted += new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
                    mClient.setTermAsync(TEC, CurrCRUDState, tcOptionname, splitmodify, _LoginMessageMaster);
                }
                else
                {
                    TerminalEntity lo_terminal = new TerminalEntity();
                    lo_terminal.curl = txtURL.Text;
                    lo_terminal.CTERMINALCODE = txtTerminalCode.Text;
                    // For brGeneralMas2881, the client secret field is sent in ClientCode; every
                    // other option sends the client code field.
                    lo_terminal.ClientCode = tcOptionname == "brGeneralMas2881" ? ctxtClientSecret.Text : ctxtClientCode.Text;
                    lo_terminal.ClientName = ctxtClientName.Text;
                    lo_terminal.cbankurl = txtbankURL.Text;
                    lo_terminal.cdownloaddocresponceurl = txtbankresponceurl.Text;
                    lo_terminal.ccancelesignresponceurl = txtcancelurl.Text;
                    mClient.setTermCompleted += new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
                    mClient.setTermAsync(lo_terminal, CurrCRUDState, tcOptionname, splitmodify, _LoginMessageMaster);
                }
            }
        }
        /// <summary>
        /// Sets the title, shows the search window, builds its columns with GenerateBrowseWindow1
        /// and subscribes the radio-button handler that reloads the grid.
        /// </summary>
        private void Searchrecord()
        {
            mSearchBox.Title = "Account Search";
            mSearchBox.ShowDialog();
            GenerateBrowseWindow1();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
        }

        /// <summary>
        /// Clears the search window's data and items, then requests the rows again through
        /// getTermAsync with the "Search" mode. A fresh master client and completed handler are
        /// created for each check.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mSearchBox.DataContext = null;
            mSearchBox.ItemsSource = null;
            string ls_Srchbyname = ((ContentControl)sender).Content.ToString();

            if (ls_Srchbyname.Equals("All"))
                ls_Srchbyname = String.Empty;
            else if (!(ls_Srchbyname.Equals("0-9")))
            {
                ls_Srchbyname = ls_Srchbyname + "%";
            }

            // For brGeneralMas2841 and brGeneralMas2872, lcCallingfrom is set to "Search" and
            // passed as the third argument; other options pass an empty string there.
            if ((tcOptionname == "brGeneralMas2841") || (tcOptionname == "brGeneralMas2872"))
            {
                lcCallingfrom = "Search";
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getTermCompleted += new EventHandler<getTermCompletedEventArgs>(mClient_getTermCompleted);
                mClient.getTermAsync(string.Empty, 0, lcCallingfrom, tcOptionname, "Search");
            }
            else
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getTermCompleted += new EventHandler<getTermCompletedEventArgs>(mClient_getTermCompleted);
                mClient.getTermAsync(String.Empty, 0, string.Empty, tcOptionname, "Search");
            }

        }

        /// <summary>
        /// Clears the search grid and requests rows with the "Find" mode and the fixed option name
        /// brGeneralMas2698, whatever tcOptionname holds. It then calls FillData("Find", 0). It
        /// reuses the existing mClient instead of creating one.
        /// </summary>
        public void btnFind_Click(object sender, BasicButtonArgs e)
        {
            mSearchBox.GridControl.ItemsSource = null;
            mClient.getTermCompleted += new EventHandler<getTermCompletedEventArgs>(mClient_getTermCompleted);
            mClient.getTermAsync("Find", 0, string.Empty, "brGeneralMas2698", null);
            FillData("Find", 0);
        }


        /// <summary>
        /// Unlocks the form for editing, then disables the fields that must keep their loaded
        /// values for the current option. The pager is disabled first in every branch.
        /// </summary>
        public void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            myPager.IsEnabled = false;
            if (tcOptionname == "brGeneralMas2702")
            {
                // Only the file directory and file name stay editable here; book type, file type,
                // exchange, bank code and file format are disabled.
                IsReadOnlyControls(false);
                cboBookType.IsEnabled = false;
                cbFileType.IsEnabled = false;
                cboExchange.IsEnabled = false;
                ctxtbankcode.IsEnabled = false;
                ctxtfileformat.IsEnabled = false;
                this.Dispatcher.BeginInvoke(() =>
                {
                    cbFileType.Focus();
                });
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                IsReadOnlyControls(false);
                ctxtalllevelcat.IsEnabled = false;
                cbproductcode.IsEnabled = false;
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                IsReadOnlyControls(false);
                ctxtalllevelcat.IsEnabled = false;
                cbproductcode.IsEnabled = false;
                cboSegment.IsEnabled = false;
            }
            else if (tcOptionname == "brGeneralMas2881")
            {
                IsReadOnlyControls(false);
                txtURL.IsEnabled = false;
                txtURL.IsReadOnly = true;
            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                // The dates are enabled but read-only, while the target combo stays editable and
                // receives focus.
                IsReadOnlyControls(false);
                dtStart.IsEnabled = dtEnd.IsEnabled = CboCircularFor.IsEnabled = true;
                dtStart.IsReadOnly = dtEnd.IsReadOnly = true;
                CboCircularFor.IsReadOnly = false;
                this.Dispatcher.BeginInvoke(() =>
                {
                    CboCircularFor.Focus();
                });
            }
            else
            {
                IsReadOnlyControls(true);
                this.Dispatcher.BeginInvoke(() =>
                {
                    txtTerminalCode.Focus();
                });
            }
        }

        /// <summary>
        /// For brPersonalAd2754, an option-history entry is sent through the addon service first.
        /// For any option, export needs a non-null DataContext. A new SearchBox is built, its
        /// columns generated, it is opened, and FillData runs in "Excel" mode; otherwise a message
        /// says there is nothing to export.
        /// </summary>
        public void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                if (tcOptionname == "brPersonalAd2754")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "RMS Category Lookup - Excel Click", 2754);
                }
                if (tcOptionname == "brGeneralMas2702")
                {
                    if (LayoutRoot.DataContext != null)
                    {
                        lo_BrwsGrid = new SearchBox();
                        GenerateBrowseWindow();
                        lo_BrwsGrid.Open(true);
                        FillData("Excel", 0);
                    }
                    else MessageHelper.Show("No record found for Export to Excel.");



                }
                else
                {
                    if (LayoutRoot.DataContext != null)
                    {
                        lo_BrwsGrid = new SearchBox();
                        GenerateBrowseWindow();
                        lo_BrwsGrid.Open(true);
                        FillData("Excel", 0);
                    }
                    else MessageHelper.Show("No record found for Export to Excel.");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }


        /// <summary>
        /// Validates the form for the current option and sends the record asynchronously. The
        /// result arrives in the completed handler subscribed before each call. Every validation
        /// failure shows a message focused on the offending control, cancels the pending crud
        /// transaction and returns before any service call.
        /// </summary>
        public void btnSave_Click(object sender, BasicButtonArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            if (tcOptionname == "brGeneralMas2702")
            {
                if (string.IsNullOrEmpty(cbFileType.Text))
                {
                    MessageHelper.Show("File type cannot be left Blank.", "", cbFileType);
                    crud.CancelTransaction();
                    return;
                }
                if (string.IsNullOrEmpty(ctxtfiledirectory.Text))
                {
                    MessageHelper.Show("File Directory cannot be left Blank.", "", ctxtfiledirectory);

                    crud.CancelTransaction();
                    return;
                }
                if (string.IsNullOrEmpty(ctxtfilename.Text))
                {
                    MessageHelper.Show("File Name cannot be left Blank.", "", ctxtfilename);

                    crud.CancelTransaction();
                    return;
                }
                // For file type "Bank Reco", both bank code and file format are required. They are
                // checked one at a time, so the message is tied to whichever field is empty first.
                if (cbFileType.Text.Trim() == "Bank Reco" && string.IsNullOrEmpty(ctxtbankcode.Text))
                {
                    MessageHelper.Show("Bank Code and File Format cannot be left Blank for Bank Reco.", "", ctxtbankcode);
                    crud.CancelTransaction();
                    return;
                }
                if (cbFileType.Text.Trim() == "Bank Reco" && string.IsNullOrEmpty(ctxtfileformat.Text))
                {
                    MessageHelper.Show("Bank Code and File Format cannot be left Blank for Bank Reco.", "", ctxtfileformat);
                    crud.CancelTransaction();
                    return;
                }
                _filedirect = new filedirectory();
                _filedirect.cFiletype = cbFileType.Text;
                _filedirect.cExchcode = cboExchange.Text;
                // A missing book type is stored as a single space, the same value Delete sends.
                if (cboBookType.EditValue == null)
                {
                    _filedirect.cBooktypecode = " ";
                }
                else
                {
                    _filedirect.cBooktypecode = cboBookType.EditValue.ToString();
                }
                _filedirect.cfiledirectory = ctxtfiledirectory.Text;
                _filedirect.cfileformat = ctxtfileformat.Text;
                _filedirect.cfileName = ctxtfilename.Text;
                _filedirect.cbankcode = ctxtbankcode.Text;
                // The action flag is "I" for "Inserted" and "U" for any other state.
                if (CurrCRUDState == "Inserted")
                    _filedirect.icuseraction = "I";
                else
                    _filedirect.icuseraction = "U";
                mClient.insertfiledirectCompleted += new EventHandler<insertfiledirectCompletedEventArgs>(mClient_insertfiledirectCompleted);
                mClient.insertfiledirectAsync(_filedirect, CurrCRUDState.Substring(0, 1), CurrCRUDState);
                // These lines run as soon as the asynchronous call starts, not when it completes.
                // The controls are unlocked, then passed true again when the state is "Updated".
                IsReadOnlyControls(false);
                if (CurrCRUDState == "Updated")
                {
                    IsReadOnlyControls(true);
                }
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                LayoutRoot.DataContext = objrmslookup;
                // The product combo is set from the lookup object before the object is sent.
                cbproductcode.EditValue = objrmslookup.NPRODUCTCODE;
                mClient.setrmscatlookupCompleted += new EventHandler<setrmscatlookupCompletedEventArgs>(mClient_setrmscatlookupCompleted);
                mClient.setrmscatlookupAsync(objrmslookup, CurrCRUDState, listrmscat);
            }

            else if (tcOptionname == "brPersonalAd2755")
            {
                LayoutRoot.DataContext = rmschild;
                rmschild.NPRODUCTCODE = Convert.ToDouble(cbproductcode.EditValue.ToString());
                mClient.setrmschildcatCompleted += new EventHandler<setrmschildcatCompletedEventArgs>(mClient_setrmschildcatCompleted);
                mClient.setrmschildcatAsync(rmschild, CurrCRUDState);
            }

            else if (tcOptionname == "brGeneralMas2913")
            {
                var listCircular = _listloginmessage;
                // For inserts only, a record counts as a duplicate when the first ten characters
                // of its start and end dates' default text match those of the pickers' EditValue.
                // For example, with a dd/MM/yyyy culture, "15/03/2024 00:00:00" compares as
                // "15/03/2024".
                if (listCircular.Where(x => x.tdStartdt.ToString().Substring(0, 10) == dtStart.EditValue.ToString().Substring(0, 10)
                && x.tdEnddt.ToString().Substring(0, 10) == dtEnd.EditValue.ToString().Substring(0, 10)).ToList().Count > 0 && CurrCRUDState.ToString() == "Inserted")
                {
                    MessageHelper.Show("Duplicate Record");
                    crud.CancelTransaction();
                    return;
                }
                LayoutRoot.DataContext = _LoginMessageMaster;
                // TimeSpan.Days truncates toward zero. Start at 10:00 and end at 09:00 on the same
                // day gives -1 hour, so Days is 0 and the check passes; only an end date at least
                // a whole day earlier is rejected.
                if ((dtEnd.DateTime - dtStart.DateTime).Days < 0)
                {
                    MessageHelper.Show("Start Date can not be greater than End Date");
                    crud.CancelTransaction();
                    dtStart.Focus();
                    return;
                }
                // DisplayText is checked with IsNullOrWhiteSpace, so a message made only of spaces
                // is rejected.
                if (string.IsNullOrWhiteSpace(ctxtMessage.DisplayText))
                {
                    MessageHelper.Show("Message cannot be Left Empty.", "Message", ctxtMessage);
                    crud.CancelTransaction();
                    ctxtMessage.Focus();
                    return;
                }
                _LoginMessageMaster.tdStartdt = dtStart.DateTime;
                _LoginMessageMaster.tdEnddt = dtEnd.DateTime;
                _LoginMessageMaster.LoginMessage = ctxtMessage.Text;
                _LoginMessageMaster.cLoginmessageFor = CboCircularFor.Text;
                mClient.setTermCompleted += new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
                mClient.setTermAsync(TEC, CurrCRUDState, tcOptionname, splitmodify, _LoginMessageMaster);
            }
            else
            {
                // TEC is replaced with a new TerminalEntity on every save, so fields this branch
                // does not set go out unset.
                TEC = new TerminalEntity();
                if (tcOptionname == "brGeneralMas2872")
                {
                    // For brGeneralMas2872, only ClientCode is filled, from the selected exchange
                    // item's CUSERNAME. With no selection, the entity is sent with no values set.
                    if (cboExchange.SelectedItem != null)
                        TEC.ClientCode = (cboExchange.SelectedItem as filedirectory).CUSERNAME;
                }
                else
                {
                    TEC.CTERMINALCODE = txtTerminalCode.Text;
                    // The same secret-versus-code choice as in Delete applies to ClientCode.
                    TEC.ClientCode = tcOptionname == "brGeneralMas2881" ? ctxtClientSecret.Text : ctxtClientCode.Text;
                    TEC.ClientName = ctxtClientName.Text;
                    TEC.curl = txtURL.Text;
                    TEC.cbankurl = txtbankURL.Text;
                    TEC.cdownloaddocresponceurl = txtbankresponceurl.Text;
                    TEC.ccancelesignresponceurl = txtcancelurl.Text;
                }
                mClient.setTermCompleted += new EventHandler<setTermCompletedEventArgs>(mClient_setTermCompleted);
                mClient.setTermAsync(TEC, CurrCRUDState, tcOptionname, splitmodify, _LoginMessageMaster);
                IsReadOnlyControls(false);
                if (CurrCRUDState == "Updated")
                {
                    IsReadOnlyControls(true);
                }
            }
        }



        /// <summary>
        /// Does nothing when LayoutRoot.DataContext is null. It sets brwdata and IsLoading before
        /// opening. It reuses lo_BrwsGrid when one exists (Excel export also assigns it) and
        /// subscribes the double-click handler on it. The window is then laid out and filled by
        /// FillData in "Browse" mode.
        /// </summary>
        public void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                if (tcOptionname == "brPersonalAd2754")
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "RMS Category Lookup - Browse Click", 2754);
                }
                brwdata = true;
                IsLoading = true;
                if (lo_BrwsGrid == null)
                    lo_BrwsGrid = new SearchBox();
                lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
                GenerateBrowseWindow();

                lo_BrwsGrid.Open(true);
                // The chained assignment sets the group panel, KeepPosition and the loading panel
                // all to false.
                lo_BrwsGrid.GridView.ShowGroupPanel = lo_BrwsGrid.KeepPosition = lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                lo_BrwsGrid.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                lo_BrwsGrid.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lo_BrwsGrid.Height = 400;
                // The filter panel is hidden, and the window is centred at a fixed height of 400.
                lo_BrwsGrid.GridView.ShowFilterPanelMode = DevExpress.Xpf.Grid.ShowFilterPanelMode.Never;
                FillData("Browse", 0);
            }
        }

        #endregion Controls Event Handlers
    }

    #endregion LDMain
}
