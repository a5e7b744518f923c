/*
 * Runs a custodian master maintenance screen. It loads exchanges, custodian records and country,
 * state and city lookups from the master service, shows one record at a time through a pager, and
 * sends add, edit and delete requests back through the same service. The toolbar control btnBasic
 * calls the delegates wired in CrudNavigation, and each of Add, Edit and Delete sets CurrCRUDState
 * before acting. Assign then turns the form into a CustodianParam whose action letter comes from
 * that state. Each service call creates a fresh client stored in mClient and hooks a completion
 * handler, and that handler unhooks itself from mClient. A terminal lookup dialog and a browse tab
 * feed selections back into the form fields.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using TalteTra;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using Model;
namespace FenraTo.Master.GeneralMaster
{
    public partial class CustodianInformation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the most recently created master service client. Each request replaces it, and
        /// each completion handler unhooks itself through this field, so it must still refer to the
        /// client that raised the event when the reply arrives.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Client for the option-history calls logged on Search, Excel and Browse clicks; like
        /// mClient, a new one is created per click.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Terminal rows returned by getClientList, sorted by FIBSACCT on arrival and then either
        /// shown in the search dialog or used by the terminal-code lookup.
        /// </summary>
        List<getClientlisttable> _Clientlist = new List<getClientlisttable>();
        /// <summary>
        /// Exchanges from container slot 0 of the load reply. AddFunction refuses to start an
        /// insert when this is null or empty, because it feeds the exchange combo.
        /// </summary>
        List<getExchangemaster> _Exchangelist = new List<getExchangemaster>();
        /// <summary>
        /// Custodian rows from container slot 1. The pager, browse grid, Excel export and
        /// FetchingRecord all index into this list, so positions here are the record numbers used
        /// throughout the screen.
        /// </summary>
        List<CustodianSC> _Custodianlist = new List<CustodianSC>();
        /// <summary>
        /// A second list deserialized from the same container slot as _Custodianlist; the
        /// custodian-code lookup during an insert searches it for existing details.
        /// </summary>
        List<CustodianSC> _CustAddresslist = new List<CustodianSC>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Rebuilt on every Assign call and passed to the save service.
        /// </summary>
        CustodianParam CustoParam = new CustodianParam();
        /// <summary>
        /// Unpacked reply container; in the load reply, slots 0 to 4 hold exchanges, custodians,
        /// countries, states and cities in that order.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Grid host for the browse tab and the Excel export; Browse replaces it with a new
        /// instance on each click.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Terminal search dialog created once and shown modally. It is hidden rather than
        /// recreated between uses.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// ln_RecNo is the zero-based index of the shown record and ln_MaxRecNo is the record count
        /// given to the pager.
        /// </summary>
        int ln_RecNo = 1, ln_MaxRecNo = 0;
        /// <summary>
        /// Add and Edit set this to true; the terminal search dialog, the Enter-key lookup and the
        /// terminal-code lost-focus lookup only run while it is true.
        /// </summary>
        bool SearchVar;
        /// <summary>
        /// One of "", "Inserted", "Updated" or "Deleted". The first letter becomes the action code
        /// sent to the server, the full word appears in the success message, and the lookup
        /// handlers use it to tell entry mode from view mode.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string tcMainstring = string.Empty;
        string lcFilter = string.Empty;

        /// <summary>
        /// City and state lookup rows from container slots 4 and 3; the state and country change
        /// handlers filter these to narrow the combos.
        /// </summary>
        List<getCityStateLookupSC> _cityper = new List<getCityStateLookupSC>();
        List<getCityStateLookupSC> _citystate = new List<getCityStateLookupSC>();
        public CustodianInformation()
        {

            // Required to initialize variables
            AllowMultipleInstance = false;
            // InitializeComponent must run first because every following call works on the named
            // controls from the markup.
            InitializeComponent();
            _CurrCRUDControl = btnBasic;
            FillViewData();
            CrudNavigation();
            ShortCutBind();

            // The search dialog starts hidden. Closed and SearchDone are hooked once here, and
            // search_Closed re-attaches SearchDone so that single subscription survives each
            // closing.
            search.Hide();
            search.Closed += search_Closed;
            search.SearchDone += search_SearchDone;
        }

        #region FillViewData

        /// <summary>
        /// Starts the full screen load. It clears the CRUD state so the reply handler treats the
        /// screen as view mode, sends getCustodian on a fresh client, and shows the loading
        /// indicator until mClient_getCustodianCompleted clears it. Cancel and successful edits and
        /// deletes call this again, which discards any unsaved changes.
        /// </summary>
        private void FillViewData()
        {
            CurrCRUDState = string.Empty;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getCustodianCompleted += mClient_getCustodianCompleted;
            // getCustodianAsync takes no filter, so every reload brings back the whole custodian
            // set together with all lookup lists.
            mClient.getCustodianAsync();
            IsLoading = true;
        }

        #endregion

        #region Crud Operation

        /// <summary>
        /// Each delegate returns true after calling its handler. Add, Edit and Delete set
        /// CurrCRUDState before their handler runs, because AddFunction, Assign and the save reply
        /// handler all read it. Save and Delete both end in the same ExProcCustdionMast request,
        /// and the state decides which action the server is asked to perform.
        /// </summary>
        private void CrudNavigation()
        {
            btnBasic.AddFunc = new Func<bool>(() =>
                                {
                                    // Set before btnBasic_AddClick so that the entry path and the
                                    // later Assign call see "Inserted".
                                    CurrCRUDState = "Inserted";
                                    btnBasic_AddClick();
                                    return true;
                                });
            btnBasic.EditFunc = new Func<bool>(() =>
                                 {
                                     CurrCRUDState = "Updated";
                                     btnBasic_EditClick();
                                     return true;
                                 });
            btnBasic.DeleteFunc = new Func<bool>(() =>
                                  {
                                      CurrCRUDState = "Deleted";
                                      btnBasic_DeleteClick();
                                      return true;
                                  });
            btnBasic.SaveFunc = new Func<bool>(() =>
                                    {
                                        btnBasic_SaveClick();
                                        return true;
                                    });
            btnBasic.ExcelFunc = new Func<bool>(() =>
                                    {
                                        btnBasic_ExcelClick();
                                        return true;
                                    });
            btnBasic.BrowseFunc = new Func<bool>(() =>
                                                         {
                                                             btnBasic_BrowseClick();
                                                             return true;
                                                         });
            btnBasic.SearchFunc = new Func<bool>(() =>
                                                         {
                                                             btnBasic_SearchClick();
                                                             return true;
                                                         });
            btnBasic.CancelFunc = new Func<bool>(() =>
                                              {
                                                  // Cancel reloads from the server, which also resets
                                                  // CurrCRUDState to empty and puts every field back
                                                  // to read-only.
                                                  FillViewData();
                                                  return true;
                                              });
            btnBasic.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });


            // Validate is handed to the toolbar control as its validation callback.
            btnBasic.ValidateFunc = Validate;
        }

        /// <summary>
        /// Normalizes the numeric and mobile fields, then checks the institution name and the
        /// control-level validation rules, returning false with a message at the first failure.
        /// </summary>
        private bool Validate()
        {
            ctxtNCUSTODIANISDCODE.Text = string.IsNullOrWhiteSpace(ctxtNCUSTODIANISDCODE.Text) ? "0" : ctxtNCUSTODIANISDCODE.Text;
            ctxtNCUSTODIANSTDCODE.Text = string.IsNullOrWhiteSpace(ctxtNCUSTODIANSTDCODE.Text) ? "0" : ctxtNCUSTODIANSTDCODE.Text;
            ctxtCCUSTODIANMOBILE.Text = string.IsNullOrWhiteSpace(ctxtCCUSTODIANMOBILE.Text) ? " " : ctxtCCUSTODIANMOBILE.Text;

            
            // ctxtTerminst is filled only by the terminal search dialog or the terminal-code
            // lookup, so an empty value means no terminal has been chosen.
            if (string.IsNullOrWhiteSpace(ctxtTerminst.Text))
            {
                MessageHelper.Show("Institution Cannot be Empty", "Institution Error");
                return false;
            }
            else if (!MyValidationHelper.IsValid(this, this))
            {
                // MyValidationHelper checks the controls against their rules, which include the
                // required flags set by AddFunction and EditFunction.
                ShowValidationError();
                return false;
            }
            return true;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid shown when Info is pressed. STr1 to STr3 hold the action,
        /// key and description, and STr4 is set only for Add, Edit and Delete.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CUSTODIANMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CUSTODIANMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CUSTODIANMASTERDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Builds the save request from the form. City and state come from the free-text boxes when
        /// their text layouts are visible, which cbcCorCountry_EditValueChanged arranges for
        /// countries other than INDIA, and from the combos otherwise. Blank city, state, country
        /// and pin code are sent as a single space, and a pin code of "0" is also sent as a space.
        /// </summary>
        private CustodianParam Assign()
        {
            var lcCCUSTODIANCITY = string.Empty;
            var lcCCUSTODIANSTATE = string.Empty;
            var lcCCUSTODIANCOUNTRY = string.Empty;
            var lcCCUSTODIANPINCODE = string.Empty;
            // Example: with country USA the text layout is visible, so ctxtCity's value is used;
            // with INDIA the combo text is used. An empty result in either case becomes " ".
            lcCCUSTODIANCITY = lytCorCitytxt.IsVisible ? string.IsNullOrWhiteSpace(ctxtCity.Text) ? " " : ctxtCity.Text : string.IsNullOrWhiteSpace(cbcCorrCity.Text) ? " " : cbcCorrCity.Text;
            lcCCUSTODIANSTATE = lytCorStatetxt.IsVisible ? string.IsNullOrWhiteSpace(ctxtState.Text) ? " " : ctxtState.Text : cbcCorrState.Text.ToString().Trim().Equals(string.Empty) ? " " : cbcCorrState.Text;
            lcCCUSTODIANCOUNTRY = string.IsNullOrWhiteSpace(ctxtCountry.Text) ? " " : ctxtCountry.Text.Trim();
            // Example: pin text "0" or "" both become " ", while "400001" is sent unchanged.
            lcCCUSTODIANPINCODE = string.IsNullOrWhiteSpace(ntxtCCUSTODIANPINCODE.Text) ? " " : (ntxtCCUSTODIANPINCODE.Text == "0" ? " " : ntxtCCUSTODIANPINCODE.Text);

            CustoParam = new CustodianParam();
            CustoParam.icfirmnumber = CurrentCompany.Firmnumber;
            CustoParam.icExchcode = ccboExchange.Text;
            CustoParam.icCustodian = ctxtPartcode.Text;
            CustoParam.icTerminalcode = ctxtTermicode.Text;
            CustoParam.icCustodiancode = ctxtCustcode.Text;
            CustoParam.icCustodianname = ctxtCustdinst.Text;
            // CurrCRUDState must be non-empty here, because Substring(0, 1) throws on an empty
            // string; "Inserted", "Updated" and "Deleted" give "I", "U" and "D".
            CustoParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1);
            CustoParam.icPannumber = ctxtCCUSTODIANPAN.Text;
            CustoParam.icEmailid = ctxtCCUSTODIANEMAIL.Text.Replace(";", "");
            CustoParam.icAddress = ctxtCCUSTODIANADDRESS.Text;
            CustoParam.icCity = lcCCUSTODIANCITY;
            CustoParam.icCountry = lcCCUSTODIANCOUNTRY;
            CustoParam.icState = lcCCUSTODIANSTATE;
            CustoParam.icStateother = ctxtCCUSTODIANSTATEOTHER.Text;
            CustoParam.icPincode = lcCCUSTODIANPINCODE;
            CustoParam.inISDcode = Convert.ToDouble(ctxtNCUSTODIANISDCODE.Text);
            CustoParam.inSTDcode = Convert.ToDouble(ctxtNCUSTODIANSTDCODE.Text);
            CustoParam.icMobile = ctxtCCUSTODIANMOBILE.Text;
            CustoParam.icTelephone = ctxtCCUSTODIANTELEPHONE.Text;
            return CustoParam;
        }

        /// <summary>
        /// Runs only in add or edit mode. It logs the click, hooks the radio filter handler,
        /// rebuilds the columns and opens the terminal dialog modally. The handler is removed again
        /// when a row is picked or the dialog closes, which keeps repeated clicks from stacking it.
        /// </summary>
        private void btnBasic_SearchClick()
        {
            if (!SearchVar) return;

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
            mOptionHistory.OptionHistoryAsync("Master - General Master II", "Custodian Master - Search Click", 1552);
            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        /// <summary>
        /// Switches the form into entry mode for a new record. It disables the pager so navigation
        /// cannot overwrite the fields, unlocks and clears every field, binds the exchange combo,
        /// and marks exchange, participant, custodian code and custodian name as required. It is
        /// also called after a successful insert to clear the form for the next entry.
        /// </summary>
        private void AddFunction()
        {
            if (_Exchangelist != null && _Exchangelist.Count > 0)
            {

                myPager.IsEnabled = false;
                ctxtTermicode.IsEnabled = true;
                ccboExchange.IsTextEditable = true;
                // Exchange, participant, custodian code and custodian name become editable here,
                // unlike in edit mode, where exchange and participant stay locked.
                ctxtPartcode.IsReadOnly = ccboExchange.IsReadOnly = ctxtCustcode.IsReadOnly = ctxtCustdinst.IsReadOnly = false;
                ctxtCCUSTODIANPAN.IsReadOnly = ctxtCCUSTODIANEMAIL.IsReadOnly = ctxtCCUSTODIANADDRESS.IsReadOnly = cbcCorrCity.IsReadOnly = cbcCorrState.IsReadOnly = ctxtCCUSTODIANSTATEOTHER.IsReadOnly = ctxtCountry.IsReadOnly = ntxtCCUSTODIANPINCODE.IsReadOnly = ctxtCCUSTODIANMOBILE.IsReadOnly = ctxtNCUSTODIANSTDCODE.IsReadOnly = ctxtCCUSTODIANTELEPHONE.IsReadOnly = ctxtNCUSTODIANISDCODE.IsReadOnly = false;
                // Both the combo and the free-text city and state are cleared, so whichever layout
                // is visible starts empty.
                ctxtCCUSTODIANPAN.Text = ctxtCCUSTODIANEMAIL.Text = ctxtCCUSTODIANADDRESS.Text = cbcCorrCity.Text = cbcCorrState.Text = ctxtCCUSTODIANSTATEOTHER.Text = ctxtCountry.Text = ntxtCCUSTODIANPINCODE.Text = ctxtCCUSTODIANMOBILE.Text = ctxtNCUSTODIANSTDCODE.Text = ctxtCCUSTODIANTELEPHONE.Text = ctxtNCUSTODIANISDCODE.Text = string.Empty;
                ctxtState.Text = ctxtCity.Text = string.Empty;
                ccboExchange.Text = ctxtPartcode.Text = ctxtTermicode.Text = ctxtTerminst.Text = ctxtCustcode.Text = ctxtCustdinst.Text = string.Empty;
                ccboExchange.ItemsSource = _Exchangelist;
                ccboExchange.ValueMember = "CODE";
                ccboExchange.DisplayMember = "CODE";
                // Selects the first exchange, so the combo does not start blank when the list has
                // rows.
                ccboExchange.SelectedIndex = 0;
                // Focus is queued through the dispatcher so it runs after the current work on the
                // UI thread, once the combo has taken its new items.
                Dispatcher.BeginInvoke(() =>
                                           {
                                               ccboExchange.Focus();
                                           });
                MyControlManager.SetIsRequired(ccboExchange, true);
                MyControlManager.SetIsRequired(ctxtPartcode, true);
                MyControlManager.SetIsRequired(ctxtCustcode, true);
                MyControlManager.SetIsRequired(ctxtCustdinst, true);
            }
            else
            {
                MessageHelper.Show("Company List Table does not contain any records", "No Data");
            }
        }

        private void btnBasic_AddClick()
        {
            AddFunction();
            SearchVar = true;
        }

        /// <summary>
        /// Unlocks the current record for change while leaving the field values in place. It
        /// requires at least one loaded record and edits whatever FetchingRecord or the load
        /// handler last put on the form.
        /// </summary>
        private void EditFunction()
        {

            if (_Custodianlist != null && _Custodianlist.Count > 0)
            {

                myPager.IsEnabled = false;
                // Exchange and participant code stay read-only, so an update cannot change those
                // two values.
                ccboExchange.IsReadOnly = ctxtPartcode.IsReadOnly = true;
                ctxtTermicode.IsEnabled = true;
                ctxtCustcode.IsReadOnly = ctxtCustdinst.IsReadOnly = ctxtCCUSTODIANPAN.IsReadOnly = ctxtCCUSTODIANEMAIL.IsReadOnly = ctxtCCUSTODIANADDRESS.IsReadOnly = cbcCorrCity.IsReadOnly = cbcCorrState.IsReadOnly = ctxtCCUSTODIANSTATEOTHER.IsReadOnly = ctxtCountry.IsReadOnly = ntxtCCUSTODIANPINCODE.IsReadOnly = ctxtCCUSTODIANMOBILE.IsReadOnly = ctxtNCUSTODIANSTDCODE.IsReadOnly = ctxtCCUSTODIANTELEPHONE.IsReadOnly = ctxtNCUSTODIANISDCODE.IsReadOnly = false;
                // Focus goes to the terminal code once pending UI work has run.
                Dispatcher.BeginInvoke(() =>
                                           {
                                               ctxtTermicode.Focus();
                                           });
                MyControlManager.SetIsRequired(ccboExchange, true);
                MyControlManager.SetIsRequired(ctxtPartcode, true);
                MyControlManager.SetIsRequired(ctxtCustcode, true);
                MyControlManager.SetIsRequired(ctxtCustdinst, true);
            }
            else
            {
                MessageHelper.Show("No Data Found For Edit", "No Data");
            }
        }

        private void btnBasic_EditClick()
        {
            EditFunction();
            SearchVar = true;
        }

        /// <summary>
        /// Configures the mSearchBox columns for both the browse tab and the Excel export. The six
        /// arrays are parallel: position n in each describes the same column, so all must keep 18
        /// entries in the same order. Field names match CustodianSC properties, and the STD and ISD
        /// columns use type "N" because those properties are numeric.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.Width = 1200;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Custodian Master");
            mSearchBox.SetFieldHeader(new string[] { "Exchange", "Participant Code", "Terminal Code", "Terminal Name", "Custodian Code", "Custodian Name", "Address", "City", "State", "Other State", "Country", "PinCode", "PAN #", "Email-Id", "STD Code", "ISD Code", "Telephone", "Mobile" });
            mSearchBox.SetColumnWidth(new string[] { "100", "150", "150", "280", "130", "280", "280", "120", "150", "150", "150", "100", "120", "120", "80", "80", "100", "100" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "N", "N", "C", "C" });
            mSearchBox.SetFieldName(new string[] { "CEXCHCODE", "CCUSTODIAN", "CTERMINALCODE", "FIBSACCT", "CCUSTODIANCODE", "CCUSTODIANNAME", "CCUSTODIANADDRESS", "CCUSTODIANCITY", "CCUSTODIANSTATE", "CCUSTODIANSTATEOTHER", "CCUSTODIANCOUNTRY", "CCUSTODIANPINCODE", "CCUSTODIANPAN", "CCUSTODIANEMAIL", "NCUSTODIANSTDCODE", "NCUSTODIANISDCODE", "CCUSTODIANTELEPHONE", "CCUSTODIANMOBILE" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        /// <summary>
        /// Needs loaded records. It logs the click, binds the custodian list into the search box
        /// grid, and exports that grid with a header naming the financial year. The grid is closed
        /// afterwards, and any non-empty text returned by the exporter is shown to the user. The
        /// wait cursor covers only the export call.
        /// </summary>
        private void btnBasic_ExcelClick()
        {
            if (_Custodianlist != null && _Custodianlist.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Custodian Master - Excel Click", 1552);

                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _Custodianlist;
                // VisibleRowCount is checked after binding because the export reads from the grid,
                // not from the list.
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    Cursor = Cursors.Wait;
                    sRepHdr = "Custodian Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // The field list and the colour list are pipe-separated with one colour for
                    // each named field, here two of each.
                    lcFieldname = "CCUSTODIAN|FIBSACCT|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "Custodian", "Custodian", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        MessageHelper.Show(lcStr, "Excel");
                    }
                    Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// Sends Assign's request with CurrCRUDState as the operation name, and the reply handler
        /// decides what happens next. Assign runs before the async call, so the form values are
        /// captured when Save is pressed.
        /// </summary>
        private void btnBasic_SaveClick()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.ExProcCustdionMastCompleted += mProcMaster_ExProcCustdionMastCompleted;

            mClient.ExProcCustdionMastAsync(Assign(), Convert.ToString(CurrCRUDState));
            IsLoading = true;
        }

        /// <summary>
        /// Sends the current form through the same save operation, with the state "Deleted" set by
        /// the toolbar delegate. Nothing is sent when no records are loaded.
        /// </summary>
        private void btnBasic_DeleteClick()
        {
            if (_Custodianlist != null && _Custodianlist.Count > 0)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.ExProcCustdionMastCompleted += mProcMaster_ExProcCustdionMastCompleted;
                mClient.ExProcCustdionMastAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem", ccboExchange);
                return;
            }
        }

        /// <summary>
        /// Each click creates a new SearchBox, hooks its double-click handler and adds its grid as
        /// a new tab titled from TitleHint. The grid shows the in-memory list, so it reflects the
        /// last load rather than querying the server again.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            if (_Custodianlist != null && _Custodianlist.Count > 0)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Custodian Master - Browse Click", 1552);
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += mSearchBox_GridDoubleClickHandler;
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));

                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _Custodianlist;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
                return;
            }
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        #endregion

        #region Method

        /// <summary>
        /// Copies record nRecordNo (zero-based) into the data context and the form fields. An index
        /// at or beyond the count leaves the form untouched. Example: with 5 records, index 4 shows
        /// the last one and index 5 does nothing.
        /// </summary>
        private void FetchingRecord(int nRecordNo)
        {
            if (nRecordNo < _Custodianlist.Count)
            {
                // The data context is set as well as the individual texts, so bindings in the
                // markup see the same record.
                LayoutRoot.DataContext = _Custodianlist[nRecordNo];
                ccboExchange.Text = _Custodianlist[nRecordNo].CEXCHCODE;
                ctxtPartcode.Text = _Custodianlist[nRecordNo].CCUSTODIAN;
                ctxtTermicode.Text = _Custodianlist[nRecordNo].CTERMINALCODE;
                ctxtTerminst.Text = _Custodianlist[nRecordNo].FIBSACCT;
                ctxtCustcode.Text = _Custodianlist[nRecordNo].CCUSTODIANCODE;
                ctxtCustdinst.Text = _Custodianlist[nRecordNo].CCUSTODIANNAME;
                ctxtCCUSTODIANADDRESS.Text = _Custodianlist[nRecordNo].CCUSTODIANADDRESS;
                ctxtCountry.Text = _Custodianlist[nRecordNo].CCUSTODIANCOUNTRY;
                cbcCorrState.Text = _Custodianlist[nRecordNo].CCUSTODIANSTATE;
                ctxtCCUSTODIANSTATEOTHER.Text = _Custodianlist[nRecordNo].CCUSTODIANSTATEOTHER;
                cbcCorrCity.Text = _Custodianlist[nRecordNo].CCUSTODIANCITY;
                ntxtCCUSTODIANPINCODE.Text = _Custodianlist[nRecordNo].CCUSTODIANPINCODE;
                ctxtNCUSTODIANSTDCODE.Text = Convert.ToString(_Custodianlist[nRecordNo].NCUSTODIANSTDCODE);
                ctxtNCUSTODIANISDCODE.Text = Convert.ToString(_Custodianlist[nRecordNo].NCUSTODIANISDCODE);
                ctxtCCUSTODIANTELEPHONE.Text = _Custodianlist[nRecordNo].CCUSTODIANTELEPHONE;
                ctxtCCUSTODIANMOBILE.Text = _Custodianlist[nRecordNo].CCUSTODIANMOBILE;
                ctxtCCUSTODIANEMAIL.Text = _Custodianlist[nRecordNo].CCUSTODIANEMAIL;
                ctxtCCUSTODIANPAN.Text = _Custodianlist[nRecordNo].CCUSTODIANPAN;


            }
        }

        // Method to set the column properties in the search records 
        public void SearchGridColumnGenerator()
        {
            // Rebuilds the dialog's three columns before each opening. FieldName entries must
            // match getClientlisttable properties, because search_SearchDone reads CTERMCODE and
            // FIBSACCT from the selected row. Each pipe-separated list carries one entry per
            // column.
            search.Columns.Clear();
            search.GridControl.FilterString = string.Empty;
            search.Title = "Account Search";
            FieldHeader = "Terminal Code|Terminal Name|Branch Code";
            FieldName = "CTERMCODE|FIBSACCT|BRCODE";
            ColumnVisible = "Y|Y|Y";
            ColumnWidth = "150|250|150";
            DataType = "C|C|C";
            ColumnSummary = "N|N|N";
            // A fresh SearchBox is used only to generate the columns onto the dialog's grid.
            generateCol = new SearchBox();
            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, search.GridControl, "", false, "", "");
        }

        #endregion

        #region Events

        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            // The pager reports 1-based page numbers and the list is zero-based, so page 3 loads
            // index 2.
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // A browse double-click is refused while adding or editing, so a pending entry is not
            // overwritten by the chosen record.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
                return;
            }
            else
            {
                // Switches back to the first tab, the form, queued through the dispatcher so the
                // tab change happens after the click is processed.
                Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;
                }));

                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    // The focused row handle is mapped to its list index, so the right record
                    // loads even if the browse grid has been sorted or filtered. The pager is then
                    // moved to match and shows index + 1, so index 4 displays as 5.
                    int lnRecNo = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(lnRecNo);
                    ln_RecNo = lnRecNo;
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }

        /// <summary>
        /// Builds an extra WHERE fragment from the clicked button's caption and requests the
        /// terminal list tagged "Search". "All" adds no condition. "0-9" keeps names whose first
        /// character code is below 65 or above 90, that is outside A to Z. Any other caption, such
        /// as "B", adds "And fibsacct like 'B%' ", with single quotes doubled so they stay inside
        /// the literal. "Refresh" sends the fragment as it stands after the reset above, which is
        /// empty, and "Confirm" sends nothing.
        /// </summary>
        private void search_RadioButtonChecked(object sender, EventArgs e)
        {
            search.DataContext = null;
            search.ItemsSource = null;
            tcMainstring = string.Empty;
            lcFilter = ((ContentControl)sender).Content.ToString();
            mClient = ServiceFactory.CreateMasterClient();

            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All") tcMainstring = string.Empty;
                else if (lcFilter == "0-9") tcMainstring = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                else tcMainstring = tcMainstring + "And fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getClientListCompleted += mClient_getClientListCompleted;
                mClient.getClientListAsync(tcMainstring, "Search");
            }
            if (lcFilter == "Refresh")
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getClientListCompleted += mClient_getClientListCompleted;
                mClient.getClientListAsync(tcMainstring, "Search");
            }
        }

        /// <summary>
        /// Detaches the radio handler so the next opening's += does not add a second copy. It also
        /// removes and re-adds SearchDone, which keeps the single subscription made in the
        /// constructor. The grid source is cleared so the next opening starts empty.
        /// </summary>
        private void search_Closed(object sender, EventArgs e)
        {
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.SearchDone += search_SearchDone;
            search.ItemsSource = string.Empty;
        }

        /// <summary>
        /// When the dialog reports a completed pick, copies the selected row's terminal code and
        /// name into the form, hides the dialog and detaches the radio handler. A cancelled search
        /// or a missing selection leaves the form unchanged.
        /// </summary>
        private void search_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                getClientlisttable mSelectRecord = search.TableView.DataControl.SelectedItem as getClientlisttable;
                if (mSelectRecord != null)
                {
                    ctxtTermicode.Text = mSelectRecord.CTERMCODE;
                    ctxtTerminst.Text = mSelectRecord.FIBSACCT;
                    search.Hide();
                    completedWork = false;
                    search.RadioButtonChecked -= search_RadioButtonChecked;

                }
            }
        }

        /// <summary>
        /// Cancels the dropdown on a read-only exchange combo, so the value cannot be changed
        /// through the popup; the type check guards the cast.
        /// </summary>
        private void ccboExchange_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (typeof(ComboBoxEdit) == sender.GetType())
            {
                if (((ComboBoxEdit)sender).IsReadOnly)
                {
                    ((ComboBoxEdit)sender).CancelPopup();
                }
            }
        }

        /// <summary>
        /// Reacts only when validation runs because focus left the editor, the box is not empty and
        /// add or edit mode is on. It asks for terminals whose CTERMCODE equals the trimmed text,
        /// with single quotes doubled to stay inside the literal. The call is tagged "Lost", so the
        /// reply either fills the terminal name or reports an unknown code.
        /// </summary>
        private void ctxtTermicode_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (ctxtTermicode.Text != string.Empty && SearchVar)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getClientListCompleted += mClient_getClientListCompleted;
                    mClient.getClientListAsync(" and Ldfibs.CTERMCODE = '" + ctxtTermicode.Text.Trim().Replace("'", "''") + "' ", "Lost");
                    IsLoading = true;
                }
            }
        }

        /// <summary>
        /// Space toggles the exchange dropdown open or closed.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (ccboExchange.IsPopupOpen)
                    ccboExchange.ClosePopup();
                else
                    ccboExchange.ShowPopup();
            }
        }

        /// <summary>
        /// Clears the terminal code before the mode check, then opens the terminal dialog with the
        /// radio handler hooked and the columns regenerated.
        /// </summary>
        private void ClientBtn_Click(object sender, RoutedEventArgs e)
        {
            ctxtTermicode.Text = string.Empty;
            if (!SearchVar) return;
            search.RadioButtonChecked += search_RadioButtonChecked;
            SearchGridColumnGenerator();
            search.ShowDialog();
        }

        private void ctxtTermicode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
            {
                // Enter in the terminal code box opens the same dialog; the handler ignores its
                // arguments, so null is passed.
                ClientBtn_Click(null, null);
            }
        }

        #endregion

        #region Function Completed events
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Unhooks from the client currently held in mOptionHistory; the reply content itself
            // is not used.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// Handles the full load. It puts the screen in view mode with every field read-only and
        /// the pager enabled, unpacks exchanges, custodians and the three lookup lists, shows the
        /// first record and sizes the pager. With no records it still binds the lookups but clears
        /// every field. Any exception is logged, and only the loading indicator is reset.
        /// </summary>
        private void mClient_getCustodianCompleted(object sender, getCustodianCompletedEventArgs e)
        {
            try
            {
                myPager.IsEnabled = true;
                mClient.getCustodianCompleted -= mClient_getCustodianCompleted;
                // IsLoading is cleared before processing starts, so a failure further down does
                // not leave the indicator on.
                IsLoading = false;
                ccboExchange.IsReadOnly = ctxtCustcode.IsReadOnly = ctxtCustdinst.IsReadOnly = ctxtPartcode.IsReadOnly
=  ctxtCCUSTODIANPAN.IsReadOnly = ctxtCCUSTODIANEMAIL.IsReadOnly =  ctxtCCUSTODIANADDRESS.IsReadOnly = cbcCorrCity.IsReadOnly = cbcCorrState.IsReadOnly = ctxtCCUSTODIANSTATEOTHER.IsReadOnly = ctxtCountry.IsReadOnly = ntxtCCUSTODIANPINCODE.IsReadOnly = ctxtCCUSTODIANMOBILE.IsReadOnly = ctxtNCUSTODIANSTDCODE.IsReadOnly = ctxtCCUSTODIANTELEPHONE.IsReadOnly = ctxtNCUSTODIANISDCODE.IsReadOnly = true;
                // The terminal code box is disabled in view mode, and AddFunction and EditFunction
                // re-enable it.
                ctxtTermicode.IsEnabled = false;
                mContainer = null;
                // ErrorHandle gates the rest of the handler on e.Error, and Execute must succeed
                // before any container slot is read.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    if (DeCompressor.Execute(e.Result, out mContainer, true, string.Empty, string.Empty))
                    {
                        // The toolbar buttons are set from the role information sent with the
                        // reply.
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        // Slot 0 holds exchanges and slot 1 holds custodians; slots 2 to 4 are
                        // read further down for countries, states and cities.
                        _Exchangelist = DeCompressor.Execute<List<getExchangemaster>>(mContainer[0].ListItem, string.Empty);
                        _Custodianlist = DeCompressor.Execute<List<CustodianSC>>(mContainer[1].ListItem, string.Empty);
                        _CustAddresslist = DeCompressor.Execute<List<CustodianSC>>(mContainer[1].ListItem, string.Empty);
                        if (_Custodianlist != null && _Custodianlist.Count > 0)
                        {
                            LayoutRoot.DataContext = _Custodianlist[0];
                            // Update pager control
                            ln_MaxRecNo = _Custodianlist.Count;
                            // The pager is sized to the record count, so 12 records give 12 pages,
                            // and the form then shows the first record.
                            myPager.InitializePager(ln_MaxRecNo);
                            ln_RecNo = 1;
                            ccboExchange.Text = _Custodianlist.FirstOrDefault().CEXCHCODE;
                            ctxtPartcode.Text = _Custodianlist.FirstOrDefault().CCUSTODIAN;
                            ctxtTermicode.Text = _Custodianlist.FirstOrDefault().CTERMINALCODE;
                            ctxtTerminst.Text = _Custodianlist.FirstOrDefault().FIBSACCT;
                            ctxtCustcode.Text = _Custodianlist.FirstOrDefault().CCUSTODIANCODE;
                            ctxtCustdinst.Text = _Custodianlist.FirstOrDefault().CCUSTODIANNAME;
                            ctxtCCUSTODIANADDRESS.Text = _Custodianlist.FirstOrDefault().CCUSTODIANADDRESS;
                            ctxtCountry.Text = _Custodianlist.FirstOrDefault().CCUSTODIANCOUNTRY;
                            cbcCorrState.Text = _Custodianlist.FirstOrDefault().CCUSTODIANSTATE;
                            ctxtCCUSTODIANSTATEOTHER.Text = _Custodianlist.FirstOrDefault().CCUSTODIANSTATEOTHER;
                            cbcCorrCity.Text = _Custodianlist.FirstOrDefault().CCUSTODIANCITY;
                            ntxtCCUSTODIANPINCODE.Text = _Custodianlist.FirstOrDefault().CCUSTODIANPINCODE;
                            ctxtNCUSTODIANSTDCODE.Text = Convert.ToString(_Custodianlist.FirstOrDefault().NCUSTODIANSTDCODE);
                            ctxtNCUSTODIANISDCODE.Text = Convert.ToString(_Custodianlist.FirstOrDefault().NCUSTODIANISDCODE);
                            ctxtCCUSTODIANTELEPHONE.Text = _Custodianlist.FirstOrDefault().CCUSTODIANTELEPHONE;
                            ctxtCCUSTODIANMOBILE.Text = _Custodianlist.FirstOrDefault().CCUSTODIANMOBILE;
                            ctxtCCUSTODIANEMAIL.Text = _Custodianlist.FirstOrDefault().CCUSTODIANEMAIL;
                            ctxtCCUSTODIANPAN.Text = _Custodianlist.FirstOrDefault().CCUSTODIANPAN;
                            // Country lookup from slot 2, displayed and valued by its Ccountry
                            // field.
                            ctxtCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[2].ListItem, string.Empty);
                            ctxtCountry.DisplayMember = "Ccountry";
                            ctxtCountry.ValueMember = "Ccountry";
                            // When not editing, a blank stored country falls back to "INDIA", so
                            // the country combo starts on that entry.
                            if (CurrCRUDState != "Updated")
                                ctxtCountry.Text = string.IsNullOrWhiteSpace(_Custodianlist.FirstOrDefault().CCUSTODIANCOUNTRY) ? "INDIA" : _Custodianlist.FirstOrDefault().CCUSTODIANCOUNTRY;
                            _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[3].ListItem, string.Empty);
                            cbcCorrState.ItemsSource = _citystate;
                            cbcCorrState.ValueMember = "Cstate";
                            cbcCorrState.DisplayMember = "Cstate";
                            _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[4].ListItem, string.Empty);
                            cbcCorrCity.ItemsSource = _cityper;
                            cbcCorrCity.ValueMember = "Ccity";
                            cbcCorrCity.DisplayMember = "Ccity";
                            // The texts are read after all three lookups are bound, and they are
                            // written back in view and update mode, so the combos show the
                            // record's own country, state and city.
                            var lcCCUSTODIANCOUNTRY = ctxtCountry.Text;
                            var lcCCUSTODIANSTATE = cbcCorrState.Text;
                            var lcCCUSTODIANCITY = cbcCorrCity.Text;

                            if (CurrCRUDState == "" || CurrCRUDState == "Updated")
                            {
                                ctxtCountry.Text = lcCCUSTODIANCOUNTRY;
                                cbcCorrState.Text = lcCCUSTODIANSTATE;
                                cbcCorrCity.Text = lcCCUSTODIANCITY;
                            }

                        }
                        else
                        {
                            // With an empty list the lookups are still bound so Add can use them,
                            // and every field is cleared so no earlier record stays on screen.
                            ctxtCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[2].ListItem, string.Empty);
                            ctxtCountry.DisplayMember = "Ccountry";
                            ctxtCountry.ValueMember = "Ccountry";
                            _citystate = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[3].ListItem, string.Empty);
                            cbcCorrState.ItemsSource = _citystate;
                            cbcCorrState.ValueMember = "Cstate";
                            cbcCorrState.DisplayMember = "Cstate";
                            _cityper = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[4].ListItem, string.Empty);
                            cbcCorrCity.ItemsSource = _cityper;
                            cbcCorrCity.ValueMember = "Ccity";
                            cbcCorrCity.DisplayMember = "Ccity";
                            ccboExchange.Text = ctxtPartcode.Text = ctxtTermicode.Text = ctxtTerminst.Text = ctxtCustcode.Text = ctxtCustdinst.Text = string.Empty;
                            ctxtCCUSTODIANPAN.Text = ctxtCCUSTODIANEMAIL.Text = ctxtCCUSTODIANADDRESS.Text = cbcCorrCity.Text = cbcCorrState.Text = ctxtCCUSTODIANSTATEOTHER.Text = ctxtCountry.Text = ntxtCCUSTODIANPINCODE.Text = ctxtCCUSTODIANMOBILE.Text = ctxtNCUSTODIANSTDCODE.Text = ctxtCCUSTODIANTELEPHONE.Text = ctxtNCUSTODIANISDCODE.Text = string.Empty;                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Two exact server error texts are shown as friendlier messages and leave the toolbar
        /// transaction as it is. Any other error goes through ErrorHandle and cancels the
        /// transaction. On success an edit or delete commits and reloads everything, while an
        /// insert clears the form through AddFunction for the next entry and then cancels the
        /// toolbar transaction.
        /// </summary>
        private void mProcMaster_ExProcCustdionMastCompleted(object sender, ExProcCustdionMastCompletedEventArgs e)
        {
            try
            {
                // Unhooked first so this handler runs once per request, even though mClient is
                // replaced by the reload that may follow.
                mClient.ExProcCustdionMastCompleted -= mProcMaster_ExProcCustdionMastCompleted;
                IsLoading = false;
                if (e.Error != null && e.Error.Message == "dress Must be minimum 5 and maximum 60 digits.")
                    MessageHelper.Show("Address Must be minimum 5 and maximum 60 digits.", "Address Error");
                else if (e.Error != null && e.Error.Message == "bile should be minimum 10 digit")
                    MessageHelper.Show("Mobile should be minimum 10 digit");
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                    {
                        // The message uses the state word, for example "Record Updated
                        // Successfully."
                        MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Custodian Master", ccboExchange);
                        if (Convert.ToString(CurrCRUDState) != "Inserted")
                        {
                            // CommitTransaction runs before FillViewData, whose reply returns the
                            // form to view mode with fresh data.
                            btnBasic.CommitTransaction();
                            FillViewData();
                        }
                        else
                        {
                            // AddFunction leaves CurrCRUDState as "Inserted", so the next Save
                            // inserts again.
                            AddFunction();
                            btnBasic.CancelTransaction();
                        }


                    }
                    else
                    {
                        // A failed save leaves the entered values on the form and cancels the
                        // toolbar transaction.
                        btnBasic.CancelTransaction();
                    }
                }
            }
            catch (Exception exc)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sorts the rows by FIBSACCT and routes on the tag given to the request. "Search" fills
        /// the dialog grid and shows a message when nothing matched. "Lost" copies the first
        /// match's code and name into the form, or reports that the code does not exist.
        /// </summary>
        private void mClient_getClientListCompleted(object sender, getClientListCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.getClientListCompleted -= mClient_getClientListCompleted;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    if (DeCompressor.Execute(e.Result, out mContainer, true, string.Empty, string.Empty))
                    {
                        _Clientlist = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem, string.Empty);
                        if (_Clientlist != null && _Clientlist.Count > 0)
                            _Clientlist = _Clientlist.OrderBy(z => z.FIBSACCT).ToList();

                        // UserState is the second argument passed to getClientListAsync, either
                        // "Search" or "Lost" in this screen.
                        if (Convert.ToString(e.UserState) == "Search")
                        {
                            if (_Clientlist != null && _Clientlist.Count > 0)
                            {
                                search.ItemsSource = _Clientlist;
                            }    
                            else
                            {
                                search.ItemsSource = _Clientlist;
                                MessageHelper.Show("No data found", "Data");
                            }
                        }
                        else if (Convert.ToString(e.UserState) == "Lost")
                        {
                            if (_Clientlist != null && _Clientlist.Count > 0)
                            {
                                ctxtTermicode.Text = _Clientlist.FirstOrDefault().CTERMCODE;
                                ctxtTerminst.Text = _Clientlist.FirstOrDefault().FIBSACCT;
                            }
                            else
                            {
                                MessageHelper.Show("Terminal Code Does Not Exist", "Terminal Code Error", ctxtTermicode);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion
        #region Dispose
        /// <summary>
        /// Aborts any calls still running, unhooks handlers from the clients, controls and dialogs,
        /// and nulls the lists, strings and helper objects. Only the clients currently held in
        /// mClient and mOptionHistory are reached. Members used afterwards will be null, so this
        /// must be the last call made on the control.
        /// </summary>
        public void Dispose()
        {
            //***Aborting our client transactions 
            if (mClient != null)
            {
                // Abort ends any call still running on the client before its handlers are removed.
                mClient.Abort();
                mClient.getCustodianCompleted -= mClient_getCustodianCompleted;
                mClient.getClientListCompleted -= mClient_getClientListCompleted;
                mClient.ExProcCustdionMastCompleted -= mProcMaster_ExProcCustdionMastCompleted;
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                //***Aborting our option History  transactions 
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }
            ccboExchange.KeyDown -= ccboExchange_KeyDown;
            ccboExchange.PopupOpened -= ccboExchange_PopupOpened;
            mSearchBox.GridDoubleClickHandler -= mSearchBox_GridDoubleClickHandler;
            ctxtTermicode.KeyDown -= ctxtTermicode_KeyDown;
            search.Closed -= search_Closed;
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            tcMainstring = null;
            lcFilter = null;
            _Clientlist = null;
            _Custodianlist = null;
            _CustAddresslist = null;
            _Exchangelist = null;
            lstShortcutInfo = null;
            CustoParam = null;
            mContainer = null;
            // myPager, search and mSearchBox are nulled only after their handlers have been
            // removed above, because those removals need the instances.
            myPager = null;
            search = null;
            mSearchBox = null;
            generateCol = null;
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// The exchange combo receives the default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ccboExchange;
            }
        }

        public string GetTitle()
        {
            // Fixed title used by the host for this screen.
            return "Custodian Master";
        }
        #endregion

        #region not required function
        private void txtEmailID_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        private void ctxtEmailId_Validate(object sender, ValidationEventArgs e)
        {
        }

        private void ctxtGstNumber_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        private void ntxtpincode_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        private void ctxtAddress1_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// During an insert, finds loaded custodian rows whose trimmed code equals the trimmed
        /// entry, then copies the name, address and contact details from the first match; for
        /// example, " C01 " matches a stored "C01". Outside insert mode, or with a blank code,
        /// nothing changes.
        /// </summary>
        private void ctxtCustcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtCustcode.Text))
            {
                if (CurrCRUDState == "Inserted")
                {
                    List<CustodianSC> lstCustD;
                    var lcCustCd = ctxtCustcode.Text.Trim();
                    lstCustD = _CustAddresslist.Where(i => i.CCUSTODIANCODE.Trim() == lcCustCd).ToList();


                    if (lstCustD != null && lstCustD.Count > 0)
                    {
                        ctxtCustdinst.Text = lstCustD.FirstOrDefault().CCUSTODIANNAME;
                        ctxtCCUSTODIANADDRESS.Text = lstCustD.FirstOrDefault().CCUSTODIANADDRESS;
                        ctxtCountry.Text = lstCustD.FirstOrDefault().CCUSTODIANCOUNTRY;
                        cbcCorrState.Text = lstCustD.FirstOrDefault().CCUSTODIANSTATE;
                        ctxtCCUSTODIANSTATEOTHER.Text = lstCustD.FirstOrDefault().CCUSTODIANSTATEOTHER;
                        cbcCorrCity.Text = lstCustD.FirstOrDefault().CCUSTODIANCITY;
                        ntxtCCUSTODIANPINCODE.Text = lstCustD.FirstOrDefault().CCUSTODIANPINCODE;
                        ctxtNCUSTODIANSTDCODE.Text = Convert.ToString(lstCustD.FirstOrDefault().NCUSTODIANSTDCODE);
                        ctxtNCUSTODIANISDCODE.Text = Convert.ToString(lstCustD.FirstOrDefault().NCUSTODIANISDCODE);
                        ctxtCCUSTODIANTELEPHONE.Text = lstCustD.FirstOrDefault().CCUSTODIANTELEPHONE;
                        ctxtCCUSTODIANMOBILE.Text = lstCustD.FirstOrDefault().CCUSTODIANMOBILE;
                        ctxtCCUSTODIANEMAIL.Text = lstCustD.FirstOrDefault().CCUSTODIANEMAIL;
                        ctxtCCUSTODIANPAN.Text = lstCustD.FirstOrDefault().CCUSTODIANPAN;


                    }
                }
            }
        }

        private void mClient_22getCustodianCompleted(object sender, getCustodianCompletedEventArgs e)
        {
            try
            {
                mClient.getCustodianCompleted -= mClient_22getCustodianCompleted;
                IsLoading = false;

                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
                {
                    if (DeCompressor.Execute(e.Result, out mContainer, true, string.Empty, string.Empty))
                    {
                        List<CustodianSC> lstCustD;
                        _CustAddresslist = DeCompressor.Execute<List<CustodianSC>>(mContainer[1].ListItem, string.Empty);
                        var lcCustCd = ctxtCustcode.Text.Trim();
                        lstCustD = _CustAddresslist.Where(i => i.CCUSTODIANCODE.Trim() == lcCustCd).ToList();
                        if (_CustAddresslist != null && _CustAddresslist.Count > 0)
                        {
                            ctxtCustdinst.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANNAME;
                            ctxtCCUSTODIANADDRESS.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANADDRESS;
                            ctxtCountry.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANCOUNTRY;
                            cbcCorrState.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANSTATE;
                            ctxtCCUSTODIANSTATEOTHER.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANSTATEOTHER;
                            cbcCorrCity.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANCITY;
                            ntxtCCUSTODIANPINCODE.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANPINCODE;
                            ctxtNCUSTODIANSTDCODE.Text = Convert.ToString(_CustAddresslist.FirstOrDefault().NCUSTODIANSTDCODE);
                            ctxtNCUSTODIANISDCODE.Text = Convert.ToString(_CustAddresslist.FirstOrDefault().NCUSTODIANISDCODE);
                            ctxtCCUSTODIANTELEPHONE.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANTELEPHONE;
                            ctxtCCUSTODIANMOBILE.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANMOBILE;
                            ctxtCCUSTODIANEMAIL.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANEMAIL;
                            ctxtCCUSTODIANPAN.Text = _CustAddresslist.FirstOrDefault().CCUSTODIANPAN;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion

        /// <summary>
        /// In add or edit mode, narrows the city combo to cities whose Cstate equals the selected
        /// state and selects the first one. In view mode it restores the full city list. When no
        /// lookup item is selected, the city list is left as it is.
        /// </summary>
        private void cbcCorrState_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    var _objState = cbcCorrState.SelectedItem as getCityStateLookupSC;
                    if (_objState != null)
                    {
                        IEnumerable<getCityStateLookupSC> _cityCity;
                        _cityCity = _cityper.Where(i => i.Cstate == _objState.Cstate);
                        List<getCityStateLookupSC> lstEchstat = new List<getCityStateLookupSC>();
                        lstEchstat.AddRange(_cityCity.ToList());
                        cbcCorrCity.ItemsSource = lstEchstat;
                        cbcCorrCity.SelectedIndex = 0;
                    }
                }
                else
                {
                    cbcCorrCity.ItemsSource = _cityper;
                    cbcCorrCity.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// In add or edit mode, INDIA switches to the state and city combos, with states filtered
        /// to INDIA and cities filtered to the first state. Any other country hides the combos,
        /// shows free-text boxes and clears them. Assign reads these layout visibilities to decide
        /// which control supplies city and state.
        /// </summary>
        private void cbcCorCountry_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
                {
                    var _objCorCountry = ctxtCountry.SelectedItem as getCityStateLookupSC;
                    if (_objCorCountry != null)
                    {
                        if (_objCorCountry.Ccountry == "INDIA")
                        {
                            IEnumerable<getCityStateLookupSC> ENIta;
                            ENIta = _citystate.Where(i => i.Ccountry == _objCorCountry.Ccountry);
                            List<getCityStateLookupSC> LstECountry = new List<getCityStateLookupSC>();
                            LstECountry.AddRange(ENIta.ToList());
                            cbcCorrState.ItemsSource = LstECountry;
                            cbcCorrState.SelectedIndex = 0;
                            cbcCorrState.Visibility = Visibility.Visible;
                            cbcCorrState.IsReadOnly = false;
                            ctxtState.Visibility = Visibility.Hidden;
                            LstECountry = new List<getCityStateLookupSC>();
                            IEnumerable<getCityStateLookupSC> ENEea;
                            // The state text is read after SelectedIndex = 0, so the cities are
                            // filtered by the newly chosen first state.
                            ENEea = _cityper.Where(i => i.Cstate == cbcCorrState.Text);
                            LstECountry.AddRange(ENEea.ToList());
                            cbcCorrCity.ItemsSource = LstECountry;
                            cbcCorrCity.SelectedIndex = 0;
                            lytCorCitycmb.Visibility = Visibility.Visible;
                            lytCorCitytxt.Visibility = Visibility.Collapsed;
                            lytCorStatecmb.Visibility = Visibility.Visible;
                            lytCorStatetxt.Visibility = Visibility.Collapsed;
                        }
                        else
                        {
                            ctxtCity.Text = ctxtState.Text = string.Empty;
                            cbcCorrState.Visibility = Visibility.Collapsed;
                            ctxtState.Visibility = Visibility.Visible;
                            lytCorCitycmb.Visibility = Visibility.Collapsed;
                            lytCorCitytxt.Visibility = Visibility.Visible;
                            lytCorStatecmb.Visibility = Visibility.Collapsed;
                            lytCorStatetxt.Visibility = Visibility.Visible;
                        }
                    }
                }
            }
        }
    }
}
