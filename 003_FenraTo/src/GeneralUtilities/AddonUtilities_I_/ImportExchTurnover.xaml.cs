/*
 * Lists exchanges in a grid, lets the user attach a file to each row, and imports each selected
 * row's turnover file through a utility service, writing a per-row status. The constructor wires
 * the Ok and Info actions, binds the shortcut list, requests the exchange rows and asks the addon
 * service for a role flag. Picking a file uploads it under a name built from the exchange code and
 * stores that name on the row as NEWFILENAME. Ok starts one asynchronous import per selected row,
 * and lnCount, shared with the completion handler, counts the rows still outstanding so the
 * loading flag clears when it reaches zero.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;
using Microsoft.Win32;
using Model;

namespace FenraTo.GeneralUtilities.AddonUtilities_I_
{
    public partial class ImportExchTurnover : BaseControl, IBaseControl
    {
        App app = (FenraTo.App)Application.Current;
        /// <summary>
        /// Created on first use in CheckRole and pointed at the application's current URL.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Replaced by a new client on every call to getExchange and on every import started by
        /// Ok_Click, so it always holds the most recently created client.
        /// </summary>
        UtilityServiceClient mClient = null;
        List<ImportExchTurnoverSC> lstImpExch = null;
        /// <summary>
        /// Rows still awaiting an outcome during an import run: set from the selected count in
        /// Ok_Click, then lowered once for each row rejected locally and once for each matching
        /// service reply.
        /// </summary>
        int lnCount = 0;
        string strPath = String.Empty;

        public ImportExchTurnover()
        {
            InitializeComponent();
            // Assigned before ActionControl so the base control already holds the action bar when
            // the Ok and Info callbacks are attached.
            this._CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
            // Rows arrive asynchronously, and lstImpExch stays null until
            // mClient_getExchImpExchTurnoverCompleted runs.
            getExchange();
            CheckRole();
        }

        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                // Overrides whatever endpoint the factory configured, so role lookups go to the
                // same server the application is using.
                EndpointAddress endPointAdd = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPointAdd;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("IMPORTEXCHANGETURNOVER", "", "", null);
        }

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Detaches itself so a later CheckRole call does not add a second live subscription.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                // The first result element is converted to a boolean to enable or disable the
                // button; an empty or null result leaves the button as it was.
                if (e.Result != null && e.Result.Count > 0)
                    ActControl.EnableButton(ButtonType.btnBHCTSSearch, Convert.ToBoolean(e.Result[0]));
            }
        }

        public void ActionControl()
        {
            ActControl.OkFunc = Ok_Click;
            ActControl.InfoFunc = Info_Click;
        }

        private bool Ok_Click()
        {
            IsLoading = true;
            //Flag All Status As Empty
            lstImpExch.ForEach(x => x.STATUS = "");
            foreach (ImportExchTurnoverSC aExch in lstImpExch)
            {
                // A row whose FILENAME cell was blanked, for example after the file dialog was
                // cancelled, loses its upload name here and so fails the empty-name check below.
                aExch.STATUS = ""; if (aExch.FILENAME == "") aExch.NEWFILENAME = "";
            }
            // Example: three selected rows give lnCount 3; if one has no file it drops to 2 at
            // once, and two service replies bring it to 0.
            lnCount = lstImpExch.Where(x => x.NSELECT).ToList().Count();
            //Null Check For Exchange Selection
            if (lnCount == 0)
            {
                IsLoading = false;
                MessageHelper.Show("Select at least one Exchange");
            }
            else
            {
                foreach (ImportExchTurnoverSC aImpExch in lstImpExch)
                {
                    if (aImpExch.NSELECT)
                    {
                        //Null Check For File Name
                        if (!String.IsNullOrEmpty(aImpExch.NEWFILENAME))
                        {
                            // The operation code picks the segment number: "B" is 1, "N" is 3 when
                            // SEGPERMITTED is "D" and 2 otherwise, "M" is 4, "X" is 5, "MS" is 6;
                            // any other code leaves 0.
                            int SegmentCode = 0;
                            switch (aImpExch.OPERATIONCODE)
                            {
                                case "B": SegmentCode = 1; break;
                                case "N":
                                    if (aImpExch.SEGPERMITTED == "D")
                                        SegmentCode = 3;
                                    else
                                        SegmentCode = 2;
                                    break;
                                case "M": SegmentCode = 4; break;
                                case "X": SegmentCode = 5; break;
                                case "MS": SegmentCode = 6; break;
                            }

                            // Each selected row gets its own client, and the exchange code is
                            // passed again as the final user-state argument so the reply can be
                            // matched back to its rows.
                            mClient = ServiceFactory.CreateUtilityServiceClient();
                            mClient.ImportExchTurnoverCompleted += new EventHandler<ImportExchTurnoverCompletedEventArgs>(mClient_ImportExchTurnoverCompleted);
                            mClient.ImportExchTurnoverAsync(aImpExch.EXCHANGECODE, aImpExch.NEWFILENAME, aImpExch.DOWNLOADDATE, SegmentCode, aImpExch.OPERATIONCODE, aImpExch.NSCRIPTFILE, aImpExch.EXCHANGECODE);
                        }
                        else
                        {
                            // This row will produce no service reply, so it is counted as finished
                            // now; if every selected row fails this way, loading ends here.
                            lnCount--;
                            aImpExch.STATUS = "Failed : File Name cannot be Left Empty";
                            aImpExch.NEWFILENAME = "";
                            // Clearing and reassigning the source makes the grid rebind and show
                            // the new status text.
                            this.grConImportExch.ItemsSource = null;
                            this.grConImportExch.ItemsSource = lstImpExch;
                            if (lnCount == 0)
                                IsLoading = false;
                        }
                    }
                }
            }
            // Returns true whether or not any import was started.
            return true;
        }

        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            List<tbllds> tb = new List<tbllds>();

            // A single shortcut entry, describing the Ok action.
            tb.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "IMPORTEXCHANGETURNOVER" });

            ShortcutKeyInfo.FillGrid(tb, true);

            tb = null;
        }

        public void getExchange()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getExchImpExchTurnoverCompleted += new EventHandler<getExchImpExchTurnoverCompletedEventArgs>(mClient_getExchImpExchTurnoverCompleted);
            mClient.getExchImpExchTurnoverAsync(null);
        }

        public void EnableDisable(ImportExchTurnoverSC obj)
        {
            if (obj != null)
            {
                // Rows marked for import lock their file and date cells; unmarked rows allow
                // editing them.
                if (obj.NSELECT)
                    gcMargineFile.AllowEditing = gcDate.AllowEditing = DefaultBoolean.False;
                else
                    gcMargineFile.AllowEditing = gcDate.AllowEditing = DefaultBoolean.True;
            }
        }

        private void ctxtFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            try
            {
                ImportExchTurnoverSC sellItem = vwImportExch.DataControl.SelectedItem as ImportExchTurnoverSC;
                // Without a focused row there is nothing to attach a file to, so the dialog is not
                // shown.
                if (sellItem == null) return;
                Microsoft.Win32.OpenFileDialog ofdExchImp = new Microsoft.Win32.OpenFileDialog();
                UploadControl uploadControl = new UploadControl();
                ofdExchImp.Filter = "(*.*)|*.*";
                ofdExchImp.Multiselect = false;
                string FileName = "";

                if (ofdExchImp.ShowDialog() == true)
                {
                    // The upload name is the exchange code plus "ExchImp" plus the chosen file's
                    // extension, e.g. code "X1" with "data.csv" gives "X1ExchImp.csv"; Ok_Click
                    // later sends this name to the import service.
                    sellItem.NEWFILENAME = sellItem.EXCHANGECODE + "ExchImp" + Path.GetExtension(ofdExchImp.FileName);
                    FileName = UploadFile(new FileInfo(ofdExchImp.FileName), sellItem.NEWFILENAME, uploadControl, "btnPath1");
                    // The returned original file name is already written into the FILENAME cell by
                    // UploadFile.
                    vwImportExch.DataControl.CurrentColumn = grConImportExch.Columns["FILENAMES"];
                }
                else
                {
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                    // Blanking the cell makes the next Ok run clear this row's upload name and
                    // report it as failed.
                    grConImportExch.SetCellValue(grConImportExch.View.FocusedRowHandle, grConImportExch.Columns["FILENAME"], string.Empty);
                    return;
                }
            }
            catch (Exception ex)
            {
                // Exceptions are only written to the error log; the user sees no message.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            // Earlier items are removed so the control uploads only this one file.
            UploadProgressBar.Items.Clear();
            Stream stream = null;
            // The opened stream is handed to the upload item, which keeps it after the local
            // reference is cleared below.
            stream = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new ItemInfo(FileName, stream));
            // The handler address is derived by replacing "/service1.svc" in the current URL; if
            // that text is absent, the URL is used unchanged.
            UploadProgressBar.WebHandlerUri = new Uri(((FenraTo.App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
            // The visible cell shows the file's original name, while the row's NEWFILENAME holds
            // the name it is uploaded under.
            grConImportExch.SetCellValue(grConImportExch.View.FocusedRowHandle, grConImportExch.Columns["FILENAME"], vFileInfo.Name);
            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            stream = null;
            return vFileInfo.Name;
        }

        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            // The grid is rebound afterwards because the checkbox changes rows directly in the
            // list.
            lstImpExch.ForEach(x => x.NSELECT = true);
            this.grConImportExch.ItemsSource = null;
            this.grConImportExch.ItemsSource = lstImpExch;
        }

        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            lstImpExch.ForEach(x => x.NSELECT = false);
            this.grConImportExch.ItemsSource = null;
            this.grConImportExch.ItemsSource = lstImpExch;
        }

        private void grConImportExch_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            ImportExchTurnoverSC selectedItem = e.NewItem as ImportExchTurnoverSC;
            EnableDisable(selectedItem);
        }

        private void vwImportExch_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Edits without a column are ignored; otherwise the lock on file and date cells is
            // refreshed for the changed row.
            if (e.Column == null) return;
            ImportExchTurnoverSC selectedItem = e.Row as ImportExchTurnoverSC;
            EnableDisable(selectedItem);
        }

        private void vwImportExch_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Re-evaluating the row before its editor opens lets a selection change take effect on
            // the cell about to be edited.
            if (e.Column == null) return;
            ImportExchTurnoverSC selectedItem = e.Row as ImportExchTurnoverSC;
            EnableDisable(selectedItem);
        }

        private void mClient_getExchImpExchTurnoverCompleted(object sender, getExchImpExchTurnoverCompletedEventArgs e)
        {
            // Detached so a later getExchange call does not add a second live subscription.
            mClient.getExchImpExchTurnoverCompleted -= new EventHandler<getExchImpExchTurnoverCompletedEventArgs>(mClient_getExchImpExchTurnoverCompleted);
            IsLoading = false;
            // A fresh list is set first; the out argument of Execute then replaces it with the
            // deserialized rows.
            lstImpExch = new List<ImportExchTurnoverSC>();

            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (DeCompressor.Execute(e.Result, out lstImpExch))
                {
                    if (lstImpExch.Count > 0)
                    {
                        // Every row's download date defaults to today before the rows are shown.
                        lstImpExch.ForEach(x => x.DOWNLOADDATE = DateTime.Today);
                        this.grConImportExch.ItemsSource = lstImpExch;
                    }
                }
            }
        }

        private void mClient_ImportExchTurnoverCompleted(object sender, ImportExchTurnoverCompletedEventArgs e)
        {
            // A failed call leaves the exchange's status as it is, but its reply still counts.
            bool lbCallOk = DeCompressor.ErrorHandle(e.Error, "");
            foreach (ImportExchTurnoverSC aExch in lstImpExch)
            {
                // The reply is matched by the exchange code sent as user state, and every row with
                // that code is updated and counted.
                if (aExch.EXCHANGECODE == e.UserState.ToString())
                {
                    //Check Exchange Code
                    if (lbCallOk)
                        aExch.STATUS = e.Result == "99" ? "Success : Turnover Details Imported" : "Failed : " + e.Result.Trim();
                    lnCount--;
                }
            }
            // Loading ends only once every selected row has been answered or rejected locally.
            if (lnCount == 0)
            {
                IsLoading = false;
                mClient.ImportExchTurnoverCompleted -= new EventHandler<ImportExchTurnoverCompletedEventArgs>(mClient_ImportExchTurnoverCompleted);
            }
            // Rebinding after every reply shows each status as soon as it arrives.
            this.grConImportExch.ItemsSource = null;
            this.grConImportExch.ItemsSource = lstImpExch;
        }

        public string GetTitle()
        {
            return "Import Exchange Turnover Details";
        }

        public Control DefaultFocusableControl
        {
            // The grid receives focus when the control is shown.
            get { return grConImportExch; }
        }

        public void Dispose()
        {
            // Detaching the grid and editor handlers first keeps events from reaching this control
            // while its fields are being cleared.
            ctxtFileName.DefaultButtonClick -= new RoutedEventHandler(ctxtFileName_DefaultButtonClick);

            grConImportExch.CurrentItemChanged -= new CurrentItemChangedEventHandler(grConImportExch_CurrentItemChanged);

            vwImportExch.CellValueChanged -= new CellValueChangedEventHandler(vwImportExch_CellValueChanged);

            vwImportExch.ShowingEditor -= new ShowingEditorEventHandler(vwImportExch_ShowingEditor);

            this.Content = null;
            _CurrActionControl = null;

            if (mClient != null)
            {
                // Any call still running on the current client is aborted before its completion
                // handlers are detached.
                mClient.Abort();
                mClient.ImportExchTurnoverCompleted -= new EventHandler<ImportExchTurnoverCompletedEventArgs>(mClient_ImportExchTurnoverCompleted);
                mClient.getExchImpExchTurnoverCompleted -= new EventHandler<getExchImpExchTurnoverCompletedEventArgs>(mClient_getExchImpExchTurnoverCompleted);
                mClient = null;
            }

            // Clearing the list and counter means any late reply has no rows to update.
            lstImpExch = null;
            lnCount = 0;
            strPath = null;

            MainLayout = null;
            ActControl = null;
            this.grConImportExch.ItemsSource = null;
            grConImportExch = null;
            Select = null;
            this.Resources["gridHeaderTemplate"] = null;
            gcExchange = null;
            gcMargineFile = null;
            ctxtFileName = null;
            gcDate = null;
            gcScriptFile = null;
            gcStatus = null;
            vwImportExch = null;
            this.DataContext = null;
        }
    }
}
