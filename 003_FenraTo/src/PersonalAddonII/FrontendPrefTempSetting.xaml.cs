/*
 * Edits front-end preference templates one record at a time, loading every template from the addon
 * service and showing the one at the pager's current position. The constructor wires the CRUD
 * toolbar, requests the instrument list from the master service and the role flags from the addon
 * service, and all three replies arrive through completion handlers. Add, Edit and Delete only set
 * UserAction and prepare the form; SaveData then sends the record built from the fields together
 * with that action string. After every save the list is reloaded from the first record, so _RecNo,
 * the pager and the bound DataContext stay in step.
 */
#region USING DIRECTIVES

using System;
using System.Reflection;
using System.Windows;
using System.ServiceModel;
using System.Windows.Threading;
using System.Windows.Controls;
using System.Collections.Generic;

using AppControls;
using FenraTo.AddonProxy;
using LDErrWriter = FenraTo.LDErrorWriter.LDErrorWriter;
using MasterServiceClient = FenraTo.MasterProxy.MasterServiceClient;
using AddonServiceClient = FenraTo.AddonProxy.AddonServiceClient;
using FenraTo.Master.ClientMaster.FrontEndLimits;
using DevExpress.Xpf.Editors;

#endregion

namespace FenraTo.PersonalAddonII
{
    /// <summary>
    /// Interaction logic for FrontendPrefTempSetting.xaml
    /// </summary>
    public partial class FrontEndPrefTempSetting : BaseControl, IBaseControl
    {
        #region "variable"

        /// <summary>
        /// Master client used only for the instrument list; Dispose aborts it and detaches its
        /// handler.
        /// </summary>
        private MasterServiceClient _proxy = null;
        /// <summary>
        /// Addon client, replaced by a new instance on each FillData and SaveData call, so it
        /// always holds the client of the latest request.
        /// </summary>
        private AddonServiceClient _mProxy = null;
        private App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// The record most recently built by SaveData and sent to the service.
        /// </summary>
        private Model.ModFEPreferenceDetails Efrontendtempsetting = null;
        private GlobalSettingHelper oGSHelper = new GlobalSettingHelper();
        private CheckEdit mCheckEdit = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        List<Model.ListContainer> mInstrument = new List<Model.ListContainer>();
        List<Model.ModFEPreferenceDetails> lstFrontendPref = null;

        /// <summary>
        /// Number of records in the last loaded list; passed to the pager as its size.
        /// </summary>
        private int MaxRecordNumber = 0;
        /// <summary>
        /// One-based position of the shown record; the list index is _RecNo - 1.
        /// </summary>
        private int _RecNo = 1;
        /// <summary>
        /// Action string ("Inserted", "Updated" or "Deleted") sent with the save and reused in the
        /// success message.
        /// </summary>
        private string UserAction = string.Empty;

        #endregion

        #region "constructor"

        public FrontEndPrefTempSetting()
        {
            this.InitializeComponent();
            Shortcutbind();
            // CrudAction also starts the first FillData, so _mProxy is already assigned before
            // CheckRole runs below.
            CrudAction();
            // Keeps the layout fixed until AddData unlocks it.
            layMarginParam.IsLocked = true;
            FillDet();
            EnableDisable(false);
            myPager.IsEnabled = true;
            Shortcutbind();
            CheckRole();
        }
        #endregion

        #region "Method"

        /// <summary>
        /// Asks the service which of the add, edit and delete rights the user holds; the three role
        /// codes match the STr4 values in Shortcutbind.
        /// </summary>
        private void CheckRole()
        {
            // A client is created and pointed at app.Current_Url only when none exists; otherwise
            // the existing _mProxy is reused.
            if (_mProxy == null)
            {
                _mProxy = ServiceFactory.CreateAddonServiceClient();
                var endPoint = new EndpointAddress(app.Current_Url);
                _mProxy.Endpoint.Address = endPoint;
            }
            _mProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_mProxy_GetRolesDetailsCompleted);
            _mProxy.GetRolesDetailsAsync("FTENDPREFTEMPADD", "FTENDPREFTEMPEDIT", "FTENDPREFTEMPDEL", null);
        }

        void _mProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // The handler detaches itself so a later request on the same client does not run it
            // twice.
            _mProxy.GetRolesDetailsCompleted -= _mProxy_GetRolesDetailsCompleted;

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // Result positions follow the order of the role codes sent: 0 is add, 1 is edit, 2
                // is delete.
                crud.SetEnable(ButtonType.Add, Convert.ToBoolean(e.Result[0]));
                crud.SetEnable(ButtonType.Edit, Convert.ToBoolean(e.Result[1]));
                crud.SetEnable(ButtonType.Delete, Convert.ToBoolean(e.Result[2]));
            }
        }

        void CrudAction()
        {
            _CurrCRUDControl = crud;

            //Assigning Action for Add,Edit,Cancel and Delete Button
            crud.AddFunc = AddData;
            crud.EditFunc = EditData;
            crud.DeleteFunc = DeleteData;
            crud.SaveFunc = SaveData;
            crud.InfoFunc = InfoClick;
            // Cancel drops any unsaved edits by reloading the list and showing the first record
            // again.
            crud.CancelFunc = delegate()
            {

                myPager.IsEnabled = true;
                _RecNo = 1;
                FillData();
                return true;
            };

            IsLoading = true;
            FillData();
        }

        void ClearControls()
        {            
            // Clearing the DataContext detaches the fields from the shown record, so the values
            // typed next do not write into it.
            this.layoutRoot.DataContext = null;
            
            String strZero = "1";
            cboInstrumentCode.SelectedIndex = 0;
            // Every numeric field is reset to strZero, which holds "1", so a new template starts
            // with 1 in each.
            txtownOrder.Text = txtAllOrd.Text = txtAutoSqr.Text = txtAllOnly.Text =
            txtmarginAllowed.Text = txtDeliveryAllowed.Text = txtStopBye.Text = txtStopSell.Text =
            txtTzT.Text = txtMargPer.Text = txtDelMarPer.Text = txtpoaqty.Text = txtstkforDelcell.Text =
            txtCrforSale.Text = strZero;
        }

        /// <summary>
        /// Each call fetches the whole template list again on a fresh client; the completion
        /// handler picks the record at _RecNo.
        /// </summary>
        private void FillData()
        {
            IsLoading = true;
            
            // Fields stay enabled while loading; the completion handler disables them once a
            // record is shown.
            EnableDisable(true);
            _mProxy = ServiceFactory.CreateAddonServiceClient();
            _mProxy.GetFrontendTempDataCompleted += new EventHandler<GetFrontendTempDataCompletedEventArgs>(_mProxy_GetFrontendTempDataCompleted);
            _mProxy.GetFrontendTempDataAsync(null);
        }


        void EnableDisable(bool flag)
        {
            // Toggles editing of every input on the form, template code and name included.
            txtownOrder.IsEnabled = cboInstrumentCode.IsEnabled =
            txtAllOrd.IsEnabled = txtAutoSqr.IsEnabled = txtAllOnly.IsEnabled =
            txtmarginAllowed.IsEnabled = txtDeliveryAllowed.IsEnabled =
            txtStopBye.IsEnabled = txtStopSell.IsEnabled =
            txtMargPer.IsEnabled = txtDelMarPer.IsEnabled =
            txtTzT.IsEnabled = txtpoaqty.IsEnabled = txtCrforSale.IsEnabled =   
            txtstkforDelcell.IsEnabled = txtTemplateCode.IsEnabled = txtTemplateName.IsEnabled = flag;
        }

        #endregion

        #region "CRUD operation"

        private bool InfoClick()
        {
            // Setting the base-class flag shows the shortcut grid filled by Shortcutbind.
            ShowShortcutKeyInfo = true;
            return true;
        }
        private void FillDet()
        {
            IsLoading = true;
            _proxy = ServiceFactory.CreateMasterClient();
            _proxy.getInstrumentDataCompleted += new EventHandler<FenraTo.MasterProxy.getInstrumentDataCompletedEventArgs>(_proxy_getInstrumentDataCompleted);
            _proxy.getInstrumentDataAsync(null);
        }



        /// <summary>
        /// Every field is converted with Convert, so a blank or non-numeric text is reported here and no
        /// save is sent. nAllowpoaQty and nStockforDelSell must fit in Int16 (-32768 to 32767); a
        /// larger value throws OverflowException.
        /// </summary>
        private bool SaveData()
        {
            try
            {
            // A blank template name is sent as a single space, and the instrument code comes from
            // the combo's display text rather than its selected item.
            Efrontendtempsetting = new Model.ModFEPreferenceDetails()
            {
                ownOrdersAllowed = Convert.ToDouble(txtownOrder.Text),
                instrTemplateCode = cboInstrumentCode.DisplayText,
                allowOrderShortSelling = Convert.ToDouble(txtAllOrd.Text),
                allowAutoSquareOff = Convert.ToDouble(txtAutoSqr.Text),
                allowOnlySquareOff = Convert.ToDouble(txtAllOnly.Text),
                marginAllowed = Convert.ToDouble(txtmarginAllowed.Text),
                deliveryAllowed = Convert.ToDouble(txtDeliveryAllowed.Text),
                stopBying = Convert.ToDouble(txtStopBye.Text),
                stopSelling = Convert.ToDouble(txtStopSell.Text),
                marginPercent = Convert.ToDouble(txtMargPer.Text),
                deliveryMarginPercent = Convert.ToDouble(txtDelMarPer.Text),
                t2Percent = Convert.ToDouble(txtTzT.Text),
                nAllowpoaQty = Convert.ToInt16(txtpoaqty.Text),
                nCrforsale = Convert.ToInt32(txtCrforSale.Text),
                nStockforDelSell = Convert.ToInt16(txtstkforDelcell.Text),
                cTemplateCode = Convert.ToString(txtTemplateCode.Text),
                cTemplateName = string.IsNullOrWhiteSpace(txtTemplateName.Text)?" ":(txtTemplateName.Text),

            };
            }
            catch (FormatException)
            {
                MessageHelper.Show("Please enter valid numeric values in all fields");
                return false;
            }

            IsLoading = true;

            _mProxy = ServiceFactory.CreateAddonServiceClient();
            _mProxy.SaveDataCompleted += new EventHandler<SaveDataCompletedEventArgs>(_mProxy_SaveDataCompleted);
            // The record and UserAction go out together; the reply is handled in
            // _mProxy_SaveDataCompleted.
            _mProxy.SaveDataAsync(Efrontendtempsetting, UserAction, null);

            // True means the request was sent, not that the save succeeded.
            return true;

        }            
        
        /// <summary>
        /// Delete sends the record built from the current field values with the action "Deleted";
        /// it returns true even when SaveData stopped on bad input.
        /// </summary>
        private bool DeleteData()
        {
            UserAction = "Deleted";
            SaveData();
            return true;

        }

        /// <summary>
        /// Only unlocks the fields; the "Updated" action is sent later when Save is pressed.
        /// </summary>
        private bool EditData()
        {
            UserAction = "Updated";
            EnableDisable(true);            
            return true;
        }
        private bool AddData()
        {
            UserAction = "Inserted";
            layMarginParam.IsLocked = false;
            ClearControls();
            EnableDisable(true);            
            // Focus is queued on the dispatcher so it runs after this handler returns and the
            // fields have been enabled.
            this.Dispatcher.BeginInvoke(() =>
            {
                txtTemplateCode.Focus();
            });
            
            return true;
        }

        //Keyboard shortcut implementation for CRUD operation
        void Shortcutbind()
        {
           
            // The first three entries carry the same role codes that CheckRole sends; Save and
            // Cancel have none.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data", STr4 = "FTENDPREFTEMPADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "FTENDPREFTEMPEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "FTENDPREFTEMPDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region "Event Generated"
        /// <summary>
        /// Handler for the T2 percent field: an empty box becomes "0", and a value the helper
        /// rejects is also reset to "0".
        /// </summary>
        private void txtTzT_LostFocus(object sender, RoutedEventArgs e)
        {
            TextEdit txtBox = (TextEdit)sender;
            if ((string.IsNullOrEmpty(txtBox.Text)))
            {
                txtBox.Text = "0";
            }
            else
            {
               
                bool flag = true;
                // The helper receives both the value and the box, which lets it act on the field
                // it checks.
                flag = oGSHelper.ValidatTZTAllowed(Convert.ToDouble(txtBox.Text), txtBox);
                if (!flag)
                    txtBox.Text = "0";
            }

        }
        /// <summary>
        /// Same pattern as the T2 field: empty or rejected margin values are replaced by "0".
        /// </summary>
        private void txtmarginAllowed_LostFocus(object sender, RoutedEventArgs e)
        {
            bool flag = true;
            if ((string.IsNullOrEmpty(txtmarginAllowed.Text)))
            {
                txtmarginAllowed.Text = "0";
            }
            else
            {
               
                flag = oGSHelper.ValidateMarginAllowed(Convert.ToDouble(txtmarginAllowed.Text), txtmarginAllowed);
                if (!flag)
                    txtmarginAllowed.Text = "0";
            }
        }
        /// <summary>
        /// Same pattern for delivery allowed: empty or rejected values become "0".
        /// </summary>
        private void txtDeliveryAllowed_LostFocus(object sender, RoutedEventArgs e)
        {
            bool flag = true;
            if ((string.IsNullOrEmpty(txtDeliveryAllowed.Text)))
            {
                txtDeliveryAllowed.Text = "0";
            }
            else
            {
                
                flag = oGSHelper.ValidateDeliveryAllowed(Convert.ToDouble(txtDeliveryAllowed.Text), txtDeliveryAllowed);
                if (!flag)
                    txtDeliveryAllowed.Text = "0";
            }
        }

        
        private void txtTemplateName_LostFocus(object sender, RoutedEventArgs e)
        {
            // Collapses any selection to the start of the text when the field loses focus.
            txtTemplateName.Select(0, 0);
        }

        /// <summary>
        /// Despite its name this runs as a validation handler; it warns only when validation is
        /// raised by a value change and the code is blank.
        /// </summary>
        private void txtTemplateCode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                if ((string.IsNullOrWhiteSpace(txtTemplateCode.Text)))
                    MessageHelper.Show("Template Code can not be left Empty", "Error Message", txtTemplateCode);
            }
        }

        /// <summary>
        /// Warns, with focus directed to the combo, when no instrument template code is shown.
        /// </summary>
        private void cboInstrumentCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (string.IsNullOrWhiteSpace(cboInstrumentCode.DisplayText))
                MessageHelper.Show("Instrument Template Code can not be empty", "Error Message", cboInstrumentCode);
        }
       
        #endregion

        #region Interface Methods

        public string GetTitle()
        {
            return "Front End Preference Template Setting";
        }

        public Control DefaultFocusableControl
        {
            // Returns null, so no control is named for default focus.
            get { return null; }
        }

        /// <summary>
        /// Aborts both clients, detaches their completion handlers and drops references to lists,
        /// helpers and named controls.
        /// </summary>
        public void Dispose()
        {
            if (_proxy != null)
            {
                _proxy.Abort();
                _proxy.getInstrumentDataCompleted -= _proxy_getInstrumentDataCompleted;
                // The roles handler belongs to _mProxy but is detached in this block, so it is
                // removed only when _proxy is also set.
                _mProxy.GetRolesDetailsCompleted -= _mProxy_GetRolesDetailsCompleted;
                _proxy = null;
            }

            if (_mProxy != null)
            {
                _mProxy.Abort();
                _mProxy.SaveDataCompleted -= _mProxy_SaveDataCompleted;
                _mProxy.GetFrontendTempDataCompleted -= _mProxy_GetFrontendTempDataCompleted;
                _mProxy = null;
            }

            lstShortcutInfo = null;
            mInstrument = null;
            lstFrontendPref = null;
            Efrontendtempsetting = null;
            oGSHelper = null;
            mCheckEdit = null;
           

            layoutRoot = null;
            crud = null;
            brMgr = null;
            dckmngr = null;

            lytmargin = null;
            layMarginParam = null;
            txtownOrder = null;      
            cboInstrumentCode = null;
            txtAllOrd = null;
            txtAutoSqr = null;
            txtAllOnly = null;
            txtmarginAllowed = null;
            txtDeliveryAllowed = null;
            txtStopBye = null;
            txtStopSell = null;
            txtMargPer = null;
            txtDelMarPer = null;
            txtTzT = null;
            txtpoaqty = null;
            txtstkforDelcell = null;
            txtCrforSale = null;
        }

        #endregion

        #region "ProxyEvent"

        /// <summary>
        /// The handler detaches itself and disables the fields before showing the outcome.
        /// </summary>
        void _mProxy_SaveDataCompleted(object sender, SaveDataCompletedEventArgs e)
        {
            IsLoading = false;
            _mProxy.SaveDataCompleted -= _mProxy_SaveDataCompleted;
            EnableDisable(false);
            // The outcome message is shown only when DeCompressor.ErrorHandle accepts e.Error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    // The reply "99~" counts as success and produces e.g. "Data Updated
                    // Successfully"; any other text is shown as it was returned.
                    if (e.Result == "99~")
                        MessageHelper.Show("Data " + UserAction + " Successfully");
                    else
                        MessageHelper.Show(e.Result.ToString());
                }
            }
            // Whatever the outcome, the list is reloaded from the first record.
            _RecNo = 1;
            FillData();
            // After a delete the toolbar transaction is cancelled, because the shown record no
            // longer exists.
            if (UserAction == "Deleted")
                crud.CancelTransaction();


        }

        /// <summary>
        /// Fills the instrument combo from the reply; any exception is written to the error log
        /// with this method's name.
        /// </summary>
        void _proxy_getInstrumentDataCompleted(object sender, FenraTo.MasterProxy.getInstrumentDataCompletedEventArgs e)
        {
            IsLoading = false;
            _proxy.getInstrumentDataCompleted -= _proxy_getInstrumentDataCompleted;

            try
            {
                // The reply unpacks into a list of containers; the first container's ListItem is
                // unpacked again into the instrument rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mInstrument))
                {
                    cboInstrumentCode.ItemsSource = DeCompressor.Execute<List<Model.ModFEInstrument>>(mInstrument[0].ListItem);
                    cboInstrumentCode.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                LDErrWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shows one record from the freshly loaded list and resizes the pager to the list's
        /// length.
        /// </summary>
        void _mProxy_GetFrontendTempDataCompleted(object sender, GetFrontendTempDataCompletedEventArgs e)
        {
            IsLoading = false;
            // Cleared first, so a failed unpack leaves no stale list from an earlier load.
            lstFrontendPref = null;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ModFEPreferenceDetails>>(e.Result, out lstFrontendPref))
                {
                    if (lstFrontendPref.Count > 0)
                    {
                        // With several records the one-based _RecNo picks the record: _RecNo = 3
                        // shows lstFrontendPref[2].
                        if (lstFrontendPref.Count == 1)
                            this.layoutRoot.DataContext = lstFrontendPref[0];
                        else                             
                            this.layoutRoot.DataContext = lstFrontendPref[_RecNo - 1];

                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtTemplateCode.Focus();
                        });

                        MaxRecordNumber = lstFrontendPref.Count;
                        myPager.InitializePager(MaxRecordNumber);
                        myPager.TxtTop.Text = Convert.ToString(_RecNo);
                        txtTemplateName.Select(0, 0);
                        // Loaded records are shown read-only until Add or Edit enables the fields.
                        EnableDisable(false);
                    }
                    else
                    {
                        MessageHelper.Show("No data found for selected criteria");
                        // With no records the toolbar transaction is committed after the message.
                        crud.CommitTransaction();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "pager"

        /// <summary>
        /// The pager's new value becomes _RecNo, and the whole list is fetched again before that
        /// record is shown.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            _RecNo = e.NewValue;
            FillData();
        }

        #endregion
        

    }
}
