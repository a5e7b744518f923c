/*
 * A DevExpress grid screen for rows with a service name, a year field, a user name, a password and
 * a result message: the user can load them, edit them, test each one's connection and save them
 * through the system-support service. The constructor wires the CRUD toolbar delegates, disables
 * Save and asks the add-on service for the role flag that gates Save. Refresh loads rows, a
 * connection test writes its outcome onto the row it was started for, and Save sends only rows
 * with a blank message. Each async call subscribes its completion handler just before the call,
 * and the handler unsubscribes itself, so repeated calls never stack handlers.
 */
using AppControls;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;
using Model.SystemSupport;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    /// <summary>
    /// Interaction logic for CreateNewFinancialYear.xaml
    /// </summary>
    public partial class CreateNewFinancialYear : AppControls.BaseControl, AppControls.IBaseControl
    {
        private string lcMode = "ADD";
        private App app = (App)Application.Current;
        private AddonServiceClient _AddonProxy = null;
        private SystemSupportServiceClient _Proxy = null;
        /// <summary>
        /// Backed by the grid's ItemsSource rather than a field. Every assignment re-evaluates
        /// Save, which needs both a non-empty list and the role flag: with the flag true and 3 rows
        /// Save is enabled, while an empty or null list disables it whatever the flag says.
        /// </summary>
        private ObservableCollection<modCreateNewFinancialYear> _ListNewFinancialYear
        {
            // The as-cast yields null when ItemsSource holds any other collection type.
            get { return grdNewFinYear.ItemsSource as ObservableCollection<modCreateNewFinancialYear>; }
            set
            {
                grdNewFinYear.ItemsSource = value;
                if (value != null && value.Count > 0)
                {
                    CRUD.SetEnable(ButtonType.SAVE, lOptionEnable);
                }
                else
                {
                    CRUD.SetEnable(ButtonType.SAVE, false);
                }
            }
        }
        /// <summary>
        /// Stays false until the role response arrives, so rows loaded earlier keep Save disabled
        /// until the role handler re-checks it.
        /// </summary>
        private bool lOptionEnable = false;
        public CreateNewFinancialYear()
        {
            InitializeComponent();
            _Proxy = ServiceFactory.CreateSystemSupportClient();
            CRUD.SetEnable(ButtonType.SAVE, false);
            // The delegate always reports true; whether the save worked is only known in the async
            // completion handler.
            CRUD.SaveFunc = new Func<bool>(() => { SaveClick(); return true; });
            CRUD.RefreshFunc = new Func<bool>(Refresh);
            CRUD.ValidateFunc = new Func<bool>(IsValidated);
            CRUD.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
            vwNewFinYear.ShowingEditor += vwNewFinYear_ShowingEditor;
            ShortCutBind();
            CheckRole();
        }
        /// <summary>
        /// The selected row is passed as the call's user state, so the completion handler updates
        /// that same row even if the selection changes meanwhile.
        /// </summary>
        private void btnTestConnection_Click(object sender, RoutedEventArgs e)
        {
            var SelectedRecrod = grdNewFinYear.SelectedItem as modCreateNewFinancialYear;
            if (ValidateCurrentRow(SelectedRecrod))
            {
                IsLoading = true;
                _Proxy.GetTestConnectionCompleted += new EventHandler<GetTestConnectionCompletedEventArgs>(_Proxy_GetTestConnectionCompleted);
                _Proxy.GetTestConnectionAsync(SelectedRecrod.CUSERNAME, SelectedRecrod.CPASSWORD, SelectedRecrod.CSERVICENAME, SelectedRecrod);
            }
        }
        #region HelperMethods
        /// <summary>
        /// The success message is shown as soon as the load request starts, not when its completion
        /// handler runs.
        /// </summary>
        bool Refresh()
        {
            FillFirm();
            MessageHelper.Show("Firm Imported Successfully.", "Message", grdNewFinYear, grdNewFinYear.Columns[0]);
            return true;
        }
        bool SaveClick()
        {
            SaveDetails();
            return true;
        }
        /// <summary>
        /// Drops an untouched trailing row first so it cannot fail validation. The single | is not
        /// short-circuiting, so both validators run and both mark their errors.
        /// </summary>
        bool IsValidated()
        {
            DeteteLastInvalidRow();
            if (!MyValidationHelper.IsValid(LayoutRoot) | !MyValidationHelper.IsValid(vwNewFinYear, this))
                return false;
            return true;
        }
        /// <summary>
        /// On rows flagged as existing, the service name and year cells are locked; every other
        /// cell, and every cell of a row added through CreateRow, stays editable.
        /// </summary>
        void vwNewFinYear_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            if (e.Row != null)
            {
                modCreateNewFinancialYear rowData = e.Row as modCreateNewFinancialYear;
                if ((((GridColumn)(e.Column)).FieldName == "CSERVICENAME" || ((GridColumn)(e.Column)).FieldName == "CFAYEAR") && rowData.EXITINGRECROD)
                    e.Cancel = true;
                else
                    e.Cancel = false;
                e.Handled = true;
            }
        }
        /// <summary>
        /// Focuses the row under the context menu first; CreateRow still appends the new row at the
        /// end of the list.
        /// </summary>
        void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo info = ((GridViewBase)vwNewFinYear).GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
            {
                ((DataViewBase)vwNewFinYear).FocusedRowHandle = info.Row.RowHandle.Value;
                CreateRow();
            }
        }
        /// <summary>
        /// If the menu was not opened on a cell row, the row already focused is the one offered for
        /// deletion.
        /// </summary>
        void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo info = ((GridViewBase)vwNewFinYear).GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
                ((DataViewBase)vwNewFinYear).FocusedRowHandle = info.Row.RowHandle.Value;
            DeleteRow();
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            List<tbllds> lShowShortcut = new List<tbllds>();
            lShowShortcut.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lShowShortcut.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lShowShortcut.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CREATENEWFINYEAR" });
            ShortcutKeyInfo.FillGrid(lShowShortcut, true);
        }
        /// <summary>
        /// The new row is flagged as not existing so ShowingEditor lets its service name and year
        /// be typed; focus then moves to its service name cell.
        /// </summary>
        private void CreateRow()
        {
            modCreateNewFinancialYear NewRow = new modCreateNewFinancialYear();
            NewRow = new modCreateNewFinancialYear() { EXITINGRECROD = false, RESULT = false, CMESSAGE = "" };
            _ListNewFinancialYear.Add(NewRow);
            grdNewFinYear.View.CommitEditing();
            vwNewFinYear.MoveLastRow();
            grdNewFinYear.CurrentColumn = grdNewFinYear.Columns["CSERVICENAME"];
            grdNewFinYear.View.CommitEditing();
        }
        private void DeleteRow()
        {
            ErrorWindow.Result lResult = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.YesNo);
            if (lResult == ErrorWindow.Result.Yes)
            {
                // Deletion is refused only when the focused row is the single visible row; with 2
                // rows, row 0 can still be deleted.
                if (vwNewFinYear.FocusedRowHandle == 0 & grdNewFinYear.VisibleRowCount == 1)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", true, grdNewFinYear, grdNewFinYear.Columns["CSERVICENAME"]);
                }
                else
                {
                    grdNewFinYear.View.DeleteRow(vwNewFinYear.FocusedRowHandle);
                    grdNewFinYear.RefreshData();
                }
            }
        }
        /// <summary>
        /// Passes null as user state; the reply is a compressed payload decoded in the completion
        /// handler.
        /// </summary>
        private void FillFirm()
        {
            IsLoading = true;
            _Proxy.GetCreateNewFinancialYearCompleted += new EventHandler<FenraTo.SystemSupportProxy.GetCreateNewFinancialYearCompletedEventArgs>(_Proxy_GetCreateNewFinancialYearCompleted);
            _Proxy.GetCreateNewFinancialYearAsync(null);
        }
        private void SaveDetails()
        {
            // Commits any open cell edit so the typed value is in the model before validation and
            // filtering.
            vwNewFinYear.CommitEditing();
            if (MyValidationHelper.IsValid(LayoutRoot))
            {
                IsLoading = true;
                _Proxy.SetNewFinancialYearCompleted += new EventHandler<SetNewFinancialYearCompletedEventArgs>(_Proxy_SetNewFinancialYearCompleted);
                // Rows whose message is not blank, which a failed connection test sets, are left
                // out. Example: of 3 rows where one test failed, 2 are sent; untested rows are
                // sent too.
                _Proxy.SetNewFinancialYearAsync(_ListNewFinancialYear.Where(x => string.IsNullOrWhiteSpace(x.CMESSAGE)).ToList(), null);
            }
        }
        /// <summary>
        /// Collects every missing field into one message: a row with blank user name and password
        /// yields two lines and returns false.
        /// </summary>
        private bool ValidateCurrentRow(modCreateNewFinancialYear vSelectedRecrod)
        {
            string lcmessage = string.Empty;
            if (string.IsNullOrWhiteSpace(vSelectedRecrod.CUSERNAME)) lcmessage = lcmessage + "Invalid User Name !!!" + Environment.NewLine;
            if (string.IsNullOrWhiteSpace(vSelectedRecrod.CPASSWORD)) lcmessage = lcmessage + "Invalid Password !!!" + Environment.NewLine;
            if (string.IsNullOrWhiteSpace(vSelectedRecrod.CSERVICENAME)) lcmessage = lcmessage + "Invalid Service Name !!!";
            if (!string.IsNullOrWhiteSpace(lcmessage))
            {
                MyMessageHelper.ShowMessage(lcmessage);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Removes the last row only if the list holds more than one row and both its service name
        /// and year are blank. Example: 3 rows with a blank last row leaves 2; a single blank row
        /// is kept. Always returns true.
        /// </summary>
        public bool DeteteLastInvalidRow()
        {
            int temCount = _ListNewFinancialYear.Count - 1;
            modCreateNewFinancialYear SelectedRecrod = (modCreateNewFinancialYear)grdNewFinYear.GetRowByListIndex(temCount);
            if (temCount > 0 && _ListNewFinancialYear.Count > 1)
                if (string.IsNullOrWhiteSpace(SelectedRecrod.CSERVICENAME) && string.IsNullOrWhiteSpace(SelectedRecrod.CFAYEAR))
                {
                    _ListNewFinancialYear.Remove(SelectedRecrod);
                    vwNewFinYear.CommitEditing(true, false);
                    return true;
                }
            return true;
        }
        /// <summary>
        /// Creates the add-on client once and points it at the application's current URL before
        /// each roles query.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress ea = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = ea;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The key matches the one attached to the Save shortcut entry.
            _AddonProxy.GetRolesDetailsAsync("CREATENEWFINYEAR", "", "", null);
        }
        #endregion
        #region Events
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first element of the roles result, converted to bool, becomes the Save
                // permission.
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
                CRUD.SetEnable(ButtonType.SAVE, lOptionEnable && _ListNewFinancialYear != null && _ListNewFinancialYear.Count > 0);
            }
        }
        void _Proxy_GetCreateNewFinancialYearCompleted(object sender, FenraTo.SystemSupportProxy.GetCreateNewFinancialYearCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.GetCreateNewFinancialYearCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetCreateNewFinancialYearCompletedEventArgs>(_Proxy_GetCreateNewFinancialYearCompleted);
            List<modCreateNewFinancialYear> _lstWorkFlowTemp = new List<modCreateNewFinancialYear>();
            // Rows replace the grid only when the error check and decoding both succeed; an empty
            // result keeps the previous rows and disables Save.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _lstWorkFlowTemp))
            {
                if (_lstWorkFlowTemp.Count > 0)
                {
                    _ListNewFinancialYear = _lstWorkFlowTemp.ToObservableCollection();
                }
                else CRUD.SetEnable(ButtonType.SAVE, false);
            }
        }
        void _Proxy_GetTestConnectionCompleted(object sender, FenraTo.SystemSupportProxy.GetTestConnectionCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.GetTestConnectionCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetTestConnectionCompletedEventArgs>(_Proxy_GetTestConnectionCompleted);
            modCreateNewFinancialYear SelectedRecrod = e.UserState as modCreateNewFinancialYear;
            if (e.Error == null)
            {
                // Clearing the message makes the row eligible for Save; RESULT holds what the
                // service returned.
                SelectedRecrod.RESULT = e.Result;
                SelectedRecrod.CMESSAGE = string.Empty;
                vwNewFinYear.ShowEditor("CMESSAGE");
            }
            else
            {
                // Storing the error text excludes this row from the next Save.
                SelectedRecrod.RESULT = false;
                SelectedRecrod.CMESSAGE = e.Error.Message;
            }
        }
        void _Proxy_SetNewFinancialYearCompleted(object sender, FenraTo.SystemSupportProxy.SetNewFinancialYearCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.SetNewFinancialYearCompleted -= new EventHandler<SetNewFinancialYearCompletedEventArgs>(_Proxy_SetNewFinancialYearCompleted);
            List<modCreateNewFinancialYear> _lNewFinancialYear = new List<modCreateNewFinancialYear>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _lNewFinancialYear))
            {
                // Assigning through the property re-evaluates Save for the returned rows.
                _ListNewFinancialYear = _lNewFinancialYear.ToObservableCollection();
                grdNewFinYear.RefreshData();
                MyMessageHelper.ShowMessage("Records Updated Sucessfully.");
            }
        }
        #endregion
        #region IBase Implementation
        public string GetTitle()
        {
            return "Create New Financial Year";
        }
        public Control DefaultFocusableControl
        {
            // Null means no control receives default focus.
            get { return null; }
        }
        #endregion
        /// <summary>
        /// Detaches every handler, aborts both service clients and clears references, so the
        /// control cannot be used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_Proxy != null)
            {
                _Proxy.GetTestConnectionCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetTestConnectionCompletedEventArgs>(_Proxy_GetTestConnectionCompleted);
                _Proxy.GetCreateNewFinancialYearCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetCreateNewFinancialYearCompletedEventArgs>(_Proxy_GetCreateNewFinancialYearCompleted);
                _Proxy.SetNewFinancialYearCompleted -= new EventHandler<FenraTo.SystemSupportProxy.SetNewFinancialYearCompletedEventArgs>(_Proxy_SetNewFinancialYearCompleted);
                _Proxy.Abort();
                _Proxy = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            addRowItem = null;
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            deleteRowItem = null;
            // The list must be cleared before CRUD, because the property setter calls
            // CRUD.SetEnable.
            _ListNewFinancialYear = null; lcMode = null; CRUD = null; Result = null;
            grdNewFinYear.Columns.Clear(); grdNewFinYear.ItemsSource = null; grdNewFinYear = null;
            vwNewFinYear.ShowingEditor -= new ShowingEditorEventHandler(vwNewFinYear_ShowingEditor); vwNewFinYear = null;
            LayoutRoot.DataContext = null; LayoutRoot = null; this.DataContext = null; this.Content = null;
        }
    }
}
