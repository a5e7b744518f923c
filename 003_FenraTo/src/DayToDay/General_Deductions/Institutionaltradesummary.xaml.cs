/*
 * Drives an institutional trade summary screen: it shows trade summary rows in a grid and runs
 * follow-up actions on the focused row from function keys. The constructor sets default flags and
 * starts a firm-behaviour request, then fills combos, checks the user's role, loads the shortcut
 * help grid, builds grid columns, enables controls and binds toolbar actions, in that order.
 * Form_Keydown reads the focused row and sends it to breakup, contract printing, STP, Omgeo,
 * turnover brokerage or restore-market routines, which read many of the shared tn/tc fields set
 * here. Child windows close through _Closing, which asks for confirmation and uses the gcClose
 * flag. Moving the grid focus updates the exchange parameters and recomputes the brokerage rate.
 */
using TalteTra;
using FenraTo.Common;
using FenraTo.DayToDayProxy;
using FenraTo.QueryDataProxy;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Rendering;
using DevExpress.Mvvm;
using System;
using System.IO;
using System.Xml.Serialization;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;
using System.Diagnostics;
using System.Collections.ObjectModel;
using System.Collections.Generic;
using System.Reflection;
using AppControls;
using System.Globalization;
using Model;
namespace FenraTo.DayToDay.General_Deductions
{
    public partial class Institutionaltradesummary : BaseControl, IBaseControl
    {
        /// <summary>
        /// Settlement rows for the selected exchange and book type; Setrecord makes it an empty
        /// list, so the first focus on the book-type combo calls FillDetails to fill it.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity;
        private List<Zoomingoption> _listzoomingopt;
        /// <summary>
        /// Integer flags that hold 1 for on and 0 for off, as Setrecord and the key handler set
        /// them, rather than bool values.
        /// </summary>
        private int tnEntireclient;
        private int tnEntirescrip;
        private int tnEntireFamily;
        private int tnmultiplescripsele;
        private int tnhotkeymanturnbrok;
        private int tnSettlement;
        private int tnPrintbouncecontract;
        private int tnOnlyfailures;
        private int tnSortorder;
        private int tnEntirecontract;
        private int tnstartcontractno;
        private int tnendcontractno;
        private int tnIgnoreeconfirmation;
        private int tnIgnorefamily;
        private int tnIgnoresubbrok;
        private int tnOptionpremiumcheck;
        private int tnIgnorecustodiantrad;
        /// <summary>
        /// Set to 1 by the F5 turnover brokerage path, along with tnOnlyInst, before
        /// Executeprocedure runs.
        /// </summary>
        private int tnManualoverride;
        private int tnOnlyInst;
        /// <summary>
        /// These three values are copied from the focused row just before a restore-market or
        /// turnover procedure is executed.
        /// </summary>
        private int tninstitutionlot;
        private int tnInstitutionalmarker;
        private int tnBlockdeal;
        private int tnRunTurnbrokonrefresh;
        private int tnmanualturnbrokignore;
        private int tnseldeselallclientsforcontprint;
        private int tnseldeselallclientsfordirstp;
        private int tnbrokredby01paisa;
        private int tnTurnoverautorein;
        private int tndisplayclientwithpartcode;
        private DateTime tdTransactiondate;
        private DateTime oldtrndate;
        private DateTime newtrndate;
        private bool lbtabkey;
        private Uploader objUploader;
        private App app = (App)Application.Current;
        private List<getSettlementMaster> _listselectedSettle = new List<getSettlementMaster>();
        /// <summary>
        /// Summary rows kept by the form; each key press copies them into a new list, and that copy
        /// is what contract printing receives.
        /// </summary>
        private ObservableCollection<Institutionalsumm> loInstSumm = new ObservableCollection<Institutionalsumm>();
        /// <summary>
        /// Rows for the shortcut help grid; ShortCutBind fills it once, during construction.
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        private string tcTranstype = string.Empty;
        private string tcDisplayfilter = string.Empty;
        private string tcScripfilter = string.Empty;
        private string tcExchangecode = string.Empty;
        private string tcExchoperation = string.Empty;
        private string tcBooktype = string.Empty;
        private string tcBooktypename = string.Empty;
        private string tcClientfilter = string.Empty;
        /// <summary>
        /// While this holds any non-blank text, a change of grid focus leaves the brokerage rate
        /// and contract parameters as they are.
        /// </summary>
        private string tcUseraction = string.Empty;
        private string tcBrokReduction = string.Empty;
        private string tcTurnoverAutoRein = string.Empty;
        private string tcHotkeyManual = string.Empty;
        private string tcAllclientfordirectSTP = string.Empty;
        private string tcBuySellllindicator = string.Empty;
        private string tcFamily = string.Empty;
        private string tcBuySell = string.Empty;
        /// <summary>
        /// When this names the Institutional Trade Transfer child, closing waits until that child's
        /// asynchronous work has finished.
        /// </summary>
        private string tcChildform = string.Empty;
        private string tcOptionname = string.Empty;
        private string tcXmlfile = string.Empty;
        private string tcProcedurename = string.Empty;
        private int LnReccount = 0;
        private int CurrRowId = 0;
        private int tnCclposting = 0;
        private int tnRunlotforinstitution = 0;
        private bool tlContbillcombile = false;
        private bool _Shift = false;
        private bool tbContplusstp = false;
        /// <summary>
        /// Guards the close confirmation: once set, further close requests do nothing until
        /// CloseWindow clears it.
        /// </summary>
        private bool gcClose = false;
        private bool tbOmgeoCTM = false;
        private bool tbCloseMainform = false;
        private bool tbOmgeoBreak = false;
        private bool lbFunctionkey = false;
        private QuanevoDataServiceClient objService = null;
        private DayToDayServiceClient locontract = null;
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Child window opened from this form; Escape routes through _Closing only while this
        /// window exists and has no content.
        /// </summary>
        private BaseDXWindow dxZoom = null;
        private SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Financial year bounds, parsed from the company's dd/MM/yyyy strings with en-GB rules
        /// when the control is created; text in any other format makes ParseExact throw while the
        /// control is being built.
        /// </summary>
        private DateTime LDStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
        private DateTime LDEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;

        /// <summary>
        /// Runs the setup steps in a fixed order: Setrecord sets the defaults and starts the
        /// firm-behaviour request before the combos, role check and grid columns are prepared, and
        /// ActionFunction binds the toolbar last.
        /// </summary>
        public Institutionaltradesummary(string OptionName)
        {
            InitializeComponent();
            _CurrActionControl = btnBasic;
            base.AllowMultipleInstance = false;
            tcOptionname = OptionName;
            // Must run first: it resets the flags and creates the settlement lists that later
            // steps and the focus handlers rely on.
            Setrecord();
            FillCombo();
            CheckRole();
            ShortCutBind();
            GridColumnGenerator();
            EnableControls();
            ActionFunction();
        }
        #region User Defined Function
        // Bind the grid in Kep Short cut Grid.
        private void ShortCutBind()
        {
            // Each row gives an action name, its key, and a description; STr4, where it is set,
            // carries the role key for that action.
            lstShortcutInfo.Add(new tbllds { STr1 = "Record Selection", STr2 = "Space Bar+Enter", STr3 = "For Record Selection" });
            // The role key depends on the option name, and CheckRole uses the same pair of keys,
            // so the help grid and the role request agree.
            if (tcOptionname.Equals("britsmbreak1437"))
                lstShortcutInfo.Add(new tbllds { STr1 = "Trade Breakup", STr2 = "F2", STr3 = "Trade Break-up Form", STr4 = "DERINSTTRADESUMMARY" });
            else
                lstShortcutInfo.Add(new tbllds { STr1 = "Trade Breakup", STr2 = "F2", STr3 = "Trade Break-up Form", STr4 = "INSTTRADESUMMARY" });

            lstShortcutInfo.Add(new tbllds { STr1 = "Contract Printing", STr2 = "F3", STr3 = "Contract Printing Form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Direct STP/STP Export", STr2 = "F8", STr3 = "STP Export Form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Restore Market", STr2 = "F12", STr3 = "To Restore Market rate" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Omgeo File/CTMExport", STr2 = "F6", STr3 = "Omgeo Export Form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Bse 6a-7a", STr3 = "BSE 6a-7a File creation form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Basket Report", STr3 = " Basket Trade Selection Form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Custodial Markup", STr3 = " Custodial Marking Updation Form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Contract Cancellation", STr3 = "To Cancel the Contract" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Custodial Unmark", STr3 = "To Mark Hand Delivery" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Omgeo Block Breakup", STr3 = "Omgeo Break-up Form" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Contract+STP", STr2 = "F4", STr3 = "Contract Printing form", STr4 = "COMBINEDCONTRACT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Turnover Brokerage", STr2 = "F5", STr3 = "" });
            // The second argument is passed as false for this form's shortcut list.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        //to initialize buttons
        private void ActionFunction()
        {
            // Each toolbar delegate runs this form's handler and always returns true, whatever the
            // handler did.
            btnBasic.ExportToExcelFunc = (() => { btnExcel_Click(); return true; });
            btnBasic.RefreshFunc = (() => { btnRefresh_click(); return true; });
            btnBasic.InfoFunc = (() => { InfoWindow_Click(); return true; });
            // Sets the starting state of the toolbar buttons once the actions are bound.
            EnableDisableButtons(true, false);
        }
        
        void Setrecord()
        {
            // The FT, NSDL and hierarchy-month breakup tabs are hidden whenever this screen opens.
            tbFTBreakup.Visibility = System.Windows.Visibility.Collapsed;
            tbNSDLBreakup.Visibility = System.Windows.Visibility.Collapsed;
            tbHeirarchyMonth.Visibility = System.Windows.Visibility.Collapsed;

            //Initial Values Checking
            tnEntireclient = 1;
            tnEntirescrip = 1;
            tnEntireFamily = 1;
            tnPrintbouncecontract = 0;
            tnEntirecontract = 1;
            tnIgnorefamily = 0;
            tnIgnoreeconfirmation = 0;
            tnIgnoresubbrok = 0;
            tnCclposting = 0;

            // An empty list, not null, but the got-focus check treats empty the same as null, so
            // the first focus still triggers FillDetails.
            _listSettlementEntity = new List<getSettlementMaster>();

            _listzoomingopt = null;
            _listselectedSettle = new List<getSettlementMaster>();
            // The picker starts on today's date; oldtrndate keeps only the date part of the
            // current time, taken from the first ten characters of its text.
            dtpTransactiondate.DateTime = System.DateTime.Now;
            oldtrndate = DateTime.ParseExact(DateTime.Now.ToString().Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Captures the combos' initial display text as the starting transaction type and
            // display filter.
            tcTranstype = ccboTransactiontype.DisplayText;
            tcDisplayfilter = ccbodisplayfiltercrit.DisplayText;
            locontract = ServiceFactory.CreateDayToDayClient();
            // The handler is attached before the asynchronous call starts, so its completion is
            // always received.
            locontract.GetfirmBehaviourCompleted += new EventHandler<GetfirmBehaviourCompletedEventArgs>(locontract_GetfirmBehaviourCompleted);
            locontract.GetfirmBehaviourAsync(null);
        }
        
        public void CheckRole() //For Checking User Role For Part I
        {
            // The LDBO user skips the role request completely.
            if (CurrentUser.Userid != "LDBO")
            {
                locontract = ServiceFactory.CreateDayToDayClient();
                // The option britsmbreak1437 checks the DERINSTTRADESUMMARY key; any other option
                // checks INSTTRADESUMMARY, each paired with COMBINEDCONTRACT.
                if (tcOptionname.Equals("britsmbreak1437"))
                    locontract.RoleCheckAsync("DERINSTTRADESUMMARY", "COMBINEDCONTRACT", null);
                else
                    locontract.RoleCheckAsync("INSTTRADESUMMARY", "COMBINEDCONTRACT", null);
                locontract.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
            }
        }
        //Shortcut Key Function.
        private void Form_Keydown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                // Escape closes the child only when the zoom window exists and is empty; the
                // closing arguments created here are not read afterwards.
                if (e.Key == Key.Escape)
                {
                    if (dxZoom != null && dxZoom.Content == null)
                    {
                        BaseDXWindow piwn = (BaseDXWindow)sender;
                        System.ComponentModel.CancelEventArgs e1 = new System.ComponentModel.CancelEventArgs();
                        _Closing(sender, e1);
                    }
                }
                // The function keys act only when a real data row is focused (a handle of zero or
                // more) and the grid has rows bound.
                if (this.grVwInstTradesummary.FocusedRowHandle >= 0 && this.grConInstTradesummary.ItemsSource != null)
                {
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) //If shift key is pressed.
                    {
                        _Shift = true;
                    }
                    // A copy of the rows is made for this key press so the contract printing
                    // routine works on a fixed list; it is set to null after the switch.
                    List<Institutionalsumm> llstInstSumm = new List<Institutionalsumm>(loInstSumm); //Taking the list of objreport
                    Institutionalsumm loInst = new Institutionalsumm();
                    loInst = this.grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                    if (loInst != null)
                    {
                        // For option britsmbreak1435, a blank ISIN on the focused row stops every
                        // function key, not only the export keys.
                        if (tcOptionname == "britsmbreak1435")
                        {
                            if (String.IsNullOrWhiteSpace(loInst.icIsincode))
                            {
                                MessageHelper.Show("ISIN Code is blank for " + loInst.icScripcode);
                                return;
                            }
                        }
                    }
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) //If shift key is pressed.
                    {
                        _Shift = true;
                    }
                    switch (e.Key)
                    {
                        case Key.F2://F2 Condition.
                            lbFunctionkey = true;
                            // F2 opens the trade breakup for the focused row with the picker's
                            // date text and the current family flag and filter.
                            Instbrakupopen(loInst, dtpTransactiondate.DisplayText, tnEntireFamily, tcFamily);
                            break;
                        case Key.F3://F3 condition for opening contract so
                            lbFunctionkey = true;
                            tbContplusstp = false;
                            // F3 and F4 call the same printing routine; only tbContplusstp
                            // differs, set to true when F4 asks for contract printing together
                            // with STP file generation.
                            ContractPrinting(llstInstSumm);                            
                            break;
                        case Key.F4://F4 for Contract print + File generation.
                            lbFunctionkey = true;
                            tbContplusstp = true;
                            ContractPrinting(llstInstSumm);
                            break;
                        case Key.F5:
                            lbFunctionkey = true;
                            // Turnover brokerage is allowed only on rows whose RowState is "U";
                            // other rows get a message and the handler returns.
                            if (!(loInst.RowState.Equals("U")))
                            {
                                MessageHelper.Show("No Record is selected for Update Turnover Brokerage ");
                                return;
                            }
                            tnOnlyInst = 1;
                            tnIgnorecustodiantrad = 0;
                            tnOptionpremiumcheck = 0;
                            tnManualoverride = 1;
                            // The update runs only when the row has turnover brokerage marked "Y"
                            // and its contract field is "0"; any other row ends quietly without a
                            // message.
                            if (loInst.icTurnbrok.Equals("Y") && loInst.icContract.Equals("0"))
                            {
                                ErrorWindow.Result ldResult = MessageHelper.Show("Do you want to Update Turnover Brokerage? ", "", MsgBoxBtnType.YesNo);
                                if (ldResult == ErrorWindow.Result.Yes)
                                {
                                    StartLoadingPanel("Processing");
                                    // The row's institutional marker is stored in the shared field
                                    // before the cash or F&O turnover procedure is chosen by
                                    // option name.
                                    tnInstitutionalmarker = loInst.inInstMark;
                                    if (tcOptionname.Equals("britsmbreak1437"))
                                    {
                                        Executeprocedure("SP_FOTURNBROK", loInst);
                                    }
                                    else
                                    {
                                        Executeprocedure("SP_CASHTURNBROK", loInst);

                                    }
                                }
                            }
                            break;
                        case Key.F6://F6 condition for Omgeo Export
                            lbFunctionkey = true;
                            // F6 and F10 both call OmgeoExport; tbOmgeoCTM is true for F6 and
                            // false for F10, and that flag is the only difference.
                            tbOmgeoCTM = true;
                            OmgeoExport();
                            break;
                        case Key.F8://For Direct STP
                            lbFunctionkey = true;
                            tbContplusstp = false;
                            STPExport();
                            break;
                        case Key.F9:
                            lbFunctionkey = true;
                            // F9 clears the form's details and marks the call as coming from the
                            // key handler.
                            ClearDetails("FormKeydown");
                            break;
                        case Key.F10:
                            lbFunctionkey = true;
                            tbOmgeoCTM = false;
                            OmgeoExport();
                            break;
                        case Key.F12:
                            lbFunctionkey = true;
                            ErrorWindow.Result ErrResult = MessageHelper.Show("Do you want to Restore Market Rate? ", "", MsgBoxBtnType.YesNo);
                            if (ErrResult == ErrorWindow.Result.Yes) //use Case for to retore market rate.
                            {
                                StartLoadingPanel("Processing");
                                // The side comes from the sign of the quantity: 500 gives "B",
                                // while -500 or 0 gives "S".
                                if (loInst.inQuantity > 0)
                                {
                                    tcBuySell = "B";
                                }
                                else
                                {
                                    tcBuySell = "S";
                                }
                                // Convert.ToInt16 throws an OverflowException for values outside
                                // -32768 to 32767; the catch below logs that error and no
                                // procedure runs.
                                tninstitutionlot = Convert.ToInt16(loInst.ininstlot);
                                tnInstitutionalmarker = loInst.inInstMark;
                                tnBlockdeal = Convert.ToInt16(loInst.inBlockdeal);
                                if (tcOptionname.Equals("britsmbreak1437"))
                                {
                                    Executeprocedure("sp_forestoremarket", loInst);
                                }
                                else
                                {
                                    Executeprocedure("sp_cashrestoremarket", loInst);
                                }
                            }
                            break;
                        case Key.J:
                            break;
                        case Key.K:
                            break;
                        case Key.F7:
                            break;
                        case Key.F11:
                            break;
                    }
                    llstInstSumm = null;
                }
            }
            catch (Exception ex)
            {
                // Errors are logged with the method name, and IsLoading is set to false so a
                // loading panel started before the failure does not stay up.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        // Closes the child window once the user confirms; gcClose is cleared so _Closing lets it go.
        private void CloseWindow(bool completedWork)
        {
            // Acts only when the user confirmed and a child window exists; a cancelled
            // confirmation leaves gcClose set.
            if (completedWork && dxZoom != null)
            {
                gcClose = false;
                dxZoom.Close();
            }
        }
        // Closing
        private void _Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                // A close request made while gcClose is already set does nothing, so only one
                // confirmation window can be open at a time.
                if (!gcClose)
                {
                    e.Cancel = false;
                    gcClose = true;
                    // The cast to InstitutionalTradesTransfer is reached only after tcChildform
                    // matches, thanks to short-circuit evaluation; for other child forms gcClose
                    // stays true.
                    if (!string.IsNullOrWhiteSpace(tcChildform) && tcChildform.Equals("Institutional Trade Transfer") && ((InstitutionalTradesTransfer)sender).lbAsynchmethodfinish)
                    {
                        gcClose = true;
                    }
                    else if (!string.IsNullOrWhiteSpace(tcChildform) && tcChildform.Equals("Institutional Trade Transfer") && !((InstitutionalTradesTransfer)sender).lbAsynchmethodfinish)
                    {
                        gcClose = false;
                    }
                    // The close is always cancelled here; the window actually closes only through
                    // CloseWindow after the user confirms.
                    e.Cancel = true;
                    if (gcClose)
                    {
                        ConfirmationWindow cwd = new ConfirmationWindow("Do You Wish To Close the Window ?", "Confirmation Window");
                        cwd.WorkDone += new FenraTo.Common.ConfirmationWindow.WorkDoneEventHandler(CloseWindow);
                        cwd.Show();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        // On close when Key close clicked
        private void TradeBreakup_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            try
            {
                // Escape closes only after the transfer child reports its asynchronous work done;
                // a sender of any other type fails the cast and the error is logged.
                if (e.Key == Key.Escape && ((InstitutionalTradesTransfer)sender).lbAsynchmethodfinish)
                {
                    DXWindow piwn = (DXWindow)sender;
                    System.ComponentModel.CancelEventArgs e1 = new System.ComponentModel.CancelEventArgs();
                    _Closing(sender, e1);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        private void cboSelectionCriteria_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Each time the selection-criteria popup closes, the dependent criteria are rebuilt
            // from the new choice.
            GetOtherSelectionCriteria();
        }
        //Check for if the settlement info is there or not on gotfocus if not logged then fill the settlemnt information.
        private void cboExchangeBooktype_Gotfocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Settlements are fetched lazily, once the list is null or empty; after one
                // successful fill, later focus events do not fetch again.
                if (_listSettlementEntity == null || _listSettlementEntity.Count == 0)
                {
                    FillDetails();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        // When we select row in grid changed event handled by this.
        private void grConInstTradesummary_FocusedRowChanged(object sender, CurrentItemChangedEventArgs e)
        {
            int lnRec = this.grVwInstTradesummary.FocusedRowHandle;
            // Negative row handles, such as group rows or a grid with no rows, are skipped by the
            // check below.
            if(string.IsNullOrWhiteSpace(tcUseraction) && this.grConInstTradesummary.ItemsSource != null)
            {
                if (lnRec >=0)
                {
                   Institutionalsumm liInstsum = this.grVwInstTradesummary.FocusedRowData.Row as Institutionalsumm;
                   // Contract parameters follow the focused row's exchange code, so moving between
                   // rows from different exchanges switches them.
                   setcontractparam(liInstsum.icExchCode);
                   // Brokerage rate as a percentage of trade value: total brokerage × 100 ÷
                   // (|quantity| × market rate), rounded to 6 places. For example, brokerage 150
                   // on a sell of −1000 at rate 50 gives 150 × 100 ÷ 50000 = 0.3. Math.Abs is
                   // needed because sell rows carry a negative quantity. A zero quantity or zero
                   // market rate makes the divisor zero, and the rate is then shown as 0.
                   ntxtBrokrate.Text = (Math.Abs(liInstsum.inQuantity) * liInstsum.inMarketrat) == 0 ? "0" : Convert.ToString(Math.Round((liInstsum.inTotbrok*100)/(Math.Abs(liInstsum.inQuantity) * liInstsum.inMarketrat),6));
                }
            }
            lnRec = 0;
        }
        #endregion
    }
}
