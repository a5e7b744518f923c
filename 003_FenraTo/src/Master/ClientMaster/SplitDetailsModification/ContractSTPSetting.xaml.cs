/*
 * Shows and edits one client's contract and STP settings: a set of text boxes and check boxes for
 * header lines, custodian codes and client-type flags, plus a grid with one row per exchange
 * holding that exchange's contract options. A client is loaded in one of two ways: by typing a
 * code and pressing OK (navCrudOK_Click calls FetchingRecord), or by picking a row in the search
 * window, which gc_RadioButtonChecked fills and gcSearch_SearchDone acts on. The CRUD bar's Edit
 * callback sets CurrCRUDState to "Updated" and unlocks the fields and grid editors; the key,
 * popup, check-box and grid-focus handlers all test that state. Save packs the whole form through
 * Assign into one parameter object for the service, and the save completion handler returns the
 * form to its locked, idle layout. The mClient field is replaced on each service call and shared
 * by all of them; the save and search completion handlers detach themselves from it when they run.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    /// <summary>
    /// This class Contract -STP Settings
    /// </summary>
    public partial class ContractSTPSetting : BaseControl, IBaseControl
    {
        /// <summary>
        /// Search dialog reused for every client search; its SearchDone and Closed handlers are
        /// attached in the constructor and removed again in Dispose.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        SearchBox browseSearch = new SearchBox();
        /// <summary>
        /// Empty while idle and "Updated" after Edit; handlers compare against "Updated", and the
        /// save confirmation embeds the text, giving "Record Updated Successfully". Cancel and a
        /// successful save set it back to empty.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Holds whichever service client was created last; each call site creates a fresh one
        /// through ServiceFactory, and Dispose aborts the one still held.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Set to true only in navCrudOK_Click and read by the fetch completion handler to decide
        /// whether a client with no header row triggers the "Client Code not Found" message.
        /// Nothing here sets it back to false, so after the first OK click the same check also
        /// applies to fetches started from the search window.
        /// </summary>
        bool loClientCodeCheck = false;
        /// <summary>
        /// Creates new form ContractSTPSetting
        /// </summary>
        public ContractSTPSetting()
        {
            // Order matters: InitializeComponent must run before any named control is touched, and
            // the grid columns are generated before anything indexes them. Any exception is logged
            // and swallowed, so a failure part-way leaves the control only partly set up.
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                ShortCutBind();
                // A marquee style animates continuously, so no progress value has to be reported
                // while IsLoading is on.
                prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                // To Bind and Unbind event for LDSearchWindow
                gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed += new System.EventHandler(gcSearch_Closed);
                // Assigning values to LDSearchWindow
                gcSearch.Title = "Account Search"; // title of LDSearchWindow
                // Creates the 28 settings-grid columns whose positions Edit, gridReadOnly and the
                // focus handlers address by index, and also builds the search window's columns.
                GridColumGenerator();//Grid column generation
                // Passing true makes every field read-only and disables both combo boxes; because
                // CurrCRUDState is still empty, chkstt is made read-only as well.
                TextEnable(true);//set propeties for Text boxes
                ToolTips();// to attach tool tips for buttons
                CrudNavigation();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hooks the shared CRUD bar to this form's handlers; every callback returns true as soon
        /// as its action has been started, including Save, whose result arrives later on the
        /// service completion event.
        /// </summary>
        void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            // The state is set before btnBasic_EditClick runs so that TextEnable inside it sees
            // "Updated" and decides chkstt's lock from chktrading. The state stays "Updated" even
            // when the firm-number check inside btnBasic_EditClick refuses the edit.
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnBasic_EditClick(null, null);
                return true;
            };

            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            };
            // Only starts the asynchronous save; success or failure is handled in
            // mClient_GetContractSTPDetailsCompleted.
            crud.SaveFunc = () =>
            {
                btnBasic_SaveClick(null, null);
                return true;
            };
            // Returns the form to its idle layout. CurrCRUDState is cleared before
            // TextEnable(true) runs, so TextEnable takes its non-edit branch; the client-code box
            // and OK button are unlocked again; gridReadOnly locks grid columns 1 onward.
            crud.CancelFunc = () =>
            {
                ClearControls();
                CurrCRUDState = string.Empty;
                IsLoading = false;
                txtClientcode.IsReadOnly = false;
                navCrudOK.IsEnabled = true;
                TextEnable(true);
                // Focus is queued on the dispatcher so it runs after the current input and layout
                // work, rather than being overridden by it.
                txtClientcode.Dispatcher.BeginInvoke(() => { txtClientcode.Focus(); });
                chkstt.IsReadOnly = true;
                gridReadOnly();
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Raises the base-class flag that shows the shortcut-key grid filled in by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with one row per CRUD action: label, key combination and
        /// description. Only the Edit row carries a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> ldslist = new List<tbllds>();
            ldslist.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLIENTEDT" });
            ldslist.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ldslist.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ldslist.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });


            ShortcutKeyInfo.FillGrid(ldslist, true);
        }

        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {

        }

        /// <summary>
        /// Switches the loaded client into edit mode. It refuses for firm numbers in a fixed list.
        /// Otherwise it locks the client-code entry, unlocks the fields, rebuilds the combo lists,
        /// and attaches drop-down editors to the grid columns: a Y/N list, a D/I list and a
        /// two-entry span list. Column 0 stays locked, and focus goes to the first header line.
        /// </summary>
        private void btnBasic_EditClick(object sender, BasicButtonArgs e)
        {
            try
            {
                // Exact, case-sensitive comparison against a fixed set of firm numbers; a match
                // shows the message and returns before any control is unlocked.
                if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" || CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" || CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" || CurrentCompany.Firmnumber == "LKP-000002" ||
                                     CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
                {
                    MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                    return;
                }
                IsLoading = false;
                // The client code stays fixed while editing, so the save always refers to the
                // client that was loaded; OK is disabled for the same reason.
                txtClientcode.IsReadOnly = true;
                navCrudOK.IsEnabled = false;
                // Passing false clears read-only on the fields and enables the two combo boxes;
                // with the state "Updated", chkstt is locked and unchecked if chktrading is
                // checked, and editable otherwise.
                TextEnable(false);//set propeties for Text boxes
                FillComobo();
                // Each item sets only CYN, and CYN is both the display and the value member, so an
                // edited cell stores the plain string "Y" or "N".
                List<getContractSTPGrid> newGrid = new List<getContractSTPGrid>();
                newGrid.Add(new getContractSTPGrid { CYN = "Y" });
                newGrid.Add(new getContractSTPGrid { CYN = "N" });
                ComboBoxEditSettings settingsYN = new ComboBoxEditSettings();
                settingsYN.DisplayMember = "CYN";
                settingsYN.ValueMember = "CYN";
                settingsYN.ItemsSource = newGrid;
                // AutoComplete completes a typed letter to a matching item and ImmediatePopup
                // opens the list as soon as typing starts, so a single key press picks Y or N.
                settingsYN.AutoComplete = true;
                settingsYN.ImmediatePopup = true;
                // Opens columns 1 to 27, which is every generated column except column 0 (the
                // exchange column). The index lists below follow positions in GridColumGenerator's
                // field list, where position 27 is GRNNORDMINPERCENTAGE.
                for (int i = 1; i <= 27; i++)
                {
                    grConContractSTP.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }

                // Columns 1 to 14 take the Y/N list. Column 8 is assigned here and then replaced
                // by the D/I list further down, so the D/I assignment has to stay after this loop.
                for (int i = 1; i <= 14; i++)
                {
                    grConContractSTP.Columns[i].EditSettings = settingsYN;
                }
                // By position these are GRINCLOTHER, GRCRoundOffStamp, GRCStampIncDec,
                // GRNNINTRAZEROBROK and GRNNORDMINPERCENTAGE. Assign turns the last two into 1
                // when the cell holds "Y" and 0 otherwise. Columns 15 to 17 keep the masked text
                // editor and column 20 keeps its check box.
                grConContractSTP.Columns[18].EditSettings = settingsYN;
                grConContractSTP.Columns[21].EditSettings = settingsYN;
                grConContractSTP.Columns[22].EditSettings = settingsYN;
                grConContractSTP.Columns[23].EditSettings = settingsYN;
                grConContractSTP.Columns[27].EditSettings = settingsYN;
                // Same shape as the Y/N list, but holding "D" and "I"; only column 8 (GRBROKID by
                // position) uses it.
                List<getContractSTPGrid> newGrid1 = new List<getContractSTPGrid>();
                newGrid1.Add(new getContractSTPGrid { CYN = "D" });
                newGrid1.Add(new getContractSTPGrid { CYN = "I" });
                ComboBoxEditSettings settingsAS = new ComboBoxEditSettings();
                settingsAS.DisplayMember = "CYN";
                settingsAS.ValueMember = "CYN";
                settingsAS.ItemsSource = newGrid1;
                settingsAS.AutoComplete = true;
                settingsAS.ImmediatePopup = true;
                grConContractSTP.Columns[8].EditSettings = settingsAS;
                // Both DisplayMember and ValueMember below are STr1, so the cell stores the
                // display text, for example "Initial+MVM"; the STr2 values are not used by this
                // editor.
                List<tbllds> grAaddSub = new List<tbllds>();
                grAaddSub.Add(new tbllds
                {
                    STr1 = "Initial+MVM",
                    STr2 = "InitMvm"
                });
                grAaddSub.Add(new tbllds
                {
                    STr1 = "Initial",
                    STr2 = "Initial"
                });
                ComboBoxEditSettings settingsASN = new ComboBoxEditSettings();
                settingsASN.DisplayMember = "STr1";
                settingsASN.ValueMember = "STr1";
                settingsASN.ItemsSource = grAaddSub;
                settingsASN.AutoComplete = true;
                settingsASN.ImmediatePopup = true;
                // Position 19 is GRSPANINTON, which Assign sends as whatever text the cell holds.
                grConContractSTP.Columns[19].EditSettings = settingsASN;
                // Name, code and terminal come from the loaded client; TextEnable(false) has just
                // cleared their read-only flag, so they are disabled here instead. Assign still
                // reads their text.
                txtclname.IsEnabled = false;
                txtcode.IsEnabled = false;
                txtterminal.IsEnabled = false;
                // Deferred like the other focus calls, so the edit-mode controls are enabled
                // before the focus is applied.
                this.Dispatcher.BeginInvoke(() => { txtline1.Focus(); });
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handling Pager Events for Contract - STP Settings.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
        }
        #region " Combo Box Events "

        /// <summary>
        /// Acts only in edit mode. Space toggles the drop-down: it closes an open popup on a
        /// read-only combo and opens it in every other case, so pressing Space on an editable combo
        /// whose list is already open leaves it open. Dispose detaches it from cbocontractdel and
        /// cbostp.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Updated")
            {
                var loGrid = (ComboBoxEdit)sender;
                if (e.Key == Key.Space)
                {
                    if (loGrid.IsPopupOpen && loGrid.IsReadOnly)
                        loGrid.ClosePopup();
                    else
                        loGrid.ShowPopup();
                }
            }
        }

        /// <summary>
        /// In edit mode, a read-only combo's popup is shut as soon as it opens, so its value can be
        /// seen but not changed; an editable one is kept open. Outside edit mode the popup behaves
        /// normally.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Updated")
            {
                var loGrid = (ComboBoxEdit)sender;
                if (loGrid.IsReadOnly)
                    loGrid.IsPopupOpen = false;
                else
                    loGrid.IsPopupOpen = true;
            }
        }

        #endregion

        /// <summary>
        /// The handler is removed before it is added so that repeated searches leave exactly one
        /// subscription; removing a delegate that is not attached is a no-op for .NET events.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            try
            {
                gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
                gcSearch.RadioButtonChecked += new System.EventHandler(gc_RadioButtonChecked);
                // Rebuilds the search window's columns, and also reruns column generation on the
                // settings grid, before the dialog opens.
                GridColumGenerator();
                gcSearch.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Raising the flag first makes the fetch handler report an unknown code. Blank or
        /// whitespace-only input is rejected with a message and never reaches the service.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
            else
            {
                FetchingRecord(null, txtClientcode.Text);
            }

        }

        /// <summary>
        /// Handling Text Changed For Client Code Text Boxs.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void txtClientcode_LostFocus(object sender, RoutedEventArgs e)
        {
            // Only a non-blank code moves focus to OK; a blank box leaves focus wherever the user
            // sent it.
            if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                navCrudOK.Focus();
        }

        /// <summary>
        /// Sets IsLoading and sends the parameter object built by Assign to the save service.
        /// Assign reads every control synchronously before the call leaves, so later edits do not
        /// affect this save. If starting the call throws, the exception path turns IsLoading off
        /// again.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                IsLoading = true;
                var loReturnString = string.Empty;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetContractSTPDetailsCompleted += new EventHandler<GetContractSTPDetailsCompletedEventArgs>(mClient_GetContractSTPDetailsCompleted);
                mClient.GetContractSTPDetailsAsync(Assign(), null);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The handler detaches itself first so this client does not fire it twice. When
        /// DeCompressor.ErrorHandle returns true, it confirms the save and returns the form to its
        /// idle, read-only layout while keeping the saved values on screen. Otherwise it cancels
        /// the CRUD transaction and keeps the client-code box and OK button locked; the fields and
        /// CurrCRUDState are left as they were.
        /// </summary>
        void mClient_GetContractSTPDetailsCompleted(object sender, GetContractSTPDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mClient.GetContractSTPDetailsCompleted -= new EventHandler<GetContractSTPDetailsCompletedEventArgs>(mClient_GetContractSTPDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // CurrCRUDState is still "Updated" at this point, giving "Record Updated
                    // Successfully"; it is cleared only further down.
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", "Confirmation", txtClientcode);
                    IsLoading = false;
                    TextEnable(true);
                    gridReadOnly();
                    grVwdSTP.AllowEditing = false;
                    txtClientcode.IsReadOnly = false;
                    navCrudOK.IsEnabled = true;
                    chkstt.IsReadOnly = true;
                    CurrCRUDState = string.Empty;
                }
                else
                {
                    // CancelTransaction belongs to the CRUD bar; this method then also disables
                    // the pager and keeps client-code entry blocked.
                    crud.CancelTransaction();
                    myPager.IsEnabled = false;
                    txtClientcode.IsReadOnly = true;
                    navCrudOK.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps the screen into one ClientContractSTPParam. Check boxes become "Y" or "N", text
        /// boxes and combos are copied as typed, and the settings grid is flattened into a single
        /// delimited string.
        /// </summary>
        private ClientContractSTPParam Assign()
        {
            string locltname = txtclname.Text;
            string loccode = txtcode.Text;
            string locterminal = txtterminal.Text;
            string loctrading, loinst, lofii, lowarehouse, loservicetax, loturntax, lostamp, loother, loline1, loline2, loline3, loline4, loline5, loprintcontract, loprintbill;
            // IsChecked is a nullable bool, and only true gives "Y"; an indeterminate (null) box
            // is sent as "N".
            loctrading = (chktrading.IsChecked == true) ? "Y" : "N";
            loinst = (chkinst.IsChecked == true) ? "Y" : "N";
            lofii = (chkfii.IsChecked == true) ? "Y" : "N";
            lowarehouse = (chkwarehousing.IsChecked == true) ? "Y" : "N";
            loservicetax = (chkservice.IsChecked == true) ? "Y" : "N";
            loturntax = (chkturn.IsChecked == true) ? "Y" : "N";
            lostamp = (chkstamp.IsChecked == true) ? "Y" : "N";
            loother = (chkother.IsChecked == true) ? "Y" : "N";
            loline1 = txtline1.Text;
            loline2 = txtline2.Text;
            loline3 = txtline3.Text;
            loline4 = txtline4.Text;
            loline5 = txtline5.Text;
            loprintcontract = (chkprint.IsChecked == true) ? "Y" : "N";
            loprintbill = (chkprintbill.IsChecked == true) ? "Y" : "N";
            var locurisebse = txtbse.Text;
            var locurisense = txtnse.Text;
            var locurisebsefo = txtfobse.Text;
            var locurisensefo = txtfonse.Text;
            // Combo values are taken from Text, so a combo left on the blank first item sends a
            // single space.
            var locontracdelivery = cbocontractdel.Text;
            // Only an exactly empty string is replaced, by one space: "" becomes " ", while "123"
            // or "  " pass through unchanged. The same rule applies to the SEBI registration and
            // custodian SEBI fields.
            var lobankcode = (string.Compare(txtbankcode.Text, "") == 0) ? " " : txtbankcode.Text;
            var lotaxincl = (chktaxesincl.IsChecked == true) ? "Y" : "N";
            var losebireg = (string.Compare(txtsebireg.Text, "") == 0) ? " " : txtsebireg.Text;
            var locestpprovider = cbostp.Text;
            var loexchcode = txtexchcd.Text;
            var lomangercode = txtmangercd.Text;
            var locustsebi = (string.Compare(txtcustsebi.Text, "") == 0) ? " " : txtcustsebi.Text;
            var lostt = (chkstt.IsChecked == true) ? "Y" : "N";
            var loinstpgbrk = (chkinstpage.IsChecked == true) ? "Y" : "N";
            var locurisemcxcash = txtmcxcash.Text;
            var locurisemcxfo = txtmcxfo.Text;
            var locurisebsecurr = txtbsecurr.Text;
            var locurisensecurr = txtnsecurr.Text;
            // Each visible row becomes 25 values joined by "~" and closed with "~|", so two rows
            // give "row1values~|row2values~|". Rows are counted with VisibleRowCount. The three
            // csdo columns shown in the grid are not included, and an empty grid yields an empty
            // string.
            var locontractSTP = string.Empty;
            for (int i = 0; i <= (grConContractSTP.VisibleRowCount - 1); i++)
            {
                // A null cell concatenates as an empty string, leaving an empty slot between two
                // tildes while the field count stays the same.
                locontractSTP = locontractSTP + grConContractSTP.GetCellValue(i, "GREXCHANGE")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRPRINTCONT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRSCRIPCONT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRORDCONT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRTRDCONT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRMKT4DIGIT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRNET4DIGIT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRBROK2DIGIT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRBROKID")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCRMKT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCRNET")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCLSTT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCLSTAX")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCLSTAMP")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCLTT")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRCASHSEG")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRFUTBUSRULE")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GROPTBUSRULE")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRINCLOTHER")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRSPANINTON")
                                              + "~"
                                              + Convert.ToInt32(Convert.ToBoolean(grConContractSTP.GetCellValue(i, "GRNPlanBased")))
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRCRoundOffStamp")
                                              + "~"
                                              + grConContractSTP.GetCellValue(i, "GRCStampIncDec")
                                              + "~"
                                             + ((Convert.ToString(grConContractSTP.GetCellValue(i, "GRNNINTRAZEROBROK")) == "Y") ? 1 : 0)
                                             + "~"
                                             + ((Convert.ToString(grConContractSTP.GetCellValue(i, "GRNNORDMINPERCENTAGE")) == "Y") ? 1 : 0)
                                             + "~|";
            }
            // The firm number comes from CurrentCompany, not from the form, so a save always
            // belongs to the company currently logged in.
            var locustran = new ClientContractSTPParam
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                icfibsacct = locltname,
                icowncode = loccode,
                ictermcode = locterminal,
                ictradeownac = loctrading,
                icinstclient = loinst,
                icfiiclient = lofii,
                icwarehouseclient = lowarehouse,
                icservicetax = loservicetax,
                icturnovertax = loturntax,
                icstampcharges = lostamp,
                icothercharges = loother,
                iclien1 = loline1,
                iclien2 = loline2,
                iclien3 = loline3,
                iclien4 = loline4,
                iclien5 = loline5,
                icprintcontract = loprintcontract,
                icprintbill = loprintbill,
                icbsecustodian = locurisebse,
                icnsecustodian = locurisense,
                icbsefocustodian = locurisebsefo,
                icnsefocustodian = locurisensefo,
                iccontractdel = locontracdelivery,
                icbankcode = lobankcode,
                ictaxincl = lotaxincl,
                icsebregino = losebireg,
                icstpprovider = locestpprovider,
                icexchcode = loexchcode,
                icfundmgrcode = lomangercode,
                iccustodiansebi = locustsebi,
                icsttaxes = lostt,
                icinstpagebreak = loinstpgbrk,
                iccontractgrid = locontractSTP,
                icmcxcashcustodian = locurisemcxcash,
                icmcxfocustodian = locurisemcxfo,
                icbsecurrcustodian = locurisebsecurr,
                icnsecurrcustodian = locurisensecurr
            };
            return locustran;
        }

        /// <summary>
        /// Uses the clicked radio button's caption as the search filter; "All" is sent as "Refresh"
        /// and every other caption is sent unchanged. It shows the search grid's loading panel and
        /// starts the asynchronous client search.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string locStr1 = ((ContentControl)sender).Content.ToString();
                int locOnlyActCode = 58;
                if (locStr1 == "All")
                {
                    locStr1 = "Refresh";
                }
                mClient = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                mClient.getSearchMasterCompleted += new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                mClient.getSearchMasterAsync(locOnlyActCode, locStr1, 1386, "", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches itself, clears the search grid and hides its loading panel, then deserialises
        /// the client list. The "No Data Found" message appears only when the list is empty and
        /// GetFocusedRow is non-null at this point; in all other successful cases the list is bound
        /// as returned, even when it is empty.
        /// </summary>
        void mClient_getSearchMasterCompleted(object sender, getSearchMasterCompletedEventArgs e)
        {
            try
            {
                mClient.getSearchMasterCompleted -= new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> loGetClientlisttable = new List<getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out loGetClientlisttable))
                {
                    if (gcSearch.GridControl.GetFocusedRow() != null)
                    {
                        if (loGetClientlisttable.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            gcSearch.GridControl.ShowLoadingPanel = false;
                            gcSearch.ItemsSource = "";
                            return;
                        }
                    }
                    gcSearch.ItemsSource = loGetClientlisttable;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the search window reports a finished pick. A selected row of type
        /// getClientlisttable fills code, name and terminal, fetches that client's settings by the
        /// focused row's OOWNCODE, and hides the window. A null or non-matching selection does
        /// nothing and leaves the window open.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getClientlisttable loObject = new getClientlisttable();
                    // The as-cast yields null when nothing is selected, which skips the whole
                    // block.
                    loObject = gcSearch.GridControl.SelectedItem as getClientlisttable;
                    if (loObject != null)
                    {
                        txtcode.Text = loObject.OOWNCODE;
                        txtclname.Text = loObject.FIBSACCT;
                        txtterminal.Text = loObject.CTERMCODE;
                        string locClientCode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        FetchingRecord(null, locClientCode);
                        gcSearch.Hide();
                        completedWork = false;
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hides the window rather than letting it go, so the same gcSearch instance can be shown
        /// again by the next search.
        /// </summary>
        private void gcSearch_Closed(object sender, System.EventArgs e)
        {
            try
            {
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            string code = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, gcSearch.GridControl.Columns["OOWNCODE"]);
        }

        /// <summary>
        /// Builds columns from pipe-separated lists read position by position, first for the
        /// settings grid (28 entries each) and then for the search window. Example: the 21st field,
        /// GRNPlanBased, is the only one with type "B" and receives the check-box editor at index
        /// 20. Runs from the constructor and before every search.
        /// </summary>
        public void GridColumGenerator()
        {
            try
            {
                // Clearing first keeps repeated calls from stacking duplicate search columns.
                gcSearch.Columns.Clear();
                SearchBox browseSearch = new SearchBox();
                string HeaderText = string.Empty;
                string width = string.Empty;
                string type = string.Empty;
                string fieldName = string.Empty;
                string visible = string.Empty;
                string format = string.Empty;
                HeaderText = "Exchange|Print Cont|Scrip Cont|Ord Cont|Trd Cont|Mkt 4 Digit|Net 4 Dg|Brok. 2 Dg|Brok I/D|Incr. Mkt|Incr. Net|Incl STT|Incl. S-Tax|Inc. Stmp|Inc. T.T|Cash Segment Business|Futures Business Rule|Options Business Rules|Include Other|Span Interest On|Plan Base|R Off Stmp|Stamp I/D|Intra Zero Brok|Nifty Base|Bank Base|Stock Base|Min Order %";
                fieldName = "GREXCHANGE|GRPRINTCONT|GRSCRIPCONT|GRORDCONT|GRTRDCONT|GRMKT4DIGIT|GRNET4DIGIT|GRBROK2DIGIT|GRBROKID|GRINCRMKT|GRINCRNET|GRINCLSTT|GRINCLSTAX|GRINCLSTAMP|GRINCLTT|GRCASHSEG|GRFUTBUSRULE|GROPTBUSRULE|GRINCLOTHER|GRSPANINTON|GRNPlanBased|GRCRoundOffStamp|GRCStampIncDec|GRNNINTRAZEROBROK|csdoNiftybaseorfloor|csdoBankbaseorfloor|csdoStockBaseorfloor|GRNNORDMINPERCENTAGE";
                width = "80|60|60|60|60|65|60|65|60|60|60|60|65|60|60|100|100|100|100|100|100|100|100|100|100|100|100|100";
                type = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|B|C|C|C|C|C|C|C";
                visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                format = "Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                browseSearch.Generate(HeaderText, fieldName, visible, width, type, format, grConContractSTP);
                // Column 0 (Exchange) is locked here, and nothing in this class reopens it: Edit
                // and gridReadOnly start at index 1, and the focus handlers touch only columns 2
                // to 6.
                grConContractSTP.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                DevExpress.Xpf.Editors.Settings.TextEditSettings newRound = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                // The regular-expression mask accepts one to ten characters from the listed set of
                // uppercase letters, digits and punctuation; lowercase letters and spaces do not
                // match. MaskUseAsDisplayFormat shows stored values through the same mask.
                newRound.Mask = "[A-Z0-9$\\[\\]\\-_.+!*'(),?:@=~#%^|;{}>//]{1,10}";
                newRound.MaskType = DevExpress.Xpf.Editors.MaskType.RegEx;
                newRound.MaxLength = 11;
                newRound.MaskUseAsDisplayFormat = true;
                // One settings object is shared by the three business-rule columns at positions 15
                // to 17, which Edit leaves on this masked editor.
                grConContractSTP.Columns[15].EditSettings = newRound;
                grConContractSTP.Columns[16].EditSettings = newRound;
                grConContractSTP.Columns[17].EditSettings = newRound;

                // Gives the Plan Base column (position 20) a check box; Assign converts its value
                // with Convert.ToBoolean.
                DevExpress.Xpf.Editors.Settings.CheckEditSettings newTextBox = new DevExpress.Xpf.Editors.Settings.CheckEditSettings();
                grConContractSTP.Columns[20].EditSettings = newTextBox;
                // Search window columns for the client list; OOWNCODE is the field
                // gcSearch_SearchDone reads to fetch the chosen client.
                HeaderText = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                fieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                width = "120|250|120|120|100|100|100|100";
                type = "C|C|C|C|C|C|C|C";
                visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                format = "Y|N|N|N|N|N|N|N|N";
                browseSearch.Generate(HeaderText, fieldName, visible, width, type, format, gcSearch.GridControl);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Locks every settings-grid column from index 1 to the last, undoing Edit's unlock loop.
        /// </summary>
        public void gridReadOnly()
        {
            for (int i = 1; i <= grConContractSTP.Columns.Count - 1; i++)
            {
                grConContractSTP.Columns[i].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        /// <summary>
        /// readflag true locks every field and disables both combo boxes; false unlocks them and
        /// enables the combos. chkstt is left out of the chained assignment and is decided
        /// separately: in edit mode it is locked and unchecked when chktrading is checked and
        /// editable otherwise, and outside edit mode it is read-only. txtClientcode is not touched
        /// here.
        /// </summary>
        void TextEnable(bool readflag)
        {
            txtclname.IsReadOnly = txtcode.IsReadOnly = txtterminal.IsReadOnly = chktrading.IsReadOnly = chkinst.IsReadOnly = chkfii.IsReadOnly = chkwarehousing.IsReadOnly = chkservice.IsReadOnly = chkturn.IsReadOnly = chkstamp.IsReadOnly = chkother.IsReadOnly = txtline1.IsReadOnly =
                txtline2.IsReadOnly = txtline3.IsReadOnly = txtline4.IsReadOnly = txtline5.IsReadOnly = txtbankcode.IsReadOnly = chktaxesincl.IsReadOnly = txtsebireg.IsReadOnly =
                 txtexchcd.IsReadOnly = txtmangercd.IsReadOnly = txtcustsebi.IsReadOnly = txtbse.IsReadOnly = txtnse.IsReadOnly = txtfobse.IsReadOnly = txtfonse.IsReadOnly = chkprint.IsReadOnly = chkprintbill.IsReadOnly = chkinstpage.IsReadOnly = txtmcxcash.IsReadOnly = txtmcxfo.IsReadOnly = txtbsecurr.IsReadOnly = txtnsecurr.IsReadOnly = readflag;

            // The combos are switched through IsEnabled and the other fields through IsReadOnly,
            // so the combos take the inverse of readflag.
            cbocontractdel.IsEnabled = cbostp.IsEnabled = !readflag;

            if (CurrCRUDState.ToString() == "Updated")
            {
                if (chktrading.IsChecked == true)
                {
                    chkstt.IsReadOnly = true;
                    chkstt.IsChecked = false;
                }
                else
                    chkstt.IsReadOnly = false;
            }
            else
                chkstt.IsReadOnly = true;
        }
        /// <summary>
        /// to get combo box items.
        /// </summary>
        public void FillComobo()
        {
            try
            {
                List<Model.tblld> grContDel = new List<Model.tblld>();
                grContDel.Add(new Model.tblld
                {
                    Str1 = " ",
                });
                grContDel.Add(new Model.tblld
                {
                    Str1 = "Reception",
                });
                grContDel.Add(new Model.tblld
                {
                    Str1 = "Courier",
                });
                grContDel.Add(new Model.tblld
                {
                    Str1 = "Hand Delivery",
                });
                grContDel.Add(new Model.tblld
                {
                    Str1 = "Postal",
                });
                grContDel.Add(new Model.tblld
                {
                    Str1 = "BTD",
                });
                cbocontractdel.DisplayMember = "Str1";
                cbocontractdel.ValueMember = "Str1";
                cbocontractdel.ItemsSource = grContDel;
                List<Model.tblld> grstp = new List<Model.tblld>();
                grstp.Add(new Model.tblld
                {
                    Str1 = " ",
                });
                grstp.Add(new Model.tblld
                {
                    Str1 = "FTIL",
                });
                grstp.Add(new Model.tblld
                {
                    Str1 = "NSDL",
                });
                grstp.Add(new Model.tblld
                {
                    Str1 = "NSE.IT",
                });
                cbostp.DisplayMember = "Str1";
                cbostp.ValueMember = "Str1";
                cbostp.ItemsSource = grstp;
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To clear contrls.
        /// </summary>
        void ClearControls()
        {
            cbocontractdel.Text = txtline5.Text = txtline4.Text = txtline3.Text = txtline2.Text = txtline1.Text = txtterminal.Text = txtclname.Text = txtcode.Text = txtClientcode.Text = "";
            txtbankcode.Text = txtsebireg.Text = cbostp.Text = txtexchcd.Text = txtmangercd.Text = txtcustsebi.Text = txtbse.Text = txtnse.Text = "";
            txtmcxcash.Text = txtmcxfo.Text = txtfobse.Text = txtfonse.Text = txtbsecurr.Text = txtnsecurr.Text = "";
            chktrading.IsChecked = chkinst.IsChecked = chkfii.IsChecked = chkwarehousing.IsChecked = chkservice.IsChecked = chkturn.IsChecked = chkstamp.IsChecked = chkother.IsChecked = false;
            chkprint.IsChecked = chkprintbill.IsChecked = chkstt.IsChecked = chktaxesincl.IsChecked = chkinstpage.IsChecked = false;
            grConContractSTP.ItemsSource = null;
        }
        /// <summary>
        /// Starts the asynchronous settings load for a client code, passing the record number
        /// through unchanged; both callers here pass null. The result is handled in
        /// mClient_GetContractSTPSettingCompleted.
        /// </summary>
        public void FetchingRecord(int? nRecordNo, string cclientcode)
        {
            try
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetContractSTPSettingCompleted += new EventHandler<GetContractSTPSettingCompletedEventArgs>(mClient_GetContractSTPSettingCompleted);
                mClient.GetContractSTPSettingAsync(nRecordNo, false, cclientcode, null);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The service returns a list of containers: item 0 holds the client's header row and item
        /// 1 the per-exchange grid rows. The first header row fills the form and the grid is
        /// rebound from item 1. When there is no header row and loClientCodeCheck is set, the
        /// method shows a message and returns before rebinding, so the previous grid rows stay on
        /// screen.
        /// </summary>
        void mClient_GetContractSTPSettingCompleted(object sender, GetContractSTPSettingCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lstResult = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstResult, true, "", ""))
                {
                    var getSettingsResult = DeCompressor.Execute<List<getContractSTPSetting>>(lstResult[0].ListItem, "");
                    if (getSettingsResult.Count > 0)
                    {
                        txtcode.Text = getSettingsResult.FirstOrDefault().CLIENTCODE;
                        txtclname.Text = getSettingsResult.FirstOrDefault().CLIENTNAME;
                        txtterminal.Text = getSettingsResult.FirstOrDefault().CTERMINAL;
                        txtline1.Text = getSettingsResult.FirstOrDefault().LINE1;
                        txtline2.Text = getSettingsResult.FirstOrDefault().LINE2;
                        txtline3.Text = getSettingsResult.FirstOrDefault().LINE3;
                        txtline4.Text = getSettingsResult.FirstOrDefault().LINE4;
                        txtline5.Text = getSettingsResult.FirstOrDefault().LINE5;
                        cbocontractdel.Text = getSettingsResult.FirstOrDefault().CONTDELIVERY;
                        txtbankcode.Text = getSettingsResult.FirstOrDefault().CBANKCODE;
                        txtsebireg.Text = getSettingsResult.FirstOrDefault().CSBIREGISTRATION;
                        cbostp.Text = getSettingsResult.FirstOrDefault().STPPROVIDER;
                        txtexchcd.Text = getSettingsResult.FirstOrDefault().CLIENTEXCHCD;
                        txtmangercd.Text = getSettingsResult.FirstOrDefault().FUNDSMANGERCODE;
                        txtcustsebi.Text = getSettingsResult.FirstOrDefault().CUSTODIANSEBI;
                        txtbse.Text = getSettingsResult.FirstOrDefault().BSECUSTODIAN;
                        txtnse.Text = getSettingsResult.FirstOrDefault().NSECUSTODIAN;
                        // Dispose detaches chktrading_Checked and the other check-box handlers
                        // from these boxes, so setting IsChecked here from code can run them. For
                        // example, a ticked trading box unticks inst, FII, warehousing and STT,
                        // and the values assigned after it then apply on top, so the order of
                        // these lines affects the final ticks.
                        chktrading.IsChecked = (getSettingsResult.FirstOrDefault().OWNTRADINGAC == "Y") ? true : false;
                        chkinst.IsChecked = (getSettingsResult.FirstOrDefault().INSTCLIENT == "Y") ? true : false;
                        chkfii.IsChecked = (getSettingsResult.FirstOrDefault().FIICLIENT == "Y") ? true : false;
                        chkwarehousing.IsChecked = (getSettingsResult.FirstOrDefault().WAREHOUSINGCLIENT == "Y") ? true : false;
                        chkservice.IsChecked = (getSettingsResult.FirstOrDefault().SERVICETAX == "Y") ? true : false;
                        chkturn.IsChecked = (getSettingsResult.FirstOrDefault().TURNOVERTAX == "Y") ? true : false;
                        chkstamp.IsChecked = (getSettingsResult.FirstOrDefault().STAMPCHARGES == "Y") ? true : false;
                        chkother.IsChecked = (getSettingsResult.FirstOrDefault().OTHERCHARGES == "Y") ? true : false;
                        chkprint.IsChecked = (getSettingsResult.FirstOrDefault().CPRINTBRANCHCONTRACT == "Y") ? true : false;
                        chkprintbill.IsChecked = (getSettingsResult.FirstOrDefault().CPRINTBRANCHBILL == "Y") ? true : false;
                        chkstt.IsChecked = (getSettingsResult.FirstOrDefault().STTTAXES == "Y") ? true : false;
                        chktaxesincl.IsChecked = (getSettingsResult.FirstOrDefault().CTAXINCL == "Y") ? true : false;
                        txtmcxcash.Text = getSettingsResult.FirstOrDefault().MCXCASHCUSTODIAN;
                        txtmcxfo.Text = getSettingsResult.FirstOrDefault().MCXFOCUSTODIAN;
                        txtfobse.Text = getSettingsResult.FirstOrDefault().BSEFOCUSTODIAN;
                        txtfonse.Text = getSettingsResult.FirstOrDefault().NSEFOCUSTODIAN;
                        txtnsecurr.Text = getSettingsResult.FirstOrDefault().NSECURRCUSTODIAN;
                        txtbsecurr.Text = getSettingsResult.FirstOrDefault().BSECURRCUSTODIAN;
                        chkinstpage.IsChecked = (getSettingsResult.FirstOrDefault().INSTPAGEBREAK == "Y") ? true : false;
                        // The entry box is emptied after a successful load; the loaded client's
                        // code is shown in txtcode instead.
                        txtClientcode.Text = string.Empty;
                    }
                    else if (getSettingsResult.Count == 0)
                    {
                        // With no header row and the flag not set, no message appears and the grid
                        // is still replaced below.
                        if (loClientCodeCheck)
                        {
                            MessageHelper.Show("Client Code not Found ", "Message Box", txtClientcode);
                            IsLoading = false;
                            return;
                        }
                    }
                    // An empty grid result replaces the previously bound rows with an empty list.
                    grConContractSTP.ItemsSource = DeCompressor.Execute<List<getContractSTPGrid>>(lstResult[1].ListItem, "");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Interface methods

        /// <summary>
        /// IBaseControl entry point: passes cCalledFor as the client-code argument with no record
        /// number, and routes the result to a separate handler that also applies role buttons.
        /// </summary>
        public void FillDetails(string cCalledFor)
        {
            try
            {
                IsLoading = true;
                bool isLoadFromInstrumentInfoAlter = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetContractSTPSettingCompleted += new EventHandler<GetContractSTPSettingCompletedEventArgs>(mClient_GetContractSTPSettingCompleted1);
                mClient.GetContractSTPSettingAsync(null, isLoadFromInstrumentInfoAlter, cCalledFor, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same header and grid mapping as mClient_GetContractSTPSettingCompleted, with three
        /// differences: it applies the role-based CRUD buttons, it has no not-found message, and it
        /// turns off the loading indicators and focuses the client name even when the call fails.
        /// </summary>
        void mClient_GetContractSTPSettingCompleted1(object sender, GetContractSTPSettingCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lstResult = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstResult, true, "", ""))
                {
                    // Role buttons are applied before any field is filled, so the CRUD bar
                    // reflects permissions even when no header row comes back.
                    Helper.RoleButton(crud, e.RoleButton);
                    var getSettingsResult = DeCompressor.Execute<List<getContractSTPSetting>>(lstResult[0].ListItem, "");
                    if (getSettingsResult.Count > 0)
                    {
                        txtcode.Text = getSettingsResult.FirstOrDefault().CLIENTCODE;
                        txtclname.Text = getSettingsResult.FirstOrDefault().CLIENTNAME;
                        txtterminal.Text = getSettingsResult.FirstOrDefault().CTERMINAL;
                        txtline1.Text = getSettingsResult.FirstOrDefault().LINE1;
                        txtline2.Text = getSettingsResult.FirstOrDefault().LINE2;
                        txtline3.Text = getSettingsResult.FirstOrDefault().LINE3;
                        txtline4.Text = getSettingsResult.FirstOrDefault().LINE4;
                        txtline5.Text = getSettingsResult.FirstOrDefault().LINE5;
                        cbocontractdel.Text = getSettingsResult.FirstOrDefault().CONTDELIVERY;
                        txtbankcode.Text = getSettingsResult.FirstOrDefault().CBANKCODE;
                        txtsebireg.Text = getSettingsResult.FirstOrDefault().CSBIREGISTRATION;
                        cbostp.Text = getSettingsResult.FirstOrDefault().STPPROVIDER;
                        txtexchcd.Text = getSettingsResult.FirstOrDefault().CLIENTEXCHCD;
                        txtmangercd.Text = getSettingsResult.FirstOrDefault().FUNDSMANGERCODE;
                        txtcustsebi.Text = getSettingsResult.FirstOrDefault().CUSTODIANSEBI;
                        txtbse.Text = getSettingsResult.FirstOrDefault().BSECUSTODIAN;
                        txtnse.Text = getSettingsResult.FirstOrDefault().NSECUSTODIAN;
                        chktrading.IsChecked = (getSettingsResult.FirstOrDefault().OWNTRADINGAC == "Y") ? true : false;
                        chkinst.IsChecked = (getSettingsResult.FirstOrDefault().INSTCLIENT == "Y") ? true : false;
                        chkfii.IsChecked = (getSettingsResult.FirstOrDefault().FIICLIENT == "Y") ? true : false;
                        chkwarehousing.IsChecked = (getSettingsResult.FirstOrDefault().WAREHOUSINGCLIENT == "Y") ? true : false;
                        chkservice.IsChecked = (getSettingsResult.FirstOrDefault().SERVICETAX == "Y") ? true : false;
                        chkturn.IsChecked = (getSettingsResult.FirstOrDefault().TURNOVERTAX == "Y") ? true : false;
                        chkstamp.IsChecked = (getSettingsResult.FirstOrDefault().STAMPCHARGES == "Y") ? true : false;
                        chkother.IsChecked = (getSettingsResult.FirstOrDefault().OTHERCHARGES == "Y") ? true : false;
                        chkprint.IsChecked = (getSettingsResult.FirstOrDefault().CPRINTBRANCHCONTRACT == "Y") ? true : false;
                        chkprintbill.IsChecked = (getSettingsResult.FirstOrDefault().CPRINTBRANCHBILL == "Y") ? true : false;
                        chkstt.IsChecked = (getSettingsResult.FirstOrDefault().STTTAXES == "Y") ? true : false;
                        chktaxesincl.IsChecked = (getSettingsResult.FirstOrDefault().CTAXINCL == "Y") ? true : false;
                        chkinstpage.IsChecked = (getSettingsResult.FirstOrDefault().INSTPAGEBREAK == "Y") ? true : false;
                        txtmcxcash.Text = getSettingsResult.FirstOrDefault().MCXCASHCUSTODIAN;
                        txtmcxfo.Text = getSettingsResult.FirstOrDefault().MCXFOCUSTODIAN;
                        txtfobse.Text = getSettingsResult.FirstOrDefault().BSEFOCUSTODIAN;
                        txtfonse.Text = getSettingsResult.FirstOrDefault().NSEFOCUSTODIAN;
                        txtbsecurr.Text = getSettingsResult.FirstOrDefault().BSECURRCUSTODIAN;
                        txtnsecurr.Text = getSettingsResult.FirstOrDefault().NSECURRCUSTODIAN;
                    }
                    // Like FetchingRecord's handler, this one always replaces the grid source,
                    // even with an empty list.
                    grConContractSTP.ItemsSource = DeCompressor.Execute<List<getContractSTPGrid>>(lstResult[1].ListItem, "");
                }
                // These steps sit outside the success check, so the loading state ends on both the
                // success and the error path.
                IsLoading = false;
                grConContractSTP.ShowLoadingPanel = false;
                txtclname.Dispatcher.BeginInvoke(() => { txtclname.Focus(); });
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Attaches a hover hint to each input, including the client-code entry box.
        /// </summary>
        public void ToolTips()
        {
            ToolTipService.SetToolTip(txtclname, "Enter Client Name");
            ToolTipService.SetToolTip(txtcode, "Enter Client Code");
            ToolTipService.SetToolTip(txtterminal, "Enter Terminal Code");
            ToolTipService.SetToolTip(txtline1, "Enter Line for Contract Header");
            ToolTipService.SetToolTip(txtline2, "Enter Line for Contract Header");
            ToolTipService.SetToolTip(txtline3, "Enter Line for Contract Header");
            ToolTipService.SetToolTip(txtline4, "Enter Line for Contract Header");
            ToolTipService.SetToolTip(txtline5, "Enter Line for Contract Header");
            ToolTipService.SetToolTip(chktrading, "Specify Whether the A/C is your Own Trading A/C");
            ToolTipService.SetToolTip(chkinst, "Specify Whether the Client is Institutional Client");
            ToolTipService.SetToolTip(chkfii, "Specify Whether the Client is FII Client");
            ToolTipService.SetToolTip(chkwarehousing, "Specify Whether the Client is Warehousing Client");
            ToolTipService.SetToolTip(chkservice, "Specify Whether Service Tax is to be Charged");
            ToolTipService.SetToolTip(chkturn, "Specify Whether Turnover tax is to be Charged");
            ToolTipService.SetToolTip(chkstamp, "Specify Whether Stamp Charges is to be Charged");
            ToolTipService.SetToolTip(chkother, "Specify Whether Other Charges is to be Charged");
            ToolTipService.SetToolTip(cbostp, "Select STP Provider");
            ToolTipService.SetToolTip(txtexchcd, "Select the Client Exchange Code");
            ToolTipService.SetToolTip(txtmangercd, "Enter the Funds Manager Code");
            ToolTipService.SetToolTip(txtcustsebi, "Specify the Custodian SEBI Registration");
            ToolTipService.SetToolTip(cbocontractdel, "Specify the Delivery Status of Contracts to Client");
            ToolTipService.SetToolTip(txtbankcode, "Enter the Bank 6A/7A Code for Export");
            ToolTipService.SetToolTip(chktaxesincl, "Specify Whether Taxes are to be all Inclusive");
            ToolTipService.SetToolTip(txtsebireg, "Specify the SEBI Regn No.");
            ToolTipService.SetToolTip(txtbse, "Enter the Custodian Code for BSE Exchange");
            ToolTipService.SetToolTip(txtnse, "Enter the Custodian Code for NSE Exchange");
            ToolTipService.SetToolTip(txtfobse, "Enter the Custodian Code for BSE FO Exchange");
            ToolTipService.SetToolTip(txtfonse, "Enter the Custodian Code for NSE FO Exchange");
            ToolTipService.SetToolTip(chkprint, "Specify Whether Print Branch Contract");
            ToolTipService.SetToolTip(chkprintbill, "Specify Whether Print Branch Bill");
            ToolTipService.SetToolTip(chkinstpage, "Specify Whether Institution Page Break");
            ToolTipService.SetToolTip(chkstt, "Specify Whether STT Taxes");
            ToolTipService.SetToolTip(txtClientcode, "Enter Clientcode");
            ToolTipService.SetToolTip(txtbsecurr, "Enter the Custodian Code for BSE CURR Exchange");
            ToolTipService.SetToolTip(txtnsecurr, "Enter the Custodian Code for NSE CURR Exchange");
        }

        public string GetTitle()
        {
            return "Contract - STP Settings";
        }

        /// <summary>
        /// Returns null, so no default control is named through this interface.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Detaches the event handlers this control relies on from the search window, combos,
        /// pager, client-code box, check boxes and grid, then drops its references. Handlers are
        /// removed from grConContractSTP before the field is nulled, because removal needs the live
        /// object. The held service client is aborted, and its search and save completion handlers
        /// are removed.
        /// </summary>
        public void Dispose()
        {
            #region " Events "
            //Unbinding events for LDSearchWindow
            gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed -= new System.EventHandler(gcSearch_Closed);
            gcSearch.RadioButtonChecked -= new System.EventHandler(gc_RadioButtonChecked);
            gcSearch = null;
            browseSearch = null;
            cbocontractdel.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbostp.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            txtClientcode.LostFocus -= new RoutedEventHandler(txtClientcode_LostFocus);
            chktrading.Checked -= new RoutedEventHandler(chktrading_Checked);
            chkinst.Checked -= new RoutedEventHandler(chkinst_Checked);
            chkfii.Checked -= new RoutedEventHandler(chkfii_Checked);
            chkstt.Checked -= new RoutedEventHandler(chkstt_Checked);
            chkwarehousing.Checked -= new RoutedEventHandler(chkwarehousing_Checked);
            grConContractSTP.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(grConContractSTP_CurrentColumnChanged);
            grConContractSTP.CurrentItemChanged -= new CurrentItemChangedEventHandler(grConContractSTP_CurrentItemChanged);
            grConContractSTP = null;
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getSearchMasterCompleted -= new EventHandler<getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                mClient.GetContractSTPDetailsCompleted -= new EventHandler<GetContractSTPDetailsCompletedEventArgs>(mClient_GetContractSTPDetailsCompleted);
                mClient = null;
            }
            CurrCRUDState = null;
            DataContext = null;
            #endregion
        }
        #endregion

        /// <summary>
        /// Trading, institutional, FII and warehousing behave as a mutually exclusive group:
        /// ticking one unticks whichever of the others are ticked. Trading and warehousing clear
        /// and lock STT, while institutional and FII unlock it. For example, with inst ticked,
        /// ticking trading unticks inst, clears STT and makes it read-only.
        /// </summary>
        private void chktrading_Checked(object sender, RoutedEventArgs e)
        {
            if (chktrading.IsChecked == true)
            {
                chkstt.IsChecked = false;
                chkstt.IsReadOnly = true;
                if (chkinst.IsChecked == true) chkinst.IsChecked = false;
                if (chkfii.IsChecked == true) chkfii.IsChecked = false;
                if (chkwarehousing.IsChecked == true) chkwarehousing.IsChecked = false;
            }
            else
            {
                // In this branch STT's lock is derived from the other two STT-eligible boxes: it
                // is editable when inst or FII is ticked and locked otherwise.
                if (chktrading.IsChecked == false)
                {
                    if (chkinst.IsChecked == true || chkfii.IsChecked == true)
                    {
                        chkstt.IsReadOnly = false;
                    }
                    else
                    {
                        chkstt.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Ticking institutional makes STT editable without ticking it, and unticks trading, FII
        /// and warehousing.
        /// </summary>
        private void chkinst_Checked(object sender, RoutedEventArgs e)
        {
            if (chkinst.IsChecked == true)
            {
                chkstt.IsReadOnly = false;
                if (chktrading.IsChecked == true) chktrading.IsChecked = false;
                if (chkfii.IsChecked == true) chkfii.IsChecked = false;
                if (chkwarehousing.IsChecked == true) chkwarehousing.IsChecked = false;
            }
            else
            {
                if (chkinst.IsChecked == false)
                {
                    // STT is cleared first. chkinst is already false at this point, so the test
                    // that follows depends only on chkfii.
                    chkstt.IsChecked = false;
                    if (chkinst.IsChecked == true || chkfii.IsChecked == true)
                    {
                        chkstt.IsReadOnly = false;
                    }
                    else
                    {
                        chkstt.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Mirrors chkinst_Checked with the roles of FII and institutional swapped.
        /// </summary>
        private void chkfii_Checked(object sender, RoutedEventArgs e)
        {
            if (chkfii.IsChecked == true)
            {
                chkstt.IsReadOnly = false;
                if (chktrading.IsChecked == true) chktrading.IsChecked = false;
                if (chkinst.IsChecked == true) chkinst.IsChecked = false;
                if (chkwarehousing.IsChecked == true) chkwarehousing.IsChecked = false;
            }
            else
            {
                if (chkfii.IsChecked == false)
                {
                    chkstt.IsChecked = false;
                    if (chkinst.IsChecked == true || chkfii.IsChecked == true)
                    {
                        chkstt.IsReadOnly = false;
                    }
                    else
                    {
                        chkstt.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Same locking rule as chktrading_Checked: warehousing clients cannot have STT, so the box
        /// is cleared and locked.
        /// </summary>
        private void chkwarehousing_Checked(object sender, RoutedEventArgs e)
        {
            if (chkwarehousing.IsChecked == true)
            {
                chkstt.IsChecked = false;
                chkstt.IsReadOnly = true;
                if (chktrading.IsChecked == true) chktrading.IsChecked = false;
                if (chkinst.IsChecked == true) chkinst.IsChecked = false;
                if (chkfii.IsChecked == true) chkfii.IsChecked = false;
            }
            else
            {
                if (chkwarehousing.IsChecked == false)
                {
                    chkstt.IsChecked = false;
                    if (chkinst.IsChecked == true || chkfii.IsChecked == true)
                    {
                        chkstt.IsReadOnly = false;
                    }
                    else
                    {
                        chkstt.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// In edit mode, the focused row's Print Cont value decides whether columns 2 to 6 (scrip,
        /// order and trade contract, and the two 4-digit columns) can be edited: "N" locks them,
        /// "Y" unlocks them, and any other value leaves them as they are. Negative row handles are
        /// skipped. The lock is set per column, so it follows whichever row has focus.
        /// </summary>
        private void grConContractSTP_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Updated" && grVwdSTP.FocusedRowHandle >= 0)
            {
                var loPrintCont = grConContractSTP.GetFocusedRowCellValue("GRPRINTCONT").ToString();
                if (loPrintCont == "N")
                {
                    for (int lnCtr = 2; lnCtr < 7; lnCtr++)
                        grConContractSTP.Columns[lnCtr].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (loPrintCont == "Y")
                {
                    for (int lnCtr = 2; lnCtr < 7; lnCtr++)
                        grConContractSTP.Columns[lnCtr].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// Applies the same Print Cont rule when focus moves to another row, so both changing
        /// columns and changing rows re-evaluate it.
        /// </summary>
        private void grConContractSTP_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Updated" && grVwdSTP.FocusedRowHandle >= 0)
            {
                var loPrintCont = grConContractSTP.GetFocusedRowCellValue("GRPRINTCONT").ToString();
                if (loPrintCont == "N")
                {
                    for (int lnCtr = 2; lnCtr < 7; lnCtr++)
                        grConContractSTP.Columns[lnCtr].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (loPrintCont == "Y")
                {
                    for (int lnCtr = 2; lnCtr < 7; lnCtr++)
                        grConContractSTP.Columns[lnCtr].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// In edit mode, ticking STT sets GRINCLSTT to "N" on every visible row of the grid; for
        /// example, a grid with three rows gets "N" in all three.
        /// </summary>
        private void chkstt_Checked(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Updated")
            {
                for (int i = 0; i <= (grConContractSTP.VisibleRowCount - 1); i++)
                    grConContractSTP.SetCellValue(i, "GRINCLSTT", "N");
            }
        }

    }
}
