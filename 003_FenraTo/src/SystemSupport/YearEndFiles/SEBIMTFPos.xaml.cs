/*
 * Lets a user import position files row by row: pick a transaction date, load that date's exchange
 * rows from the system-support service, attach a file to each row, and send the selected rows for
 * server-side processing. The constructor wires the action bar and shortcut list, starts the
 * product and script lookups, sets the date to the company's financial start date, and asks the
 * addon service whether Save may be enabled. A date search loads rows, keeps those with operation
 * N or B and group code "SQ", and gives each the first product and script code from the lookups.
 * Picking a file renames it to the exchange code plus "ExchImp" plus its extension and uploads it
 * to a handler whose URL is derived from the service URL. Ok sends one asynchronous call per
 * selected row, and each completion finds its row again by a composed key string and marks it
 * Success or Failed. Dispose unhooks events, aborts the current clients and clears field and
 * control references.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using AppControls;

using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;

using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Utils;

using Microsoft.Win32;

#endregion

namespace FenraTo.SystemSupport.YearEndFiles
{
    public partial class SEBIMTFPos : BaseControl, IBaseControl
    {
        #region "Variables"
        /// <summary>
        /// Supplies Current_Url, which becomes the endpoint of the addon proxy in CheckRole and the
        /// base of the upload handler URL in UploadFile.
        /// </summary>
        App app = (App)Application.Current;

        /// <summary>
        /// Value written to every row's Nselect on the next select-all click, then inverted, so the
        /// first click selects all rows and the second clears them.
        /// </summary>
        bool selAllExch = true;
        /// <summary>
        /// Receives the original file name that UploadFile returns after a file is picked; Dispose
        /// clears it.
        /// </summary>
        string lcSpanInterestOnFile = string.Empty;

        /// <summary>
        /// Holds the most recently created system-support client; each request method replaces it
        /// with a new client.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        AddonServiceClient _AddonProxy = null;

        /// <summary>
        /// Rows bound to the grid after a date search, already filtered to operations N or B and
        /// group code "SQ".
        /// </summary>
        List<ExchSpanMarginSC> lstSett = new List<ExchSpanMarginSC>();
        /// <summary>
        /// Rows whose Nselect is set when Ok is pressed; each one becomes a separate service call.
        /// </summary>
        List<ExchSpanMarginSC> lstSEBI = new List<ExchSpanMarginSC>();

        /// <summary>
        /// Lookup lists filled asynchronously after the constructor's requests; they stay null
        /// until their completion handlers run, which is why the date-search handler checks them
        /// before reading their first item.
        /// </summary>
        List<ExchSpanMarginSC> lstProdDesc = null;
        List<ExchSpanMarginSC> lstScript = null;
        #endregion

        #region "Constructor"
        public SEBIMTFPos()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;

            // Routes the action bar's Ok and Info buttons to the handlers below before the screen
            // is used.
            ActionControl();
            ShortCutBind();

            // Both lookups are asynchronous; their results feed the product and script combo boxes
            // and the defaults applied to rows on each date search.
            getProdDesc();
            getScriptCode();

            // FinStartdate must be in dd/MM/yyyy form; ParseExact throws a FormatException for any
            // other layout, so the screen would fail to construct.
            dtTransaction.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Runs last, so the Save button's state is set only after the action bar has been
            // wired.
            CheckRole();
        }
        #endregion

        #region "Methods"
        private void CheckRole()
        {
            // The addon proxy is created once and pointed at the application's current URL; later
            // calls reuse it.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpointAdd = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpointAdd;
            }

            // The handler is attached before the call is started, and it detaches itself when the
            // result arrives.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // "SEBIMTFPOSITION" is the same key that ShortCutBind stores with the Ok shortcut.
            _AddonProxy.GetRolesDetailsAsync("SEBIMTFPOSITION", "", "", null);
        }

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // An error is only shown; otherwise Save is enabled or disabled from the first result
            // element converted to a boolean, and a null or empty result leaves the button as it
            // was.
            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0) ActControl.EnableButton(ButtonType.BtnSave, Convert.ToBoolean(e.Result[0]));
        }

        #region "Actions"
        public void ActionControl()
        {
            // Both handlers return true after doing their work.
            ActControl.OkFunc = (new System.Func<bool>(Ok_Click));
            ActControl.InfoFunc = (new System.Func<bool>(Info_Click));
        }

        private bool Info_Click()
        {
            // Turns on the shortcut panel filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {

            System.Collections.Generic.List<tbllds> lstSCInfo = new List<tbllds>();
            // Registers the single shortcut, Alt + O for Ok, under the screen's role key.
            lstSCInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "SEBIMTFPOSITION" });

            ShortcutKeyInfo.FillGrid(lstSCInfo, true);
            lstSCInfo = null;
        }

        private bool Ok_Click()
        {
            // Before any date search the grid has no source, so Ok does nothing and still returns
            // true.
            if (grConSEBIMTSPos.ItemsSource != null)
            {
                IsLoading = true;
                string fileName = string.Empty;

                List<ExchSpanMarginSC> Source = new List<ExchSpanMarginSC>();
                Source = (List<ExchSpanMarginSC>)grConSEBIMTSPos.ItemsSource;

                // Only ticked rows are submitted; an empty selection falls through to the "at
                // least one Exchange" message.
                lstSEBI = Source.Where(p => p.Nselect).ToList();

                // Converts the picker's value to text and parses the first ten characters as
                // dd/MM/yyyy, so the current culture must print dates in that day/month/year
                // order.
                DateTime TransDate = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (lstSEBI != null)
                {
                    if (lstSEBI.Count > 0)
                    {
                        // Each row is checked on its own, so one run can start calls for some rows
                        // and show messages for others.
                        for (int i = 0; i < lstSEBI.Count; i++)
                        {
                            // Operations N and B take identical paths; any other value shows the
                            // exchange message for that row.
                            if (lstSEBI[i].OPERATION == "N")
                            {
                                if (lstSEBI[i].NEWFILENAME != null)
                                {
                                    // The key is exchange code, group code and VALLAN joined with
                                    // no separator; for example "X1", "SQ" and 5 give "X1SQ5". It
                                    // is passed last, comes back as e.UserState, and
                                    // mClient_SEBIMTFPosCompleted uses it to find the row.
                                    fileName = lstSEBI[i].EXCHCODE + lstSEBI[i].GROUPCODE + lstSEBI[i].VALLAN;

                                    // A new client is created per row, so several calls can be in
                                    // progress at once and each completes on the client that
                                    // started it.
                                    mClient = ServiceFactory.CreateSystemSupportClient();
                                    mClient.SEBIMTFPosCompleted += new EventHandler<SEBIMTFPosCompletedEventArgs>(mClient_SEBIMTFPosCompleted);
                                    mClient.SEBIMTFPosAsync(lstSEBI[i].EXCHCODE, lstSEBI[i].GROUPCODE, lstSEBI[i].GROUPNAME, lstSEBI[i].VALLAN, TransDate, lstSEBI[i].NEWFILENAME,
                                        lstSEBI[i].Nproductcode, lstSEBI[i].CSCRIPCODE, lstSEBI[i].OPERATION, fileName);
                                }
                                else
                                {
                                    // Shown once for every selected row that has no file picked.
                                    MessageHelper.Show("Please Select a File.");
                                }
                            }
                            else if (lstSEBI[i].OPERATION == "B")
                            {
                                if (lstSEBI[i].NEWFILENAME != null)
                                {
                                    fileName = lstSEBI[i].EXCHCODE + lstSEBI[i].GROUPCODE + lstSEBI[i].VALLAN;

                                    mClient = ServiceFactory.CreateSystemSupportClient();
                                    mClient.SEBIMTFPosCompleted += new EventHandler<SEBIMTFPosCompletedEventArgs>(mClient_SEBIMTFPosCompleted);
                                    mClient.SEBIMTFPosAsync(lstSEBI[i].EXCHCODE, lstSEBI[i].GROUPCODE, lstSEBI[i].GROUPNAME, lstSEBI[i].VALLAN, TransDate, lstSEBI[i].NEWFILENAME,
                                        lstSEBI[i].Nproductcode, lstSEBI[i].CSCRIPCODE, lstSEBI[i].OPERATION, fileName);
                                }
                                else
                                {
                                    MessageHelper.Show("Please Select a File.");
                                }
                            }
                            else { MessageHelper.Show("SEBI MTF Position upload is possible for NSE Exchange Only."); }
                        }
                    }
                    else { MessageHelper.Show("Please Select at least one Exchange"); }
                }
                else { MessageHelper.Show("Please Select at least one Exchange"); }

                // Cleared as soon as the calls are queued; the results arrive later through
                // mClient_SEBIMTFPosCompleted.
                IsLoading = false;

                fileName = null;
                Source = null;
            }
            return true;
        }
        #endregion

        #region "Method"
        private void getProdDesc()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getProdDescCompleted += new EventHandler<getProdDescCompletedEventArgs>(mClient_getProdDescCompleted);
            mClient.getProdDescAsync(null);
        }

        /// <summary>
        /// Requests script codes with an empty first argument and the current time; the completion
        /// takes the rows from the first returned container.
        /// </summary>
        private void getScriptCode()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getScriptCodeCompleted += new EventHandler<getScriptCodeCompletedEventArgs>(mClient_getScriptCodeCompleted);
            mClient.getScriptCodeAsync("", DateTime.Now, null);
        }

        /// <summary>
        /// Queues one file on a fresh upload control under FileName, the renamed name, while the
        /// focused grid cell shows the original name. The handler URL replaces "/service1.svc" in
        /// the current URL with "/Handler/ImportHairCut.ashx", so ".../service1.svc" becomes
        /// ".../Handler/ImportHairCut.ashx"; a URL without that exact segment is left as it is.
        /// Returns the original file name.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            UploadProgressBar.Items.Clear();

            Stream stream = null;
            // OpenRead throws if the file cannot be opened; that exception reaches the try block
            // in ctxtFileName_DefaultButtonClick.
            stream = vFileInfo.OpenRead();

            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, stream, null));
            UploadProgressBar.WebHandlerUri = new System.Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

            // Upload failures reach the user only through this message; the row's file name has
            // already been set by then.
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);

            grConSEBIMTSPos.SetCellValue(grConSEBIMTSPos.View.FocusedRowHandle, grConSEBIMTSPos.Columns["TCEXCHMARGINFILE"], vFileInfo.Name);
            UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
            UploadProgressBar.StartUpload();

            stream = null;

            return vFileInfo.Name;
        }

        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        #endregion

        #region "Grid Events"

        /// <summary>
        /// The file, script and product columns can be edited only while a row is not ticked. The
        /// same rule runs on focus change and on cell change. AllowEditing applies to a whole
        /// column, so the last row checked decides for every row.
        /// </summary>
        private void vwSEBIMTFPos_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Column == null) return;
            ExchSpanMarginSC ExchSpanRow = e.Row as ExchSpanMarginSC;
            if (ExchSpanRow == null) return;

            if (ExchSpanRow.Nselect == false)
            {
                gcMargineFile.AllowEditing = gcScriptGrpCode.AllowEditing = gcProdCat.AllowEditing = DefaultBoolean.True;
            }
            else
            {
                gcMargineFile.AllowEditing = gcScriptGrpCode.AllowEditing = gcProdCat.AllowEditing = DefaultBoolean.False;
            }

            ExchSpanRow = null;

        }

        /// <summary>
        /// Re-applies the editing rule when focus moves to another row, so the lock follows the
        /// focused row's Nselect.
        /// </summary>
        private void grConSEBIMTSPos_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            ExchSpanMarginSC ExchSpanRow = e.NewItem as ExchSpanMarginSC;
            int row = vwSEBIMTFPos.FocusedRowHandle;

            if (ExchSpanRow != null)
            {
                if (ExchSpanRow.Nselect == false)
                {
                    gcMargineFile.AllowEditing = gcScriptGrpCode.AllowEditing = gcProdCat.AllowEditing = DefaultBoolean.True;
                }
                else
                {
                    gcMargineFile.AllowEditing = gcScriptGrpCode.AllowEditing = gcProdCat.AllowEditing = DefaultBoolean.False;
                }
            }
            ExchSpanRow = null;
        }

        /// <summary>
        /// Re-applies the editing rule after any cell edit, so ticking a row locks its file, script
        /// and product columns at once.
        /// </summary>
        private void vwSEBIMTFPos_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == null) return;
            ExchSpanMarginSC ExchSpanRow = e.Row as ExchSpanMarginSC;
            if (ExchSpanRow == null) return;

            if (ExchSpanRow.Nselect == false)
            {
                gcMargineFile.AllowEditing = gcScriptGrpCode.AllowEditing = gcProdCat.AllowEditing = DefaultBoolean.True;
            }
            else
            {
                gcMargineFile.AllowEditing = gcScriptGrpCode.AllowEditing = gcProdCat.AllowEditing = DefaultBoolean.False;
            }
            ExchSpanRow = null;

        }

        /// <summary>
        /// Clears the grid first, so a failed or empty search leaves it blank, then requests rows
        /// for the date parsed in the same dd/MM/yyyy way as in Ok_Click.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            IsLoading = true;
            grConSEBIMTSPos.ItemsSource = null;
            DateTime actualDate = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getImportExchangeTransdateCompleted += new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
            mClient.getImportExchangeTransdateAsync(actualDate, "brGeneralDed1457", null);
        }

        /// <summary>
        /// With no rows loaded nothing changes and the flag is not inverted, so the next click
        /// after a search still selects all.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            List<ExchSpanMarginSC> SRC = new List<ExchSpanMarginSC>();

            if (grConSEBIMTSPos.ItemsSource != null)
            {
                SRC = (List<ExchSpanMarginSC>)grConSEBIMTSPos.ItemsSource;
                SRC.ForEach(x => x.Nselect = selAllExch);
                // The grid is given null and then the same list again so that it shows the Nselect
                // values just changed.
                grConSEBIMTSPos.ItemsSource = null;
                grConSEBIMTSPos.ItemsSource = SRC;
                selAllExch = !selAllExch;
            }
            SRC = null;
        }

        /// <summary>
        /// Works on the grid's selected row and returns at once when none is selected. Exceptions,
        /// such as a file that cannot be opened, are logged and shown instead of escaping the click
        /// handler.
        /// </summary>
        private void ctxtFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            try
            {
                ExchSpanMarginSC ExchFileRow = vwSEBIMTFPos.DataControl.SelectedItem as ExchSpanMarginSC;
                if (ExchFileRow == null) return;
                Microsoft.Win32.OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog();
                UploadControl UploadProgressBar = new UploadControl();
                dlg.Multiselect = false;

                if (dlg.ShowDialog() == true)
                {
                    // The server-side name keeps only the extension of the picked file; for
                    // exchange code "X1" and a file "pos.csv" the name is "X1ExchImp.csv".
                    ExchFileRow.NEWFILENAME = ExchFileRow.EXCHCODE + "ExchImp" + Path.GetExtension(dlg.FileName);
                    lcSpanInterestOnFile = UploadFile(new FileInfo(dlg.FileName), ExchFileRow.NEWFILENAME, UploadProgressBar, "btnPath1");
                    // Moves the current column on to TNEXTRAMARGIN after a file is picked.
                    vwSEBIMTFPos.DataControl.CurrentColumn = ((GridColumn)(grConSEBIMTSPos.Columns["TNEXTRAMARGIN"]));
                }
                else
                {
                    // On cancel, only the displayed file cell is cleared; NEWFILENAME keeps any
                    // earlier value, which Ok_Click checks.
                    MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                    grConSEBIMTSPos.SetCellValue(grConSEBIMTSPos.View.FocusedRowHandle, grConSEBIMTSPos.Columns["TCEXCHMARGINFILE"], string.Empty);
                    return;
                }

                dlg = null;
                UploadProgressBar = null;
                ExchFileRow = null;
            }
            catch (Exception ex)
            {
                // Errors are written to the log and shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion

        #region "Service Events"
        /// <summary>
        /// Detaches from the client that raised the event, unpacks the container list, and takes
        /// the rows from the first container's ListItem.
        /// </summary>
        private void mClient_getImportExchangeTransdateCompleted(object sender, getImportExchangeTransdateCompletedEventArgs e)
        {
            IsLoading = false;

            List<ListContainer> plstContainer = new List<ListContainer>();
            lstSett = new List<ExchSpanMarginSC>();
            List<ExchSpanMarginSC> lstExch = new List<ExchSpanMarginSC>();

            ((SystemSupportServiceClient)sender).getImportExchangeTransdateCompleted -= new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out plstContainer, true, string.Empty, string.Empty))
                {
                    // Reads container zero without checking the count, so an empty container list
                    // throws here.
                    lstExch = DeCompressor.Execute<List<ExchSpanMarginSC>>(plstContainer[0].ListItem, string.Empty);
                    if (lstExch != null && lstExch.Count > 0)
                    {
                        // For example, rows with operation N and group "SQ" or operation B and
                        // group "SQ" are kept, while operation N with group "AB" or any other
                        // operation is dropped.
                        lstSett = lstExch.Where(x => (x.OPERATION == "N" || x.OPERATION == "B") && x.GROUPCODE.Equals("SQ")).ToList();
                        if (lstSett != null)
                        {
                            foreach (var itm in lstSett)
                            {
                                // Each row starts with the first product and the first script
                                // code. A default is set only when its lookup list, filled
                                // asynchronously from the constructor, already holds an item.
                                if (lstProdDesc != null && lstProdDesc.Count > 0)
                                    itm.Nproductcode = lstProdDesc[0].Nproductcode;
                                // Defaults depend on which asynchronous lookup has finished; a
                                // list that is still empty leaves that field unchanged.
                                if (lstScript != null && lstScript.Count > 0)
                                    itm.CSCRIPCODE = lstScript[0].CSCRIPCODE;
                            }

                        }
                        // The grid is rebound only when rows came back; otherwise it stays empty
                        // from the search click.
                        grConSEBIMTSPos.ItemsSource = null;
                        grConSEBIMTSPos.ItemsSource = lstSett;
                    }
                }
            }

            plstContainer = null;
            lstExch = null;
        }

        /// <summary>
        /// Each completion updates every row whose exchange code, group code and VALLAN text all
        /// occur in the returned key. A service error or an empty grid leaves the rows untouched.
        /// </summary>
        private void mClient_SEBIMTFPosCompleted(object sender, SEBIMTFPosCompletedEventArgs e)
        {
            List<ExchSpanMarginSC> Source = new List<ExchSpanMarginSC>();
            Source = (List<ExchSpanMarginSC>)grConSEBIMTSPos.ItemsSource;

            IsLoading = false;
            // The key built in Ok_Click, for example "X1SQ5".
            string fileName = e.UserState.ToString();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && Source != null)
            {

                foreach (var item in Source)
                {
                    if (fileName.Contains(item.EXCHCODE) && fileName.Contains(item.GROUPCODE) && fileName.Contains(item.VALLAN.ToString()))
                    {
                        // Only the exact result string "99" marks Success; any other string marks
                        // Failed.
                        if (e.Result == "99")
                            item.ErrorFlag = "Success";
                        else
                            item.ErrorFlag = "Failed";
                    }


                }
                // The grid is given null and then the same list again so that the new ErrorFlag
                // values are shown.
                grConSEBIMTSPos.ItemsSource = null;
                grConSEBIMTSPos.ItemsSource = Source;

                Source = null;
                fileName = null;
            }
        }

        /// <summary>
        /// Replaces the list with an empty one first, so after any reply the date search finds a
        /// list instead of null. Products bind with Cproddesc as the text and Nproductcode as the
        /// value.
        /// </summary>
        private void mClient_getProdDescCompleted(object sender, getProdDescCompletedEventArgs e)
        {
            lstProdDesc = new List<ExchSpanMarginSC>();
            mClient.getProdDescCompleted -= new EventHandler<getProdDescCompletedEventArgs>(mClient_getProdDescCompleted);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<ExchSpanMarginSC>>(e.Result, out lstProdDesc, true, string.Empty, string.Empty))
                {

                    if (lstProdDesc != null && lstProdDesc.Count > 0)
                    {
                        cboProdCat.DisplayMember = "Cproddesc";
                        cboProdCat.ValueMember = "Nproductcode";
                        cboProdCat.ItemsSource = lstProdDesc;

                    }
                }
            }
        }

        /// <summary>
        /// Unpacks a container list and takes the rows of the first container, as the date search
        /// does; script codes bind with CSCRIPNAME as the text and CSCRIPCODE as the value.
        /// </summary>
        private void mClient_getScriptCodeCompleted(object sender, getScriptCodeCompletedEventArgs e)
        {
            mClient.getScriptCodeCompleted -= new EventHandler<getScriptCodeCompletedEventArgs>(mClient_getScriptCodeCompleted);
            lstScript = new List<ExchSpanMarginSC>();

            List<ListContainer> plstContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out plstContainer, true, string.Empty, string.Empty))
                {
                    lstScript = DeCompressor.Execute<List<ExchSpanMarginSC>>(plstContainer[0].ListItem, string.Empty);

                    if (lstScript != null && lstScript.Count > 0)
                    {
                        cboScriptCode.DisplayMember = "CSCRIPNAME";
                        cboScriptCode.ValueMember = "CSCRIPCODE";
                        cboScriptCode.ItemsSource = lstScript;
                    }
                }
            }
        }
        #endregion

        #region "Interface Implementation"

        public string GetTitle()
        {
            // Title text shown for this screen.
            return "Import of SEBI MTF Positions";
        }

        public Control DefaultFocusableControl
        {
            // Focus goes to the date picker first, since a search needs a date.
            get { return dtTransaction; }
        }

        #endregion

        public void Dispose()
        {
            // Lines up with the removal of the grid and file-button handlers below so the view no
            // longer calls into this screen.
            lcSpanInterestOnFile = null;
            vwSEBIMTFPos.ShowingEditor -= new ShowingEditorEventHandler(vwSEBIMTFPos_ShowingEditor);
            vwSEBIMTFPos.CellValueChanged -= new CellValueChangedEventHandler(vwSEBIMTFPos_CellValueChanged);
            grConSEBIMTSPos.CurrentItemChanged -= new CurrentItemChangedEventHandler(grConSEBIMTSPos_CurrentItemChanged);
            ctxtFileName.DefaultButtonClick -= new RoutedEventHandler(ctxtFileName_DefaultButtonClick);

            // Aborts the client held in mClient and removes all four completion handlers from it
            // before the reference is dropped.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getProdDescCompleted -= new EventHandler<getProdDescCompletedEventArgs>(mClient_getProdDescCompleted);
                mClient.getScriptCodeCompleted -= new EventHandler<getScriptCodeCompletedEventArgs>(mClient_getScriptCodeCompleted);
                mClient.getImportExchangeTransdateCompleted -= new EventHandler<getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
                mClient.SEBIMTFPosCompleted -= new EventHandler<SEBIMTFPosCompletedEventArgs>(mClient_SEBIMTFPosCompleted);
                mClient = null;
            }

            // The addon proxy is aborted and its role handler removed in the same way.
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            lstSett = null;
            lstSEBI = null;
            lstProdDesc = null;
            lstScript = null;

            MainLayout = null;
            _CurrActionControl = null;
            ActControl = null;
            layoutItem1 = null;
            dtTransaction = null;
            lytmargin = null;
            // Each ItemsSource is cleared before its control reference is set to null; in the
            // reverse order these lines would throw a NullReferenceException.
            grConSEBIMTSPos.ItemsSource = null;
            grConSEBIMTSPos = null;
            Select = null;
            Resources["gridHeaderTemplate"] = null;
            gcExch = null;
            gcBookType = null;
            gcSett = null;
            gcMargineFile = null;
            ctxtFileName = null;
            gcProdCat = null;
            // The product and script combo boxes give up their lookup lists before their
            // references are cleared.
            cboProdCat.ItemsSource = null;
            cboProdCat = null;
            gcScriptGrpCode = null;
            cboScriptCode.ItemsSource = null;
            cboScriptCode = null;
            gcRemark = null;
            vwSEBIMTFPos = null;


            // Clearing Content and DataContext last detaches the visual tree once every named
            // control has been released.
            Content = null;
            DataContext = null;
        }

        #endregion
    }
}
