/*
 * Runs a write-off-balances form. On construction it asks the addon service for its lookup data
 * and fills the series, exchange, branch, product, narration and firm pickers, and the output
 * directory. The account code comes either from the search window or from typing; typed codes are
 * checked against the account list when the field loses focus. OkButton_Click validates the dates,
 * series and company selection, then looks up the account again. That lookup's completion builds a
 * WriteOffExProcParam from the form and the nchk* flag fields, and calls ExProcWriteOffAsync. Its
 * completion either reports that the entries were posted or offers the generated zip for saving.
 * All of these steps share the single mWriteoff client field and depend on the initial load having
 * filled loDirPath and the pickers.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.IO;
using System.Data;
using DevExpress.XtraPrinting;
using DC = DevExpress.Xpf.Charts;
using DevExpress.Xpf.Docking;
using Microsoft.Win32;
using DevExpress.Xpf.Editors;
using AppControls;

namespace FenraTo.GeneralUtilities.AddonUtilitiesII
{
    public partial class writoffBalan50 : BaseControl, IBaseControl
    {
        /// <summary>
        /// lcFarm is the firm filter clause sent as iccompanyselected, and lcCompaystring is the
        /// buffer used to build it. Both are only rebuilt in OkButton_Click when the
        /// entire-companies option is off; otherwise they keep their last value.
        /// </summary>
        string lcFarm = string.Empty; string lcCompaystring = string.Empty;
        /// <summary>
        /// One search window is created per form and is shown and hidden again for each search
        /// rather than closed, so its event wiring survives between uses.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// _Narration is the narration list from the initial load and is used to resolve the
        /// selected narration code. loCcodeType holds the rows from the most recent account lookup,
        /// whichever of the three lookups produced them.
        /// </summary>
        List<Model.getNarrationmaster> _Narration; List<Model.getClientlisttable> loCcodeType;
         /// <summary>
         /// These flags are 1 for entire and 0 for restricted. They start at 1 and change only
         /// through the Checked and Unchecked handlers, and they are sent as insinglecompany,
         /// inentirebranch and inentireproduct.
         /// </summary>
         int nchkEntComp = 1; int nchkEntBran = 1; int nchkProduct = 1; 
        /// <summary>
        /// 0 means entries are posted and a confirmation is shown. 1 means the completion handler
        /// expects a zip in OutputDatFile and offers to save it.
        /// </summary>
        int nchkFilegen = 0;
        /// <summary>
        /// The file name is the hash of a new GUID string written as lowercase hex plus ".dat", for
        /// example "7f3a09c2.dat"; a negative hash prints as its two's-complement digits. It is
        /// chosen once per form instance, so every run from the same form reuses it.
        /// </summary>
        string lcInterestFile = Guid.NewGuid().ToString().GetHashCode().ToString("x") + ".dat";
        /// <summary>
        /// This stays null until the initial load completes, and the ClientOkButton branch
        /// dereferences it when building the request.
        /// </summary>
        Model.GetDirPath loDirPath = null;
        /// <summary>
        /// The financial year bounds are parsed day first, then month, with the en-GB culture. A
        /// value that does not match dd/MM/yyyy throws while the form is being constructed.
        /// OkButton_Click uses these bounds to reject journal voucher dates outside the year.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));




        #region ##### Costructor #####
        /// <summary>
        /// This is the shared service client. Several handlers replace it with a fresh client
        /// before each call, and Dispose aborts whichever instance is current.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mWriteoff = null;
        
        /// <summary>
        /// InitializeComponent must run first because every later step touches controls it creates.
        /// FillViewData only starts an asynchronous load, so the pickers are empty until
        /// mWriteoff_getWritoffBalCompleted runs.
        /// </summary>
        public writoffBalan50()
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            ButtonNavigation();
            ShortCutBind();
            FillViewData();
          
            // The window stays hidden until SearchInfo_Click calls ShowDialog. Closed and
            // SearchDone are wired once here, while RadioButtonChecked is attached per search.
            search.Hide();
            search.Closed += new EventHandler(search_Closed);
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
        }
        #endregion

        #region contorl events
        private void ButtonNavigation()
        {
            // The Ok callback always returns true after running OkButton_Click, whether or not
            // validation passed; failures are reported only through message boxes.
            btnBasic.OkFunc = () => { OkButton_Click(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            // This registers a single shortcut row describing Alt + O for the Ok action in the
            // shortcut info grid.
            List<tbllds> newEle = new List<tbllds>();
            newEle.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok Click", STr4 = "WRITEOFFBALANCES" });
            ShortcutKeyInfo.FillGrid(newEle);
        }
        private void FillViewData()
        {
            // A new client is created and subscribed before the call, so the completion handler is
            // attached before any reply can arrive.
            mWriteoff = ServiceFactory.CreateAddonServiceClient();
            mWriteoff.getWritoffBalCompleted += new EventHandler<AddonProxy.getWritoffBalCompletedEventArgs>(mWriteoff_getWritoffBalCompleted);

            mWriteoff.getWritoffBalAsync(null);
            IsLoading = true;
        }
        /// <summary>
        /// Receives the lookup bundle. The handler unsubscribes first so it runs once per request,
        /// and the lists are applied only when ErrorHandle and Execute both succeed.
        /// </summary>
        void mWriteoff_getWritoffBalCompleted(object sender, AddonProxy.getWritoffBalCompletedEventArgs e)
        {
            try
            {
                mWriteoff.getWritoffBalCompleted -= new EventHandler<AddonProxy.getWritoffBalCompletedEventArgs>(mWriteoff_getWritoffBalCompleted);
                IsLoading = false;
                List<Model.ListContainer> taskList = null;
                // taskList is positional: 0 series, 1 exchange, 2 branch, 3 product, 4 narration,
                // 5 directory path, 6 firms. A bundle with fewer than seven entries throws into
                // the catch below, which leaves the pickers empty.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out taskList))
                {
                    dtxtEnddate.Focus();
                    _Narration = DeCompressor.Execute<List<Model.getNarrationmaster>>(taskList[4].ListItem);
                    loDirPath = DeCompressor.Execute<Model.GetDirPath>(taskList[5].ListItem);

                    ccboSeries.ItemsSource = DeCompressor.Execute<List<Model.getSeriesmaster>>(taskList[0].ListItem);
                    ccboSeries.ValueMember = "SERIESCODE";
                    ccboSeries.DisplayMember = "SERIESCODE";
                    // Index 0 is preselected in each picker because the ClientOkButton branch
                    // casts SelectedItem of the series, branch, exchange and product pickers
                    // without a null check.
                    ccboSeries.SelectedIndex = 0;

                    ccboExchange.ItemsSource = DeCompressor.Execute<List<Model.getExchangemaster>>(taskList[1].ListItem);
                    ccboExchange.SelectedIndex = 0;

                    leBranch.ItemsSource = DeCompressor.Execute<List<Model.GetBranchMaster>>(taskList[2].ListItem);
                    leBranch.ValueMember = "BRANCHCODE";
                    leBranch.DisplayMember = "BRANCHCODE";
                    leBranch.SelectedIndex = 0;

                    ccboProductcategory.ItemsSource = DeCompressor.Execute<List<Model.GetProductMaster>>(taskList[3].ListItem);
                    ccboProductcategory.SelectedIndex = 0;

                    ccboNarrationcode.ItemsSource = _Narration;
                    ccboNarrationcode.ValueMember = "CODE";
                    ccboNarrationcode.DisplayMember = "CODE";
                    // Selecting index 0 can raise ccboNarrationcode_SelectedIndexChanged, which
                    // reads _Narration, so _Narration is assigned above before this point.
                    ccboNarrationcode.SelectedIndex = 0;

                    // The firm list is not preselected; it matters only when the entire-companies
                    // option is cleared.
                    cLstUdsselection.ItemsSource = DeCompressor.Execute<List<Model.GetFirmMaster>>(taskList[6].ListItem);
                    cLstUdsselection.ValueMember = "CUSERFIRMCODE";
                    cLstUdsselection.DisplayMember = "CUSERFIRMCODE";

                    // Both date editors start at today as dd-MMM-yyyy text, so the default journal
                    // voucher date equals the end date and passes the date-order check in
                    // OkButton_Click.
                    dtxtJvdate.EditValue = DateTime.Now.ToString("dd-MMM-yyyy");
                    dtxtEnddate.EditValue = DateTime.Now.ToString("dd-MMM-yyyy");

                }
            }
            catch (Exception ex)
            {
                // Load failures only clear the busy state and write to the error log; the user
                // sees no message from here.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the write-off run. It unsubscribes first and clears the busy state. nchkFilegen
        /// is read at completion time, not at request time, to decide which outcome to show.
        /// </summary>
        void mProc_ExProcWriteOffCompleted(object sender, AddonProxy.ExProcWriteOffCompletedEventArgs e)
        {
            try
            {
                mWriteoff.ExProcWriteOffCompleted -= new EventHandler<AddonProxy.ExProcWriteOffCompletedEventArgs>(mProc_ExProcWriteOffCompleted);
                IsLoading = false;


                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // The Ok button was disabled in OkButton_Click and is re-enabled on every path
                    // out of this handler.
                    btnBasic.IsEnabled = true;

                    if (nchkFilegen == 0)
                    {
                        MessageHelper.Show("Write Off Entries Passed", "Write Off", dtxtEnddate);
                        return;
                    }
                    else if (nchkFilegen == 1)
                    {
                        // A null ZipName means the server produced no file, which is reported as
                        // no data found.
                        if (e.OutputDatFile.ZipName != null)
                        {
                            ErrorWindow.Result mResult = MessageHelper.Show("Would you like to download the file ?", "Download File", MsgBoxBtnType.YesNo);
                            if (mResult == ErrorWindow.Result.Yes)
                            {
                                try
                                {
                                    // The suggested name uses today's date, for example
                                    // WriteOff-15-03-yyyy style as "WriteOff-" plus dd-MM-yyyy
                                    // plus ".zip". FilterIndex 1 selects the zip filter.
                                    SaveFileDialog saveDlg = new SaveFileDialog();
                                    saveDlg.DefaultExt = "*.zip";
                                    saveDlg.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                                    saveDlg.FileName = "WriteOff-" + DateTime.Now.ToString("dd-MM-yyyy") + ".zip";
                                    saveDlg.FilterIndex = 1;
                                    if (saveDlg.ShowDialog() == true)
                                    {
                                        // The returned ZipStream content is written to the stream
                                        // of the chosen file, then closed.
                                        BinaryWriter writer = new BinaryWriter(saveDlg.OpenFile());
                                        writer.Write(e.OutputDatFile.ZipStream);
                                        writer.Close();
                                        // OkOpen lets the user open the saved archive at once
                                        // through DeCompressor.UnZipFileOpen.
                                        ErrorWindow.Result result = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                                        if (result == ErrorWindow.Result.Open)
                                            DeCompressor.UnZipFileOpen(saveDlg.FileName);

                                        //your Logic (i.e UI operation) should be executed in the context of the main UI thread
                                        this.Dispatcher.BeginInvoke(new Action(delegate ()
                                        {
                                            // Focus is queued through the Dispatcher so it runs on
                                            // the UI thread after the message boxes have closed.
                                            dtxtEnddate.Focus();
                                        }));
                                    }
                                }
                                catch (Exception ex)
                                {
                                    // Save and open errors are shown to the user instead of being
                                    // logged, and the form stays usable.
                                    MessageHelper.Show(ex.Message, "Error");

                                }
                            }
                        }
                        else
                        {
                            btnBasic.IsEnabled = true;
                            MessageHelper.Show("No Data Found", "Export Data", dtxtEnddate);
                            return;
                        }
                    }



                }
                else
                {
                    // When ErrorHandle rejects the result, only the button is re-enabled here.
                    btnBasic.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                btnBasic.IsEnabled = true;
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Holds the account name resolved by the last lost-focus or Ok lookup, and is copied into
        /// ctxtAccountname.
        /// </summary>
        public string ClientName { get; set; }
        /// <summary>
        /// This is the shared completion for three account lookups, told apart by UserState:
        /// "ClientSearch" fills the search grid, "ClientLostFcs" validates a typed code, and
        /// "ClientOkButton" confirms the account and starts the write-off. Whichever lookup
        /// completes replaces loCcodeType.
        /// </summary>
        void mClient_getClientlisttableCompleted(object sender, AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                ((AddonProxy.AddonServiceClient)sender).getClientlisttableCompleted -= new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                // The grid's loading panel is cleared on every reply, including lost-focus and Ok
                // replies, where it was never turned on.
                search.GridControl.ShowLoadingPanel = false;
                List<Model.ListContainer> taskList = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out taskList))
                {
                    // The account rows are the first entry of the container. An empty or null
                    // result falls to the else branch below and is reported as an unknown code.
                    loCcodeType = DeCompressor.Execute<List<Model.getClientlisttable>>(taskList[0].ListItem);
                    if (loCcodeType != null && loCcodeType.Count > 0)
                    {
                        if (e.UserState.ToString() == "ClientSearch")
                        {
                            if (loCcodeType.Count > 0 && loCcodeType != null)
                            {
                                search.ItemsSource = loCcodeType.ToList();
                            }
                            else
                            {
                                search.ItemsSource = null;
                                MessageHelper.Show("No data found", "Data");
                            }

                        }
                        if (e.UserState.ToString() == "ClientLostFcs")
                        {
                            // The checks use only the first returned row and run in order: empty
                            // OOWNCODE, a type containing "Bank Account", a type containing
                            // "Cash", a type starting with "In", and a code starting with "In" or
                            // "Br". The first match clears both fields and stops. For example, a
                            // type of "Cash Book" triggers the cash message.
                            if (!string.IsNullOrEmpty(ctxtAccountcode.Text))
                            {
                                if (loCcodeType.FirstOrDefault().OOWNCODE == string.Empty)
                                {
                                    ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                    MessageHelper.Show("Account code does not exist in the Master File", "Account Code Problem", ctxtAccountcode);
                                    return;
                                }
                                else if (loCcodeType.FirstOrDefault().FIBSTYPE.Contains("Bank Account"))
                                {
                                    ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                    MessageHelper.Show("Account Type cannot be Bank.", "Account Code Problem", ctxtAccountcode);
                                    return;
                                }
                                else if (loCcodeType.FirstOrDefault().FIBSTYPE.Contains("Cash"))
                                {
                                    ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                    MessageHelper.Show("Account Type cannot be Cash.", "Account Code Problem", ctxtAccountcode);
                                    return;
                                }
                                else if (loCcodeType.FirstOrDefault().FIBSTYPE.StartsWith("In"))
                                {
                                    ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                    MessageHelper.Show("Account Code is not Liability.", "Account Code Problem", ctxtAccountcode);
                                    return;
                                }
                                else if (loCcodeType.FirstOrDefault().CODE.StartsWith("In"))
                                {
                                    ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                    MessageHelper.Show("Account Code is not Liability.", "Account Code Problem", ctxtAccountcode);
                                    return;
                                }
                                else if (loCcodeType.FirstOrDefault().CODE.StartsWith("Br"))
                                {
                                    ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                    MessageHelper.Show("Account Code is not Liability.", "Account Code Problem", ctxtAccountcode);
                                    return;
                                }
                                else
                                {
                                    // The name is taken from the row whose trimmed code equals the
                                    // trimmed text, so surrounding spaces typed by the user still
                                    // match.
                                    ClientName = loCcodeType.Where(x => x.OOWNCODE.Trim() == ctxtAccountcode.Text.Trim()).Select(x => x.FIBSACCT).FirstOrDefault();
                                    ctxtAccountname.Text = ClientName;

                                    //your Logic (i.e UI operation) should be executed in the context of the main UI thread
                                    this.Dispatcher.BeginInvoke(new Action(delegate ()
                                    {
                                        // Focus moves to the amount field through the Dispatcher,
                                        // so it happens after the lost-focus processing has
                                        // finished.
                                        ntxtWriteoffamount.Focus();
                                    }));
                                }
                            }
                        }
                        if (e.UserState.ToString() == "ClientOkButton")
                        {
                            // The account is resolved again at Ok time. If no row matches, the
                            // button is re-enabled and the run is not started.
                            ClientName = loCcodeType.Where(x => x.OOWNCODE.Trim() == ctxtAccountcode.Text.Trim()).Select(x => x.FIBSACCT).FirstOrDefault();
                            ctxtAccountname.Text = ClientName;

                            if (string.IsNullOrEmpty(ClientName))
                            {

                                btnBasic.IsEnabled = true;
                                ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
                                MessageHelper.Show("Account code does not exist in the Master File", "Account Code Problem", ctxtAccountcode);
                                return;
                            }


                            // A fresh client is created for the run and only the ExProc completion
                            // is attached to it, so this reply is handled by
                            // mProc_ExProcWriteOffCompleted.
                            mWriteoff = ServiceFactory.CreateAddonServiceClient();
                            mWriteoff.ExProcWriteOffCompleted += new EventHandler<AddonProxy.ExProcWriteOffCompletedEventArgs>(mProc_ExProcWriteOffCompleted);

                            Model.WriteOffExProcParam loParam = new Model.WriteOffExProcParam();

                            loParam.icfirmnumber = CurrentCompany.Firmnumber.ToString();
                            loParam.icfinancialyear = CurrentCompany.FinancialYear;
                            // Dates are sent as dd-MMM-yyyy text, not as DateTime values.
                            loParam.idjvdate = dtxtJvdate.DateTime.ToString("dd-MMM-yyyy");
                            loParam.idendledgerdate = dtxtEnddate.DateTime.ToString("dd-MMM-yyyy");
                            // The amount is sent as a double, while OkButton_Click checked it as a
                            // decimal greater than zero.
                            loParam.inwriteoffamount = Convert.ToDouble(ntxtWriteoffamount.Text);
                            loParam.icseriescode = ((Model.getSeriesmaster)ccboSeries.SelectedItem).SERIESCODE;
                            loParam.icaccountcode = ctxtAccountcode.Text;
                            loParam.inentirebranch = Convert.ToInt32(nchkEntBran);
                            loParam.icbranchcode = ((Model.GetBranchMaster)leBranch.SelectedItem).BRANCHCODE;
                            loParam.icexchangecode = ((Model.getExchangemaster)ccboExchange.SelectedItem).CODE;
                            loParam.insinglecompany = Convert.ToInt32(nchkEntComp);
                            // lcFarm carries whatever OkButton_Click last built. It is only
                            // rebuilt when entire-companies is off, and the server receives
                            // insinglecompany alongside it.
                            loParam.iccompanyselected = lcFarm;
                            loParam.inentireproduct = Convert.ToInt32(nchkProduct);
                            loParam.inproductcode = ((Model.GetProductMaster)ccboProductcategory.SelectedItem).NPRODUCTCODE;

                            // The directory from the initial load and the per-instance file name
                            // tell the server where to write its output.
                            loParam.icfiledirectory = loDirPath.DirPath.ToString();
                            loParam.icwriteofffile = lcInterestFile;

                            loParam.icnarrationline1 = ctxtNarration1.Text;
                            loParam.icnarrationline2 = ctxtNarration2.Text;
                            loParam.icnarrationline3 = ctxtNarration3.Text;
                            loParam.icnarrationline4 = ctxtNarration4.Text;
                            loParam.infilegeneration = Convert.ToInt32(nchkFilegen);
                            // The directory, file-generation flag and file name are passed again
                            // as separate arguments next to the parameter object. The busy state
                            // is set after the call is queued.
                            mWriteoff.ExProcWriteOffAsync(loParam, loDirPath.DirPath.ToString(), nchkFilegen, lcInterestFile);

                            IsLoading = true;
                            
                        }
                    }
                    else
                    {
                        // No rows means the code is unknown for any of the three lookups. The name
                        // is cleared but the code is kept.
                        ctxtAccountname.Text = string.Empty;
                        MessageHelper.Show("Account code does not exist in the Master File", "Account Code Problem", ctxtAccountcode);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion




        #region ReufeTo

        /// <summary>
        /// Checks the code against the cached lookup rows before another server round trip. The
        /// match is exact, with no trimming. No matching row returns true, leaving the server
        /// lookup to decide. Unlike the lost-focus checks, Bank and Cash are compared by equality
        /// here, so "Bank Account" would pass this method. More than one matching row makes
        /// SingleOrDefault throw.
        /// </summary>
        public bool AcCodeFuncti()
        {
            var ccodetype = loCcodeType.Where(x => x.OOWNCODE == ctxtAccountcode.Text).SingleOrDefault();
            if (ccodetype != null)
            {
                if (ccodetype.FIBSTYPE == "Bank")
                {
                    MessageHelper.Show("Account Type cannot be Bank.", "Account Code Problem", ctxtAccountcode);
                    return false;
                }
                else if (ccodetype.FIBSTYPE == "Cash")
                {
                    MessageHelper.Show("Account Type cannot be Cash.", "Account Code Problem", ctxtAccountcode);
                    return false;
                }
                else if (ccodetype.CODE.StartsWith("In"))
                {
                    MessageHelper.Show("Account Type selected cannot be Client.", "Account Code Problem", ctxtAccountcode);
                    return false;
                }
                else
                {
                    return true;
                }

            }
            else
                return true;
        }
        /// <summary>
        /// The Checked and Unchecked handlers below only set the numeric flags read when the
        /// request is built; the EditValueChanged handlers separately enable or disable the
        /// matching picker.
        /// </summary>
        private void nchkEntirecompanies_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntComp = 1;
        }
        private void nchkEntirecompanies_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntComp = 0;
        }
        /// <summary>
        /// EditValueChanged is attached when the check box loads, not in the constructor.
        /// </summary>
        private void chkentireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            var checkedit = (CheckEdit)sender; checkedit.EditValueChanged += chkentirebranch_EditValueChanged;
        }

        /// <summary>
        /// Checking entire branch disables the branch picker, and unchecking it enables the picker
        /// so a single branch can be chosen.
        /// </summary>
        private void chkentirebranch_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!((bool)e.NewValue))
            {
                leBranch.IsEnabled = true;
            }
            else
            {
                leBranch.IsEnabled = false;
            }
        }

        private void nchkProductselection_Loaded(object sender, RoutedEventArgs e)
        {
            var checkedit = (CheckEdit)sender; checkedit.EditValueChanged += chkproduct_EditValueChanged;
        }

        /// <summary>
        /// The same pattern applies to the product picker, which is usable only when entire-product
        /// is off.
        /// </summary>
        private void chkproduct_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!((bool)e.NewValue))
            {
                ccboProductcategory.IsEnabled = true;
            }
            else
            {
                ccboProductcategory.IsEnabled = false;
            }
        }


        private void nchkEntirecompanies_Loaded(object sender, RoutedEventArgs e)
        {
            var checkedit = (CheckEdit)sender; checkedit.EditValueChanged += chk_EditValueChanged;
        }

        /// <summary>
        /// The firm list is usable only when entire-companies is off, which is when OkButton_Click
        /// reads its selection.
        /// </summary>
        private void chk_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!((bool)e.NewValue))
            {
                cLstUdsselection.IsEnabled = true;
            }
            else
            {

                cLstUdsselection.IsEnabled = false;
            }
        }


        private void chkentireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntBran = 1;
        }

        private void chkentireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntBran = 0;
        }

        private void nchkProductselection_Checked(object sender, RoutedEventArgs e)
        {
            nchkProduct = 1;
        }

        private void nchkProductselection_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkProduct = 0;
        }

        private void nchkFilegeneration_Checked(object sender, RoutedEventArgs e)
        {
            nchkFilegen = 1;
        }

        private void nchkFilegeneration_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkFilegen = 0;
        }

        /// <summary>
        /// Clears both account fields so a stale name cannot survive a new search. It attaches the
        /// radio-button handler for this search, rebuilds the grid columns, then opens the window
        /// modally.
        /// </summary>
        private void SearchInfo_Click(object sender, RoutedEventArgs e)
        {
            ctxtAccountcode.Text = ctxtAccountname.Text = string.Empty;
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            GridColumnGenerator();
            search.ShowDialog();
        }
        /// <summary>
        /// SearchDone is removed and then added again, which leaves exactly one subscription when
        /// there was one or none. The per-search radio handler is dropped, and focus returns to the
        /// code field.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.ItemsSource = string.Empty;
            ctxtAccountcode.Focus();
        }
        /// <summary>
        /// On completion, the selected row's code and name are copied into the form. The window is
        /// hidden rather than closed so it can be reused, and the radio handler is detached.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                var srchTbl = search.TableView.DataControl.SelectedItem as Model.getClientlisttable;
                if (srchTbl != null)
                {
                    ctxtAccountcode.Text = srchTbl.OOWNCODE;
                    ctxtAccountname.Text = srchTbl.FIBSACCT;
                    ctxtAccountcode.Focus();
                }
                search.DataContext = null;
                completedWork = false;
                search.Hide();
                search.RadioButtonChecked -= search_RadioButtonChecked;
            }
        }

        /// <summary>
        /// The radio button's caption chooses the filter. "All" and "Refresh" use only the base
        /// clause, which excludes Bank types, codes starting "In" and Cash, and keeps group CL.
        /// "0-9" keeps names whose first character falls outside codes 65 to 90, meaning outside
        /// uppercase A to Z. Any other caption, such as "M", adds "fibsacct like 'M%'", with single
        /// quotes doubled. "Confirm" sends nothing.
        /// </summary>
        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                search.ItemsSource = null;
                search.DataContext = null;

                mWriteoff = ServiceFactory.CreateAddonServiceClient();
                int selectedProcess = 6;
                int execIndex = 0;
                string column = string.Empty;
                string valueItem = string.Empty;
                string whereConditionV4 = string.Empty;
                string strColumnString = string.Empty;

                string finder = ((ContentControl)sender).Content.ToString();
                if (finder.ToString() != "Refresh" && finder.ToString() != "Confirm")
                {



                    if (finder == "All") whereConditionV4 = "and (Substr(Ldfibs.Fibstype,1,4)!='Bank' and Substr(Ldfibs.Code,1,2)!='In' and Ldfibs.Fibstype!='Cash' and Ldfibs.groupcode='CL')";
                    else if ((finder == "0-9")) whereConditionV4 = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) and (Substr(Ldfibs.Fibstype,1,4)!='Bank' and Substr(Ldfibs.Code,1,2)!='In' and Ldfibs.Fibstype!='Cash' and Ldfibs.groupcode='CL')";
                    else whereConditionV4 = " And fibsacct like '" + finder.Replace("'", "''") + "%' and (Substr(Ldfibs.Fibstype,1,4)!='Bank' and Substr(Ldfibs.Code,1,2)!='In' and Ldfibs.Fibstype!='Cash' and Ldfibs.groupcode='CL')  ";
                    // Each request subscribes a fresh client with the UserState "ClientSearch", so
                    // the shared completion fills the grid. The loading panel is switched off
                    // there.
                    mWriteoff.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mWriteoff.getClientlisttableAsync(selectedProcess, execIndex, strColumnString, valueItem, whereConditionV4,  column, CurrentCompany.BackEnd, "ClientSearch");
                    search.GridControl.ShowLoadingPanel = true;
                }

                if (finder.ToString() == "Refresh")
                {
                    whereConditionV4 = "and (Substr(Ldfibs.Fibstype,1,4)!='Bank' and Substr(Ldfibs.Code,1,2)!='In' and Ldfibs.Fibstype!='Cash' and Ldfibs.groupcode='CL')";                      
                    mWriteoff.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mWriteoff.getClientlisttableAsync(selectedProcess, execIndex, strColumnString, valueItem, whereConditionV4,  column, CurrentCompany.BackEnd, "ClientSearch");
                    search.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// The six strings are parallel pipe-separated lists in which position n describes column
        /// n. For example, position 2 gives caption Account Name, field FIBSACCT, visible, width
        /// 280, type C and no summary. The field names must match properties of getClientlisttable
        /// for the grid to show values.
        /// </summary>
        public void GridColumnGenerator()
        {
            search.Columns.Clear();
            SearchBox source = new SearchBox();
            search.GridControl.FilterString = string.Empty;
            string Sear_rchQry = string.Empty;
            string value = string.Empty;
            string column = string.Empty;
            string columnString = string.Empty;
            string columType = string.Empty;
            string W_columnString = string.Empty;
            search.Title = "Account Search";
            string columnCaption = "Account Code|Account Name|Branch Code|Account Type";
            string columnNames = "OOWNCODE|FIBSACCT|BRCODE|FIBSTYPE";
            string columnVisivility = "Y|Y|Y|Y";
            string columnWidth = "120|280|100|200";
            string columnType = "C|C|C|C";
            string columnSummary = "N|N|N|N";

            source.Generate(columnCaption, columnNames, columnVisivility, columnWidth, columnType, columnSummary, search.GridControl, "");
        }

        /// <summary>
        /// An index of -1, when the selection is cleared, leaves the previous DataContext in place.
        /// Otherwise the matching narration record becomes the form's DataContext, so bindings on
        /// the form resolve against it.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboNarrationcode.SelectedIndex != -1)
            {
                var ccbonarratonselecteditem = (Model.getNarrationmaster)ccboNarrationcode.SelectedItem;
                var loNarration = new Model.getNarrationmaster();
                loNarration = _Narration.Where(x => x.CODE == ccbonarratonselecteditem.CODE).FirstOrDefault();

                this.DataContext = loNarration;
            }
        }

        /// <summary>
        /// A typed code is looked up as soon as the field loses focus, using the "ClientLostFcs"
        /// state so the shared completion validates it. An empty field sends nothing. Quotes in the
        /// code are doubled before it is placed in the condition.
        /// </summary>
        private void ctxtAccountcode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (!string.IsNullOrEmpty(ctxtAccountcode.Text))
                {
                    int selectedProcess = 9;
                    int execIndex = 0;
                    string column = string.Empty;
                    string valueItem = string.Empty;
                    string whereConditionV4 = " And Ldfibs.oowncode='" + ctxtAccountcode.Text.Replace("'", "''") + "' ";
                    string strColumnString = string.Empty;
                    string domainItem = "Oracle";
                    mWriteoff = ServiceFactory.CreateAddonServiceClient();
                    mWriteoff.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mWriteoff.getClientlisttableAsync(selectedProcess, execIndex, strColumnString, valueItem, whereConditionV4,  column, domainItem, "ClientLostFcs");
                    IsLoading = true;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }



        #endregion


    

        /// <summary>
        /// Validation stops at the first failure, in this order: the journal voucher date must lie
        /// within the financial year; it must not be earlier than the end date; an account code is
        /// required; and the amount must be greater than zero. The series and company checks
        /// follow. Only after all of them pass does the server lookup start.
        /// </summary>
        private void OkButton_Click()
        {
            if (dtxtJvdate.DateTime > ldEndsysdate || dtxtJvdate.DateTime < ldStartsysdate)
            {
                MessageHelper.Show("Journal Voucher date should be between Start and End Date", "Journal Voucher Date", dtxtJvdate);
            }
            else if (dtxtJvdate.DateTime < dtxtEnddate.DateTime)
            {
                MessageHelper.Show("Journal Voucher Date should be greater than or Equal to End Date", "Journal Voucher Date", dtxtJvdate);
            }
            else if (ctxtAccountcode.Text == "" || string.IsNullOrEmpty(ctxtAccountcode.Text))
            {
                MessageHelper.Show("Account code cannot be left Empty", "Account Code Problem", ctxtAccountcode);
            }
            else if (string.IsNullOrEmpty(ntxtWriteoffamount.Text) || Convert.ToDecimal(ntxtWriteoffamount.Text) <= 0)
            {
                ntxtWriteoffamount.Text = string.Empty;
                MessageHelper.Show("Write Off Amount has to be greater than Zero", "Write Off Amount Problem", ntxtWriteoffamount);
            }
            else
            {

                // A Monthly series needs its SERIESMONTH to equal the journal voucher month as two
                // digits, for example "03" for March. A Daily series needs SERIESDATE to equal the
                // journal voucher DateTime exactly.
                var tagSeries = (Model.getSeriesmaster)ccboSeries.SelectedItem;
                if (tagSeries.SERIESTYPE == "Monthly")
                {
                    if (tagSeries.SERIESMONTH != dtxtJvdate.DateTime.ToString("MM"))
                    {
                        MessageHelper.Show("Series not available for the month selected", "Series Selection Problem", ccboSeries);
                        return;
                    }
                }
                if (tagSeries.SERIESTYPE == "Daily")
                {
                    if (tagSeries.SERIESDATE != dtxtJvdate.DateTime)
                    {
                        MessageHelper.Show("Series not available for the Series date selected", "Series Selection Problem", ccboSeries);
                        return;
                    }
                }

                // With firms A and B selected, this builds "and (Ledger.Firmnumber='A'or
                // Ledger.Firmnumber='B') ". lcFarm is then the same text without the trailing
                // space.
                if (nchkEntComp == 0)
                {

                    for (int i = 0; i <= cLstUdsselection.SelectedItems.Count - 1; i++)
                    {
                        var tagFarm = (Model.GetFirmMaster)cLstUdsselection.SelectedItems[i];
                        if (i == 0)
                        {
                            lcCompaystring = "and (Ledger.Firmnumber='" + tagFarm.CUSERFIRMCODE.Trim().Replace("'", "''") + "'";
                        }
                        else
                        {
                            lcCompaystring = lcCompaystring + "or Ledger.Firmnumber='" + tagFarm.CUSERFIRMCODE.Trim().Replace("'", "''") + "'";
                        }
                    }
                    if (lcCompaystring.Length > 0)
                    {
                        lcCompaystring = lcCompaystring + ") ";
                        lcFarm = lcCompaystring.Substring(0, lcCompaystring.Length - 1);
                    }

                    // The empty-selection check runs after the loop, so with no firms selected the
                    // earlier lcCompaystring and lcFarm values are left as they were.
                    if (cLstUdsselection.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Either Select all Companies or Select at Least 1 Company", "Company Problem", cLstUdsselection);
                        return;
                    }
                }

                // The server lookup runs only when both code and name are filled and AcCodeFuncti
                // passes. If the name was never resolved, nothing happens and no message is shown.
                // The button stays disabled until one of the completion handlers re-enables it.
                if (!string.IsNullOrWhiteSpace(ctxtAccountcode.Text) && !string.IsNullOrWhiteSpace(ctxtAccountname.Text) && AcCodeFuncti())
                {
                    int selectedProcess = 9;
                    int execIndex = 0;
                    string column = "";
                    string valueItem = "";
                    string whereConditionV4 = " and oowncode='" + ctxtAccountcode.Text.Replace("'", "''") + "' ";
                    string strColumnString = "";
                    string domainItem = "Oracle";
                    mWriteoff = ServiceFactory.CreateAddonServiceClient();
                    mWriteoff.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mWriteoff.getClientlisttableAsync(selectedProcess, execIndex, strColumnString, valueItem, whereConditionV4,  column, domainItem, "ClientOkButton");
                    btnBasic.IsEnabled = false;
                    IsLoading = true;                  
                }
            }
        }


        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cmb = new ComboBoxEdit();
                if (cmb.IsPopupOpen)
                {
                    cmb.ClosePopup();
                }
                else
                {
                    cmb.ShowPopup();
                }

            }
        }
        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                DevExpress.Xpf.Grid.LookUp.LookUpEdit lue = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
                if (lue.IsPopupOpen)
                {
                    lue.ClosePopup();
                }
                else
                {
                    lue.ShowPopup();
                }

                MyLookUp loo = new MyLookUp();
                if (loo.IsPopupOpen)
                {
                    loo.ClosePopup();
                }
                else
                {
                    loo.ShowPopup();
                }

            }
        }


        #region ##### Methods #####
        /// <summary>
        /// Returns the caption the host shows for this form.
        /// </summary>
        public string GetTitle()
        {
            return "Write Off Balances";
        }


        #endregion



        /// <summary>
        /// The end date editor is the control focused by default, matching the focus set after the
        /// initial load.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtxtEnddate; }
        }


        #region ##### Disposing object #####
        /// <summary>
        /// Aborts the current client, detaches all three service completions, then releases the
        /// lists, the search window and the control references. Any event that reaches this form
        /// afterwards would find these fields null.
        /// </summary>
        public void Dispose()
        {
            if (mWriteoff != null)
            {
                // Abort comes before the handlers are removed, so an in-flight reply is cancelled
                // rather than delivered to a half-cleared form.
                mWriteoff.Abort();
                mWriteoff.getClientlisttableCompleted -= new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                mWriteoff.ExProcWriteOffCompleted -= new EventHandler<AddonProxy.ExProcWriteOffCompletedEventArgs>(mProc_ExProcWriteOffCompleted);
                mWriteoff.getWritoffBalCompleted -= new EventHandler<AddonProxy.getWritoffBalCompletedEventArgs>(mWriteoff_getWritoffBalCompleted);
                mWriteoff = null;
            }

            ccboNarrationcode.SelectedIndexChanged -= new RoutedEventHandler(ccboNarrationcode_SelectedIndexChanged);
            ccboNarrationcode.ItemsSource = null; ccboNarrationcode = null;

            ctxtAccountcode.LostFocus -= new RoutedEventHandler(ctxtAccountcode_LostFocus);
            ctxtAccountcode = null;

            ccboExchange.ItemsSource = null; ccboExchange = null;
            ccboProductcategory.ItemsSource = null; ccboProductcategory = null;
            ccboSeries.ItemsSource = null; ccboSeries = null;
            loDirPath = null;

            btnBasic = null;
            chkentireBranch.Checked -= new RoutedEventHandler(chkentireBranch_Checked);

            _Narration = null;
            lcFarm = null;
            lcCompaystring = null;
            search.Closed -= new EventHandler(search_Closed);
            search.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            search.RadioButtonChecked -= search_RadioButtonChecked;

            search = null;

            loCcodeType = null;
            lcInterestFile = null;
            loDirPath = null;
            chkentireBranch = null;
            cLstUdsselection = null;
            ctxtAccountname = null;
            ctxtNarration1 = null;
            ctxtNarration2 = null;
            ctxtNarration3 = null;
            ctxtNarration4 = null;
            dtxtEnddate = null;
            dtxtJvdate = null;
            layoutGroup1 = null;
            layoutGroup5 = null;
            layoutItem1 = null;
            layoutItem10 = null;
            layoutItem11 = null;
            layoutItem12 = null;
            layoutItem13 = null;
            layoutItem14 = null;
            layoutItem15 = null;
            layoutItem2 = null;
            layoutItem3 = null;
            layoutItem4 = null;
            layoutItem5 = null;
            layoutItem6 = null;
            layoutItem8 = null;
            layoutItem9 = null;
            lcCompaystring = null;
            lcFarm = null;
            lcInterestFile = null;
            leBranch = null;
            nchkEntBran = 0;
            nchkEntComp = 0;
            nchkFilegen = 0;
            nchkFilegeneration = null;
            nchkProduct = 0;
            nchkProductselection = null;
            ntxtWriteoffamount = null;
        }
        #endregion
    }
}
