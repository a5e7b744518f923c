/*
 * Loads clients and digital contracts for a date range from the addon web service, lets the user
 * page through clients and choose contracts, and saves the chosen contracts as a zip file. Toolbar
 * callbacks wired in ButtonFunk run CommandOk, CommandRefresh and CommandSave. Each of these first
 * logs an option-history entry and then starts an async call on a freshly created client held in
 * loWebAddonSrv. The matching Completed handlers fill the two lookups, and the pager and account
 * lookup feed SetControlAccCounter for per-client reloads. Every call shares the single
 * loWebAddonSrv field, so later calls, such as paging, run on whichever client was created last.
 */
using System;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using FenraTo.AddonProxy;
using System.Collections.Generic;
using DevExpress.Data;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using AppControls;
using System.ComponentModel;
using System.IO;


namespace FenraTo.DraleVik
{
    public partial class DigitalContractView : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced by a new service client at the start of each command, and read by
        /// SetControlAccCounter, the Completed handlers and Dispose.
        /// </summary>
        private AddonServiceClient loWebAddonSrv = null;
        private SaveFileDialog objSFD = null;
        string HtmlFilename = string.Empty;
        /// <summary>
        /// Client index the pager last moved to; leAccCode_SelectedIndexChanged compares it against
        /// the lookup index to decide whether to reload.
        /// </summary>
        int CurrentPos = 0;

        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Contracts sent to the save and refresh calls, and also the list loaded for the whole
        /// date range.
        /// </summary>
        private List<DigitalContract> _DigitalContract = null;
        /// <summary>
        /// Contracts loaded for a single client while paging.
        /// </summary>
        private List<DigitalContract> mDigitalContract = null;
        /// <summary>
        /// Unpacked result of the client-and-contract load: index 0 holds the client list and index
        /// 1 holds the contracts.
        /// </summary>
        private List<ListContainer> mContainer = null;

        public DigitalContractView()
        {
            // Shortcut rows are bound before navCrud becomes the current action control, and
            // PageLoad then wires its callbacks.
            AllowMultipleInstance = false;
            this.InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            PageLoad();
        }

        /// <summary>
        /// Wires the toolbar callbacks and defaults both dates to the current day, so the first
        /// load covers today only.
        /// </summary>
        void PageLoad()
        {
            ButtonFunk();
            dtpStart.DateTime = System.DateTime.Now;
            dtpEnd.DateTime = System.DateTime.Now;
        }

        void ButtonFunk()
        {
            // Each callback returns true after starting its async work, so the result comes later
            // through a Completed handler.
            navCrudOK.OkFunc = () =>
            {
                CommandOk();
                return true;
            };
           
            navCrud.RefreshFunc = () =>
            {
                CommandRefresh();
                return true;
            };

            navCrud.OkFunc = () =>
            {
                CommandSave();
                return true;
            };

            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            // The false argument is passed to FillGrid as it stands.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Logs the save click, then sends only the contracts whose NSelect flag is set. Nothing is
        /// sent when none are ticked.
        /// </summary>
        void CommandSave()
        {
            loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
            loWebAddonSrv.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_OptionHistoryCompleted);
            loWebAddonSrv.OptionHistoryAsync("PersonalAddonII", "Digital Contract View - Save Click", 2187);

            // If ItemsSource is null or is not a List<DigitalContract>, an empty list is used, so
            // the Count check below stops the call instead of throwing.
            _DigitalContract = ((from tr in ((leContract.ItemsSource as List<DigitalContract>) ?? new List<DigitalContract>()) where tr.NSelect select tr)).ToList();

            if (_DigitalContract != null && _DigitalContract.Count>0)
            {
                // A second client replaces the one used for the history log, and the save
                // completion is attached to this new client.
                loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
                IsLoading = true;
                loWebAddonSrv.DigtalContractSaveCompleted += new EventHandler<DigtalContractSaveCompletedEventArgs>(loWebAddonSrv_DigtalContractSaveCompleted);
                loWebAddonSrv.DigtalContractSaveAsync(_DigitalContract);
            }
        }

        /// <summary>
        /// Logs the dates and then loads clients and contracts for the range. The history entry is
        /// written even when the date check fails.
        /// </summary>
        void CommandOk()
        {
            loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
            loWebAddonSrv.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_OptionHistoryCompleted);
            // Dates are logged as dd/MM/yyyy, for example 05/03/2024.
            loWebAddonSrv.OptionHistoryAsync("PersonalAddonII", "Digital Contract View - Start Dat : " + dtpStart.DateTime.ToString("dd/MM/yyyy")
                + " - End Date : " + dtpEnd.DateTime.ToString("dd/MM/yyyy")
                + " - Ok Click", 2187);

            // Checks the start and end dates against the company's global date bounds and stops
            // before any loading if the check fails.
            if (!Helper.DateCheck(dtpStart, dtpEnd, CurrentCompany.GlobalStartdate, CurrentCompany.GlobalEnddate, null, true)) return;


            loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
            IsLoading = true;
            loWebAddonSrv.getDigitalContractClientCompleted += new EventHandler<getDigitalContractClientCompletedEventArgs>(loWebAddonSrv_getDigitalContractClientCompleted);
            // The empty string is passed as the third argument unchanged.
            loWebAddonSrv.getDigitalContractClientAsync(dtpStart.DateTime, dtpEnd.DateTime, "");   
        }

        /// <summary>
        /// Logs the click, then sends only the currently selected contract, wrapped in a one-item
        /// list.
        /// </summary>
        void CommandRefresh()
        {
            loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
            loWebAddonSrv.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_OptionHistoryCompleted);
            loWebAddonSrv.OptionHistoryAsync("PersonalAddonII", "Digital Contract View - Start Dat : " + dtpStart.DateTime.ToString("dd/MM/yyyy")
                + " - End Date : " + dtpEnd.DateTime.ToString("dd/MM/yyyy")
                + " - Refresh Click", 2187);

            // Without a selected contract there is nothing to send, so the user is told and no
            // call is made.
            if (leContract.SelectedItem == null)
            {
                AppControls.MessageHelper.Show("Contract detail does not exist");
                return;
            }

            loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
            IsLoading = true;
            _DigitalContract = new List<DigitalContract>();
            _DigitalContract.Add( leContract.SelectedItem as DigitalContract);
            loWebAddonSrv.DigtalContractCompleted += new EventHandler<DigtalContractCompletedEventArgs>(loWebAddonSrv_DigtalContractCompleted);
            loWebAddonSrv.DigtalContractAsync(_DigitalContract);
        }

        /// <summary>
        /// Selects the client at the given index and loads that client's contracts for the current
        /// date range. Any exception, such as an index past the list end, is written to the error
        /// log instead of being thrown.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {
                if (leAccCode.ItemsSource != null)
                {
                    var filteredList = leAccCode.ItemsSource as List<getClientlisttable>;
                    // If setting SelectedIndex raises leAccCode_SelectedIndexChanged, that handler
                    // sees CurrentPos equal to the new index when the pager called this, so it
                    // does not start a second load.
                    leAccCode.SelectedIndex = _currRecord;
                    IsLoading = true;
                    // The handler is added on each call and removed inside the handler, so
                    // repeated paging does not stack handlers.
                    loWebAddonSrv.getDigitalContractCompleted += new EventHandler<getDigitalContractCompletedEventArgs>(loWebAddonSrv_getDigitalContractCompleted);
                    loWebAddonSrv.getDigitalContractAsync(filteredList[_currRecord].OOWNCODE, dtpStart.DateTime, dtpEnd.DateTime);
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Asks for the AUTOSCHEDULE role details. It reuses the existing client when there is one.
        /// </summary>
        void CheckRole()
        {
            if (loWebAddonSrv == null) loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();

            loWebAddonSrv.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebAddonSrv_GetRolesDetailsCompleted);
            loWebAddonSrv.GetRolesDetailsAsync("AUTOSCHEDULE", "", "");
        }


        #region Events

        /// <summary>
        /// Removes this handler from whatever client loWebAddonSrv holds when the log call
        /// finishes.
        /// </summary>
        void loWebAddonSrv_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            loWebAddonSrv.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_OptionHistoryCompleted);

        }

        /// <summary>
        /// After a successful save, offers to store the returned zip bytes through a save dialog,
        /// and then offers to open the file.
        /// </summary>
        void loWebAddonSrv_DigtalContractSaveCompleted(object sender, DigtalContractSaveCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result ret = MessageHelper.Show("Would you like to Save Digital File ?", "Save", MsgBoxBtnType.YesNo);
                if (ret == ErrorWindow.Result.Yes)
                {
                    objSFD = new SaveFileDialog();
                    objSFD.DefaultExt = "*.Zip";
                    objSFD.Filter = "All files (*.Zip)|*.Zip";

                    string filename = e.Result.ZipName;
                    // The name the server returns is turned into a zip name, for example
                    // "contracts.csv" becomes "contracts.zip".
                    filename = filename.Replace(".csv", ".zip");
                    objSFD.DefaultFileName = filename;

                    if (objSFD.ShowDialog() == true)
                    {
                        // ZipStream is written as raw bytes into the stream the dialog opens, and
                        // the writer is closed before the success message.
                        BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                        writer.Write(e.Result.ZipStream);
                        writer.Close();
                        ErrorWindow.Result msgres = MessageHelper.Show("Zip file Downloaded Successfully", "Download Completed", MsgBoxBtnType.OkOpen);
                        // OpenFile is one of the two results the OkOpen message can return.
                        if (msgres == ErrorWindow.Result.OpenFile)
                            DeCompressor.UnZipFileOpen(objSFD.FileName);
                    }
                }
            }
        }

        /// <summary>
        /// Refresh completion only clears the busy state and reports any error.
        /// </summary>
        void loWebAddonSrv_DigtalContractCompleted(object sender, DigtalContractCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {

            }
        }

        /// <summary>
        /// Fills the client lookup from container slot 0 and the contract lookup from slot 1. Both
        /// lookups start on their first row.
        /// </summary>
        void loWebAddonSrv_getDigitalContractClientCompleted(object sender, getDigitalContractClientCompletedEventArgs e)
        {
            IsLoading = false;
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
            {
                leAccCode.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(this.mContainer[0].ListItem);
                leAccCode.SelectedIndex = 0;
                // The pager gets the last valid index, so 5 clients give a TotalCount of 4.
                navCrud.TotalCount = (leAccCode.ItemsSource as List<getClientlisttable>).Count - 1;


                _DigitalContract = DeCompressor.Execute<List<DigitalContract>>(this.mContainer[1].ListItem);
                // Every loaded contract starts ticked, so Save sends them all unless the user
                // unticks some.
                _DigitalContract.ForEach(p => p.NSelect = true);
                leContract.ItemsSource = _DigitalContract;
                leContract.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Replaces the contract list with the contracts loaded for one client. Like the range
        /// load, it ticks every contract and selects the first.
        /// </summary>
        void loWebAddonSrv_getDigitalContractCompleted(object sender, getDigitalContractCompletedEventArgs e)
        {


            // This handler is detached first because SetControlAccCounter attaches a new one for
            // each request.
            loWebAddonSrv.getDigitalContractCompleted -= new EventHandler<getDigitalContractCompletedEventArgs>(loWebAddonSrv_getDigitalContractCompleted);


            IsLoading = false;
            mDigitalContract = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mDigitalContract))
            {
                mDigitalContract.ForEach(p => p.NSelect = true);

                leContract.ItemsSource = mDigitalContract;
                leContract.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Enables or disables the ReleaseAll button from the first returned value. An empty or
        /// null result leaves the button unchanged.
        /// </summary>
        private void loWebAddonSrv_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            loWebAddonSrv.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebAddonSrv_GetRolesDetailsCompleted);
            if (e.Error != null)
                AppControls.MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.ReleaseAll, Convert.ToBoolean(e.Result[0]));
        }
        #endregion Events

        /// <summary>
        /// CurrentPos is set before the reload so the selection-changed check sees the same index
        /// and skips a duplicate load.
        /// </summary>
        private void navCrud_PagerIndexChanged(object sender, int e)
        {
            CurrentPos = e;
            SetControlAccCounter(CurrentPos);
        }

        /// <summary>
        /// Shows the selected client's account name, and when the user picks a client other than
        /// the pager's current one, loads that client's contracts.
        /// </summary>
        private void leAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var selAcc = leAccCode.SelectedItem as getClientlisttable;
            txtAccName.Text = selAcc != null ? selAcc.FIBSACCT : string.Empty;
            if (selAcc == null) return;
            if (CurrentPos != leAccCode.SelectedIndex)
                SetControlAccCounter(leAccCode.SelectedIndex);
        }

        #region "User Control"

        public string GetTitle()
        {

            return "Digital Contract";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return this.dtpStart;
            }
        }

        /// <summary>
        /// Aborts the current client, detaches every service handler and the two control event
        /// handlers, and then clears data lists, item sources and control references. After this
        /// the view cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (loWebAddonSrv != null)
            {
                // Only the client currently held in the field is aborted and unhooked. Clients
                // created earlier by the same commands are not reached here.
                loWebAddonSrv.Abort();
                loWebAddonSrv.DigtalContractSaveCompleted -= new EventHandler<DigtalContractSaveCompletedEventArgs>(loWebAddonSrv_DigtalContractSaveCompleted);
                loWebAddonSrv.DigtalContractCompleted -= new EventHandler<DigtalContractCompletedEventArgs>(loWebAddonSrv_DigtalContractCompleted);
                loWebAddonSrv.getDigitalContractClientCompleted -= new EventHandler<getDigitalContractClientCompletedEventArgs>(loWebAddonSrv_getDigitalContractClientCompleted);
                loWebAddonSrv.getDigitalContractCompleted -= new EventHandler<getDigitalContractCompletedEventArgs>(loWebAddonSrv_getDigitalContractCompleted);
                loWebAddonSrv.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(loWebAddonSrv_OptionHistoryCompleted);
                loWebAddonSrv.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebAddonSrv_GetRolesDetailsCompleted);

                loWebAddonSrv = null;
            }

            navCrud.PagerIndexChanged -= new AppControls.ActionControl.PageIndexhandler(navCrud_PagerIndexChanged);
            leAccCode.SelectedIndexChanged -= new RoutedEventHandler(leAccCode_SelectedIndexChanged);

            HtmlFilename = null;
            lstShortcutInfo = null ;
            _DigitalContract = null;
            mDigitalContract = null;
            mContainer = null;

            leContract.ItemsSource = null;
            leAccCode.ItemsSource = null;

            objSFD = null;

            LayoutRoot = null;
            GrBox = null;
            dtpStart = null;
            dtpEnd = null;
            navCrudOK = null;
            _CurrActionControl = null;
            leContract = null;
            leAccCode = null;
            txtAccName = null;
            navCrud = null;
            lyoutGrid = null;
            brdrDgtl = null;

            Content = null;
            DataContext = null;
        }
        #endregion

       
        
    }
}
