/*
 * Loads IBT exchange lookup rows from the DayToDay service into a grid, lets the user edit one
 * column, and sends every filled row back in a single delimited string. The constructor wires the
 * CRUD toolbar callbacks, fills the shortcut help, starts the row load and starts a role check,
 * and both results arrive asynchronously. Each async request subscribes its completion handler
 * just before the call, and the handler unsubscribes itself when it runs. The first role result
 * decides whether Edit is enabled. Dispose detaches the handlers, aborts both clients and drops
 * the grid references.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using AppControls;
using Model;
#region Pompts references
using FenraTo.DayToDayProxy;
#endregion
namespace FenraTo.DayToDay
{
    public partial class PersonalAd2210 : BaseControl, IBaseControl
    {
        #region Service objects and variables
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// A new client is assigned on every load and save, so the unsubscribes in the handlers and
        /// in Dispose act on whichever client is current at that moment.
        /// </summary>
        DayToDayServiceClient objservice = null;
        #endregion

        #region variables
        /// <summary>
        /// Only the Edit callback sets this, and its value goes into the success message; a save
        /// without a prior Edit shows "Record  Successfully".
        /// </summary>
        string CurrCRUDState = string.Empty;
        App app = (App)Application.Current;
        #endregion

        public PersonalAd2210()
        {
            InitializeComponent();
            colRow.Visible = false;

            _CurrCRUDControl = crud;
            // The state is set before editing is unlocked, so a later save reports "Updated".
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnbasic_EditClick(null, null); return true; };
            crud.SaveFunc = () => { btnbasic_SaveClick(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel reloads from the service, which replaces the grid rows and locks column 1
            // again.
            crud.CancelFunc = () => { FillRecords(); return true; };


            ShortCutBind();
            FillRecords();
            CheckRole();
        }

        #region Authentication
        private void CheckRole()
        {
            // The client is created only once, and CheckRole is called only from the constructor,
            // so the handler is subscribed once.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress address = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = address;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The role key matches the STr4 value on the Save shortcut entry.
            _AddonProxy.GetRolesDetailsAsync("IBTEXCHANGELOOKUP", "", "");
        }

        public void FillRecords()
        {
            // The completion handler clears this flag whether or not the load succeeds.
            IsLoading = true;
            objservice = ServiceFactory.CreateDayToDayClient();
            objservice.GetIBTLookupCompleted += new EventHandler<GetIBTLookupCompletedEventArgs>(objservice_GetIBTLookupCompleted);
            objservice.GetIBTLookupAsync();
        }
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion
        #region ShortCutBinding
        private void ShortCutBind()
        {
            List<tbllds> lstshortcuts = new List<tbllds>();
            lstshortcuts.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
            lstshortcuts.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "IBTEXCHANGELOOKUP" });
            lstshortcuts.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstshortcuts, true);
        }

        #endregion
       
        #region ToolBar functionalities
        private void btnbasic_SaveClick(object sender, BasicButtonArgs e)
        {
            // Committing flushes a pending cell edit so GetCellValue reads it, and clearing the
            // filter makes every row visible so the loop over VisibleRowCount reaches all of them.
            grIBTLookup.CommitEditing();
            gcIBTLookup.FilterString = string.Empty;
            string strExchangeOperation = string.Empty;
            string sExchangeOperation, CTerID, currentRow;
            // Rows whose ExchangeOperation is blank are skipped. For example, operation "A",
            // terminal "T1" and row number 3 give "A~T1~3~|", and a blank terminal gives "A~~3~|".
            for (int i = 0; i <= gcIBTLookup.VisibleRowCount - 1; i++)
            {
                sExchangeOperation = "";
                if (!string.IsNullOrWhiteSpace((gcIBTLookup.GetCellValue(i, "ExchangeOperation") ?? "").ToString()))
                {
                    sExchangeOperation = (gcIBTLookup.GetCellValue(i, "ExchangeOperation") ?? "").ToString().Trim();

                    strExchangeOperation = strExchangeOperation + sExchangeOperation + "~";
                    CTerID = "";
                    if (!string.IsNullOrWhiteSpace((gcIBTLookup.GetCellValue(i, "CTCLTerminalID") ?? "").ToString()))
                    {
                        CTerID = (gcIBTLookup.GetCellValue(i, "CTCLTerminalID")).ToString().Trim() + "~";
                    }
                    else CTerID = "~";
                    strExchangeOperation = strExchangeOperation + CTerID;
                    currentRow = "";

                    currentRow = ((gcIBTLookup.GetCellValue(i, "NROWNUMBER"))).ToString();
                    strExchangeOperation = strExchangeOperation + currentRow + "~" + "|";
                }
            }

            // If no row qualifies, an empty string is sent.
            objservice = ServiceFactory.CreateDayToDayClient();
            ScIBTLookup objChk = new ScIBTLookup();
            objChk.ExchangeOperation = strExchangeOperation;
            objservice.UpdateIBTCompleted += new EventHandler<UpdateIBTCompletedEventArgs>(objservice_UpdateIBTCompleted);
            objservice.UpdateIBTAsync(objChk);
        }

        private void btnbasic_EditClick(object sender, BasicButtonArgs e)
        {
            // Edit unlocks the column at index 1, and it is locked again when rows reload.
            gcIBTLookup.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }
        #endregion
        #region Service functionalities
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // Errors are shown. Otherwise the first result, converted to bool, enables or disables
            // Edit, and an empty result leaves Edit as it is.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                crud.SetEnable(ButtonType.Edit, Convert.ToBoolean(e.Result[0]));

            // This message appears only when a valid first result converts to false.
            if (e.Error == null && e.Result != null && e.Result.Count > 0 && !Convert.ToBoolean(e.Result[0]))
                MessageHelper.Show("User has not rights to access this option");
        }
        void objservice_UpdateIBTCompleted(object sender, FenraTo.DayToDayProxy.UpdateIBTCompletedEventArgs e)
        {
            objservice.UpdateIBTCompleted -= new EventHandler<UpdateIBTCompletedEventArgs>(objservice_UpdateIBTCompleted);
            // Work continues only when ErrorHandle returns true. A null Result counts as success,
            // and a non-null Result produces neither a message nor a reload.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result == null)
                {
                    var sr = MessageHelper.Show("Record " + CurrCRUDState + " Successfully", "Record");
                    // The terminal column is locked and the rows reloaded only when the message
                    // window returns Success.
                    if (sr == ErrorWindow.Result.Success)
                    {
                        colCTCLTerminalID.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        FillRecords();
                    }
                }
            }
        }
        void objservice_GetIBTLookupCompleted(object sender, FenraTo.DayToDayProxy.GetIBTLookupCompletedEventArgs e)
        {
            IsLoading = false;
            objservice.GetIBTLookupCompleted -= new EventHandler<GetIBTLookupCompletedEventArgs>(objservice_GetIBTLookupCompleted);
            List<Model.ScIBTLookup> lst = new List<Model.ScIBTLookup>();
            // Execute unpacks e.Result into lst, and the grid source is replaced only when both
            // calls return true, so a failed load keeps the previous rows.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lst))
            {
                gcIBTLookup.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                gcIBTLookup.ItemsSource = lst;
            }
        }
        #endregion
        #region IBaseControl Members
        public string GetTitle()
        {
            return "IBT Exchange Lookup";
        }
        /// <summary>
        /// The grid is the control that takes focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.gcIBTLookup; }
        }
        #endregion
        #region Disposing
        /// <summary>
        /// Unsubscribing with new delegate instances works because delegates compare equal by
        /// target and method. After the fields are nulled, the control cannot be reused.
        /// </summary>
        public void Dispose()
        {
            if (objservice != null)
            {

                objservice.GetIBTLookupCompleted -= new EventHandler<GetIBTLookupCompletedEventArgs>(objservice_GetIBTLookupCompleted);
                objservice.UpdateIBTCompleted -= new EventHandler<UpdateIBTCompletedEventArgs>(objservice_UpdateIBTCompleted);
                objservice.Abort();
                objservice = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.Abort();
                _AddonProxy = null;
            }

            CurrCRUDState = null;
            gcIBTLookup.Columns.Clear();
            gcIBTLookup.ItemsSource = null;
            gcIBTLookup = null;
            grIBTLookup = null;
            colRow = colCTCLTerminalID = colExchangeOperation = null;

            crud = null;

            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
