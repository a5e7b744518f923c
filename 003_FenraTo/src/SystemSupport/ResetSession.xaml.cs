/*
 * Lets a user pick an operator from a list fetched from the system support service and ask that
 * service to reset the operator's session. The constructor starts two independent async calls: one
 * loads operator rows into the combo box, the other fetches role rights that enable or disable the
 * Save button. Save runs through the Crud bar's SaveFunc delegate, which logs a history entry,
 * subscribes a completion handler and sends the selected operator's code. Each completion handler
 * unsubscribes itself, and Dispose detaches handlers, aborts both proxies and releases the
 * controls and data.
 */
using AppControls;
using DevExpress.Data.Utils;
using DevExpress.Xpf.Accordion;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DateNavigator;
using DevExpress.Xpf.Editors.Filtering;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Threading;

namespace FenraTo.SystemSupport
{
    public partial class ResetSession : BaseControl, IBaseControl
    {
        #region Service

        /// <summary>
        /// Shared by the detail load and the save call; it is created in PageLoad, so CommandSave
        /// depends on PageLoad having run first.
        /// </summary>
        private SystemSupportServiceClient sysProxy = null;
        private List<modResetSession> lstResetSession = null;
        /// <summary>
        /// Holds whichever addon client was created last, since CheckRole and CommandSave each
        /// create a new one.
        /// </summary>
        private AddonServiceClient _proxyaddon = null;

        #endregion Service


        #region Page Load and Constructor

        public ResetSession()
        {
            InitializeComponent();
            // PageLoad wires Crud.SaveFunc and keeps IsLoading true until the operator details
            // arrive.
            PageLoad();
            ShortCutBind();
            CheckRole();
        }

        private void CheckRole()
        {
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            // The "RESETSESSION" key matches the STr4 value of the shortcut row, tying the rights
            // lookup to this option.
            _proxyaddon.GetRolesDetailsAsync("RESETSESSION", "", "");
        }

        #region Short cuts



        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }


        private void ShortCutBind()
        {
            List<tbllds> list = new List<tbllds>();
            // Describes the single Alt + S shortcut, which triggers Save.
            list.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "RESETSESSION" });


            ShortcutKeyInfo.FillGrid(list, false);
        }




        #endregion
        private void PageLoad()
        {
            IsLoading = true;
            Crud.SaveFunc = CommandSave;
            Crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
            sysProxy = ServiceFactory.CreateSystemSupportClient();
            sysProxy.GetDetailCompleted += new EventHandler<GetDetailCompletedEventArgs>(sysProxy_GetDetailCompleted);
            sysProxy.GetDetailAsync();
        }

        #endregion Page Load and Constructor
        #region Control Event

        private bool CommandSave()
        {
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            // History is recorded before validation, so a click with no operator selected is still
            // logged.
            _proxyaddon.OptionHistoryAsync("System Support", "Reset Session - Save Click", 2674);

            modResetSession selectedOperator = cboOperator.SelectedItem as modResetSession;
            // With nothing selected, false is returned and IsLoading stays unchanged.
            if (selectedOperator == null)
            {
                MessageHelper.Show("Please select an operator");
                return false;
            }

            IsLoading = true;
            // The handler is attached on each click and removes itself when the call completes.
            sysProxy.saveResetSessionCompleted += new EventHandler<saveResetSessionCompletedEvenArgs>(sysProxy_saveResetSessionCompleted);
            sysProxy.saveResetSessionAsync(selectedOperator.COPERATOR);
            return true;
        }

        #endregion Control Event
        #region Service Completed
        void _proxyaddon_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            // On error, only the message is shown and the Save button keeps its current state.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {

                // A null or empty result also leaves the Save button as it was.
                if (e.Result != null && e.Result.Count > 0)
                {
                    // Only the first element counts: a value converting to true enables Save,
                    // while false disables it and shows the no-rights message.
                    Crud.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                    if (!Convert.ToBoolean(e.Result[0]))
                    {
                        MessageHelper.Show("You do not have rights to access this option");
                    }
                }
            }
        }
        private void sysProxy_saveResetSessionCompleted(object sender, saveResetSessionCompletedEvenArgs e)
        {
            // Cleared before the error check, so the busy state ends even when the call fails.
            IsLoading = false;
            sysProxy.saveResetSessionCompleted -= new EventHandler<saveResetSessionCompletedEvenArgs>(sysProxy_saveResetSessionCompleted);
            // The server's result text is shown only when ErrorHandle returns true, the same
            // condition under which the details are unpacked below.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result);
            }
        }

        private void sysProxy_GetDetailCompleted(object sender, GetDetailCompletedEventArgs e)
        {
            IsLoading = false;
            sysProxy.GetDetailCompleted -= new EventHandler<GetDetailCompletedEventArgs>(sysProxy_GetDetailCompleted);

            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Execute unpacks the result into lstResetSession, which is kept in the field
                    // so Dispose can clear it.
                    if (DeCompressor.Execute(e.Result, out lstResetSession))
                    {
                        // An empty list leaves the combo box unbound and shows a message box.
                        if (lstResetSession != null && lstResetSession.Count > 0)
                        {
                            cboOperator.ItemsSource = lstResetSession;
                        }
                        else
                            System.Windows.MessageBox.Show("Details does not exist", "Error");
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions while unpacking or binding are logged here and not rethrown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion Service Completed
        #region Public Methods

        public string GetTitle()
        {
            return "Reset Session";
        }

        public string saveResetSession()
        {
            return "Updated Successfully";
        }

        #endregion Public Methods

        #region IBaseControl Members

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focus goes to the operator combo box, the only input on the screen.
            get { return cboOperator; }
        }

        public void Dispose()
        {
            if (_proxyaddon != null)
            {
                // Pending calls are aborted before the handler is detached and the reference
                // dropped.
                _proxyaddon.Abort();
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                _proxyaddon = null;
            }
            if (sysProxy != null)
            {
                sysProxy.GetDetailCompleted -= new EventHandler<GetDetailCompletedEventArgs>(sysProxy_GetDetailCompleted);
                sysProxy.saveResetSessionCompleted -= sysProxy_saveResetSessionCompleted;
                // Both save and detail handlers are removed first, so no completion runs against
                // the controls nulled below.
                sysProxy.Abort();
                sysProxy = null;
            }
            cboOperator.ItemsSource = null;
            // After this, the control cannot be used again, since cboOperator, Crud and MainLayout
            // are all null.
            cboOperator = null;
            Crud = null;
            if (lstResetSession != null)
            {
                lstResetSession.Clear();
                lstResetSession = null;
            }
            MainLayout.DataContext = null;
            MainLayout = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion
    }
}
