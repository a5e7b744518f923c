/*
 * Deletes clients through the utility service in one of two ways: inactive clients of the firms
 * ticked in grConDelInactiveClient, or the client codes read from an imported comma-separated
 * file. The constructor wires the action bar buttons to the handlers here, fills the shortcut grid
 * and asks the service for the firm list, which arrives later in mClient_getFirmNumCompleted. The
 * cAction field chooses the path in OK_Click. After an import it holds "DelImported" and the
 * imported codes are deleted one at a time, each completion starting the next. Otherwise one
 * request is sent for every ticked firm at once. Replies are written into each row's lcStatus and
 * the grid is rebound to show them, and the imported list can be exported to Excel from a second
 * tab.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using System.IO;
using Microsoft.Win32;
using DevExpress.Xpf.Grid;

using AppControls;
using Model;
using FenraTo.UtilityServiceProxy;

using FenraTo.LDErrorWriter;
using TalteTra;


namespace FenraTo.GeneralUtilities.AddonUtilities_I_
{
    public partial class DelInactiveClient : BaseControl
    {
        /// <summary>
        /// Each request creates a new service client and stores it here, replacing the previous
        /// one, so Dispose reaches only the last client created.
        /// </summary>
        UtilityServiceClient mClient = null;
        /// <summary>
        /// Firm rows shown in the main grid; the whole list is replaced by the one decoded from the
        /// service, and each row's NSelect flag marks a firm chosen for deletion.
        /// </summary>
        List<DelInactiveClients> lstFirms = new List<DelInactiveClients>();
        List<DelInactiveClients> lstDelClient = null;
        /// <summary>
        /// Rows read from the imported file; here NSelect marks a row already sent to the service,
        /// not a user choice.
        /// </summary>
        List<DelInactiveClients> lstImportedClient = null;
        List<tbllds> lstShortcutInfo = null;
        List<DelInactiveClients> temp = null;
        GridControl grConClientList = new GridControl();
        SearchBox grColumnGen = null;
        DevExpress.Xpf.Core.DXTabItem tabItem = null;
        DevExpress.Xpf.LayoutControl.LayoutControl layout = null;
        /// <summary>
        /// Value the next select-all click writes to every firm row; it flips after each click, so
        /// clicks alternate between ticking and clearing all rows.
        /// </summary>
        Boolean selAllFirm = true;
        Int64 lnCount = 0;
        /// <summary>
        /// The pipe-separated column settings are kept in fields and filled by GridColumnGenerate
        /// before they are passed to SearchBox.Generate.
        /// </summary>
        String cAction = String.Empty, lcFileHeader = String.Empty, lcFieldNames = String.Empty, lnWidth = String.Empty, lcDataType = String.Empty;
        String lcVisible = String.Empty, lcColSumm = String.Empty, sRepHdr = String.Empty, lcStr = String.Empty, firm = String.Empty;
        public DelInactiveClient()
        {
            InitializeComponent();
            _CurrActionControl = ActionControl;
            // getFirmNum is asynchronous, so the firm grid stays empty until its completed handler
            // runs.
            ActionFunction();
            ShortCutBind();
            getFirmNum();
        }

        public void ActionFunction()
        {
            ActionControl.OkFunc = OK_Click;
            ActionControl.InfoFunc = Info_Click;
            ActionControl.ImportFunc = Import_Click;
            ActionControl.ExportToExcelFunc = Excel_Click;
            ActionControl.ClearDataFunc = Clear_Click;
            // Export stays disabled until GridColumnGenerate has built the client tab.
            ActionControl.EnableButton(ButtonType.Export, false);
        }

        #region Function delare
        private Boolean Import_Click()
        {
            StreamReader reader = null;
            OpenFileDialog openFileDialog = null;
            Stream myStream = null;
            try
            {
                // The user must confirm before the file dialog opens; on No, or if the dialog is
                // cancelled, nothing changes.
                if (MessageHelper.Show("Would you like to import file ?", "Save", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
                {
                    openFileDialog = new OpenFileDialog();
                    openFileDialog.Multiselect = false;
                    openFileDialog.Filter = "All files (*.*)|*.*";
                    if (openFileDialog.ShowDialog().Value)
                    {
                        cAction = "DelImported";
                        lstImportedClient = new List<DelInactiveClients>();
                        myStream = openFileDialog.OpenFile();
                        reader = new StreamReader(myStream, false);
                        // The first ReadLine discards a header row and the second reads the first
                        // data line; an empty or header-only file leaves the list empty, and
                        // OK_Click then reports Invalid File.
                        String lcInput = reader.ReadLine();
                        lcInput = reader.ReadLine();
                        while (lcInput != null)
                        {
                            // Only the first comma-separated field is used as the client code, and
                            // lines whose first field is empty are skipped; for example
                            // "C001,North" adds client C001.
                            String[] cTemp = lcInput.Split(',');
                            if (cTemp[0] != string.Empty)
                                lstImportedClient.Add(new DelInactiveClients() { lcClientCode = System.Convert.ToString(cTemp[0]), NSelect = false });
                            lcInput = reader.ReadLine();
                            cTemp = null;
                        }
                        lcInput = null;
                        // GridColumnGenerate binds lstDelClient to the new grid, so its source is
                        // replaced with the imported list right after.
                        GridColumnGenerate();
                        grConClientList.ItemsSource = null;
                        grConClientList.ItemsSource = lstImportedClient;
                    }
                }
                reader = null;
                myStream = null;
                openFileDialog = null;
            }
            catch (Exception exc)
            {
                // Errors are logged with the method name and the handler still returns true.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
            return true;
        }
        private void GridColumnGenerate()
        {
            // Removing tab 1 first means repeated imports keep a single client tab, and
            // grConClientList always points at the grid on the current tab.
            if (GridTab.Items.Count > 1)
                GridTab.RemoveTabItem(1);

            grConClientList = new GridControl();
            grConClientList.View = new AppControls.EvraNex();
            grConClientList.Name = "grConClientlist";
            grConClientList.Margin = new Thickness(-12, -12, -5, -5);

            grColumnGen = new SearchBox();
            // Each pipe-separated string has one entry per column in the same order: two text
            // columns, Client Code 90 wide and Status 300 wide.
            lcFileHeader = "Client Code|Status";
            lcFieldNames = "lcClientCode|lcStatus";
            lnWidth = "90|300";
            lcDataType = "C|C";
            lcVisible = "Y|Y";
            lcColSumm = "N|N";

            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConClientList, "", false, "");

            grConClientList.ItemsSource = lstDelClient;

            tabItem = new DevExpress.Xpf.Core.DXTabItem();
            tabItem.Tag = 0;

            layout = new DevExpress.Xpf.LayoutControl.LayoutControl();
            layout.Orientation = System.Windows.Controls.Orientation.Horizontal;
            layout.Children.Add(grConClientList);
            tabItem.Content = layout;
            tabItem.Header = "Client Wise Deletion";
            GridTab.Items.Add(tabItem);
            GridTab.SelectedIndex = 1;

            ActionControl.EnableButton(ButtonType.Export, true);
        }
        private Boolean Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "INACTIVECLIENTDELETE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }
        private Boolean Clear_Click()
        {
            // Clear reloads the firm list from the service but leaves cAction as it is, so after
            // an import OK still follows the imported-file path.
            getFirmNum();
            return true;
        }
        private Boolean OK_Click()
        {
            if (MessageHelper.Show("Do You Want to Delete?", "Delete Inactive Clients", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
            {
                // cAction is set only by Import_Click, so without an import OK deletes by ticked
                // firms.
                if (cAction == "DelImported")
                {
                    this.IsLoading = true;
                    if (lstImportedClient != null)
                    {
                        if (lstImportedClient.Count > 0)
                        {
                            lnCount++;
                            mClient = ServiceFactory.CreateUtilityServiceClient();
                            // Only the first row is sent here; flagging it NSelect lets the
                            // completed handler find the next unsent row, and passing the code as
                            // user state lets it find this row again.
                            lstImportedClient[0].NSelect = true;
                            lstImportedClient[0].lcStatus = "In Process";
                            mClient.delClientListCompleted += new EventHandler<delClientListCompletedEventArgs>(mClient_delClientListCompleted);
                            mClient.delClientListAsync(lstImportedClient[0].lcClientCode, lstImportedClient[0].lcClientCode);
                        }
                        else
                        {
                            MessageHelper.Show("Invalid File", "File Problem", ActionControl);
                            this.IsLoading = false;
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Invalid File", "File Problem", ActionControl);
                        this.IsLoading = false;
                    }
                }
                else
                {
                    // Earlier status texts are cleared before a new run.
                    lstFirms.ForEach(x => x.lcStatus = string.Empty);
                    grConDelInactiveClient.ItemsSource = null;
                    grConDelInactiveClient.ItemsSource = lstFirms;

                    temp = new List<DelInactiveClients>();
                    // Reading the source back from the grid yields the same lstFirms list that was
                    // just bound.
                    temp = grConDelInactiveClient.ItemsSource as List<DelInactiveClients>;

                    lstDelClient = new List<DelInactiveClients>();
                    lstDelClient = temp.Where(p => p.NSelect.Equals(true)).ToList();

                    if (lstDelClient != null)
                    {
                        if (lstDelClient.Count > 0)
                        {
                            // One request is sent for each ticked firm, all in flight together,
                            // with the firm number as user state; every completion clears
                            // IsLoading, so loading ends when the first reply arrives.
                            for (int i = 0; i < lstDelClient.Count; i++)
                            {
                                this.IsLoading = true;
                                mClient = ServiceFactory.CreateUtilityServiceClient();
                                mClient.delInactiveClientCompleted += new EventHandler<delInactiveClientCompletedEventArgs>(mClient_delInactiveClientCompleted);
                                mClient.delInactiveClientAsync(lstDelClient[i].lcFirmNum, lstDelClient[i].lcFirmNum);
                            }
                        }
                        else
                            MessageHelper.Show("Select at least one Firm Number");
                    }
                    temp = null;
                }
            }
            return true;
        }
        private Boolean Excel_Click()
        {
            // With zero or one tab nothing has been imported, so the button is disabled again and
            // nothing is exported.
            if (GridTab.Items.Count == 0 || GridTab.Items.Count == 1)
            {
                this.ShowInformation("File not imported properly, Unable to export client list");
                ActionControl.EnableButton(ButtonType.Export, false);
                return true;
            }
            if (grConClientList.ItemsSource != null)
            {
                this.IsLoading = true;
                // Clearing the filter makes every row go into the workbook, not only the rows
                // currently visible.
                grConClientList.FilterString = null;

                sRepHdr = "DELETE INACTIVE CLIENT FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear;

                lcStr = ExportToExcel.ExportDataGrid(grConClientList, "DelInactive", "DelInactive", sRepHdr,
                                                         CurrentCompany.Telnofen, "lcStatus|Str55", "Cyan|Yellow", AppResources.XLVersion, 0);

                // A non-blank string returned by the export is shown to the user.
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Export Done");
                this.IsLoading = false;
            }
            return true;
        }
        private void getFirmNum()
        {
            // The firm list is requested with no user state; the rows reach the grid only in
            // mClient_getFirmNumCompleted.
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.getFirmNumCompleted += new EventHandler<getFirmNumCompletedEventArgs>(mClient_getFirmNumCompleted);
            mClient.getFirmNumAsync(null);
        }
        /// <summary>
        /// Example: the first click sets every NSelect to true and selAllFirm to false, so the
        /// second click clears them all.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            if (lstFirms != null)
            {
                lstFirms.ForEach(x => x.NSelect = selAllFirm);
                grConDelInactiveClient.ItemsSource = null;
                grConDelInactiveClient.ItemsSource = lstFirms;
                selAllFirm = !selAllFirm;
            }
        }
        #endregion

        #region Service Method Define
        private void mClient_getFirmNumCompleted(object sender, getFirmNumCompletedEventArgs e)
        {
            // When ErrorHandle returns true, processing continues and Execute decodes the reply
            // into lstFirms, replacing the list the grid showed.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                if (DeCompressor.Execute(e.Result, out lstFirms))
                {
                    if (lstFirms != null)
                    {
                        if (lstFirms.Count > 0)
                        {
                            grConDelInactiveClient.ItemsSource = null;
                            grConDelInactiveClient.ItemsSource = lstFirms;
                        }
                        else
                            MessageHelper.Show("No Firms Found");
                    }
                }
            }
        }
        /// <summary>
        /// Replies are matched to rows by the firm number passed as user state; each matching row
        /// gets the returned deletion count and a success status.
        /// </summary>
        private void mClient_delInactiveClientCompleted(object sender, delInactiveClientCompletedEventArgs e)
        {
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                firm = e.UserState.ToString();
                Int32 lnCount = System.Convert.ToInt32(e.Result);
                foreach (DelInactiveClients cDel in lstFirms)
                {
                    if (cDel.lcFirmNum == firm)
                    {
                        cDel.lnTotDeleted = lnCount;
                        cDel.lcStatus = "Successfully Deleted";
                    }
                }
                // Setting the source to null and back makes the grid reread the changed rows.
                grConDelInactiveClient.ItemsSource = null;
                grConDelInactiveClient.ItemsSource = lstFirms;
                firm = null;
                lnCount = 0;
            }
        }
        /// <summary>
        /// Sends the imported codes one by one: for codes A, B and C, OK_Click sends A, A's reply
        /// sends B, B's reply sends C, and C's reply finds no unsent row and clears IsLoading.
        /// </summary>
        private void mClient_delClientListCompleted(object sender, delClientListCompletedEventArgs e)
        {
            // The handler is unhooked from the current client because the next code is sent on a
            // newly created client.
            mClient.delClientListCompleted -= mClient_delClientListCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
                {
                    // Every sent row with the replied code takes the service's result text, so a
                    // code listed twice in the file shows the same status on both sent rows.
                    foreach (DelInactiveClients p in lstImportedClient.Where(vw => vw.lcClientCode == e.UserState.ToString() && vw.NSelect == true))
                    {
                        p.lcStatus = e.Result.ToString();
                        grConClientList.ItemsSource = null;
                        grConClientList.ItemsSource = lstImportedClient;
                    }
                    // The next row not yet flagged is the next one to send.
                    DelInactiveClients cdelInactiveClient = lstImportedClient.Where(x => x.NSelect != true).FirstOrDefault();
                    if (cdelInactiveClient != null)
                    {
                        mClient = ServiceFactory.CreateUtilityServiceClient();
                        cdelInactiveClient.NSelect = true;
                        cdelInactiveClient.lcStatus = "In Process";
                        mClient.delClientListCompleted += new EventHandler<delClientListCompletedEventArgs>(mClient_delClientListCompleted);
                        mClient.delClientListAsync(cdelInactiveClient.lcClientCode, cdelInactiveClient.lcClientCode);
                    }
                    else
                        this.IsLoading = false;
                }
            }
            catch (Exception)
            {
                // Any exception here ends the run and clears the loading state.
                this.IsLoading = false;
            }
        }
        #endregion

        #region "Common Methods"
        public String GetTitle()
        {
            return "Delete Inactive Clients";
        }

        /// <summary>
        /// Focus goes to the firm grid when the control is shown.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return grConDelInactiveClient;
            }
        }

        #region  Dispose Code
        /// <summary>
        /// Aborting and unhooking the last client stops any pending reply from reaching the grids
        /// after the fields below are set to null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.delInactiveClientCompleted -= mClient_delInactiveClientCompleted;
                mClient.getFirmNumCompleted -= mClient_getFirmNumCompleted;
                mClient.delClientListCompleted -= mClient_delClientListCompleted;
                mClient = null;
            }
            lstFirms = null;
            lstDelClient = null;
            lstImportedClient = null;
            lstShortcutInfo = null;

            temp = null;
            grConDelInactiveClient.ItemsSource = null;
            lcFileHeader = null;
            lcFieldNames = null;
            lnWidth = null;
            lcDataType = null;
            lcVisible = null;
            lcColSumm = null;
            sRepHdr = null;
            lcStr = null;
            firm = null;
            grConClientList = null;
            grColumnGen = null;
            tabItem = null;
            layout = null;
            MainLayout = null;
            ActionControl = null;
            _CurrActionControl = null;
            GridTab = null;
            grConDelInactiveClient = null;
            grVwDelInactiveClient = null;
        }
        #endregion
        #endregion
    }
}
