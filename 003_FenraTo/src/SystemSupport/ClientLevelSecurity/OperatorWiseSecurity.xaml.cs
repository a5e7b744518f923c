/*
 * Edits per-row Y/N restrict flags for add, edit, delete and view, in one of two modes picked by
 * the option type string: "ClientLeve676" works on the rows of a chosen operator and
 * "ClientLeve678" on the rows of a chosen client account. Construction sets which panels show,
 * asks the addon service whether saving is allowed, and loads the operator or account picker list.
 * Refresh fetches rows into lstOperator and binds that list to the mode's grid, where cell edits,
 * header select-all boxes and the bulk apply box all change the same row objects. Save serializes
 * lstOperator, compresses it and uploads it as a file, and only once the upload completes asks the
 * service to store it. Optiontype steers every branch, loWebSrv is replaced by each load, and
 * lOptionEnabled carries the role answer that gates the Save button.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using ServerSerialization;
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.SystemSupport.ClientLevelSecurity
{
    public partial class OperatorWiseSecurity : BaseControl
    {
        #region Global Decelaration

        /// <summary>
        /// Created anew on every save and used for one upload only.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Replaced with a new client by FillDetails, RefreshClick and each completed upload, so it
        /// refers to the client of the most recent request.
        /// </summary>
        SystemSupportProxy.SystemSupportServiceClient loWebSrv = null;
        /// <summary>
        /// Holds the name of the file uploaded by the current save; the completion handler reads it
        /// to tell the service which file to store.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Rows from the last refresh; it is also the grid's ItemsSource, so edits in the grid
        /// change these objects and SaveClick sends them.
        /// </summary>
        List<Model.getOperatorWiseSecurity> lstOperator = new List<Model.getOperatorWiseSecurity>();
        /// <summary>
        /// Either "ClientLeve676" (operator mode) or "ClientLeve678" (account mode); every branch
        /// in the class compares against these two values.
        /// </summary>
        string Optiontype = string.Empty;
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Created lazily by CheckRole and aborted in Dispose.
        /// </summary>
        AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Result of the role check, false until the service returns a first entry that converts to
        /// true; reused to set Save after each load.
        /// </summary>
        Boolean lOptionEnabled = false;
        #endregion Global Decelaration

        /// <summary>
        /// InitializeComponent must run first because each later step uses the named controls it
        /// creates.
        /// </summary>
        public OperatorWiseSecurity(string OptionType)
        {
            InitializeComponent();
            Optiontype = OptionType;
            // Operator mode shows the operator grid and the branch filter tools, and locks those
            // tools until a load has filled the grid.
            if (Optiontype == "ClientLeve676")
            {
                lytgrpBranchFilter.Visibility = Visibility.Visible;
                grConOpeartorDetail.Visibility = Visibility.Visible;
                grConAccountDetail.Visibility = Visibility.Collapsed;
                lytCrAcc.Visibility = Visibility.Collapsed;
                lblOperator.Visibility = Visibility.Visible;
                TextReadOnly(true);
            }
            else if (Optiontype == "ClientLeve678")
            {
                // Account mode shows the account grid and account picker; the bulk apply tools
                // stay hidden and are never locked here.
                grConAccountDetail.Visibility = Visibility.Visible;
                grConOpeartorDetail.Visibility = Visibility.Collapsed;
                lytgrpBranchFilter.Visibility = Visibility.Collapsed;
                lytCrAcc.Visibility = Visibility.Visible;
                lblOperator.Visibility = Visibility.Collapsed;
            }
            // Sets up the toolbar and shortcuts, starts the async role check, then disables Save
            // so nothing can be saved until the role reply or a load turns it on.
            _CurrActionControl = navCrudOK;
            CrudNavigation();
            ShortCutBind();
            CheckRole();
            navCrudOK.EnableButton(ButtonType.Save, false);
            // Starts the async load of the operator or client picker list.
            FillDetails();
        }

        #region CURD Navigation Section

        /// <summary>
        /// Each toolbar delegate runs its action and always reports true to the navigation control.
        /// </summary>
        void CrudNavigation()
        {
            navCrudOK.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
            navCrudOK.SaveFunc = new Func<bool>(() => { SaveClick(); return true; });
            navCrudOK.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Serializes the whole lstOperator, compresses it and uploads it under a fresh GUID-based
        /// name, for example "OpeartorWise" plus a new GUID plus ".txt". The service call waits for
        /// the upload completion event, so the server is only told the name once the file has
        /// arrived. IsLoading stays true until the save reply or a failure here clears it.
        /// </summary>
        public void SaveClick()
        {

            IsLoading = true;
            lcXmlFileName = "OpeartorWise" + Guid.NewGuid().ToString() + ".txt";

            byte[] lcData = ServerSerialization.Client.Serialize(lstOperator);
            byte[] lcData2 = DeCompressor.GetCompressedByteArray(lcData);
            objUploader = new Uploader(lcXmlFileName, lcData2);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        /// <summary>
        /// Runs once the upload is finished; sends the uploaded file name plus the option type so
        /// the service knows which mode the rows belong to.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                loWebSrv = ServiceFactory.CreateSystemSupportClient();
                loWebSrv.SaveOperatorWiseDetailCompleted += new EventHandler<SystemSupportProxy.SaveOperatorWiseDetailCompletedEventArgs>(loWebSrv_SaveOperatorWiseDetailCompleted);
                loWebSrv.SaveOperatorWiseDetailAsync(lcXmlFileName, Optiontype);
            }
            catch (Exception eX)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eX.Message, eX.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the service's reply to the save request.
        /// </summary>
        void loWebSrv_SaveOperatorWiseDetailCompleted(object sender, SystemSupportProxy.SaveOperatorWiseDetailCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Detaches this handler from the client so a later reply on it does not repeat the
                // message.
                loWebSrv.SaveOperatorWiseDetailCompleted -= new EventHandler<SystemSupportProxy.SaveOperatorWiseDetailCompletedEventArgs>(loWebSrv_SaveOperatorWiseDetailCompleted);
                // DeCompressor.ErrorHandle decides from e.Error whether the save counts as
                // succeeded; only then is the user told.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Record Inserted Sucessfully", "Operatorwise Update");
                    // In account mode a successful save empties the grid and account box, so the
                    // next account has to be picked and refreshed.
                    if (Optiontype == "ClientLeve678")
                    {
                        grConAccountDetail.ItemsSource = null;
                        leClientList.Text = string.Empty;
                    }
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Requests rows for the chosen operator or account on a fresh client; nothing is sent and
        /// no busy state is set when the box is blank.
        /// </summary>
        public void RefreshClick()
        {
            loWebSrv = ServiceFactory.CreateSystemSupportClient();
            if (Optiontype == "ClientLeve676")
            {
                if (string.IsNullOrWhiteSpace(ctxtOperator.Text))
                {
                    MessageHelper.Show("Opeartor's Name cannot be left empty", "Infomartion", ctxtOperator);
                    return;
                }
                IsLoading = true;
                grConOpeartorDetail.ItemsSource = null;
                loWebSrv.getOperatorWiseSecurityCompleted += new EventHandler<SystemSupportProxy.getOperatorWiseSecurityCompletedEventArgs>(loWebSrv_getOperatorWiseSecurityCompleted);
                loWebSrv.getOperatorWiseSecurityAsync(ctxtOperator.Text, Optiontype);
            }
            else if (Optiontype == "ClientLeve678")
            {
                if (string.IsNullOrWhiteSpace(leClientList.Text))
                {
                    MessageHelper.Show("Account Name cannot be left empty", "Infomartion", leClientList);
                    return;
                }
                IsLoading = true;
                grConAccountDetail.ItemsSource = null;
                // The account lookup's selected item supplies the owner code that is sent, rather
                // than the text typed in the box.
                string lcGetOwnCode = ((getClientlisttable)leClientList.SelectedItemValue).OOWNCODE;
                loWebSrv.getOperatorWiseSecurityCompleted += new EventHandler<SystemSupportProxy.getOperatorWiseSecurityCompletedEventArgs>(loWebSrv_getOperatorWiseSecurityCompleted);
                loWebSrv.getOperatorWiseSecurityAsync(lcGetOwnCode, Optiontype);
            }
        }

        /// <summary>
        /// Reply to RefreshClick: unpacks the rows into lstOperator itself, so the bound list and
        /// the list that Save sends stay the same object.
        /// </summary>
        void loWebSrv_getOperatorWiseSecurityCompleted(object sender, SystemSupportProxy.getOperatorWiseSecurityCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstOperator))
            {
                if (Optiontype == "ClientLeve676")
                {
                    grConOpeartorDetail.ItemsSource = lstOperator;
                    // Operator mode unlocks the bulk apply tools only now that there are rows to
                    // apply them to.
                    TextReadOnly(false);
                }
                else if (Optiontype == "ClientLeve678")
                {
                    grConAccountDetail.ItemsSource = lstOperator;
                }
                // After a load, Save follows the stored role answer; if the role reply has not
                // come yet, Save stays off.
                navCrudOK.EnableButton(ButtonType.Save, lOptionEnabled);
            }
        }

        /// <summary>
        /// Reply to FillDetails: the result is a list of containers, where entry 0 holds the
        /// operator users and entry 1 the client list; only the entry for the current mode is
        /// unpacked, each by DeCompressor.Execute into its own typed list.
        /// </summary>
        void loWebSrv_getOperatorWiseDetailsCompleted(object sender, SystemSupportProxy.getOperatorWiseDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<GetBranchMaster> lstBranch = new List<GetBranchMaster>();
            List<ListContainer> lstList;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstList))
            {
                if (Optiontype == "ClientLeve676")
                {
                    ctxtOperator.ItemsSource = DeCompressor.Execute<List<DBAUsers>>(lstList[0].ListItem);
                }

                else if (Optiontype == "ClientLeve678")
                {
                    leClientList.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(lstList[1].ListItem);
                }
            }
        }

        /// <summary>
        /// Writes "N" into the restrictadd cell of rows 0 to VisibleRowCount-1 of the operator grid
        /// through the grid, so rows it does not show keep their value; with five visible rows,
        /// indices 0 to 4 change.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            string checkVal = "N";
            for (int i = 0; i <= grConOpeartorDetail.VisibleRowCount - 1; i++)
            {
                grConOpeartorDetail.SetCellValue(i, grConOpeartorDetail.Columns["restrictadd"], Convert.ToString(checkVal));
            }
        }

        /// <summary>
        /// Same as the unchecked handler but writes "Y" into the visible rows' restrictadd cells.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            string checkVal = "Y";
            for (int i = 0; i <= grConOpeartorDetail.VisibleRowCount - 1; i++)
            {
                grConOpeartorDetail.SetCellValue(i, grConOpeartorDetail.Columns["restrictadd"], Convert.ToString(checkVal));
            }
        }

        /// <summary>
        /// Turns on the shortcut key info panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut info grid; the Save row's fourth value is the same screen key that
        /// CheckRole asks about, chosen by mode.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> tblList = new List<tbllds>();
            tblList.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            tblList.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = (Optiontype == "ClientLeve678" ? "CLIENTLEVELSECURITY" : "OPERATORCLIENTLEVELSECURITY") });
            ShortcutKeyInfo.FillGrid(tblList, true);
        }

        #endregion CURD Navigation Section

        #region Utilities
        /// <summary>
        /// Account mode gets "Account Wise Security"; any other option type gets the operator
        /// title.
        /// </summary>
        public string GetTitle()
        {
            string lcTitle = "Opearator Wise Security";
            if (Optiontype == "ClientLeve678")
                lcTitle = "Account Wise Security";
            return lcTitle;
        }

        /// <summary>
        /// Returns the operator box whatever the mode.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ctxtOperator; }
        }

        /// <summary>
        /// Detaches handlers, aborts the addon client and drops references to controls and lists.
        /// Delegate removal matches on target and method, so a new delegate built for the same
        /// handler removes the one added earlier. After this the control cannot be used, since
        /// fields such as lstOperator and navCrudOK are null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.getOperatorWiseDetailsCompleted -= new EventHandler<SystemSupportProxy.getOperatorWiseDetailsCompletedEventArgs>(loWebSrv_getOperatorWiseDetailsCompleted);
                loWebSrv.getOperatorWiseSecurityCompleted -= new EventHandler<SystemSupportProxy.getOperatorWiseSecurityCompletedEventArgs>(loWebSrv_getOperatorWiseSecurityCompleted);
                loWebSrv.SaveOperatorWiseDetailCompleted -= new EventHandler<SystemSupportProxy.SaveOperatorWiseDetailCompletedEventArgs>(loWebSrv_SaveOperatorWiseDetailCompleted);
                loWebSrv = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            cboApplicableTo = null;
            cboFlagApplication = null;
            cboResAdd = cboResAdd1 = cboResDelete = cboResDelete1 = cboResEdit = cboResEdit1 = cboResView = cboResView1 = null;
            if (chkBranch != null)
            {
                chkBranch.Checked -= new System.Windows.RoutedEventHandler(chkBranch_Checked);
                chkBranch = null;
            }
            chkFIIAC = chkInstiAC = chkOwnAC = chkWareHouseAC = null;
            if (ctxtOperator != null)
            {
                ctxtOperator.ItemsSource = null;
                ctxtOperator = null;
            }
            dgvAccountView = dgvOperatorView = null;
            grConAccountDetail = grConOpeartorDetail = null;
            LayoutRoot = null;
            lblOperator = null;
            lcXmlFileName = null;
            if (leClientList != null)
            {
                leClientList.ItemsSource = null;
                leClientList = null;
            }
            // The list is cleared before the field is dropped, so any grid still holding it sees
            // no rows.
            lstOperator.Clear();
            lstOperator = null;
            lyiApplTo = lyFlagAppl = lytCrAcc = null;
            lytgrpBranchFilter = null;
            navCrudOK = null;
            Optiontype = null;
        }

        #region Role checking

        /// <summary>
        /// Creates the addon client once, pointed at the application's current URL, then asks for
        /// the role details of this screen's key, which is the operator key in operator mode and
        /// the client key otherwise.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress _EndPoint = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = _EndPoint;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync((Optiontype == "ClientLeve676" ? "OPERATORCLIENTLEVELSECURITY" : "CLIENTLEVELSECURITY"), "", "");
        }

        /// <summary>
        /// The handler detaches itself first, so each CheckRole call gets exactly one reply
        /// handled.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // Only the first result entry counts; a null or empty result leaves lOptionEnabled
                // false and Save as it was.
                lOptionEnabled = Convert.ToBoolean(e.Result[0]);
                navCrudOK.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
            }
        }
        #endregion Role checking

        #region Data Filling

        /// <summary>
        /// Binds the Y/N and "applicable to" choices for the visible mode's editors, then starts
        /// the async load of the picker list.
        /// </summary>
        private void FillDetails()
        {
            if (Optiontype == "ClientLeve676")
            {
                // The flag box starts on "Y" and the applicable box on "Restrict Add", since both
                // select index 0.
                cboFlagApplication.ItemsSource = listYesNo();
                cboFlagApplication.ValueMember = "Str1";
                cboFlagApplication.DisplayMember = "Str2";
                cboFlagApplication.SelectedIndex = 0;
                cboApplicableTo.ItemsSource = listApplicable();
                // The applicable box stores codes "1" to "4" as its value and shows the text, the
                // reverse of the Y/N boxes where value and text are both "Y" or "N".
                cboApplicableTo.ValueMember = "Str2";
                cboApplicableTo.DisplayMember = "Str1";
                cboApplicableTo.SelectedIndex = 0;

                cboResAdd.ItemsSource = listYesNo();
                cboResAdd.ValueMember = "Str1";
                cboResAdd.DisplayMember = "Str2";

                cboResEdit.ItemsSource = listYesNo();
                cboResEdit.ValueMember = "Str1";
                cboResEdit.DisplayMember = "Str2";

                cboResDelete.ItemsSource = listYesNo();
                cboResDelete.ValueMember = "Str1";
                cboResDelete.DisplayMember = "Str2";

                cboResView.ItemsSource = listYesNo();
                cboResView.ValueMember = "Str1";
                cboResView.DisplayMember = "Str2";
            }
            else if (Optiontype == "ClientLeve678")
            {
                // Account mode binds only the grid column editors with the 1 suffix; the bulk
                // apply editors are left unbound.
                cboResAdd1.ItemsSource = listYesNo();
                cboResAdd1.ValueMember = "Str1";
                cboResAdd1.DisplayMember = "Str2";

                cboResEdit1.ItemsSource = listYesNo();
                cboResEdit1.ValueMember = "Str1";
                cboResEdit1.DisplayMember = "Str2";

                cboResDelete1.ItemsSource = listYesNo();
                cboResDelete1.ValueMember = "Str1";
                cboResDelete1.DisplayMember = "Str2";

                cboResView1.ItemsSource = listYesNo();
                cboResView1.ValueMember = "Str1";
                cboResView1.DisplayMember = "Str2";
            }
            // Busy state stays on until the details reply arrives.
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateSystemSupportClient();
            loWebSrv.getOperatorWiseDetailsCompleted += new EventHandler<SystemSupportProxy.getOperatorWiseDetailsCompletedEventArgs>(loWebSrv_getOperatorWiseDetailsCompleted);
            loWebSrv.getOperatorWiseDetailsAsync(Optiontype);
        }

        /// <summary>
        /// Builds a new two-entry list each call, so every editor gets its own copy.
        /// </summary>
        private List<tblld> listYesNo()
        {
            return new List<tblld>()
            {
                {new tblld{Str1="Y",Str2="Y"}},
                {new tblld{Str1="N",Str2="N"}}
            };
        }

        /// <summary>
        /// Entries are matched by their text in chkBranch_Checked, so renaming one means changing
        /// that method as well.
        /// </summary>
        private List<tblld> listApplicable()
        {
            return new List<tblld>()
            {
                {new tblld{Str1="Restrict Add",Str2="1"}},
                {new tblld{Str1="Restrict Edit",Str2="2"}},
                {new tblld{Str1="Restrict Delete",Str2="3"}},
                {new tblld{Str1="Restrict View",Str2="4"}},
            };
        }

        #endregion Data Filling

        /// <summary>
        /// Applies the chosen flag to every visible operator row for each selected "applicable to"
        /// entry. With "Restrict Add" and "Restrict View" selected and flag "N", both the
        /// restrictadd and restrictview cells become "N" on each visible row.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            // Unchecking at once makes the box act like a button: the next click checks it again
            // and raises this handler once more.
            chkBranch.IsChecked = false;
            IEnumerable<getOperatorWiseSecurity> lstOperator = grConOpeartorDetail.ItemsSource as List<getOperatorWiseSecurity>;
            // The outer loop runs once per selected entry, so each selected column gets a full
            // pass over the rows.
            for (int j = 0; j <= cboApplicableTo.SelectedItems.Count - 1; j++)
            {
                tblld objcboApplyTo = (tblld)cboApplicableTo.SelectedItems[j];
                for (int i = 0; i <= grConOpeartorDetail.VisibleRowCount - 1; i++)
                {
                    // The flag box text is the display value, which for the Y/N list is "Y" or
                    // "N", the same as the value stored.
                    if (objcboApplyTo.Str1 == "Restrict Add")
                        grConOpeartorDetail.SetCellValue(i, "restrictadd", cboFlagApplication.Text);
                    else if (objcboApplyTo.Str1 == "Restrict Edit")
                        grConOpeartorDetail.SetCellValue(i, "restrictedit", cboFlagApplication.Text);
                    else if (objcboApplyTo.Str1 == "Restrict Delete")
                        grConOpeartorDetail.SetCellValue(i, "restrictdelete", cboFlagApplication.Text);
                    else if (objcboApplyTo.Str1 == "Restrict View")
                        grConOpeartorDetail.SetCellValue(i, "restrictview", cboFlagApplication.Text);
                    // Each row is redrawn after its cell change so the new value shows at once.
                    grConOpeartorDetail.RefreshRow(i);
                }
            }
            // The message shows even when no entry is selected or the grid is empty.
            MessageHelper.Show("Security Criteria Applied to Clients", "Security");
        }
        
        /// <summary>
        /// True locks the bulk apply editors and checkboxes, false unlocks them; the constructor
        /// locks them in operator mode and a load unlocks them.
        /// </summary>
        private void TextReadOnly(Boolean Flag)
        {
            cboFlagApplication.IsReadOnly = Flag;
            cboApplicableTo.IsReadOnly = Flag;
            chkFIIAC.IsReadOnly = Flag;
            chkInstiAC.IsReadOnly = Flag;
            chkOwnAC.IsReadOnly = Flag;
            chkWareHouseAC.IsReadOnly = Flag;
            chkBranch.IsReadOnly = Flag;
        }

        private void chkAddSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            string checkVal = "N";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                // The column header checkbox writes straight into the bound objects, so hidden and
                // filtered rows change too. RefreshData is then needed for the grid to show values
                // set outside its own editing. Before any data is loaded the box does nothing.
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictadd = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictadd = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictadd to "Y" on every bound row of the mode's grid, hidden rows included,
        /// then redraws it.
        /// </summary>
        private void chkAddSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            string checkVal = "Y";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictadd = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictadd = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictedit to "N" on every bound row of the mode's grid and redraws it; with no
        /// rows loaded it does nothing.
        /// </summary>
        private void chkEditSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            string checkVal = "N";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictedit = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictedit = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictedit to "Y" on every bound row of the mode's grid and redraws it.
        /// </summary>
        private void chkEditSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            string checkVal = "Y";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictedit = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictedit = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictdelete to "N" on every bound row of the mode's grid and redraws it; with no
        /// rows loaded it does nothing.
        /// </summary>
        private void chkDeleteSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            string checkVal = "N";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictdelete = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictdelete = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictdelete to "Y" on every bound row of the mode's grid and redraws it.
        /// </summary>
        private void chkDeleteSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            string checkVal = "Y";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictdelete = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictdelete = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictview to "N" on every bound row of the mode's grid and redraws it; with no
        /// rows loaded it does nothing.
        /// </summary>
        private void chkViewSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            string checkVal = "N";
            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictview = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictview = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

        /// <summary>
        /// Sets restrictview to "Y" on every bound row of the mode's grid and redraws it; these
        /// rows are the same objects SaveClick sends.
        /// </summary>
        private void chkViewSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            string checkVal = "Y";

            if (Optiontype == "ClientLeve676" && grConOpeartorDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConOpeartorDetail.ItemsSource)
                {
                    objRes.restrictview = checkVal;
                }
                grConOpeartorDetail.RefreshData();
            }
            else if (grConAccountDetail.ItemsSource != null)
            {
                foreach (getOperatorWiseSecurity objRes in (List<getOperatorWiseSecurity>)grConAccountDetail.ItemsSource)
                {
                    objRes.restrictview = checkVal;
                }
                grConAccountDetail.RefreshData();
            }
        }

         #endregion Utilities
    }
}
