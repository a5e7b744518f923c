/*
 * Provides a checker-maker screen for exchange parameters, with two variants chosen by the Option
 * string. Picking a criterion (All, Verified, Un-Verified) calls FillExchange. Its completion
 * fills the exchange combo and, except on first load, calls FillData. FillData's completion stores
 * the full parameter rows in ExchPrmtrList and shows a filtered copy in grdCkrMkr. Saving passes
 * through SaveClick's confirmations to SaveData, which sends ExchPrmtrList back; a successful
 * reply reloads the exchange list with the "Save" state. Every service request replaces the shared
 * mClient and sets IsLoading, and its handler clears IsLoading and detaches itself, while a role
 * lookup started at construction enables or disables the View button.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Data;
using System.ServiceModel;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using System.Security.Cryptography;
using System.Reflection;
using DevExpress.Xpf.Printing;
using AppControls;
using Model;
using DevExpress.Xpf.NavBar;

namespace FenraTo
{
    public partial class ExchangeParameterCkrMkr : BaseControl, IBaseControl
    {
        /// <summary>
        /// Web service client whose endpoint is pointed at app.Current_Url in the constructor;
        /// Dispose drops the reference without aborting it.
        /// </summary>
        private FenraTo.ServiceReference1.Service1Client loWebSrv = new FenraTo.ServiceReference1.Service1Client();
        /// <summary>
        /// Role service client, created lazily by CheckRole and aborted in Dispose.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        App app = (App)App.Current;
        /// <summary>
        /// False until FloatingWindow_Loaded finishes; while false, a criterion change loads
        /// exchanges with the "ExchParaBegin" state, which skips FillData.
        /// </summary>
        bool PageLoaded = false;
        double Current_PageWidth;
        double Current_PageHeight;
        /// <summary>
        /// The three fixed criteria bound to cboExchCrtr; the selected item's Str1 is sent as the
        /// criterion text to FillExchange.
        /// </summary>
        List<tblld> ExchCrtr = new List<tblld>();
        public MenuPage loMainPage;
        /// <summary>
        /// Full rows from the last GetExchangeParameterCkrMkr reply, including the nPreftouse and
        /// cEnableaddition rows that the grid hides; SaveData sends this list, and it stays null
        /// until a load has returned data.
        /// </summary>
        List<getExchangeParameterCheckerMaker> ExchPrmtrList = null;
        /// <summary>
        /// Replaced by a new client on every request; each completion handler detaches from
        /// whatever instance this field holds when it runs.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Screen variant: "brparaset2047" and "brparaset2049" choose the role key, shortcut key,
        /// save code, layout and title.
        /// </summary>
        string Option = string.Empty;
        public ExchangeParameterCkrMkr(string Option)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            this.Option = Option;
            // Starts the asynchronous role lookup before the CRUD bar is wired; its completion
            // later enables or disables the View button.
            CheckRole();
            
                _CurrCRUDControl = crud;
                // The CRUD bar's save action goes through SaveClick, so its confirmation prompts
                // run before any data is sent.
                crud.SaveFunc = () => { SaveClick(); return true; };
                crud.InfoFunc = () => { InfoClick(); return true; };
                EndpointAddress address = new EndpointAddress(app.Current_Url);
                loWebSrv.Endpoint.Address = address;
                ExchCrtr.Add(new tblld() { Str1 = "All" });
                ExchCrtr.Add(new tblld() { Str1 = "Verified" });
                ExchCrtr.Add(new tblld() { Str1 = "Un-Verified" });
                cboExchCrtr.ItemsSource = ExchCrtr;
                // Selecting the first entry ("All") gives an initial criterion; if
                // cboExchCrtr_SelectedIndexChanged runs now, PageLoaded is still false and it
                // requests exchanges with "ExchParaBegin".
                cboExchCrtr.SelectedIndex = 0;
                ShortCutBind();
              
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;

        }

        /// <summary>
        /// Builds the shortcut help grid; only the Save row carries a screen key, chosen from
        /// Option in the same way as in CheckRole, and the Cancel row has none.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tbllds = new List<tbllds>();
            if (Option == "brparaset2047")
                tbllds.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SETUPPARAMETERCHECKERMAKER" });
            else
                tbllds.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "EXCHANGESETUPCHECKERMAKER" });

            tbllds.Add(new AppControls.tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(tbllds, false);
            tbllds = null;
        }

        /// <summary>
        /// Requests the exchange codes that match the criterion; lcUsrState travels as the async
        /// user state and decides in mClient_GetExchangeParameterCodeCompleted whether FillData
        /// follows and whether an empty reply is reported. A blank criterion or state turns the
        /// call into a no-op.
        /// </summary>
        public void FillExchange(string vCriteria, string lcUsrState)
        {
            try
            {
                if (!string.IsNullOrWhiteSpace(vCriteria) && !string.IsNullOrWhiteSpace(lcUsrState))
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetExchangeParameterCodeCompleted += new EventHandler<FenraTo.MasterProxy.GetExchangeParameterCodeCompletedEventArgs>(mClient_GetExchangeParameterCodeCompleted);
                    mClient.GetExchangeParameterCodeAsync(vCriteria, lcUsrState);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Loads the checker-maker parameter rows for the exchange selected in cboExch. With no
        /// selected item the cast yields null, the EXCHANGE access throws, and the catch only logs
        /// it; a blank exchange code returns without a request.
        /// </summary>
        public void FillData()
        {
            try
            {
                String lcExch = (cboExch.SelectedItem as getExchangeParameterCheckerMaker).EXCHANGE;
                if (string.IsNullOrWhiteSpace(lcExch)) return;
                if (cboExch.ItemsSource != null)
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetExchangeParameterCkrMkrCompleted += new EventHandler<FenraTo.MasterProxy.GetExchangeParameterCkrMkrCompletedEventArgs>(mClient_GetExchangeParameterCkrMkrCompleted);
                    mClient.GetExchangeParameterCkrMkrAsync(lcExch,"Exchange");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks for confirmation, then compares the current user with the UPDATED value of the grid
        /// row whose FIELDNAME is "cMaker". When the two match after trimming, a second
        /// confirmation decides whether SaveData runs; otherwise SaveData runs directly. Any answer
        /// but Yes to the first prompt ends without saving.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                ErrorWindow.Result lcReslt = MessageHelper.Show("Do you want save record ?", "Confirmation Window");
                if (lcReslt == ErrorWindow.Result.Yes)
                {
                    String lcCkrUsr = "";
                    // Reads the grid's filtered list; the cMaker row is not one of the rows
                    // filtered out, so it can be found here.
                    List<getExchangeParameterCheckerMaker> tblList = grdCkrMkr.ItemsSource as List<getExchangeParameterCheckerMaker>;
                    lcCkrUsr = (from x in tblList
                                where x.FIELDNAME.ToString().Trim().Equals("cMaker")
                                select x.UPDATED).Select(x => x).FirstOrDefault();
                    // FirstOrDefault gives null when no cMaker row exists, and a null grid source
                    // makes the query itself throw; in either case the exception is logged and
                    // nothing is saved.
                    if (app.gcUserid.Trim() == lcCkrUsr.Trim())
                    {
                        ConfirmationWindow lc1 = new ConfirmationWindow("Maker & Checker User are same, Still want to continue ?", "Confirmation Window");
                        // SaveData runs from the WorkDone callback only if the user confirms,
                        // after SaveClick has already returned.
                        lc1.WorkDone += new Common.ConfirmationWindow.WorkDoneEventHandler((UserFlag) =>
                        {
                            if (UserFlag)
                            {
                                SaveData();
                            }
                        });
                        lc1.Show();
                    }
                    else
                    {
                        SaveData();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sends the full ExchPrmtrList together with two pipe-separated lists of field names and a
        /// numeric code derived from Option; the reply goes to
        /// mClient_SetExchangeParameterCkrMkrCompleted.
        /// </summary>
        public void SaveData()
        {
            try
            {
                if(string.IsNullOrWhiteSpace((cboExch.SelectedItem as getExchangeParameterCheckerMaker).EXCHANGE))
                {
                    MessageHelper.Show("Invalid Exchange code selection.");
                    return;
                }
                // Field names joined by "|", for example "CROUNDOFFTAX|CBROKERAGESERVTAXINCL|...";
                // their order and spelling reach the service unchanged.
                string blobproperty = "CROUNDOFFTAX" + "|" + "CBROKERAGESERVTAXINCL" + "|" + "CCLUBTRADE" + "|" + "CPARENTBROKERCLUBTRADE" + "|"
                                    + "COTHERCHARGESINRS" + "|" + "CSTAMPCHARGESINRS" + "|" + "CTOCHARGESINRS" + "|" + "CCONTRACTBILLCOMBINE"
                                    +"|" + "CAUTOCREATESERIES"+ "|" +"CTOCHARGEONSTKPREM"+"|" + "CPRINTBALANCE"+ "|" + "CTAXESONMARKETRATE"+ "|" + 
                                    "CALLOWCUSTODIANMARKUP" + "|" + "CIGNORETAXESONCLOSEOUT" + "|" + "CODDLOTDELCHARGE" + "|" + "CGLOBALMARGINSEPERATE"
                                    + "|" + "CBOOKEQUALBROKERAGE" + "|" + "CTRADINGMEMBEREXIST" + "|" + "CVATHEADER" + "|" + "CSQOFFCTCLTERMINALID"+"|"+"CSTTOPTJOBHEADER"+"|"
                                    +"CSTTEQORIENTEDHEADER"+"|"+"CSLBMEARLYPAYINACCNUMBER"+"|"+"cslbmcdslpoolaccount"+
                                    "|"+"csttrightsorientedheader"+"|"+"CSLBMCMBPID";
                string IntProperty = "NPREFTOUSE" + "|" + "NSERVTAXONTURN" + "|" + "NSERVTAXONOTHERS" + "|" + "NVATCHARGES" + "|"
                                    + "NSTTEXOPTJOB" + "|" + "NSTTEQORIENTED" + "|"
                                    + "nagrifuturescharges" + "|" + "nbondjobstampcharges" + "|" + "Nbonddeliverystampcharges"
                                    + "|" + "Nbondjobstampocharges" 
                                    + "|" +"Nbonddeliverystampocharges" + "|"+"Nkkcesscharges"+ "|"+"nsttrightsoriented" + "|"+"nCmtmindicator" + "|"+"Noptionsstampcharges";
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetExchangeParameterCkrMkrCompleted += new EventHandler<FenraTo.MasterProxy.SetExchangeParameterCkrMkrCompletedEventArgs>(mClient_SetExchangeParameterCkrMkrCompleted);
                // Option maps to the code: "brparaset2047" gives 2047, "brparaset2049" gives 2049,
                // and any other value gives 0.
                mClient.SetExchangeParameterCkrMkrAsync(ExchPrmtrList, blobproperty, IntProperty, Option == "brparaset2047" ? 2047 : Option == "brparaset2049" ? 2049 : 0,"Save");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Creates the role client once, points it at app.Current_Url, and asks for the role
        /// details of a screen key chosen by Option: "SETUPPARAMETERCHECKERMAKER" for
        /// "brparaset2047", otherwise "EXCHANGESETUPCHECKERMAKER".
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress address = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = address;
            }

            // Subscribed on each call; the completion handler and Dispose detach it again.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync(Option == "brparaset2047" ? "SETUPPARAMETERCHECKERMAKER" : "EXCHANGESETUPCHECKERMAKER",
                                            string.Empty, string.Empty, null);

        }

        /// <summary>
        /// Handles the parameter-row reply. A non-blank mResult is shown as a message. Otherwise,
        /// once error handling and decompression succeed, the first container's list becomes
        /// ExchPrmtrList and the grid receives a copy without the nPreftouse and cEnableaddition
        /// rows. An empty list leaves ExchPrmtrList and the grid unchanged and shows a message.
        /// </summary>
        private void mClient_GetExchangeParameterCkrMkrCompleted(object sender, FenraTo.MasterProxy.GetExchangeParameterCkrMkrCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches first, so a later request on the same client does not raise this handler
            // again.
            mClient.GetExchangeParameterCkrMkrCompleted -= new EventHandler<FenraTo.MasterProxy.GetExchangeParameterCkrMkrCompletedEventArgs>(mClient_GetExchangeParameterCkrMkrCompleted);
            List<ListContainer> ListCont = null;
            if (string.IsNullOrWhiteSpace(e.mResult))
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out ListCont, true, string.Empty, string.Empty))
                {
                    // Indexing ListCont[0] requires the reply to hold at least one container.
                    if (DeCompressor.Execute<List<getExchangeParameterCheckerMaker>>(ListCont[0].ListItem, string.Empty).Count > 0)
                    {
                        ExchPrmtrList = DeCompressor.Execute<List<getExchangeParameterCheckerMaker>>(ListCont[0].ListItem, string.Empty);
                        // The grid gets a new list without the two rows, while ExchPrmtrList keeps
                        // them for SaveData.
                        grdCkrMkr.ItemsSource = (from mObj in ExchPrmtrList
                                                 where (mObj.FIELDNAME.Trim() != "nPreftouse" && mObj.FIELDNAME.Trim() !="cEnableaddition")
                                                 select mObj).ToList();
                    }
                    else
                    {
                        MessageHelper.Show("No Data found for Exchange selected by you.");
                    }
                }
            }
            else
            {
                MessageHelper.Show(e.mResult);
            }
        }
        /// <summary>
        /// Handles the save reply. A transport error is shown and the CRUD transaction is
        /// cancelled. A gMessage is shown and the exchange list is reloaded with state "Save",
        /// which refills the combo and calls FillData without the "no details" message. Otherwise
        /// Result is shown.
        /// </summary>
        private void mClient_SetExchangeParameterCkrMkrCompleted(object sender, FenraTo.MasterProxy.SetExchangeParameterCkrMkrCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetExchangeParameterCkrMkrCompleted -= new EventHandler<FenraTo.MasterProxy.SetExchangeParameterCkrMkrCompletedEventArgs>(mClient_SetExchangeParameterCkrMkrCompleted);
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                crud.CancelTransaction();
            }
            else if (!string.IsNullOrWhiteSpace(e.gMessage))
            {
                MessageHelper.Show(e.gMessage);
                // Reloads with the current criterion, so the combo and grid are refreshed from the
                // service after the save.
                FillExchange((cboExchCrtr.SelectedItem as tblld).Str1, "Save");
            }
            else
            {
                MessageHelper.Show(e.Result);
            }

        }
        /// <summary>
        /// Handles the exchange-code reply and acts only on the states "ExchPara", "ExchParaBegin"
        /// and "Save". The combo is cleared first, then filled, and its first item is selected;
        /// FillData follows for every state except "ExchParaBegin". An empty list clears the grid
        /// and is reported unless the state is "Save".
        /// </summary>
        private void mClient_GetExchangeParameterCodeCompleted(object sender, FenraTo.MasterProxy.GetExchangeParameterCodeCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetExchangeParameterCodeCompleted -= new EventHandler<FenraTo.MasterProxy.GetExchangeParameterCodeCompletedEventArgs>(mClient_GetExchangeParameterCodeCompleted);
            List<ListContainer> ListCont = null;
            if (string.IsNullOrWhiteSpace(e.mResult))
            {
                if (e.UserState.Equals("ExchPara") || e.UserState.Equals("ExchParaBegin") || e.UserState.Equals("Save"))
                {
                    // Cleared before decompression, so a failed or empty reply leaves no stale
                    // exchange selected.
                    cboExch.ItemsSource = null;
                    cboExch.SelectedItem = null;
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty)
                        && DeCompressor.Execute<List<ListContainer>>(e.Result, out ListCont, true, string.Empty, string.Empty))
                    {
                        if (DeCompressor.Execute<List<getExchangeParameterCheckerMaker>>(ListCont[0].ListItem, string.Empty).Count > 0)
                        {
                            cboExch.ItemsSource = DeCompressor.Execute<List<getExchangeParameterCheckerMaker>>(ListCont[0].ListItem, string.Empty);
                            cboExch.SelectedIndex = 0;
                            if (!e.UserState.Equals("ExchParaBegin"))
                            {
                                FillData();
                            }
                        }
                        else
                        {
                            grdCkrMkr.ItemsSource = null;
                            if (!e.UserState.Equals("Save"))
                            {
                                MessageHelper.Show("No Exchange details found for selected criteria.");
                            }
                        }
                    }
                }
            }
            else
            {
                MessageHelper.Show(e.mResult);
            }
        }

        /// <summary>
        /// Applies the role reply: an error is shown, otherwise the first result element, converted
        /// to bool, enables or disables the View button. A null or empty result changes nothing.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                crud.SetEnable(AppControls.ButtonType.View,System.Convert.ToBoolean(e.Result[0]));
        }

        /// <summary>
        /// Before the page has loaded, state "ExchParaBegin" fills only the exchange combo; after
        /// loading, "ExchPara" also loads the grid through FillData.
        /// </summary>
        private void cboExchCrtr_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!PageLoaded)
            {
                FillExchange((cboExchCrtr.SelectedItem as tblld).Str1, "ExchParaBegin");
            }
            else
            {
                FillExchange((cboExchCrtr.SelectedItem as tblld).Str1, "ExchPara");
            }
        }

        /// <summary>
        /// Reloads the grid whenever an exchange with a non-null code is selected; null selections,
        /// such as while the combo is cleared, are ignored.
        /// </summary>
        private void cboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            getExchangeParameterCheckerMaker selectedExch = cboExch.SelectedItem as getExchangeParameterCheckerMaker;
            if (selectedExch != null && selectedExch.EXCHANGE != null)
            {
                FillData();
            }
        }
        /// <summary>
        /// Variant "brparaset2049" hides the bottom grid layout; any other option hides the
        /// exchange picker and shows the bottom grid. PageLoaded is set last, so criterion changes
        /// from here on use "ExchPara".
        /// </summary>
        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                if (Option == "brparaset2049")
                {
                    lyoutBtmGrd.Visibility = Visibility.Collapsed;
                    grdCkrMkr.Height = Current_PageHeight;
                }
                else
                {
                    lytItmExch.Visibility = Visibility.Collapsed;
                    lyoutBtmGrd.Visibility = Visibility.Visible;
                    grdCkrMkr.Height = Current_PageHeight;
                }
                PageLoaded = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Ctrl+Shift+S, checked on key release, runs the same confirmed save as the CRUD bar.
        /// </summary>
        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.S && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                SaveClick();
            }

        }
        private void ThemeManager_ApplicationThemeChanged(DependencyObject sender, ThemeChangedRoutedEventArgs e)
        {
            ChangeThemeColor();
        }
        public void ChangeThemeColor()
        {
            try
            {
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void btnSwitch_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {

        }
        /// <summary>
        /// Returns the title for the two known Option values and an empty string for any other.
        /// </summary>
        public String GetTitle()
        {
            if (Option == "brparaset2047")
                return "Setup  Parameter Checker-Maker";
            else if (Option == "brparaset2049")
                return "Exchange Setup Checker-Maker";
            else
                return string.Empty;
        }

        /// <summary>
        /// cboExchCrtr is the control given initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return cboExchCrtr;
            }
        }

        /// <summary>
        /// Detaches all handlers and aborts both service clients, so a late reply does not reach
        /// this control, then clears the grids' columns and sources and drops references to
        /// controls and data. Afterwards fields such as mClient, crud and grdCkrMkr are null, so
        /// handlers or methods here that use them would throw.
        /// </summary>
        public void Dispose()
        {
            if (_AddonProxy != null)
            {
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            if (mClient != null)
            {
                mClient.GetExchangeParameterCkrMkrCompleted -= new EventHandler<FenraTo.MasterProxy.GetExchangeParameterCkrMkrCompletedEventArgs>(mClient_GetExchangeParameterCkrMkrCompleted);
                mClient.GetExchangeParameterCodeCompleted -= new EventHandler<FenraTo.MasterProxy.GetExchangeParameterCodeCompletedEventArgs>(mClient_GetExchangeParameterCodeCompleted);
                mClient.SetExchangeParameterCkrMkrCompleted -= new EventHandler<FenraTo.MasterProxy.SetExchangeParameterCkrMkrCompletedEventArgs>(mClient_SetExchangeParameterCkrMkrCompleted);
                mClient.Abort();
                mClient = null;
            }
            loWebSrv = null;
            app = null;
            loMainPage = null;
            ExchCrtr = null;
            ExchPrmtrList = null;
            btnBasic = null;
            grdCkrMkr.Columns.Clear();
            grdCkrMkr.ItemsSource = null;
            grdCkrMkr = null;
            grdSetupCkrMkr.Columns.Clear();
            grdSetupCkrMkr.ItemsSource = null;
            grdSetupCkrMkr = null;
            cboExch.ItemsSource=cboExchCrtr.ItemsSource = null;
            cboExch = cboExchCrtr = null;
            crud = null;
            lyoutBtmGrd = lyoutBtns = null;
            lytItmExch = lytItmSlctExch = null;
            Option = null;
            layoutItems.DataContext = null;
            layoutItems = null;
            DataContext = null;
            Content = null;
        }
    }
}
