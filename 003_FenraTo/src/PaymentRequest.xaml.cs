/*
 * Runs a payment request screen. On start it loads the branch, product, firm, firm bank and pay
 * mode lists and fills the lookups from them. It then fetches client balances into a grid for the
 * chosen filters, lets the user enter or import pay amounts, and uploads the flagged rows to a
 * save service. Rows live in pics, and each row's Token holds pipe-separated fields: the fourth is
 * the row's index in pics, and the third turns to Y once the row is edited. Save and Clear act
 * only after a Refresh has passed its checks, and Import only once rows are loaded. Each
 * completion handler is attached just before its call and detaches itself when it runs.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using DevExpress.Xpf.Editors;
using FenraTo;
using Model;
using System.Windows.Input;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using FenraTo.Common;
using DevExpress.Xpf.Grid.LookUp;
using System.Reflection;
using System.Collections.ObjectModel;
using System.IO;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Controls;
using xlsxver = FenraTo.AppResources;
using Microsoft.Win32;
using TalteTra;
using FenraTo.ServiceReference1;
using FenraTo.AddonProxy;
namespace FenraTo
{
    public partial class PaymentRequest : BaseControl, IBaseControl
    {
        /// <summary>
        /// Service client for data-table lookups and saves. A new one is created for each call and
        /// kept here so its completion handler and Dispose can reach it.
        /// </summary>
        Service1Client mClient = null;
        /// <summary>
        /// Add-on service client. It is recreated before each call, so Dispose detaches and aborts
        /// only the latest instance.
        /// </summary>
        AddonServiceClient loWebSrvPayReq = null;
        /// <summary>
        /// Name of the uploaded archive. SaveClickNew builds it, and the upload completion handler
        /// passes it to the save call.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Error text handed to the data-table call. A successful lookup reply overwrites it with
        /// the reply's p_Error.
        /// </summary>
        string p_Error;
        /// <summary>
        /// State tag that only the non-requested save call sends.
        /// </summary>
        string cUserState = string.Empty;
        /// <summary>
        /// Comma list of branch codes from the branch lookup. RefreshClick overwrites it with an
        /// empty string or the lookup text before sending.
        /// </summary>
        string tcBranchDetails;
        string tcProductDetails;
        /// <summary>
        /// Comma list of selected firms, rebuilt by TextLoadDetails. Refresh requires it to contain
        /// the login firm number, and the client-bank query splits it on commas.
        /// </summary>
        string tcFirmDetails;
        /// <summary>
        /// Rows bound to the grid, replaced by whichever refresh reply arrives last. Token field 3
        /// of each row is its index in this list, so the list order must stay fixed between load
        /// and save.
        /// </summary>
        List<tblPay> pics;
        /// <summary>
        /// Rows chosen for the current save, rebuilt on each confirmed save.
        /// </summary>
        List<tblPay> TempPic = new List<tblPay>(); //To get Token field value 
        /// <summary>
        /// Uploader for the current save, kept so Dispose can detach its handlers.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Set once RefreshClick passes its checks. SaveClickNew, ClearClick and ExcelClick1 do
        /// nothing while it is false.
        /// </summary>
        bool lRefreshedClicked = false;
        /// <summary>
        /// Select-all toggles for the branch, product and firm lookups. They are set to true after
        /// load and flipped by the StartSorting handlers.
        /// </summary>
        bool SortingBranchFlag = false;
        bool SortingProductFlag = false;
        bool SortingFirmFlag = false;
        /// <summary>
        /// True when Requested-Record is among the client filters. It switches both Refresh and
        /// Save to the requested-record service calls.
        /// </summary>
        bool ProcessReq = false;
        App app = (App)Application.Current;
        /// <summary>
        /// Firm bank choices from the load reply. The first entry fills blank FirmBank cells after
        /// a refresh, and the list also feeds the firm bank picker and combo.
        /// </summary>
        List<tblld> lstFirmBank = null;
        List<GetBranchMaster> listBranch = null;
        List<GetProductMaster> listProduct = null;
        List<GetFirmMaster> listFirm = null;
        /// <summary>
        /// Raw containers from the load reply, in a fixed order: branch, product, firm, firm bank,
        /// pay mode.
        /// </summary>
        List<ListContainer> lstContainer = null;
        /// <summary>
        /// Combo editor built during a refresh for the firm bank column.
        /// </summary>
        ComboBoxEditSettings cboFirmBank = null;
        /// <summary>
        /// Pay mode choices shown by the PayMode picker, replaced by the load reply.
        /// </summary>
        List<tblld> lstPayMode = new List<tblld>();
        /// <summary>
        /// First pipe field of the login details. Its prefix decides the client bank lock and
        /// whether the Requested-Record filter is offered.
        /// </summary>
        string lcLoginFirmDetails = null;
        /// <summary>
        /// Last header text produced by GenReportHeader.
        /// </summary>
        string sRepHdr = string.Empty;
        /// <summary>
        /// Reader over the import file, closed when the loop ends or when a line fails FileCheck.
        /// </summary>
        StreamReader loPaymentImport = null;
        // Constructor
        public PaymentRequest()
        {
            // Only one copy of this screen may be open at a time.
            AllowMultipleInstance = false;
            InitializeComponent();
            // Shortcut rows are registered before the toolbar delegates are wired.
            ShortCutBind();
            // The navigation toolbar is the control whose delegates ButtonFuncCall fills in.
            _CurrActionControl = navCrud;
            navCrud.ShowSampleFile = true;
            // PageLoad only starts the master-data request, so the lookups fill later, when the
            // reply arrives.
            PageLoad();
        }

        /// <summary>
        /// Routes each toolbar button to its handler. Each delegate returns true whatever the
        /// handler did.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.SaveFunc = () => { SaveClickNew(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.ClearDataFunc = () => { ClearClick(); return true; };
            navCrud.ImportFunc = () => { ImportData(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.SampleFileFunc = () => { CommandSampleFile(); return true; };
        }
        private bool CommandSampleFile()
        {
            // Requests the tab-delimited sample import file for this screen, passing this control
            // as state. No completion handler is attached here.
            loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient(); loWebSrvPayReq.getSampleFilesAsync("Addon I-Payment Request-Multiple Files", "Tab Delimited", this, null); return true;
        }

        /// <summary>
        /// Reads a pipe-separated text file and copies amount, pay mode and firm bank onto loaded
        /// rows with the same client code. For example, the line "C01|2500|NEFT|" sets PayReq 2500
        /// and PayMode NEFT on every C01 row and keeps its FirmBank because field 4 is blank. It
        /// also flips the token flag from N to Y so the save includes the row, and adds one to the
        /// count.
        /// </summary>
        private void ImportData()
        {
            // Records the click with the option-history service before any check runs.
            loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient(); loWebSrvPayReq.OptionHistoryAsync("Personal Addon I", "Payment Request - Multiple Payment Request - Import Click", 2376, null);
            // Import only updates rows that already exist and never adds any, so data must be
            // loaded first.
            if (pics == null)
            {
                MessageHelper.Show("Please Refresh the Data before Import"); return;
            }
            int RecNumber = 0; string fname = string.Empty; string lcStr = string.Empty;
            OpenFileDialog dlg = new OpenFileDialog();
            dlg.Multiselect = false;
            dlg.Filter = "All files (*.*)|*.*";
            if (dlg.ShowDialog() == true)
            {
                fname = dlg.FileName.Trim();
                loPaymentImport = new StreamReader(dlg.OpenFile());
                StreamReader rd = loPaymentImport;
                string sReadLine = rd.ReadLine();
                // An empty first line read as null, that is an empty file, ends the import without
                // a message.
                if (sReadLine == null) return;
                // The loop stops at the first blank line or at end of file, so lines after a blank
                // one are ignored.
                do
                {
                    //Read Txt File
                    //Code|Amount|PayMode|FirmBank
                    string check = FileCheck(sReadLine);
                    if (!string.IsNullOrWhiteSpace(check))
                    {
                        rd.Close();
                        MessageHelper.Show(check);
                        return;
                    }
                    // cols[0] is the client code, cols[1] the amount, cols[2] the pay mode and
                    // cols[3] the firm bank.
                    string[] cols = sReadLine.Split(new string[] { "|" }, StringSplitOptions.None);
                    // Codes are compared after trimming both sides. Lines with a code not found in
                    // pics are skipped without a message.
                    if (pics.Where(x => x.ClientCode.Trim() == cols[0].Trim()).Select(Y => Y).ToList().Count > 0)
                    {
                        foreach (var item in pics.Where(x => x.ClientCode.Trim() == cols[0].Trim()).Select(Y => Y).ToList())
                        {
                            // Imported amounts are not checked against the balance here.
                            // SaveClickNew caps them against the three amount columns when saving.
                            item.PayReq = Convert.ToDouble(cols[1]);
                            item.PayMode = cols[2];
                            // Replacing |N| with |Y| is what makes SaveClickNew pick the row up.
                            item.Token = item.Token.Trim().Replace("|N|", "|Y|");
                            // A blank fourth field keeps the row's current firm bank.
                            item.FirmBank = string.IsNullOrWhiteSpace(cols[3]) ? item.FirmBank : cols[3];
                        }
                        // Counts matching lines, not rows: a code that matches two rows still adds
                        // one.
                        RecNumber++;
                    }
                    sReadLine = rd.ReadLine();
                } while (sReadLine != null && !string.IsNullOrWhiteSpace(sReadLine));
                rd.Close();
                rd = null;
                // Rebinding and refreshing shows the values that were written straight onto the
                // row objects.
                grPay.ItemsSource = pics;
                grPay.RefreshData();
                MessageHelper.Show(RecNumber.ToString().Trim() + " - Records Updated.", "Payment Request");
            }
        }
        private void InfoClick()
        {
            // Turns on the base control's shortcut key panel.
            base.ShowShortcutKeyInfo = true;
        }
        // To initialise the Page Load
        private void PageLoad()
        {
            // Toolbar delegates and control events are wired before any service reply can arrive.
            ButtonFuncCall();
            PageEvent();
            // Starts the code selector on its first item. RefreshClick reads this value to choose
            // between client and terminal codes.
            cboCode.SelectedIndex = 0;
            loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
            // The handler is attached before the call so the reply that fills the lookups is
            // caught.
            loWebSrvPayReq.LD_Payrequest_LoadedCompleted += loWebSrvPayReq_LD_Payrequest_LoadedCompleted;
            loWebSrvPayReq.LD_Payrequest_LoadedAsync(null);

            // Login details are pipe-separated, and only the first field is kept.
            string[] lcData = app.Current_LoginDtl.Split(new string[] { "|" }, StringSplitOptions.None);
            lcLoginFirmDetails = lcData[0].ToString();
            // For login firms with this prefix the client bank column is read-only, and
            // ButtonInfo_Click also skips the client-bank picker for them.
            if (lcLoginFirmDetails.StartsWith("WELTEZA-"))
            {
                grPay.Columns["ClientBank"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            // Only Refresh is enabled until data loads.
            BtnEnableDisable(true, false, false, false);

            // For this licence value, users with CurrentUser.OleClass cannot change the
            // ignore-sub-broker option.
            if (app.lcLicVal == "ACML-00001" && CurrentUser.OleClass)
                chkIgnoreSubBroker.IsEnabled = false;
        }

        // To initialise the Page Events
        private void PageEvent()
        {
            // Space on any of the five lookups opens its popup, through the key handlers below.
            cboFirmSelection.KeyDown += new KeyEventHandler(cboFirmSelection_KeyDown);
            cboCode.KeyDown += new KeyEventHandler(cboCode_KeyDown);
            cboProduct.KeyDown += new KeyEventHandler(cboProduct_KeyDown);
            cboClientFilter.KeyDown += new KeyEventHandler(cboClientFilter_KeyDown);
            cboBranch.KeyDown += new KeyEventHandler(cboBranch_KeyDown);

            // Focus goes back to the first row after each sort.
            grPay.EndSorting += new RoutedEventHandler(GrOnOffBrok_EndSorting);

            // Space in the pay mode, firm bank or client bank column opens the matching picker.
            grvwPay.KeyDown += new KeyEventHandler(grvwPay_KeyDown);
            // Blocks PayReq edits on rows that are already in process.
            grvwPay.ShowingEditor += grvwPay_ShowingEditor;
        }

        /// <summary>
        /// Cancels the PayReq editor on rows whose CSTATUS is IN PROCESS. Other columns of those
        /// rows stay editable.
        /// </summary>
        private void grvwPay_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Negative handles are skipped, so only data rows reach the tblPay cast.
            if (e.RowHandle < 0) return;

            if (e.Column.FieldName == "PayReq" && ((tblPay)e.Row).CSTATUS == "IN PROCESS")
            {
                e.Cancel = true;
            }
        }

        #region Filter CheckBox Events

        /// <summary>
        /// Sorting the branch lookup by its NSelect column works as a select-all toggle. Each click
        /// writes the current flag into every branch and then flips the flag. After load the flag
        /// is true, so the first click selects all (already selected), the second clears all, and
        /// the third selects all again.
        /// </summary>
        private void PART_GridControl_StartSorting_Branch(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var myGridControl = (DevExpress.Xpf.Grid.GridControl)sender;
            // Only the first sort entry is checked, so sorting by any other column sorts normally.
            if (myGridControl.Columns[(myGridControl.SortInfo[0].FieldName)].FieldName == "NSelect")
            {
                var lstSource = (List<GetBranchMaster>)cboBranch.ItemsSource;
                // listBranch is null until the load reply arrives, and the lookup source must hold
                // at least one row.
                if (listBranch != null && lstSource.Count > 0)
                {
                    listBranch.ForEach(x => x.NSelect = SortingBranchFlag);
                    // Assigning the list again makes the lookup show the changed NSelect values.
                    cboBranch.ItemsSource = listBranch;
                    if (SortingBranchFlag)
                    {
                        // The text is set directly so the display matches the new selection
                        // without reopening the popup.
                        cboBranch.Text = "(All Selected)";
                    }
                    else
                    {
                        cboBranch.Text = "";
                    }
                    SortingBranchFlag = !SortingBranchFlag;
                }
            }
        }

        /// <summary>
        /// Rebuilds tcBranchDetails from the branch selection when the popup closes. If no source
        /// is loaded yet, it only warns.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboBranch.ItemsSource != null)
                TextLoadDetails("BranchMaster");
            else
                MessageHelper.Show("Branch Master Details not Selected");
        }

        /// <summary>
        /// Same toggle as the branch handler, applied to the product lookup and SortingProductFlag.
        /// </summary>
        private void PART_GridControl_StartSorting_Product(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var myGridControl = (DevExpress.Xpf.Grid.GridControl)sender;
            if (myGridControl.Columns[(myGridControl.SortInfo[0].FieldName)].FieldName == "NSelect")
            {
                var lstSource = (List<GetProductMaster>)cboProduct.ItemsSource;
                if (listProduct != null && lstSource.Count > 0)
                {
                    listProduct.ForEach(x => x.NSelect = SortingProductFlag);
                    cboProduct.ItemsSource = listProduct;
                    if (SortingProductFlag)
                    {
                        cboProduct.Text = "(All Selected)";
                    }
                    else
                    {
                        cboProduct.Text = "";
                    }
                    SortingProductFlag = !SortingProductFlag;
                }
            }
        }

        /// <summary>
        /// Rebuilds tcProductDetails from the product selection when its popup closes.
        /// </summary>
        private void leProduct_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboProduct.ItemsSource != null)
                TextLoadDetails("ProductMaster");
            else
                MessageHelper.Show("Prodcut Master Details not Selected");
        }

        /// <summary>
        /// Same toggle for firms. After load only the login firm is ticked but the flag is already
        /// true, so the first click ticks every firm.
        /// </summary>
        private void PART_GridControl_StartSorting_FirmDetails(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            var myGridControl = (DevExpress.Xpf.Grid.GridControl)sender;
            if (myGridControl.Columns[(myGridControl.SortInfo[0].FieldName)].FieldName == "NSelect")
            {
                var lstSource = (List<GetFirmMaster>)cboFirmSelection.ItemsSource;
                if (listFirm != null && lstSource.Count > 0)
                {
                    listFirm.ForEach(x => x.NSelect = SortingFirmFlag);
                    cboFirmSelection.ItemsSource = listFirm;
                    if (SortingFirmFlag)
                    {
                        cboFirmSelection.Text = "(All Selected)";
                    }
                    else
                    {
                        cboFirmSelection.Text = "";
                    }
                    SortingFirmFlag = !SortingFirmFlag;
                }
            }
        }

        /// <summary>
        /// Rebuilds tcFirmDetails when the firm popup closes. Refresh later requires this list to
        /// contain the login firm number.
        /// </summary>
        private void leFirm_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboFirmSelection.ItemsSource != null)
                TextLoadDetails("FirmMaster");
            else
                MessageHelper.Show("Firm Details not Selected");
        }
        #endregion

        #region Grid Events

        private void grvwPay_KeyDown(object sender, KeyEventArgs e)
        {
            // Space in the pay mode, firm bank or client bank column calls ButtonInfo_Click. Other
            // keys and columns pass through.
            if (Key.Space == e.Key && (grPay.CurrentColumn.FieldName == "PayMode" || grPay.CurrentColumn.FieldName == "FirmBank" || grPay.CurrentColumn.FieldName == "ClientBank"))
            {
                ButtonInfo_Click(sender, e);
            }
        }

        /// <summary>
        /// Checks PayReq edits against the row's available balance and flags edited rows for
        /// saving. Balance is fnLiest of the three amount columns times −1. For example, with
        /// Finamt −500, Finamt1 −200 and Finamt2 100, fnLiest gives −200 and Balance is 200, so
        /// typing 350 resets the cell to 200 and warns. That reset raises this event again, but 200
        /// is not above 200, so it stops.
        /// </summary>
        void view_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // Comparing the text forms skips events where the value did not actually change.
                if (e.Column != null && e.Column.FieldName == "PayReq" && e.OldValue.ToString() != e.Value.ToString())
                {
                    double Balance = fnLiest(Convert.ToDouble(grPay.GetCellValue(e.RowHandle, grPay.Columns["Finamt"])), Convert.ToDouble(grPay.GetCellValue(e.RowHandle, grPay.Columns["Finamt1"])), Convert.ToDouble(grPay.GetCellValue(e.RowHandle, grPay.Columns["Finamt2"]).ToString())) * -1;
                    // To Remove the Negative Value
                    double PayAmount = Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));
                    // Token field 3 is the row's index in pics, so the flag reaches the right row
                    // even when the grid is sorted or filtered.
                    string ctkn = grPay.GetCellValue(e.RowHandle, "Token").ToString();
                    int tkn = Convert.ToInt32(ctkn.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(3));
                    // Setting |Y| is what lets SaveClickNew include the row.
                    string dtkn = pics[tkn].Token.Replace("|N|", "|Y|");
                    pics[tkn].Token = dtkn;
                    if (PayAmount > Balance)
                    {
                        // Writing the balance back raises this handler once more for the same row.
                        grPay.SetCellValue(e.RowHandle, grPay.Columns["PayReq"], Balance);
                        MessageHelper.Show("Pay Request cannot be Greater than Available Balance");
                    }
                    if (e.Column.FieldName == "PayMode" && Convert.ToDouble(grPay.GetCellValue(e.RowHandle, grPay.Columns["PayReq"])) > 0)
                    {
                        dtkn = pics[tkn].Token.Replace("|N|", "|Y|");
                        pics[tkn].Token = dtkn;
                    }
                    else if (e.Column.FieldName == "PayReq" && Convert.ToDouble(grPay.GetCellValue(e.RowHandle, grPay.Columns["PayReq"])) < 0)
                    {
                        MessageHelper.Show("Amount Less than Zero");
                    }
                }
                else if (e.Column != null && e.Column.FieldName == "FirmBank")
                {
                    string ctkn = grPay.GetCellValue(e.RowHandle, "Token").ToString();
                    int tkn = Convert.ToInt32(ctkn.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(3));                    
                    string dtkn = pics[tkn].Token.Replace("|N|", "|Y|");
                    pics[tkn].Token = dtkn;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens a picker for the focused cell. Firm bank and pay mode lists come from the loaded
        /// masters and open at once. Client banks are fetched by query, so their picker opens later
        /// in mClient_LD_DataTableCompleted. Each picker's close calls AnonymousMethod1 with the
        /// column name.
        /// </summary>
        private void ButtonInfo_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                // A new service client is created on every call, even when the column needs no
                // lookup.
                mClient = ServiceFactory.CreateService1Client();
                if (grPay.CurrentColumn.FieldName == "FirmBank")
                {
                    // To Display List of Firm bank details
                    var listBoxEdit = new ListBoxEdit();
                    // Shows Str2 and returns Str1. AnonymousMethod1 keeps only the text before any
                    // "~".
                    listBoxEdit.ItemsSource = lstFirmBank;
                    listBoxEdit.DisplayMember = "Str2";
                    listBoxEdit.ValueMember = "Str1";
                    listBoxEdit.SelectedIndex = 0;
                    DialogClosedDelegate handler = dialogResult =>
                    {
                        AnonymousMethod1(dialogResult, listBoxEdit, "FirmBank");
                    };
                    // The picker is anchored to the active editor. Closing it with any result runs
                    // the handler, which decides what to apply.
                    FloatingContainer.ShowDialogContent(listBoxEdit, grPay.View.ActiveEditor, new Size(450, 200), new FloatingContainerParameters { ClosedDelegate = handler, Title = "Select Firm Bank" });
                }
                else if (grPay.CurrentColumn.FieldName == "PayMode")
                {
                    // To Display List of Client Code Paymode
                    var listBoxEdit = new ListBoxEdit();
                    // Pay modes show and return the same Str1 value.
                    listBoxEdit.ItemsSource = lstPayMode;
                    listBoxEdit.DisplayMember = "Str1";
                    listBoxEdit.ValueMember = "Str1";
                    listBoxEdit.SelectedIndex = 0;
                    DialogClosedDelegate handler = dialogResult =>
                    {
                        AnonymousMethod1(dialogResult, listBoxEdit, "PayMode");
                    };
                    FloatingContainer.ShowDialogContent(listBoxEdit, grPay.View.ActiveEditor, new Size(200, 200), new FloatingContainerParameters { AllowSizing = false, ClosedDelegate = handler, Title = "Select Payment Mode" });
                }
                else if (grPay.CurrentColumn.FieldName == "ClientBank" & !lcLoginFirmDetails.StartsWith("WELTEZA-"))
                {
                    string SQLStatement = null;
                    string lcInput = string.Empty;
                    // Quotes each selected firm for an IN list and doubles any embedded quote. For
                    // example, "01,02" becomes '01','02', and the trailing comma is cut.
                    string[] firmDetails = tcFirmDetails.Split(new string[] { "," }, StringSplitOptions.None);
                    foreach (string v in firmDetails)
                    {
                        lcInput = lcInput + "'" + v.Replace("'", "''") + "',";
                    }
                    if (lcInput.Length > 2)
                        lcInput = lcInput.Substring(0, lcInput.Length - 1);

                    // Each result row returns bank code, firm account, account number, IFSC and
                    // default mode joined by pipes in STR2, with the focused row handle as STR1.
                    // AnonymousMethod1 reads those five parts by position.
                    SQLStatement = "Select Distinct (trim(Clientbank.Bankcode)||'|'||trim(Bank.Fibsacct)||'|'||trim(Clientbank.Bankaccountnumber)||'|'||trim(Clientbank.cIfsccode)||'|'||trim(Clientbank.cDefaultMode)) as STR2,"
                                    + grPay.View.FocusedRowHandle + " as STR1 From Clientbank,Bank Bank where ";
                    // Limits the query to banks of the focused row's client code within the
                    // selected firms, joined to Bank on firm number and bank code.
                    SQLStatement = SQLStatement + " Clientbank.firmnumber in (" + lcInput + ") and Clientbank.oowncode= '" + Convert.ToString(grPay.GetCellValue(grPay.View.FocusedRowHandle, grPay.Columns["ClientCode"])).Replace("'", "''") + "' and clientbank.firmnumber=Bank.Firmnumber and clientbank.bankcode=Bank.Oowncode ";
                    // The handler is attached to this new client each time and removed when the
                    // reply arrives.
                    mClient.LD_DatatableCompleted += new EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(mClient_LD_DataTableCompleted);
                    // The statement is sent as Unicode bytes. The ClientBank user state routes the
                    // reply to the picker branch of the completion handler.
                    this.mClient.LD_DatatableAsync(Encoding.Unicode.GetBytes(SQLStatement), p_Error, "ClientBank");
                    // The loading panel stays up until the reply. The completion handler hides it
                    // on every path, including errors.
                    grPay.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
      
        #endregion
        #region Enter Key Events
        void cboFirmSelection_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens this lookup's popup. The four handlers below do the same for the code,
            // product, client filter and branch lookups.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboFirmSelection.ShowPopup();
            }
        }

        void cboCode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboCode.ShowPopup();
            }
        }

        void cboProduct_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboProduct.ShowPopup();
            }
        }

        void cboClientFilter_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboClientFilter.ShowPopup();
            }
        }

        void cboBranch_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                cboBranch.ShowPopup();
            }
        }
        #endregion

        #region Sorting Events

        private void GrOnOffBrok_EndSorting(object sender, RoutedEventArgs e)
        {
            // Moves focus to the first row after each sort ends.
            this.grvwPay.MoveFirstRow();
        }

        #endregion
        #region Button Events

        private void basicButtons1_RefreshClick(object sender, BasicButtonArgs e)
        {
            // Toolbar event that reaches the same RefreshClick as the toolbar delegate.
            RefreshClick();
        }

        private void basicButtons1_ClearClick(object sender, BasicButtonArgs e)
        {
            ClearClick();
        }

        /// <summary>
        /// Exports the grid view to a CSV file the user names, through a DevExpress printable link,
        /// with group rows left out. A preview model is built around the link, but only ExportToCsv
        /// writes to the file.
        /// </summary>
        private void basicButtons1_ExcelClick()
        {
            #region Fastreport
            SaveFileDialog sf = new SaveFileDialog();
            sf.DefaultExt = "*.xml";
            sf.Filter = "Excel csv (*.csv)|*.csv|All files (*.*)|*.*";
            sf.FileName = "PaymentRequest.csv";
            sf.FilterIndex = 1;
            if (sf.ShowDialog() == true)
            {
                grvwPay.PrintAllGroups = false;
                Stream fStream = sf.OpenFile();
                var documentPreview = new DocumentPreview();
                var link = new PrintableControlLink((IPrintableControl)grvwPay);
                var lmModel = new LinkPreviewModel(link);
                // The chosen file's stream is handed straight to the CSV export.
                link.ExportToCsv(fStream, new CsvExportOptions());
            }


            #endregion
        }

        /// <summary>
        /// Sums PayReq over the visible rows and saves only when the total is above zero. For
        /// example, amounts 100 and −100 total 0 and show the message. Rows hidden by a filter are
        /// not counted.
        /// </summary>
        private void basicButtons1_SaveClick(object sender, BasicButtonArgs e)
        {
           double lcPayReq = 0;
            // The loop index is used as a row handle, so the rows are read in visible order.
            for(int i=0;i<=grPay.VisibleRowCount-1;i++)
            {
                lcPayReq += Convert.ToDouble(grPay.GetCellValue(i, "PayReq").ToString());
            }
            if (lcPayReq <= 0)
            {
                MessageHelper.Show("No Details Entered in Pay Request");
            }
            else
                SaveClickNew();
        }
        #endregion

        #region #Methods

        // To Get Selected Text of Branch,Product and FirmSelection
        private void TextLoadDetails(string OptionFor)
        {
            // Stores the codes selected in the named lookup through Helper. An unknown name
            // changes nothing.
            switch (OptionFor)
            {
                case "BranchMaster": tcBranchDetails = Helper.BranchCode(cboBranch); break; ;
                case "ProductMaster": tcProductDetails = Helper.ProductCode(cboProduct); break;
                case "FirmMaster": tcFirmDetails = Helper.FirmCode(cboFirmSelection); break;
            }
        }
      
        // To Enable and Disable the Buttons
        private void BtnEnableDisable(bool Refresh, bool Excel, bool Clear, bool Save)
        {
            // ExcelSelect follows the same flag as Excel.
            navCrud.EnableButton(AppControls.ButtonType.Excel, Excel);
            navCrud.EnableButton(AppControls.ButtonType.Save, Save);
            navCrud.EnableButton(AppControls.ButtonType.Clear, Clear);
            navCrud.EnableButton(AppControls.ButtonType.Refresh, Refresh);
            navCrud.EnableButton(AppControls.ButtonType.ExcelSelect, Excel);
        }

        // To Enable and Disable the Controls
        private void EnableDisable(bool Flag)
        {
            // Locks or unlocks the five filter lookups. They stay locked while a result is loaded
            // and unlock on clear, successful save, upload error or failed refresh.
            cboFirmSelection.IsEnabled = Flag;
            cboCode.IsEnabled = Flag;
            cboClientFilter.IsEnabled = Flag;
            cboProduct.IsEnabled = Flag;
            cboBranch.IsEnabled = Flag;
        }

        /// <summary>
        /// Returns the negative value closest to zero among the three amounts, or 0 when none is
        /// negative. The starting value −99999999999.99 lies below any expected amount, and each
        /// negative input above the current pick replaces it. For example, (−500, −200, 100) picks
        /// −500, then −200, skips 100 and returns −200. (10, 20, 30) leaves the start value, so 0
        /// is returned.
        /// </summary>
        public double fnLiest(double srv1, double srv2, double srv3)
        {
            try
            {
                Double lnserv = -99999999999.99;
                if (srv1 < 0)
                {
                    lnserv = srv1;
                }
                if (lnserv < srv2 && srv2 < 0)
                {
                    lnserv = srv2;
                }
                if (lnserv < srv3 && srv3 < 0)
                {
                    lnserv = srv3;
                }
                // Only when no input replaced the starting value does the result fall back to 0.
                return lnserv == -99999999999.99 ? 0 : lnserv;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return 0.0;
            }
        }
        #endregion

        /// <summary>
        /// Applies a picker's choice to the focused row. The row's index in pics comes from field 3
        /// of its Token, and without a usable index nothing is applied. Returns true once a choice
        /// is applied, and false on an empty choice, a missing index or an exception.
        /// </summary>
        private bool? AnonymousMethod1(bool? dialogResult, ListBoxEdit listBoxEdit, string p_Opt)
        {
            try
            {
                if (grPay != null)
                    grPay.View.ShowEditor();
                // Nothing picked means nothing changes and false is returned.
                if (listBoxEdit.EditValue == null)
                {
                    return false;
                }
                int tkn = -1;
                int lcValue = grPay.View.FocusedRowHandle;
                // Reading the token through Convert.ToString gives an empty string instead of null
                // for a missing cell.
                string ctkn = Convert.ToString(grPay.GetCellValue(lcValue, "Token"));
                string[] clientCode;
                if (!string.IsNullOrWhiteSpace(ctkn))
                {
                    clientCode = ctkn.Split(new string[] { "|" }, StringSplitOptions.None);
                    if (clientCode != null && clientCode.Length >= 3)
                        tkn = Convert.ToInt32(clientCode.GetValue(3));
                }
                if (tkn >= 0)
                {
                    // For client bank, EditValue is the five-part STR2 from the query. For
                    // example, "B1|A1|123|X1|NEFT" gives bank code B1, firm account A1 shown as
                    // ClientBank, account 123, IFSC X1 and pay mode NEFT.
                    if (p_Opt == "ClientBank")
                    {
                        string[] ClientCode = pics[tkn].Token.Split(new string[] { "|" }, StringSplitOptions.None);
                        string[] BankDetails = listBoxEdit.EditValue.ToString().Split(new string[] { "|" }, StringSplitOptions.None);
                        ClientCode[1] = BankDetails[0];
                        // A row already on NEFT whose new bank has no IFSC is moved to Cheque,
                        // matching the refresh rule. Otherwise the bank's default mode replaces
                        // the pay mode.
                        if (pics[tkn].PayMode == "NEFT" && string.IsNullOrWhiteSpace(BankDetails[3]))
                        {
                            grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns["PayMode"], "Cheque");
                            pics[tkn].PayMode = "Cheque";
                            MessageHelper.Show("IFSC Code does not exist so you cannot change Pay mode as NEFT");
                        }
                        else
                            grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns["PayMode"], BankDetails[4]);
                        grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns["ClientAcNo"], BankDetails[2]);
                        grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns["cIfsccode"], BankDetails[3]);
                        // The token keeps its first and fourth fields, takes the chosen bank code
                        // as its second field and is flagged Y. SaveClickNew sends that second
                        // field as the bank code.
                        pics[tkn].Token = ClientCode[0] + "|" + ClientCode[1] + "|Y|" + ClientCode[3];
                        pics[tkn].cIfsccode = BankDetails[3];
                        grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns[p_Opt], BankDetails[1]);
                        grPay.View.CommitEditing();
                    }
                    else if (p_Opt == "PayMode")
                    {
                        // Unlike the other options, a pay mode is applied only when the picker is
                        // closed with OK.
                        if (dialogResult == true)
                        {
                            string lcPaymode = listBoxEdit.EditValue.ToString();
                            string lcBankDet = Convert.ToString(grPay.GetCellValue(grPay.View.FocusedRowHandle, grPay.Columns["ClientBank"]));
                            string lcFibsAcc = grPay.GetCellDisplayText(grPay.View.FocusedRowHandle, grPay.Columns["Fibsacct"]);
                            // RTGS, NEFT and Transfer need a client bank on the row. Without one
                            // the mode is refused with a message, but the row is still flagged
                            // below.
                            if (lcPaymode == "RTGS" | lcPaymode == "NEFT" | lcPaymode == "Transfer")
                            {
                                if (lcBankDet.ToString().Trim() == string.Empty)
                                {
                                    MessageHelper.Show("Client Bank Name cannot be Empty : " + lcFibsAcc);
                                }
                                else
                                {
                                    grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns[p_Opt], listBoxEdit.EditValue.ToString());
                                    grPay.View.CommitEditing();
                                }
                            }
                            else
                            {
                                grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns[p_Opt], listBoxEdit.EditValue.ToString());
                                grPay.View.CommitEditing();
                            }
                            // The row is flagged whether or not the chosen mode was accepted.
                            string dtkn = pics[tkn].Token.Replace("|N|", "|Y|");
                            pics[tkn].Token = dtkn;
                        }
                    }
                    else if (p_Opt == "FirmBank")
                    {
                        // Firm bank values may carry a "~" suffix. Only the part before it is
                        // stored, in both pics and the cell.
                        string[] FirmBank = listBoxEdit.EditValue.ToString().Split(new string[] { "~" }, StringSplitOptions.None);
                        pics[tkn].FirmBank = FirmBank[0];
                        grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns[p_Opt], FirmBank[0]);
                        grPay.View.CommitEditing();
                    }
                    else
                    {
                        // Any other option stores the first ten characters of the choice and flags
                        // the row. A shorter value throws and is logged below.
                        grPay.SetCellValue(grPay.View.FocusedRowHandle, grPay.Columns[p_Opt], listBoxEdit.EditValue.ToString().Substring(0, 10));
                        grPay.View.CommitEditing();
                        string dtkn = pics[tkn].Token.Replace("|N|", "|Y|");
                        pics[tkn].Token = dtkn;
                    }
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        // To Retrieve and Fill the Data to the Grid
        private void RefreshClick()
        {
            string lcBranch = string.Empty;
            string lcChkBook = string.Empty;
            string lcFilter = string.Empty;
            // The app's financial year is sent as fromdate.
            string fromdate = ((App)Application.Current).gcFinancialYear;

            ProcessReq = false;
            // Collects the selected filter values into a comma list; for example, B2B and R-C give
            // "B2B,R-C,". Requested-Record is not added to the list but sets ProcessReq instead.
            for (int v = 0; (v <= (cboClientFilter.SelectedItems).Count - 1); v++)
            {
                if (((ComboBoxData)(cboClientFilter.SelectedItems)[v]).CValueMember != "Requested-Record")
                    lcFilter = lcFilter + ((ComboBoxData)(cboClientFilter.SelectedItems)[v]).CValueMember + ",";
                else if (((ComboBoxData)(cboClientFilter.SelectedItems)[v]).CValueMember == "Requested-Record")
                    ProcessReq = true;
            }

            // Cleared before any check, so a failed check below leaves Save and Clear doing
            // nothing.
            lRefreshedClicked = false;
            loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
            if (ProcessReq)
            {
                loWebSrvPayReq.LD_MELVATOR_Payrequest_LoadedCompleted += loWebSrvPayReq_LD_MELVATOR_Payrequest_LoadedCompleted;
                loWebSrvPayReq.LD_MELVATOR_Payrequest_LoadedAsync(null);
            }
            else
            {
                #region Validation
                // Each check stops the refresh with a message, and no request is sent.
                if (string.IsNullOrEmpty(cboFirmSelection.Text))
                {
                    MessageHelper.Show("Please Select FirmCode to Retrieve Data"); return;
                }
                if (string.IsNullOrEmpty(cboProduct.Text))
                {
                    MessageHelper.Show("Please Select Product to Retrieve Data"); return;
                }
                if ((cboClientFilter.SelectedItems).Count == 0)
                {
                    MessageHelper.Show("Please Select Client Filter to Retrieve Data"); return;
                }

                if (string.IsNullOrEmpty(cboBranch.Text))
                {
                    MessageHelper.Show("Please Select the Branch to Retrieve Data"); return;
                }
                // The login firm number must occur in the selected firm list. This is a substring
                // test on the comma list.
                int index = tcFirmDetails.IndexOf(app.gcFirmnumber);
                if (index < 0)
                {
                    MessageHelper.Show("Login Firm has not been Selected"); return;
                }
                #endregion
                #region Filter
                // The filters lock and only Refresh stays enabled until the reply arrives.
                EnableDisable(false);
                BtnEnableDisable(true, false, false, false);
                // NBFC rules: with NBFC as the only filter, the list is sent empty with flag Y.
                // With NBFC and one other filter, both the list and Y are sent. With three or more
                // filters the flag is dropped.
                string lcChkBook1 = cboClientFilter.Text.Contains("NBFC") ? "Y" : ""; ;
                if ((cboClientFilter.SelectedItems).Count == 1)
                {
                    if (lcChkBook1 == "Y")
                    {
                        lcFilter = "";
                    }
                }
                if ((cboClientFilter.SelectedItems).Count >= 3)
                {
                    if (lcChkBook1 == "Y")
                    {
                        lcChkBook1 = "";
                    }
                }

                #endregion
                // Cuts the trailing comma, so "B2B,R-C," becomes "B2B,R-C". An empty list is left
                // as it is.
                if (lcFilter.Length > 2) lcFilter = lcFilter.Substring(0, lcFilter.Length - 1);
                // The code column defaults to client codes. Choosing Terminal sends Terminal and
                // renames the first column's header.
                string lcCode = "Oowncode";
                Col1.Header = "Client Code";
                if (cboCode.SelectedItemValue.ToString() == "Terminal")
                {
                    lcCode = "Terminal";
                    Col1.Header = "Terminal Code";
                }
                int Firm = 0; string Firmno = string.Empty;
                Firmno = tcFirmDetails;
                // With every branch selected the branch argument goes empty; otherwise the
                // lookup's text is sent. Firm is 1 in both cases.
                if ((cboBranch.SelectedItems.Count == listBranch.Count))
                {
                    Firm = 1;
                    tcBranchDetails = "";
                }
                else
                {
                    Firm = 1;
                    tcBranchDetails = cboBranch.Text;
                }
                int ChkStatus = 0;
                // The margin and sub-broker checkboxes become 1 or 0 flags.
                int Margin = chkIncludeMargin.IsChecked == true ? 1 : 0;
                int SubBroker = chkIgnoreSubBroker.IsChecked == true ? 1 : 0;
                // The handler is attached just before the call and removes itself when the reply
                // arrives.
                loWebSrvPayReq.LD_PayrequestCompleted += loWebSrvPayReq_LD_PayrequestCompleted;
                loWebSrvPayReq.LD_PayrequestAsync(Firmno, fromdate, lcCode, lcFilter, tcProductDetails, tcBranchDetails, Firm, lcChkBook1,
                                                  ChkStatus, Margin, SubBroker, p_Error, "", null);
            }
            // The busy state stays on until a reply handler clears it, and the refresh flag now
            // lets Save and Clear run.
            IsLoading = true;
            lRefreshedClicked = true;
        }

        // To Save the Data
        private void SaveClickNew()
        {
            if (lRefreshedClicked)
            {
                // Commits any pending cell edit so its value reaches pics before the rows are
                // read.
                grvwPay.CommitEditing();
                ErrorWindow.Result retResult = MessageHelper.Show("Do you want to Transfer Transaction?", "Transfer Transaction", AppControls.MsgBoxBtnType.YesNoCancel);
                if (retResult == ErrorWindow.Result.Yes)
                {
                    string xmlData = string.Empty;
                    List<modPayReq> pmodPayReq = new List<modPayReq>();
                    //tblpay is added for ProcessReq Check
                    TempPic = new List<tblPay>();
                    grvwPay.CommitEditing();
                    // Requested records are sent with only token and client code. The whole Token
                    // string must parse as an integer here.
                    if (ProcessReq)
                    {
                        foreach (tblPay item in pics)
                        {
                            TempPic.Add(new tblPay() { Token = item.Token, ClientCode = item.ClientCode });
                        }

                        // nSource is 6 or 7, depending on CurrentUser.OleClass.
                        pmodPayReq = TempPic.Select(x => new modPayReq
                        {
                            Token = Convert.ToInt32(x.Token),
                            ClientCode = x.ClientCode,
                            nSource = CurrentUser.OleClass ? 6 : 7
                        }).ToList();
                    }
                    else
                    {
                        // Only rows with an amount above zero and token flag Y are checked and
                        // sent. Rows the user never touched stay N and are skipped.
                        for (int r = 0; r <= pics.Count - 1; r++)
                        {
                            // Added Token |Y|
                            if (pics[r].PayReq > 0 & pics[r].Token.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(2).ToString() == "Y")
                            {
                                // When the three amounts do not sum to zero, the amount is capped
                                // at the smallest of their absolute values. For example, −300,
                                // −150 and 50 sum to −400 and the smallest absolute value is 50,
                                // so a PayReq of 200 becomes 50 in both pics and the grid.
                                if (((pics[r].Finamt + pics[r].Finamt1) + pics[r].Finamt2) != 0)
                                {
                                    double[] Listval = { Math.Abs(pics[r].Finamt), Math.Abs(pics[r].Finamt1), Math.Abs(pics[r].Finamt2) };
                                    double minval = Listval.Min();
                                    if (pics[r].PayReq > minval)
                                    {
                                        // The filter is lifted while the cell is written, because
                                        // the list index is turned into a row handle. It is
                                        // restored afterwards.
                                        string strFilter = grPay.FilterString;
                                        grPay.FilterString = null;
                                        grPay.SelectedItem = r;
                                        grPay.SetCellValue(grPay.GetRowHandleByListIndex(r), grPay.Columns["PayReq"], minval); pics[r].PayReq = minval;
                                        grPay.View.CommitEditing();
                                        grPay.FilterString = strFilter;
                                    }
                                }
                                // The first row missing a firm bank or pay mode, or lacking a
                                // client bank for RTGS, NEFT or Transfer, stops the whole save. A
                                // message is shown, Save stays enabled, and the row is selected.
                                // Caps applied to earlier rows remain.
                                if (string.IsNullOrEmpty(pics[r].FirmBank))
                                {
                                    MessageHelper.Show("Firm Bank cannot be Left Empty for Client : " + pics[r].Fibsacct);
                                    BtnEnableDisable(false, false, false, true);
                                    grPay.SelectedItem = r;
                                    return;
                                }
                                if (string.IsNullOrEmpty(pics[r].PayMode))
                                {
                                    MessageHelper.Show("PayMode cannot be Left Empty for Client : " + pics[r].Fibsacct);
                                    BtnEnableDisable(false, false, false, true);
                                    grPay.SelectedItem = r;
                                    return;
                                }
                                string lcPaymode = pics[r].PayMode;
                                string lcBankDet = pics[r].ClientBank;
                                if (lcPaymode == "RTGS" | lcPaymode == "NEFT" | lcPaymode == "Transfer")
                                {
                                    if (lcBankDet.ToString().Trim() == string.Empty)
                                    {
                                        MessageHelper.Show("Client Bank Name cannot be Empty : " + pics[r].Fibsacct);
                                        BtnEnableDisable(false, false, false, true);
                                        grPay.SelectedItem = r;
                                        return;
                                    }
                                }
                                // The saved row takes the token id from field 0 and the bank code
                                // from field 1 of the token. The firm bank loses any "~" suffix.
                                TempPic.Add(new tblPay
                                {
                                    // Added Token |Y|
                                    Token = pics[r].Token.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(0).ToString(),
                                    ClientBank = pics[r].Token.Split(new string[] { "|" }, StringSplitOptions.None).GetValue(1).ToString(),
                                    ClientCode = pics[r].ClientCode.Trim(),
                                    PayReq = Convert.ToDouble(pics[r].PayReq),
                                    FirmBank = pics[r].FirmBank.Split(new string[] { "~" }, StringSplitOptions.None).GetValue(0).ToString().Trim(),
                                    PayMode = pics[r].PayMode.Trim(),
                                    ClientAcNo = pics[r].ClientAcNo.ToString().Trim(),
                                    IntraDay = pics[r].IntraDay,
                                    cIfsccode = pics[r].cIfsccode
                                });
                            }
                        }
                        // Maps the chosen rows to the transfer model. Token field 0 must parse as
                        // an integer.
                        pmodPayReq = TempPic.Select(x => new modPayReq
                        {
                            Token = Convert.ToInt32(x.Token),
                            BankCode = x.ClientBank,
                            ClientCode = x.ClientCode,
                            ReceivedAmt = x.PayReq,
                            FirmBank = x.FirmBank,
                            PaymentMode = x.PayMode,
                            BankAccNumber = x.ClientAcNo,
                            NIntraDay = x.IntraDay,
                            cIfsccode = x.cIfsccode,
                            nSource = CurrentUser.OleClass ? 6 : 7
                        }).ToList();
                    }
                    // An empty list shows a message and uploads nothing.
                    if (pmodPayReq != null & pmodPayReq.Count > 0)
                    {
                        IsLoading = true;
                        // A GUID keeps every upload name unique.
                        lcXmlFileName = "PayReqTransfer_" + Guid.NewGuid().ToString() + ".zip";
                        Byte[] bytes = ServerSerialization.Client.Serialize(pmodPayReq);
                        Byte[] by = DeCompressor.GetCompressedByteArray(bytes);
                        // State tag passed on later by the non-requested save call.
                        cUserState = "PersonalAddonPayReqMultiple";
                        // Both handlers are attached before StartUpload, and each removes itself
                        // when it runs.
                        objUploader = new Uploader(lcXmlFileName, by);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                    else
                        MessageHelper.Show("No Record available for Update", "Multiple Payment Request", grvwPay);
                }
                else if (retResult == ErrorWindow.Result.Cancel)
                    BtnEnableDisable(false, false, false, true);
                else if (retResult == ErrorWindow.Result.No)
                {
                }

            }
        }

        // To Clear the Data Fill
        private void ClearClick()
        {
            try
            {
                // Records the click before any check.
                loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient(); loWebSrvPayReq.OptionHistoryAsync("Personal Addon I", "Payment Request - Multiple Payment Request - ClearData Click", 2376, null);
                if (lRefreshedClicked)
                {
                    ConfirmationWindow confirmationBox = new ConfirmationWindow("Do You Want To Clear The Form ?", "");
                    confirmationBox.WorkDone += (paraFlag) =>
                        {
                            if (paraFlag)
                            {
                                grPay.ItemsSource = null;
                                EnableDisable(true);
                                BtnEnableDisable(true, false, false, false);
                                TextLoadDetails("BranchMaster");
                                TextLoadDetails("ProductMaster");
                                TextLoadDetails("FirmMaster");
                            }
                            else navCrud.EnableButton(AppControls.ButtonType.Clear, true);
                        };
                    confirmationBox.Show();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        // To Export the Data to Excel
        private void ExcelClick1()
        {
            try
            {
                if (lRefreshedClicked)
                {
                    this.Cursor = System.Windows.Input.Cursors.Wait;
                    BtnEnableDisable(true, false, true, true);
                    ConfirmationWindow confirmationBox = new ConfirmationWindow("Do You Want To Export to Excel ?", "");
                    confirmationBox.txtTitle.Text = "Excel";
                    confirmationBox.WorkDone += (paraFlag) =>
                        {
                            if (paraFlag)
                            {
                                string lcFileName = ExportDataGrid(grPay);
                            }
                        };
                    confirmationBox.Show();
                    this.Cursor = System.Windows.Input.Cursors.Arrow;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Records the click, then exports all rows through the shared ExportToExcel helper with
        /// the generated header, the company name and two pipe lists of fields and colours. The
        /// grid filter is cleared first so every row is exported, and it is not restored
        /// afterwards.
        /// </summary>
        private void ExcelClick()
        {
            loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient(); loWebSrvPayReq.OptionHistoryAsync("Personal Addon I", "Payment Request - Multiple Payment Request - Excel Click", 2376, null);
            if (grPay.ItemsSource != null)
            {
                this.Cursor = System.Windows.Input.Cursors.Wait; grPay.FilterString = null;
                string lcFileName = ExportToExcel.ExportDataGrid(grPay, "PayReq", "PayReq", GenReportHeader(), CurrentCompany.Telnofen, "Fibsacct|Finamt", "Cyan|Yellow", xlsxver.XLVersion, 0);
                // A non-empty file name means the helper wrote a file.
                if (!string.IsNullOrWhiteSpace(lcFileName))
                {
                    MessageHelper.Show("Export Done");
                }
                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
        }

        /// <summary>
        /// Builds a two-part header separated by a pipe: the financial year and the code selection
        /// text. It is stored in sRepHdr and also returned.
        /// </summary>
        private string GenReportHeader()
        {
            return sRepHdr = "Payment Request for the Financial Year : " + CurrentCompany.FinancialYear + "|" + "Code Selectiion : " + cboCode.Text;
        }

        // To call and fill the Data when page is load
        void loWebSrvPayReq_LD_MELVATOR_Payrequest_LoadedCompleted(object sender, LD_MELVATOR_Payrequest_LoadedCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrvPayReq.LD_MELVATOR_Payrequest_LoadedCompleted -= new EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs>(loWebSrvPayReq_LD_MELVATOR_Payrequest_LoadedCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out pics))
            {
                grPay.ItemsSource = pics;
                BtnEnableDisable(false, true, true, true);
            }
        }
       
        /// <summary>
        /// Unpacks the master lists by fixed position and fills the lookups. It preselects the
        /// login firm only, all products, all branches, and the B2B, NBFC and R-C filters. Each
        /// lookup is filled only when its list has rows.
        /// </summary>
        void loWebSrvPayReq_LD_Payrequest_LoadedCompleted(object sender, LD_Payrequest_LoadedCompletedEventArgs e)
        {
            
            loWebSrvPayReq.LD_Payrequest_LoadedCompleted -= new EventHandler<LD_Payrequest_LoadedCompletedEventArgs>(loWebSrvPayReq_LD_Payrequest_LoadedCompleted);

            // New empty lists mean later code finds empty lists rather than null when the reply
            // fails.
            lstContainer = new List<ListContainer>();
            listBranch = new List<GetBranchMaster>();
            listProduct = new List<GetProductMaster>();
            listFirm = new List<GetFirmMaster>();
            lstFirmBank = new List<tblld>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstContainer))
            {
                listBranch = DeCompressor.Execute<List<GetBranchMaster>>(lstContainer[0].ListItem);
                listProduct = DeCompressor.Execute<List<GetProductMaster>>(lstContainer[1].ListItem);
                listFirm = DeCompressor.Execute<List<GetFirmMaster>>(lstContainer[2].ListItem);
                lstFirmBank = DeCompressor.Execute<List<tblld>>(lstContainer[3].ListItem);
                lstPayMode = DeCompressor.Execute<List<tblld>>(lstContainer[4].ListItem);
                ComboBoxSource comboSource = new ComboBoxSource();
                comboSource.Add(new ComboBoxData { CValueMember = "B2B", DisplayMember = "B2B" });
                comboSource.Add(new ComboBoxData { CValueMember = "NBFC", DisplayMember = "NBFC" });
                comboSource.Add(new ComboBoxData { CValueMember = "R-C", DisplayMember = "R-C" });
                // Requested-Record is offered only for login firms with this four-character prefix
                // and users without CurrentUser.OleClass. lcLoginFirmDetails must be at least four
                // characters long.
                if (lcLoginFirmDetails.Substring(0, 4).Equals("UTI-") && !CurrentUser.OleClass)
                comboSource.Add(new ComboBoxData { CValueMember = "Requested-Record", DisplayMember = "Requested-Record" });
                cboClientFilter.ItemsSource = comboSource;
                // Selections are added by index, so the first three items must stay B2B, NBFC and
                // R-C.
                cboClientFilter.SelectedItems.Add(comboSource[0]);
                cboClientFilter.SelectedItems.Add(comboSource[1]);
                cboClientFilter.SelectedItems.Add(comboSource[2]);
                if (listFirm.Count > 0)
                {
                    cboFirmSelection.ItemsSource = listFirm;
                    if (listFirm.Count > 0)
                    {
                        foreach (GetFirmMaster m in listFirm)
                        {
                            // Ticks only the firm whose CUSERFIRMCODE equals the login firm
                            // number, which Refresh requires in the firm list.
                            if (m.CUSERFIRMCODE == app.gcFirmnumber)
                                m.NSelect = true;
                        }
                    }
                    // The flag set here decides what the next NSelect sort click in the firm
                    // lookup does.
                    SortingFirmFlag = true;
                    TextLoadDetails("FirmMaster");
                }

                if (listProduct.Count > 0)
                {
                    cboProduct.ItemsSource = listProduct;
                    if (listProduct.Count > 0)
                    {
                        foreach (GetProductMaster m in listProduct)
                            m.NSelect = true;
                    }
                    SortingProductFlag = true;
                    TextLoadDetails("ProductMaster");
                }

                if (listBranch.Count > 0)
                {
                    cboBranch.ItemsSource = listBranch;
                    if (listBranch.Count > 0)
                    {
                        foreach (GetBranchMaster m in listBranch)
                            m.NSelect = true;
                    }
                    SortingBranchFlag = true;
                    TextLoadDetails("BranchMaster");
                }
            }
        }

        /// <summary>
        /// Handles data-table replies. The reply must report success with a p_Error starting with
        /// "99", and a zip name starting with "01~" is a message shown instead of data. Otherwise
        /// the zipped XML is read into Str1 and Str2 pairs from each Ldtbl element and routed by
        /// UserState. FirmSelection, Product and Branch refill their lookups, and ClientBank opens
        /// the client bank picker or reports that none exist.
        /// </summary>
        void mClient_LD_DataTableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            try
            {
                // Detached first, because each ButtonInfo_Click attaches the handler again to a
                // new client.
                mClient.LD_DatatableCompleted -= mClient_LD_DataTableCompleted;

                if (DeCompressor.ErrorHandle(e.Error) && e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        // Keeps the reply's p_Error for the next call.
                        p_Error = e.p_Error;
                        string k_Zip = e.Result.ZipName.ToString();
                        if (k_Zip.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(k_Zip);
                            return;
                        }
                        // The zipped reply is unpacked to XML bytes and read from memory.
                        MemoryStream stream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "",false));
                        StreamReader readers = new StreamReader(stream);
                        List<tblld> lstData = null;
                        // DTD processing is prohibited and no resolver is set when the XML is
                        // read.
                        lstData = XDocument.Load(System.Xml.XmlReader.Create(readers, new System.Xml.XmlReaderSettings { DtdProcessing = System.Xml.DtdProcessing.Prohibit, XmlResolver = null })).Root
                                .Descendants("Ldtbl")
                                .Select(xmldata => new tblld
                                {
                                    Str1 = xmldata.Element("STR1").Value ?? " ",
                                    Str2 = xmldata.Element("STR2").Value ?? " "
                                }).ToList();
                        if (e.UserState.Equals("FirmSelection"))
                        {
                            cboFirmSelection.ItemsSource = lstData;
                            cboFirmSelection.DisplayMember = "Str1";
                            cboFirmSelection.ValueMember = "Str2";
                            var lstSource = (List<tblld>)cboFirmSelection.ItemsSource;
                            // Selects the entry whose Str1 equals the login firm text. If several
                            // match, the last one wins.
                            for (int j = 0; j <= lstData.Count - 1; j++)
                            {
                                if (lstSource[j].Str1.ToString() == lcLoginFirmDetails)
                                {
                                    cboFirmSelection.SelectedIndex = j;
                                }
                            }
                        }
                        else if (e.UserState.Equals("Product"))
                        {
                            cboProduct.ItemsSource = lstData;
                            cboProduct.DisplayMember = "Str1";
                            cboProduct.ValueMember = "Str2";
                            cboProduct.SelectAllItems();
                        }
                        else if (e.UserState.Equals("Branch"))
                        {
                            cboBranch.ItemsSource = lstData;
                            cboBranch.DisplayMember = "Str1";
                            cboBranch.ValueMember = "Str2";
                            cboBranch.SelectAllItems();
                        }
                        else if (e.UserState.Equals("ClientBank"))
                        {
                            // Hides the loading panel before the picker or the message appears.
                            grPay.ShowLoadingPanel = false;
                            if (lstData != null && lstData.Count == 0)
                            {
                                MessageHelper.Show("Client Bank Details does not Exist");
                                return;
                            }
                            var listBoxEdit = new ListBoxEdit();
                            listBoxEdit.ItemsSource = lstData;
                            listBoxEdit.DisplayMember = "Str2";
                            listBoxEdit.ValueMember = "Str2";
                            listBoxEdit.SelectedIndex = 0;
                            // The picker returns the whole STR2 string, which AnonymousMethod1
                            // splits into five parts.
                            DialogClosedDelegate handler = dialogResult =>
                            {
                                AnonymousMethod1(dialogResult, listBoxEdit, "ClientBank");
                            };
                            FloatingContainer.ShowDialogContent(listBoxEdit, grPay.View.ActiveEditor, new Size(500, 300), new FloatingContainerParameters { ClosedDelegate = handler, Title = "Select Client Bank" });
                        }
                    }
                    else
                        MessageHelper.Show(e.p_Error);
                }
                else
                    MessageHelper.Show(e.p_Error);
                // Hides the panel after the paths that did not return early. The catch below does
                // the same.
                grPay.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                grPay.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        // To Fill the Grid
        void loWebSrvPayReq_LD_PayrequestCompleted(object sender, LD_PayrequestCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrvPayReq.LD_PayrequestCompleted -= new EventHandler<LD_PayrequestCompletedEventArgs>(loWebSrvPayReq_LD_PayrequestCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out pics))
            {
                if (lstFirmBank.Count() > 0)
                {
                    foreach (tblPay item in pics.Where(x => string.IsNullOrWhiteSpace(x.FirmBank)))
                    {
                        item.FirmBank = lstFirmBank[0].Str1;
                    }
                }
                // Applies the same rule as the client bank picker: NEFT without an IFSC falls back
                // to Cheque.
                foreach (tblPay item in pics.Where(item => item.PayMode == "NEFT" && string.IsNullOrWhiteSpace(item.cIfsccode)))
                {
                    item.PayMode = "Cheque";
                }

                grPay.ItemsSource = pics;
                var style = new Style();
                style.TargetType = typeof(LightweightCellEditor);
                style.Setters.Add(new Setter(LightweightCellEditor.BackgroundProperty, new SolidColorBrush(Colors.LightGreen)));
                grPay.Columns["PayReq"].CellStyle = style; style = null;
                // p_Date carries at least three pipe-separated headers for columns 13 to 15; for
                // example, "A|B|C" names them A, B and C. The check needs a pipe after the first
                // character, and requested-record loads skip this.
                if (e.p_Date.IndexOf("|") > 0 && !ProcessReq)
                {
                    string[] lcTemp = e.p_Date.Split(new string[] { "|" }, StringSplitOptions.None);
                    grPay.Columns[13].Header = lcTemp[0];
                    grPay.Columns[14].Header = lcTemp[1];
                    grPay.Columns[15].Header = lcTemp[2];
                    // Firm bank cells become a combo that shows Str2, stores Str1, and opens with
                    // autocomplete while typing.
                    cboFirmBank = new ComboBoxEditSettings
                    {
                        ItemsSource = lstFirmBank,
                        DisplayMember = "Str2",
                        ValueMember = "Str1",
                        ImmediatePopup = true,
                        AutoComplete = true
                    };
                    Col17.EditSettings = cboFirmBank; // To display it as combo-box
                }
                // Excel, Clear and Save are enabled. Refresh stays off until Clear, a save or an
                // upload error turns it back on.
                BtnEnableDisable(false, true, true, true);
            }
            else
            {
                EnableDisable(true);
                BtnEnableDisable(true, false, false, false);
                navCrud.EnableButton(AppControls.ButtonType.Refresh, true);
            }
        }

        // To Save the Data and send to servce file
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    if (ProcessReq)
                    {
                        mClient = ServiceFactory.CreateService1Client();
                        mClient.LD_Save_ProcessReqCompleted += new EventHandler<LD_Save_ProcessReqCompletedEventArgs>(mClient_LD_Save_ProcessReqCompleted);
                        mClient.LD_Save_ProcessReqAsync(lcXmlFileName.Replace(".txt", ".xml"), null);
                    }
                    else
                    {
                        int Product = 0;
                        //To Login User Specification
                        string User_Loc = CurrentUser.OleClass ? "Branch" : "H.O.";
                        // A product code is sent only when exactly one product is selected;
                        // otherwise 0 goes.
                        if ((cboProduct.SelectedItems).Count == 1)
                            Product = Convert.ToInt32((cboProduct.SelectedItem as tblld).Str2);


                        mClient = ServiceFactory.CreateService1Client();
                        mClient.LD_SavePayrequestCompleted += new EventHandler<LD_SavePayrequestCompletedEventArgs>(mClient_LD_SavePayrequestCompleted);
                        mClient.LD_SavePayrequestAsync(lcXmlFileName.Replace(".txt", ".xml"), Product, User_Loc, cUserState, null);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On "True" the grid is cleared, the filters unlock and only Refresh stays enabled. Any
        /// other result reports that nothing was transferred and leaves the rows in place.
        /// </summary>
        void mClient_LD_Save_ProcessReqCompleted(object sender, LD_Save_ProcessReqCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.LD_Save_ProcessReqCompleted -= new EventHandler<LD_Save_ProcessReqCompletedEventArgs>(mClient_LD_Save_ProcessReqCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {

                if (e.Result == "True")
                {
                    grPay.ItemsSource = null;
                    EnableDisable(true);
                    BtnEnableDisable(true, false, false, false);

                    MessageHelper.Show(" Record Saved Successfully", "Save", MsgBoxBtnType.Ok);
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Transfered");
                }
            }
        }
        /// <summary>
        /// Same handling as the requested-record save, except that success also rebuilds the three
        /// selection lists.
        /// </summary>
        void mClient_LD_SavePayrequestCompleted(object sender, LD_SavePayrequestCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.LD_SavePayrequestCompleted -= new EventHandler<LD_SavePayrequestCompletedEventArgs>(mClient_LD_SavePayrequestCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {

                if (e.Result == "True")
                {
                    grPay.ItemsSource = null;
                    EnableDisable(true);
                    BtnEnableDisable(true, false, false, false);
                    TextLoadDetails("BranchMaster");
                    TextLoadDetails("ProductMaster");
                    TextLoadDetails("FirmMaster");

                    MessageHelper.Show(" Record Saved Successfully", "Save", MsgBoxBtnType.Ok);
                }
                else
                {
                    MessageHelper.Show("Selected Transaction has not been Transfered");
                }
            }
        }

        /// <summary>
        /// An upload failure shows the message and resets the filters and buttons as a finished
        /// save does, but the grid keeps its rows.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
            EnableDisable(true);
            BtnEnableDisable(true, false, false, false);
            TextLoadDetails("BranchMaster");
            TextLoadDetails("ProductMaster");
            TextLoadDetails("FirmMaster");
        }

        /// <summary>
        /// Closes the stream of a read reply without using its content.
        /// </summary>
        void client_OpenReadCompleted(object sender, System.Net.OpenReadCompletedEventArgs e)
        {
            var read = new StreamReader(e.Result);
            read.Close();
        }

        /// <summary>
        /// Exports the grid view to PDF in memory and closes the stream, so nothing is written to
        /// disk.
        /// </summary>
        private void ExportToExcel1()
        {
            var link = new PrintableControlLink((IPrintableControl)(TableView)grPay.View);
            var stream = new MemoryStream();
            var ops = new PdfExportOptions();
            link.ExportToPdf(stream, ops);
            stream.Close();
        }

        #region Export To Excel
        /// <summary>
        /// If the first save dialog is accepted, the view is exported as CSV through a printable
        /// link. If it is cancelled, a second dialog opens; when that one is accepted, the grid is
        /// written by hand as Excel XML or CSV, chosen by extension. The hand-written output has
        /// alternating row shading, blank zero amounts and an XML totals row. Returns an empty
        /// string, or null after a logged exception.
        /// </summary>
        public string ExportDataGrid(GridControl dGrid)
        {
            try
            {
                int v1 = 0;
                SaveFileDialog sfd = new SaveFileDialog();
                sfd.DefaultExt = "*.xml";
                sfd.Filter = "Excel Xml (*.xml)|*.xml|All files (*.*)|*.*";
                sfd.FileName = "PaymentRequest.xml";
                sfd.FilterIndex = 1;
                string fileExtension = string.Empty;
                if (sfd.ShowDialog() == true)
                {
                    Stream fStream = sfd.OpenFile();
                    var link = new PrintableControlLink((IPrintableControl)grvwPay);
                    link.ExportToCsv(fStream, new CsvExportOptions());
                }
                else
                {
                    if (sfd.ShowDialog() == true)
                    {
                        // The extension decides the format: .xml gives XML and .csv gives CSV.
                        // Other extensions add no rows, so the file is left empty.
                        string Format = System.IO.Path.GetExtension(sfd.SafeFileName).TrimStart('.').ToUpper();
                        StringBuilder strBuilderOfAllRows = new StringBuilder();
                        if (dGrid.ItemsSource == null)
                        {
                            return "";
                        }
                        List<string> lstFields = new List<string>();
                        string lcCompany = ((App)Application.Current).gcTelnofen;
                        string lcFinacialYear = ((App)Application.Current).gcFinancialYear;


                        #region Header
                        // The header skips the Token and ClientCode columns.
                        foreach (GridColumn dgColumn in dGrid.Columns)
                        {
                            if (dgColumn.FieldName == "Token" | dgColumn.FieldName == "ClientCode")
                            {
                                continue;
                            }
                            else
                            {
                                lstFields.Add(FormatField(Convert.ToString(dgColumn.HeaderCaption), Format, "HeaderStyle"));
                            }
                        }
                        BuildStringOfRow(strBuilderOfAllRows, lstFields, Format, "HeaderStyle");
                        #endregion

                        #region Data in Grid
                        // The row index is used as a row handle, so rows are written in visible
                        // order.
                        for (int r = 0; r <= dGrid.VisibleRowCount - 1; r++)
                        {
                            lstFields.Clear();
                            // The loop stops before the last column.
                            for (int i = 0; i <= dGrid.Columns.Count - 2; i++)
                            {
                                string CellValue = dGrid.GetCellValue(r, dGrid.Columns[i]).ToString();
                                // Columns 1 and 2 use the s65 and s66 styles, which have cyan and
                                // yellow fills.
                                if (i == 1)
                                {
                                    lstFields.Add(FormatField(CellValue, Format, "s65"));
                                }
                                else if (i == 2)
                                {
                                    lstFields.Add(FormatField(CellValue, Format, "s66"));
                                }
                                else if (i == 11 | i == 12 | i == 13 | i == 14)
                                {
                                    // v1 alternates 0 and 1 from row to row. It picks white cells
                                    // (ItemStyle, NumberItemStyle) or grey cells (s73,
                                    // Number2ItemStyle).
                                    if (v1 == 0)
                                    {
                                        if (CellValue.Trim() == "0")
                                        {
                                            lstFields.Add(FormatField(string.Empty, Format, "ItemStyle"));
                                        }
                                        else
                                        {
                                            lstFields.Add(NumberFormatField(string.Format("{0:0.00}", Convert.ToSingle(CellValue)), Format, "NumberItemStyle"));
                                        }
                                    }
                                    else
                                    {
                                        if (CellValue.Trim() == "0")
                                        {
                                            lstFields.Add(FormatField(string.Empty, Format, "s73"));
                                        }
                                        else
                                        {
                                            lstFields.Add(NumberFormatField(string.Format("{0:0.00}", Convert.ToSingle(CellValue)), Format, "Number2ItemStyle"));
                                        }
                                    }
                                }
                                else
                                {
                                    if (v1 == 0)
                                    {
                                        lstFields.Add(FormatField(CellValue, Format, "ItemStyle"));
                                    }
                                    else
                                    {
                                        lstFields.Add(FormatField(CellValue, Format, "s73"));
                                    }
                                }
                            }
                            BuildStringOfRow(strBuilderOfAllRows, lstFields, Format, "");
                            if (v1 == 0)
                            {
                                v1 = 1;
                            }
                            else
                            {
                                v1 = 0;
                            }
                        }
                        #endregion

                        #region Write to File
                        // The file is opened only after all rows are built in memory.
                        var myStream = new StreamWriter(sfd.OpenFile());
                        // Every style the cells refer to is defined once in the workbook head
                        // before the rows.
                        if (Format == "XML")
                        {
                            myStream.WriteLine("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
                            myStream.WriteLine("<?mso-application progid=\"Excel.Sheet\"?>");
                            myStream.WriteLine("<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<DocumentProperties xmlns=\"urn:schemas-microsoft-com:office:office\">");
                            myStream.WriteLine("<Author>Jordan Avery</Author>");
                            myStream.WriteLine("<Created>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</Created>");
                            myStream.WriteLine("<LastSaved>" + DateTime.Now.ToLocalTime().ToLongDateString() + "</LastSaved>");
                            myStream.WriteLine("<Company>Brightfield Systems Pvt. Ltd.,</Company>");
                            myStream.WriteLine("<Version>12.00</Version>");
                            myStream.WriteLine("</DocumentProperties>");
                            myStream.WriteLine("<Styles>");
                            myStream.WriteLine("<Style ss:ID=\"Default\" ss:Name=\"Normal\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />");
                            myStream.WriteLine("<Borders />");
                            myStream.WriteLine("<Font ss:FontName=\"Arial\" ss:Size=\"10\" ss:Color=\"#000000\" />");
                            myStream.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                            myStream.WriteLine("<NumberFormat />");
                            myStream.WriteLine("<Protection />");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s73\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                            myStream.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                            myStream.WriteLine("<NumberFormat/>");
                            myStream.WriteLine("<Protection/>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s156\">");
                            myStream.WriteLine("<Interior ss:Color=\"#DCE6F1\" ss:Pattern=\"Solid\"/>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s65\" >");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                            myStream.WriteLine("<Interior ss:Color=\"#66FFFF\" ss:Pattern=\"Solid\"/>");
                            myStream.WriteLine("<NumberFormat/>");
                            myStream.WriteLine("<Protection/>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s66\" >");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                            myStream.WriteLine("<Interior ss:Color=\"#FFFF00\" ss:Pattern=\"Solid\"/>");
                            myStream.WriteLine("<NumberFormat/>");
                            myStream.WriteLine("<Protection/>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s70\">");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Color=\"#000000\"/>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s62\">");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"s79\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\"/>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                            myStream.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"HeaderStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\" />");
                            myStream.WriteLine("<Interior ss:Color=\"#BFBFBF\" ss:Pattern=\"Solid\" />");
                            myStream.WriteLine("<NumberFormat />");
                            myStream.WriteLine("<Protection />");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                            myStream.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                            myStream.WriteLine("<NumberFormat />");
                            myStream.WriteLine("<Protection />");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"NumberItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                            myStream.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                            myStream.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                            myStream.WriteLine("<Protection />");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("<Style ss:ID=\"Number2ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                            myStream.WriteLine("<Borders>");
                            myStream.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                            myStream.WriteLine("</Borders>");
                            myStream.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                            myStream.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                            myStream.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                            myStream.WriteLine("<Protection />");
                            myStream.WriteLine("</Style>");

                            myStream.WriteLine("</Styles>");
                            myStream.WriteLine("<Worksheet ss:Name=\"Payment Request\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                            myStream.WriteLine("<Table>");
                        }
                        myStream.Write(strBuilderOfAllRows.ToString());

                        if (Format == "XML")
                        {
                            myStream.WriteLine("<Row ss:Height=\"18\">");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='HeaderStyle'><Data ss:Type=\"String\">Total</Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            // These four cells sum their columns over the data rows above. For
                            // example, with 25 visible rows, R[-25]C:R[-1]C covers the 25 rows
                            // just above the totals row. They are the 12th to 15th cells of this
                            // row.
                            myStream.WriteLine("<Cell ss:StyleID='s79' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim() + "]C:R[-1]C)\"><Data ss:Type=\"Number\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='s79' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim() + "]C:R[-1]C)\"><Data ss:Type=\"Number\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='s79' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim() + "]C:R[-1]C)\"><Data ss:Type=\"Number\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='s79' ss:Formula=\"=SUM(R[-" + dGrid.VisibleRowCount.ToString().Trim() + "]C:R[-1]C)\"><Data ss:Type=\"Number\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                            myStream.WriteLine("</Row>");
                            myStream.WriteLine("</Table>");
                            myStream.WriteLine("</Worksheet>");
                            myStream.WriteLine("</Workbook>");
                        }
                        myStream.Close();
                        MessageHelper.Show("Excel File Generated Successfully", "Excel", MsgBoxBtnType.Ok);
                        navCrud.EnableButton(AppControls.ButtonType.Excel, true);
                        #endregion
                    }
                    else
                    {
                        navCrud.EnableButton(AppControls.ButtonType.Excel, true);
                    }
                }
                return "";
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Wraps one text value for the chosen format. XML gives a String cell with the value
        /// escaped, so a&amp;b becomes a&amp;amp;b. CSV gives a quoted value with line breaks
        /// removed. Any other format returns the value unchanged.
        /// </summary>
        static string FormatField(string data, string format, string lcStyle)
        {
            try
            {
                switch (format)
                {
                    case "XML":
                        return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                    case "CSV":
                        // encoding quotes
                        return string.Format("\"{0}\"", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));
                    default:
                        return data;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Same as FormatField, but the XML cell is typed Number and the value is not escaped, so
        /// it must already be a plain number string such as 1234.50.
        /// </summary>
        static string NumberFormatField(string data, string format, string lcStyle)
        {
            try
            {
                switch (format)
                {
                    case "XML":
                        return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                    case "CSV":
                        // encoding quotes
                        return string.Format("\"{0}\"", data.Replace("\"", "\"\"\"").Replace("\n", "").Replace("\r", ""));
                    default:
                        return data;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Appends one row to the builder. An XML header row first gets 20 column widths and four
        /// title rows: company, financial year, code, firm and product filters, then client filter
        /// and branch. It then gets the header cells at height 34. XML data rows use s156, and CSV
        /// joins fields with commas.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            try
            {
                switch (strFormat)
                {
                    case "XML":
                        if (lcStyle == "HeaderStyle")
                        {
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Code
                            strBuilder.AppendLine("<Column ss:Width=\"150\"/>");//Firm
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Mastatus
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//R-C
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Branch
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//MarginStatus
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Bankcode
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//AC Type
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//IFSC
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Acno
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//ECNOT
                            strBuilder.AppendLine("<Column ss:Width=\"60\"/>");//Outstanding
                            strBuilder.AppendLine("<Column ss:Width=\"60\"/>");//InitialMargin
                            strBuilder.AppendLine("<Column ss:Width=\"60\"/>");//ELM
                            strBuilder.AppendLine("<Column ss:Width=\"60\"/>");//PremiumMTM
                            strBuilder.AppendLine("<Column ss:Width=\"60\"/>");//BalanceAvail
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Pay Req.
                            strBuilder.AppendLine("<Column ss:Width=\"150\"/>");//Client Bank
                            strBuilder.AppendLine("<Column ss:Width=\"150\"/>");//Firm Bank
                            strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//Pay Type
                            string lcInput = null;
                            string lcFilter = null;
                            string lcTitle = null;
                            string lcDealType = null;
                            string lcBranch = null;
                            string lcProduct = null;
                            // Each filter reads ALL when every item is selected, and otherwise the
                            // lookup's display text.
                            if (cboCode.SelectedItems.Count == cboCode.Items.Count)
                            {
                                lcInput = "Code Selection : ALL ";
                            }
                            else
                            {
                                lcInput = "Code Selection : " + cboCode.DisplayText;
                            }
                            if (cboFirmSelection.SelectedItems.Count == listFirm.Count)
                            {
                                lcFilter = "Firm Number : ALL ";
                            }
                            else
                            {
                                lcFilter = "Firm Number : " + cboFirmSelection.DisplayText;
                            }
                            if (cboProduct.SelectedItems.Count == listProduct.Count)
                            {
                                lcTitle = "Product : ALL ";
                            }
                            else
                            {
                                lcTitle = "Product : " + cboProduct.DisplayText;
                            }
                            if (cboClientFilter.SelectedItems.Count == cboClientFilter.Items.Count)
                            {
                                lcDealType = "Client Filter : ALL ";
                            }
                            else
                            {
                                lcDealType = "Client Filter : " + cboClientFilter.DisplayText;
                            }
                            if (cboBranch.SelectedItems.Count == listBranch.Count)
                            {
                                lcBranch = "Branch : ALL ";
                            }
                            else
                            {
                                lcBranch = "Branch : " + cboBranch.DisplayText;
                            }
                            strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + ((App)Application.Current).gcTelnofen.ToUpper() + "</Data></Cell></Row>");
                            strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + "PAYMENT REQUEST FOR THE FINANCIAL YEAR " + ((App)Application.Current).gcFinancialYear.ToString() + "</Data></Cell></Row>");
                            strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcInput + "  " + lcFilter + "  " + lcTitle + "</Data></Cell></Row>");
                            strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcDealType + "  " + lcBranch + "</Data></Cell></Row>");
                            strBuilder.AppendLine("<Row ss:Height=\"34\">");
                            strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                            strBuilder.AppendLine("</Row>");
                        }
                        else
                        {
                            strBuilder.AppendLine("<Row ss:Height=\"18\" ss:StyleID=\"s156\">");
                            strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                            strBuilder.AppendLine("</Row>");
                        }
                        break;
                    case "CSV":
                        strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                        break;
                    default:
                        break;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
#endregion

       
        /// <summary>
        /// Returns a message when the line has no pipe or does not have exactly four fields, and an
        /// empty string when it passes. For example, "C01|100|NEFT|" passes, while "C01|100|NEFT"
        /// has three fields and fails.
        /// </summary>
        private string FileCheck(string ReadLine)
        {
            if (ReadLine.IndexOf("|") < 0)
                return "Not a valid File";
            else
            {
                string[] StrLine = ReadLine.Split(new string[] { "|" }, StringSplitOptions.None);
                if (StrLine.Length != 4)
                    return "File is not in Correct Type";
                else
                    return "";
            }
        }


        #region IFormHead Membmers

        /// <summary>
        /// Sets the grid's print header before returning the screen title.
        /// </summary>
        public string GetTitle()
        {
            grvwPay.CustomReportHeader = GenReportHeader();
            return "Payment Request";
        }
        #endregion

        #region IBaseControl Members

        /// <summary>
        /// The code selector receives focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return cboCode; }
        }

        #endregion

        /// <summary>
        /// Detaches every handler this class attached, aborts both service clients, and nulls the
        /// controls and data. Handlers are removed before their controls are nulled, because
        /// removal needs the control.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(mClient_LD_DataTableCompleted);
                mClient.LD_Save_ProcessReqCompleted -= new EventHandler<LD_Save_ProcessReqCompletedEventArgs>(mClient_LD_Save_ProcessReqCompleted);
                mClient.LD_SavePayrequestCompleted -= new EventHandler<LD_SavePayrequestCompletedEventArgs>(mClient_LD_SavePayrequestCompleted);
                mClient.Abort(); mClient = null;
            }

            if (loWebSrvPayReq != null)
            {
                loWebSrvPayReq.LD_MELVATOR_Payrequest_LoadedCompleted -= new EventHandler<LD_MELVATOR_Payrequest_LoadedCompletedEventArgs>(loWebSrvPayReq_LD_MELVATOR_Payrequest_LoadedCompleted);
                loWebSrvPayReq.LD_PayrequestCompleted -= new EventHandler<LD_PayrequestCompletedEventArgs>(loWebSrvPayReq_LD_PayrequestCompleted);
                loWebSrvPayReq.LD_Payrequest_LoadedCompleted -= new EventHandler<LD_Payrequest_LoadedCompletedEventArgs>(loWebSrvPayReq_LD_Payrequest_LoadedCompleted);
                loWebSrvPayReq.Abort();
                loWebSrvPayReq = null;
            }

            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }

            // lstPayMode is cleared when set, and the null assignment after the semicolon always
            // runs.
            if (lstPayMode != null) lstPayMode.Clear(); lstPayMode = null;
            cboFirmSelection.KeyDown -= new KeyEventHandler(cboFirmSelection_KeyDown);
            cboFirmSelection.ItemsSource = null;
            cboFirmSelection = null;

            cboCode.KeyDown -= new KeyEventHandler(cboCode_KeyDown);
            cboCode.ItemsSource = null;
            cboCode = null;

            cboProduct.KeyDown -= new KeyEventHandler(cboProduct_KeyDown);
            cboProduct.ItemsSource = null;
            cboProduct = null;

            cboClientFilter.KeyDown -= new KeyEventHandler(cboClientFilter_KeyDown);
            cboClientFilter.ItemsSource = null;
            cboClientFilter = null;

            cboBranch.KeyDown -= new KeyEventHandler(cboBranch_KeyDown);
            cboBranch.ItemsSource = null;
            cboBranch = null;

            chkIncludeMargin = chkIgnoreSubBroker = null;
            grPay.EndSorting -= new RoutedEventHandler(GrOnOffBrok_EndSorting);
       
            grPay.Columns.Clear();
            grPay.ItemsSource = null;
            grPay = null;
            grvwPay.ShowingEditor -= new ShowingEditorEventHandler(grvwPay_ShowingEditor);
            grvwPay.CellValueChanged -= view_CellValueChanged;
            grvwPay.KeyDown -= new KeyEventHandler(grvwPay_KeyDown);
            grvwPay = null;
            pics = null;
            TempPic = null;

            lstContainer = null;
            tcFirmDetails = tcProductDetails = tcBranchDetails = cUserState = lcXmlFileName = p_Error = sRepHdr = lcLoginFirmDetails = null;
            listFirm = null; listProduct = null; listBranch = null; lstFirmBank = null;
            app = null;
            SortingFirmFlag = SortingProductFlag = SortingBranchFlag = ProcessReq = lRefreshedClicked = false;
            layoutItems = null;
            lyoutTop = null;
            Col1 = Col2 = Col3 = Col4 = Col5 = Col6 = Col7 = Col8 = Col9 = Col10 = Col11 = Col12 = Col13 = Col14 = Col15 = Col16 = Col17 = Col18 = Col19 = Col20 = Col21 = Col22 = Col23 = null;
            navCrud = null;
            DataContext = null;
            Content = null;
        }

        /// <summary>
        /// Registers four shortcut rows for the help panel. The first also carries the screen key
        /// PAYMENTREQUEST.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tbllds = new List<tbllds>();
            tbllds.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "PAYMENTREQUEST" });
            tbllds.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            tbllds.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            tbllds.Add(new tbllds() { STr1 = "Clear Data", STr2 = "Alt + D", STr3 = "Clear Data" });
            ShortcutKeyInfo.FillGrid(tbllds, true);
        }
        

    }
   
}
