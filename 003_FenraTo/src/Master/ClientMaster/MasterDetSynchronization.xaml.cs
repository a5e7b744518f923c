/*
 * A WPF screen that lets the user pick firms, tick which client detail categories to synchronize,
 * and press OK to fetch synchronization details from the master service. Each returned value is
 * shown in its own text box. The constructor loads the firm list asynchronously, wires the OK and
 * Info actions of the CRUD bar, and registers one shortcut row. Six int fields hold the checkbox
 * choices as 0 or 1, and GetDetail sends them to GetSynchDetailsAsync in a fixed order. Each async
 * call attaches its completion handler just before the request, and the handler detaches itself
 * when the reply arrives.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using AppControls;
using System.Windows.Controls;
using Model;
using FenraTo.MasterProxy;

namespace FenraTo.Master.ClientMaster
{
    /// <summary>
    /// Interaction logic for MasterDetSynchronization.xaml
    /// </summary>
    public partial class MasterDetSynchronization : BaseControl, IBaseControl
    {
        public MasterDetSynchronization()
        {
            InitializeComponent();
            // FillCombo creates loWebSrv, which GetDetail later uses, so this call must come
            // before any OK action can run.
            FillCombo();
            crudCall();
            ShortCutBind();

        }
        #region private variables
        string lcCompanyFilter = string.Empty;
        private List<GetFirmMaster> lstcompany = new List<GetFirmMaster>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Each of these flags starts at 0 (new int() is 0) and is set to 1 while its matching
        /// checkbox is ticked; the six are passed to the service in the order they are declared
        /// here.
        /// </summary>
        int ncliadddet = new int();
        int ncliuccdet = new int();
        int ncliemaildet = new int();
        int ncliuserdeffield = new int();
        int nclicontropt = new int();
        int ncliremissierdet = new int();
        #endregion

        #region Webservice Defination

        MasterServiceClient loWebSrv = null;

        #endregion

        #region Fill Combo

        private void FillCombo()
        {
            // A new client is created on every call, so this handler subscription belongs to that
            // client only.
            loWebSrv = ServiceFactory.CreateMasterClient();
            loWebSrv.getFirmCompleted += new EventHandler<getFirmCompletedEventArgs>(loWebSrv_getFirmCompleted);
            loWebSrv.getFirmAsync();
        }

        private void loWebSrv_getFirmCompleted(object sender, getFirmCompletedEventArgs e)
        {
            loWebSrv.getFirmCompleted -= new EventHandler<getFirmCompletedEventArgs>(loWebSrv_getFirmCompleted);
            // The combo is filled only when ErrorHandle and Execute both return true; Execute
            // replaces lstcompany with the decompressed result through its out parameter.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute(e.Result, out lstcompany, true, string.Empty, string.Empty))
            {
                ccbocompany.DisplayMember = "CUSERFIRMCODE";
                ccbocompany.ValueMember = "CFIRMNAME";
                // Entries whose firm code equals the current company's firm number are removed, so
                // the combo lists only other firms.
                for (int i = 0; i <= lstcompany.Count - 1; i++)
                {
                    if (lstcompany[i].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        lstcompany.Remove(lstcompany[i]);
                    }
                }
                ccbocompany.ItemsSource = lstcompany;
                // Preselects the first firm left after the current one has been removed.
                ccbocompany.SelectedIndex = 0;
            }
        }

        #endregion Fill Combo

        /// <summary>
        /// Space opens a closed DevExpress combo popup and closes an open one; other keys and other
        /// control types are ignored.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control c = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (c is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit _ComboBoxEdit = (DevExpress.Xpf.Editors.ComboBoxEdit)c;
                    if (_ComboBoxEdit.IsPopupOpen)
                        _ComboBoxEdit.ClosePopup();
                    else
                        _ComboBoxEdit.ShowPopup();
                }
            }
        }
        #region GetDetail

        private void GetDetail()
        {
            IsLoading = true;
            // The combo's Text becomes the company filter, so after Entire Company is checked it
            // reflects every item selected by SelectAllItems.
            lcCompanyFilter = ccbocompany.Text;
            loWebSrv.GetSynchDetailsCompleted += new EventHandler<GetSynchDetailsCompletedEventArgs>(loWebSrv_GetSynchDetailsCompleted);
            loWebSrv.GetSynchDetailsAsync(lcCompanyFilter, ncliadddet, ncliuccdet, ncliemaildet, ncliuserdeffield, nclicontropt, ncliremissierdet);
        }

        private void loWebSrv_GetSynchDetailsCompleted(object sender, GetSynchDetailsCompletedEventArgs e)
        {
            // IsLoading is cleared before the error check, so the loading state ends even when the
            // call fails.
            IsLoading = false;
            loWebSrv.GetSynchDetailsCompleted -= new EventHandler<GetSynchDetailsCompletedEventArgs>(loWebSrv_GetSynchDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                // A null or blank value is shown as "0". For example, "" displays as "0", while
                // "12" displays unchanged as "12".
                txtaliadd.Text = string.IsNullOrWhiteSpace(e.Result.cClientaddDet) == true ? "0" : e.Result.cClientaddDet.ToString();
                txtcliucc.Text = string.IsNullOrWhiteSpace(e.Result.cClientUccDet) == true ? "0" : e.Result.cClientUccDet.ToString();
                txtcliemail.Text = string.IsNullOrWhiteSpace(e.Result.cClientEmailDet) == true ? "0" : e.Result.cClientEmailDet.ToString();
                txtcliuser.Text = string.IsNullOrWhiteSpace(e.Result.cUserdefField) == true ? "0" : e.Result.cUserdefField.ToString();
                txtclicont.Text = string.IsNullOrWhiteSpace(e.Result.cCLientcontrOption) == true ? "0" : e.Result.cCLientcontrOption.ToString();
                txtcliremissier.Text = string.IsNullOrWhiteSpace(e.Result.cClientRemissierDet) == true ? "0" : e.Result.cClientRemissierDet.ToString();
            }
        }

        #endregion

        #region ShortCutKeys and Crud

        #region CRUD
        void crudCall()
        {
            // Each callback returns true once its action has been started; OK only starts the
            // async request and does not wait for the result.
            _CurrActionControl = crud;
            crud.OkFunc = () => { OkClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
        }
        void ShortCutBind()
        {
            // Describes the Alt+O shortcut for OK in the shortcut info grid.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "ACCOUNTMASTERSYNC" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        void OkClick()
        {
            GetDetail();
        }
        #endregion CRUD
        #endregion ShortCutKeys

        #region TitleChange
        public string GetTitle()
        {
            return "Client Master Synchronization";
        }
        #endregion

        #region DefaultFocusableControl
        public Control DefaultFocusableControl
        {
            get { return ccbocompany; }
        }
        #endregion DefaultFocusableControl

        #region entirecompany
        private void chkEntireCompany_Checked(object sender, RoutedEventArgs e)
        {
            // The combo is disabled while every firm is selected, so the user cannot narrow the
            // selection by hand.
            ccbocompany.IsEnabled = false;
            ccbocompany.SelectAllItems();
        }

        private void chkEntireCompany_Unchecked(object sender, RoutedEventArgs e)
        {
            ccbocompany.IsEnabled = true;
            // Unchecking puts the current firm number into the combo text, even though that firm
            // was taken out of the item list.
            ccbocompany.Text = CurrentCompany.Firmnumber.ToString();

        }
        #endregion

        /// <summary>
        /// All six boxes are rechecked whichever one raised the event. Ticked boxes set their flag
        /// to 1, and nothing is reset to 0 here.
        /// </summary>
        private void cliremissierdet_Checked(object sender, RoutedEventArgs e)
        {

            if (chkcliadddet.IsChecked == true) { ncliadddet = 1; }
            if (chkcliuccdet.IsChecked == true) { ncliuccdet = 1; }
            if (chkcliemaildet.IsChecked == true) { ncliemaildet = 1; }
            if (chkcliuserdef.IsChecked == true) { ncliuserdeffield = 1; }
            if (chkclicontropt.IsChecked == true) { nclicontropt = 1; }
            if (chkcliremissierdet.IsChecked == true) { ncliremissierdet = 1; }

        }

        /// <summary>
        /// This is the counterpart of the Checked handler. Every unticked box resets its flag to 0,
        /// so with both handlers the flags follow the current box states.
        /// </summary>
        private void cliremissierdet_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkcliadddet.IsChecked == false) { ncliadddet = 0; }
            if (chkcliuccdet.IsChecked == false) { ncliuccdet = 0; }
            if (chkcliemaildet.IsChecked == false) { ncliemaildet = 0; }
            if (chkcliuserdef.IsChecked == false) { ncliuserdeffield = 0; }
            if (chkclicontropt.IsChecked == false) { nclicontropt = 0; }
            if (chkcliremissierdet.IsChecked == false) { ncliremissierdet = 0; }
        }
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                // The client is aborted first, then both completion handlers are detached, so a
                // late reply after disposal does not reach this control.
                loWebSrv.Abort();
                loWebSrv.getFirmCompleted -= new EventHandler<getFirmCompletedEventArgs>(loWebSrv_getFirmCompleted);
                loWebSrv.GetSynchDetailsCompleted -= new EventHandler<GetSynchDetailsCompletedEventArgs>(loWebSrv_GetSynchDetailsCompleted);
                loWebSrv = null;
            }
            // Dropping the named controls and the DataContext releases references this control
            // still holds.
            mainlayout = null;
            lblFirm = null;
            ccbocompany = null;
            chkcliadddet = null;
            txtaliadd = null;
            chkcliuccdet = null;
            txtcliucc = null;
            chkcliemaildet = null;
            txtcliemail = null;
            chkcliuserdef = null;
            txtcliuser = null;
            chkclicontropt = null;
            txtclicont = null;
            chkcliremissierdet = null;
            txtcliremissier = null;
            crud = null;
            DataContext = null;
        }
    }
}
