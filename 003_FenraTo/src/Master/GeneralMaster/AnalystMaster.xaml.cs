/*
 * Drives a master-data screen in one of two modes, chosen by the constructor argument: an analyst
 * editor (code, name, address), or, for "ScripAnalyst", an editor linking an analyst to a scrip
 * with call type, side, stop loss, target price and a time window. The crud toolbar delegates set
 * the shared CurrCRUDState and call the button handlers. Those handlers call the master service
 * asynchronously through the mClient field, replacing it each call. FillData and FillDataScrip
 * pass a user-state string that their completed handlers read to fill the form, the pager, the
 * lookups, the browse grid or an Excel export.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using System.Data;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using Model;
using FenraTo.AddonProxy;
using System.Linq.Expressions;
using System.Reflection;
using System.Reflection.Emit;
using System.Windows.Threading;

namespace FenraTo.Master.GeneralMaster
{
    public partial class AnalystMaster : BaseControl, IBaseControl
    {
        #region " Declaration Secion "
        /// <summary>
        /// Every service call assigns a new master client here first, and each completed handler
        /// unsubscribes through this field. A handler therefore detaches from whichever client was
        /// created last, and Dispose aborts only that one.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Addon client used only when more than one record is loaded at export time; the export
        /// itself then runs in mOptionHistory_OptionHistoryCompleted after its OptionHistory call
        /// returns.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Grid window shown in the browse tab and used as the source grid for Excel export. It is
        /// rebuilt in several places, so handlers attached to an earlier instance stay on that
        /// instance.
        /// </summary>
        private SearchBox lo_BrwsGrid = new SearchBox();
        /// <summary>
        /// One-based position of the shown record, starting at 1. It is set by the pager, by an
        /// analyst lookup pick or by a scrip browse double-click, and reset to 0 after a delete.
        /// The completed handlers turn it into a zero-based row, treating 0 as the first row.
        /// </summary>
        private int? ln_RecNo = 1;
        /// <summary>
        /// Total record count returned by a "Normal" load; it sizes the pager, which maps one page
        /// to one record.
        /// </summary>
        private int ln_MaxRecNo = 0;
        private string lcFirmumber = string.Empty;
        private string lcFinancialYear = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or "Search", set by the toolbar delegates. Its
        /// first letter becomes the action code sent on save or delete, and it stays empty until
        /// the first toolbar action, which the scrip read handler relies on.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private string lo_MsgStr = string.Empty;
        private string lcSql = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;
        List<GetClientScripName> loClientScripName;
        List<ListContainer> mListContainer;
        /// <summary>
        /// Last analyst list kept in analyst mode. Its count chooses the Excel path in
        /// GenerateExcelFile.
        /// </summary>
        List<Model.getAnalystMaster> lo_AnalystEntLst = null;
        Model.getAnalystMaster vAnalystParam = null;
        /// <summary>
        /// Target of each analyst read; set to null before decoding, so a failed decode leaves it
        /// null.
        /// </summary>
        List<Model.getAnalystMaster> lo_AnalystList = null;
        /// <summary>
        /// Target of each scrip-analyst read; it also drives the Excel path and the data given to
        /// the export in scrip mode.
        /// </summary>
        List<Model.getScripAnalystMaster> lo_ScripAnalystList = null;
        List<Model.getAnalystMaster> listAnalyst = null;
        List<Model.getScripAnalystMaster> listScripAnalyst = null;
        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Scrip search dialog, created and wired only in ScripAnalyst mode; the scrip handlers
        /// below assume it exists.
        /// </summary>
        LDSearchWindow mClientSearch = null;
        /// <summary>
        /// Used to generate columns into the search dialog's grid and to switch off its loading
        /// panel.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Pipe-separated column settings filled by ScripGridColumnGenerator, one entry per column
        /// in matching positions.
        /// </summary>
        string FieldHeader = string.Empty; string FieldName = string.Empty; string ColumnVisible = string.Empty; string ColumnWidth = string.Empty; string DataType = string.Empty; string ColumnSummary = string.Empty;
        /// <summary>
        /// Mode string fixed by the constructor; "ScripAnalyst" selects the scrip editor and any
        /// other value selects the analyst editor.
        /// </summary>
        string lcOptionType = string.Empty; 
        List<GetCallType> loCallType = null;
        List<GetBuySell> loBuySell = null;
        AddonServiceClient mAddon = null;
        #endregion

        #region " Constructors "
        /// <summary>
        /// Sets the mode before ShortCutBind and the first load, because both read lcOptionType. In
        /// ScripAnalyst mode it wires the search dialog, hides the analyst panels, fills the two
        /// combos with fixed items and loads the first scrip-analyst record. In the other mode it
        /// loads the first analyst record. Both paths leave the form read-only, and the toolbar
        /// delegates are attached last.
        /// </summary>
        public AnalystMaster(string tcOptionType)
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            lcOptionType = tcOptionType;
            ShortCutBind();
            if (tcOptionType == "ScripAnalyst")
            {
                mClientSearch = new LDSearchWindow();
                mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
                mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);

                loAnalyst1.Visibility = Visibility.Collapsed;
                loAnalyst2.Visibility = Visibility.Collapsed;
                lkpCode2.Visibility = Visibility.Collapsed;
                loAnalystScrip.Visibility = Visibility.Visible;
                loCallType = new List<GetCallType>();
                loCallType.Add(new GetCallType() { CCALLTYPE = "Intra day" });
                loCallType.Add(new GetCallType() { CCALLTYPE = "BTST " });
                loCallType.Add(new GetCallType() { CCALLTYPE = "Short Term" });
                loCallType.Add(new GetCallType() { CCALLTYPE = "Long Term" });
                cbCallType.ItemsSource = loCallType;
                cbCallType.ValueMember = "CCALLTYPE";
                cbCallType.DisplayMember = "CCALLTYPE";
                // Save and delete send only the first letter of the chosen side, so "Buy" is sent
                // as "B" and "Sell" as "S".
                loBuySell = new List<GetBuySell>();
                loBuySell.Add(new GetBuySell() { CBUYSELL = "Buy" });
                loBuySell.Add(new GetBuySell() { CBUYSELL = "Sell" });
                cbBuySell.ItemsSource = loBuySell;
                cbBuySell.ValueMember = "CBUYSELL";
                cbBuySell.DisplayMember = "CBUYSELL";

                // Controls are cleared before the read is sent, so the form stays blank until the
                // reply fills it.
                ClearControls();
                FillDataScrip(default(int?), false, "", "Normal", true);
                IsReadOnlyControls(true);
            }
            else
            {
                ClearControls();
                FillData(default(int?), false, "", "Normal", true);
                IsReadOnlyControls(true); 
            }
            CrudAction();
        }
        #endregion

        #region " Controls Event "
        /// <summary>
        /// Binds each toolbar action to its handler. The Add, Edit, Delete and Search delegates
        /// store CurrCRUDState before calling the handler, because the handlers and the service
        /// callbacks branch on it. Every delegate returns true whatever the handler does. A failure
        /// is signalled instead by crud.CancelTransaction inside the handler or its callback.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = txtCode;

            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };

            // Save does not set a state of its own, so it acts on the "Inserted" or "Updated"
            // state left by the Add or Edit that opened the form.
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };

            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };

            crud.SearchFunc = () =>
            {
                CurrCRUDState = "Search";
                btnFind_Click(null, null);
                return true;
            };

            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            // Validate always returns true, so the toolbar's validation step lets every action
            // through.
            crud.ValidateFunc =Validate;

            // Cancel reloads the first record of the current mode in "Normal" state, which also
            // recounts the pager. It then locks the form and puts the pager back on record 1.
            crud.CancelFunc = () =>
            {
                if (lcOptionType == "ScripAnalyst")
                    FillDataScrip(default(int?), false, "", "Normal", true);
                else
                    FillData(default(int?), false, "", "Normal", true);
                IsReadOnlyControls(true);
                myPager._CurrRec = 1;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                myPager.IsEnabled = true;
                // Focus is queued on the dispatcher so it runs after the visibility and read-only
                // changes above have been applied.
                Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
                return true;
            };
        }

        #region " Buttons Event "
        /// <summary>
        /// Clears the form, disables the pager and unlocks editing. In scrip mode it swaps the
        /// analyst-code text box and search lookup for lkpCode2 and sets both times to now. It then
        /// requests all analysts in "Search" state, so mClient_GetAnalystMasterCompleted fills the
        /// lookups with analyst choices. In analyst mode it reopens the code box for a new code.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            ClearControls();
            myPager.IsEnabled = false;
            IsReadOnlyControls(false);
            if (lcOptionType == "ScripAnalyst")
            {
                txtSACode.IsEnabled = false;
                txtSACode.Visibility = Visibility.Collapsed;
                lkpCode1.Visibility = Visibility.Collapsed;
                lkpCode2.Visibility = Visibility.Visible;
                ddpStartTime.DateTime = System.DateTime.Now;
                ddpEndTime.DateTime = System.DateTime.Now;
                // The reply to this analyst read, not a scrip read, binds lkpCode2.
                // lkpCode1_PopupClosed or lkpCode_PopupClosed then copy the chosen analyst's name
                // into txtAnalystName.
                FillData(default(int?), true, "", "Search", false);
                Dispatcher.BeginInvoke(() => { this.lkpCode2.Focus(); });
            }
            else
            {
                txtCode.IsEnabled = true;
                this.lkpCode.Visibility = Visibility.Collapsed;
                this.txtCode.Visibility = Visibility.Visible;
                Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
            }
        }

        /// <summary>
        /// Refuses when no record is shown. In scrip mode it moves the shown analyst code into
        /// lkpCode1, closes any open popup, shows the code text box and focuses the call type. In
        /// analyst mode it unlocks every field except the code and focuses the name.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (lcOptionType == "ScripAnalyst")
            {
                if (string.IsNullOrWhiteSpace(txtSACode.Text))
                {
                    MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok, "Edit");
                    return;
                }
                // The analyst-form fields are set to a single space and the pin code to "0" before
                // unlocking, in the same blank-field form that btnSave_Click and ValidateControls
                // use.
                this.lkpCode.Text = this.txtCode.Text = this.txtName.Text = this.txtAdd1.Text = this.txtAdd2.Text = this.txtAdd3.Text = this.txtCity.Text = this.txtState.Text = this.txtCountry.Text = " ";
                this.txtPinCode.Text = "0";
                this.lkpCode1.Text = this.txtSACode.Text;
                

                if (lkpCode1.IsPopupOpen)
                {
                    lkpCode1.ClosePopup();
                }
                myPager.IsEnabled = false;
                IsReadOnlyControls(false);
                this.lkpCode1.Visibility = Visibility.Collapsed;
                this.txtSACode.Visibility = Visibility.Visible;
                Dispatcher.BeginInvoke(() => { this.cbCallType.Focus(); });
            }
            else
            {
                if (string.IsNullOrWhiteSpace(txtCode.Text))
                {
                    MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok, "Edit");
                    return;
                }
                if (lkpCode.IsPopupOpen)
                {
                    lkpCode.ClosePopup();
                }
                myPager.IsEnabled = false;
                IsReadOnlyControls(false);
                // The code identifies the record being updated, so it stays disabled.
                // IsReadOnlyControls also keeps it read-only because the state is already
                // "Updated" when this runs.
                this.txtCode.IsEnabled = false;
                this.lkpCode.Visibility = Visibility.Collapsed;
                this.txtCode.Visibility = Visibility.Visible;
                Dispatcher.BeginInvoke(() => { this.txtName.Focus(); });
            }
        }

        /// <summary>
        /// In scrip mode, deleting needs an analyst code and a scrip code and name on screen. It
        /// reads the same fields as btnSave_Click and sends them with action "D". In analyst mode
        /// only firm, financial year and code are sent, with "Delete" as the user state, and
        /// mClient_SetAnalystMasterCompleted handles the reply.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (lcOptionType == "ScripAnalyst")
            {
                if (string.IsNullOrWhiteSpace(txtSACode.Text)) 
                {
                    MessageHelper.Show("Analyst Master Does Not Contain Any Records For Deletion.", "Delete Error", MsgBoxBtnType.Ok, CurrCRUDState.ToString());
                    crud.CancelTransaction();
                    return;
                }
                if (string.IsNullOrWhiteSpace(ctxtScripCode.Text) || string.IsNullOrWhiteSpace(ctxtScripName.Text))
                {
                    MessageHelper.Show("Scrip Code cannot be Empty", "Delete Error", MsgBoxBtnType.Ok, CurrCRUDState.ToString());
                    crud.CancelTransaction();
                    return;
                }

                // The state here is "Deleted", so the action code is "D", and the next line always
                // takes the code from txtSACode.
                string lcAction = Convert.ToString(CurrCRUDState).Substring(0, 1);
                string lcAnalystCode = CurrCRUDState.ToString() == "Inserted" ? lkpCode2.Text : txtSACode.Text;
                string lcScripCode = ctxtScripCode.Text;
                string lcCallType = cbCallType.Text;
                string lcBuySell = cbBuySell.Text.Substring(0, 1);
                double lnStopLoss = Convert.ToDouble(ntxtStopLoss.Text);
                double lnTargetPrice = Convert.ToDouble(ntxtTargetPrice.Text);
                DateTime ldStartTime = ddpStartTime.DateTime;
                DateTime ldEndTime = ddpEndTime.DateTime;

                mClient = ServiceFactory.CreateMasterClient();
                // The reply handler is attached to the client just created, so it answers only
                // this request.
                mClient.SetScripAnalystCompleted += (src, s) =>
                {
                    if (s.Error != null)
                    {
                        AppControls.MessageHelper.Show(s.Error);
                    }
                    else
                    {
                        if (!string.IsNullOrWhiteSpace(s.Result))
                        {
                            // A reply starting with "99" is treated as success: the form reloads
                            // the first record and the transaction commits. Any other reply
                            // cancels the transaction and shows the text from its fourth
                            // character, so a reply such as "01 Not allowed" shows "Not allowed".
                            if (s.Result.Substring(0, 2) == "99")
                            {
                                AppControls.MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", Convert.ToString(CurrCRUDState));
                                ClearControls();
                                FillDataScrip(default(int?), false, "", "Normal", true);
                                IsReadOnlyControls(true);
                                crud.CommitTransaction();
                                lkpCode1.Focus();
                            }
                            else
                            {
                                crud.CancelTransaction();
                                AppControls.MessageHelper.Show(s.Result.Substring(3));
                            }
                        }
                    }
                };
                mClient.SetScripAnalystAsync(lcAction, lcAnalystCode, lcScripCode, lcCallType, lcBuySell, lnStopLoss, lnTargetPrice, ldStartTime, ldEndTime, "Save");
            }
            else
            {
                if (string.IsNullOrWhiteSpace(txtCode.Text))
                {
                    MessageHelper.Show("Analyst Master Does Not Contain Any Records For Deletion.", "Delete Record", MsgBoxBtnType.Ok, CurrCRUDState.ToString());
                    return;
                }

                IsReadOnlyControls(true);
                vAnalystParam = new Model.getAnalystMaster();
                vAnalystParam.CFIRMNUMBER = CurrentCompany.Firmnumber;
                vAnalystParam.CFINANCIALYEAR = CurrentCompany.FinancialYear;
                vAnalystParam.CCODE = txtCode.Text;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetAnalystMasterCompleted += new EventHandler<SetAnalystMasterCompletedEventArgs>(mClient_SetAnalystMasterCompleted);
                mClient.SetAnalystMasterAsync(vAnalystParam, CurrCRUDState.ToString(), "Delete");
            }
        }

        /// <summary>
        /// In scrip mode it requests every scrip-analyst link in "Search" state, and the reply
        /// binds lkpCode1, whose popup handler copies the picked row into the form. In analyst mode
        /// it does the same for analysts through lkpCode. The lookup's items are cleared first, so
        /// no earlier list is shown before the reply arrives.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (lcOptionType == "ScripAnalyst")
            {
                FillDataScrip(default(int?), true, "", "Search", false);
                Dispatcher.BeginInvoke(() => { this.lkpCode1.Focus(); });

            }
            else
            {
                FillData(default(int?), true, "", "Search", false);
                lkpCode.ItemsSource = null;
                Dispatcher.BeginInvoke(() => { this.lkpCode.Focus(); });
            }
        }

        /// <summary>
        /// Loads every record of the current mode in "Browse" state. The read handler binds the
        /// grid, focuses row ln_RecNo - 1 and adds the browse tab if it is not open yet.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            // A new SearchBox is built only while no browse tab is open, so the double-click
            // handler is attached once per window and a later browse refills the grid shown in
            // that tab.
            if (!ContainsTab(string.Format("{0}-{1}", TitleHint, "Browse Window")))
            {
                lo_BrwsGrid = new SearchBox();
                lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
                GenerateBrowseWindow();
            }
            lo_BrwsGrid.Open(true);
            lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            if(lcOptionType == "ScripAnalyst")
                FillDataScrip(default(int?), true, "", "Browse", false);
            else
                FillData(default(int?), true, "", "Browse", false);
        }

        /// <summary>
        /// Reloads the first analyst record in "Normal" state, which also recounts the pager.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillData(default(int?), false, "", "Normal", false);
        }

        /// <summary>
        /// In scrip mode, the analyst code is taken from lkpCode2 while inserting and from
        /// txtSACode while updating. Blank stop loss and target are sent as 0, and the action
        /// letter is "I" or "U". In analyst mode a getAnalystMaster is built from the text boxes,
        /// with firm and year read from CurrentCompany, and sent with "Save" as the user state.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            if (lcOptionType == "ScripAnalyst")
            {
                if (CurrCRUDState == "Inserted")
                {
                    if (string.IsNullOrWhiteSpace(lkpCode2.Text)) { MessageHelper.Show("Analyst Code cannot be Empty", "Error"); crud.CancelTransaction(); return; }
                }
                else
                {
                    if (string.IsNullOrWhiteSpace(txtSACode.Text)) { MessageHelper.Show("Analyst Code cannot be Empty", "Error"); crud.CancelTransaction(); return; }
                }
                if (string.IsNullOrWhiteSpace(ctxtScripCode.Text) || string.IsNullOrWhiteSpace(ctxtScripName.Text)) { MessageHelper.Show("Scrip Code/Scrip Name cannot be Empty", "Error"); crud.CancelTransaction(); return; }

                string lcAction = Convert.ToString(CurrCRUDState).Substring(0, 1);
                string lcAnalystCode = CurrCRUDState.ToString() == "Inserted" ? lkpCode2.Text : txtSACode.Text;
                string lcScripCode = ctxtScripCode.Text;
                string lcCallType = cbCallType.Text;
                string lcBuySell = cbBuySell.Text.Substring(0, 1);
                double lnStopLoss = string.IsNullOrWhiteSpace(ntxtStopLoss.Text) ? 0 : Convert.ToDouble(ntxtStopLoss.Text);
                double lnTargetPrice = string.IsNullOrWhiteSpace(ntxtTargetPrice.Text) ? 0 : Convert.ToDouble(ntxtTargetPrice.Text);
                DateTime ldStartTime = ddpStartTime.DateTime;
                DateTime ldEndTime = ddpEndTime.DateTime;

                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetScripAnalystCompleted += (src, s) =>
                {
                    if (s.Error != null)
                    {
                        AppControls.MessageHelper.Show(s.Error);
                    }
                    else
                    {
                        if (!string.IsNullOrWhiteSpace(s.Result))
                        {
                            if (s.Result.Substring(0, 2) == "99")
                            {
                                AppControls.MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully", Convert.ToString(CurrCRUDState));
                                ClearControls();
                                FillDataScrip(default(int?), false, "", "Normal", true);
                                IsReadOnlyControls(true);
                                crud.CommitTransaction();
                                lkpCode2.Focus();
                            }
                            else
                            {
                                crud.CancelTransaction();
                                AppControls.MessageHelper.Show(s.Result.Substring(3));
                            }
                        }
                    }
                };
                mClient.SetScripAnalystAsync(lcAction, lcAnalystCode, lcScripCode, lcCallType, lcBuySell, lnStopLoss, lnTargetPrice, ldStartTime, ldEndTime, "Save");
            }
            else
            {
                vAnalystParam = new Model.getAnalystMaster();
                vAnalystParam.CFIRMNUMBER = CurrentCompany.Firmnumber;
                vAnalystParam.CFINANCIALYEAR = CurrentCompany.FinancialYear;
                vAnalystParam.CCODE = txtCode.Text;
                vAnalystParam.CNAME = txtName.Text;
                // Blank optional fields are sent as a single space and a blank pin code as 0. For
                // example, an empty city is sent as " ".
                vAnalystParam.CADDRESS1 = !string.IsNullOrEmpty(txtAdd1.Text) ? txtAdd1.Text : " ";
                vAnalystParam.CADDRESS2 = !string.IsNullOrEmpty(txtAdd2.Text) ? txtAdd2.Text : " ";
                vAnalystParam.CADDRESS3 = !string.IsNullOrEmpty(txtAdd3.Text) ? txtAdd3.Text : " ";
                vAnalystParam.CCITY = !string.IsNullOrEmpty(txtCity.Text) ? txtCity.Text : " ";
                vAnalystParam.NPINCODE = !string.IsNullOrEmpty(txtPinCode.Text) ? Convert.ToInt32(txtPinCode.Text) : 0;
                vAnalystParam.CCOUNTRY = !string.IsNullOrEmpty(txtCountry.Text) ? txtCountry.Text : " ";
                vAnalystParam.CSTATE = !string.IsNullOrEmpty(txtState.Text) ? txtState.Text : " ";
                vAnalystParam.USERACTION = Convert.ToString(CurrCRUDState).Substring(0, 1);

                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetAnalystMasterCompleted += new EventHandler<SetAnalystMasterCompletedEventArgs>(mClient_SetAnalystMasterCompleted);
                mClient.SetAnalystMasterAsync(vAnalystParam, CurrCRUDState.ToString(), "Save");
            }
        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        #endregion

        /// <summary>
        /// The new page index is used as the one-based record number and only that record is
        /// requested in "GetRecord" state. Because that state is neither Search nor Browse, the
        /// read handler shows row 0 of the reply.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            if (lcOptionType == "ScripAnalyst")
                FillDataScrip(ln_RecNo, false, string.Empty, "GetRecord", false);
            else
                FillData(ln_RecNo, false, string.Empty, "GetRecord", false);
        }

        /// <summary>
        /// In "Search" state it copies every field of the picked scrip-analyst row into the form.
        /// In any other state it reads the analyst name from lkpCode2's selection, as chosen during
        /// Add, and moves focus to the scrip code. Any exception, such as the null reference raised
        /// when nothing is selected in that second branch, is written to the error log.
        /// </summary>
        private void lkpCode1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (CurrCRUDState == "Search")
                {
                    if (lkpCode1.ItemsSource != null && lkpCode1.SelectedItem != null)
                    {
                        this.txtSACode.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CANALYSTCODE;
                        this.txtAnalystName.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CANALYSTNAME;
                        this.ctxtScripCode.Text= (this.lkpCode1.SelectedItem as getScripAnalystMaster).CSCRIPCODE;
                        this.ctxtScripName.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CSCRIPNAME;
                        this.cbCallType.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CCALLTYPE;
                        this.cbBuySell.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CBUYSELL;
                        this.ntxtStopLoss.Text = Convert.ToString((this.lkpCode1.SelectedItem as getScripAnalystMaster).NSTOPLOSS);
                        // Target price and start and end time are read from the selected lookup
                        // item, like the other fields.
                        this.ntxtTargetPrice.Text = Convert.ToString((this.lkpCode1.SelectedItem as getScripAnalystMaster).NTARGETPRICE);
                        this.ddpStartTime.DateTime = Convert.ToDateTime((this.lkpCode1.SelectedItem as getScripAnalystMaster).DSTARTTIME);
                        this.ddpEndTime.DateTime = Convert.ToDateTime((this.lkpCode1.SelectedItem as getScripAnalystMaster).DENDTTIME);
                    }
                }
                else
                {
                    this.txtAnalystName.Text = (this.lkpCode2.SelectedItem as getAnalystMaster).CNAME;
                    Dispatcher.BeginInvoke(() => { this.ctxtScripCode.Focus(); });
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// In scrip mode it does the same as lkpCode1_PopupClosed, but also checks that lkpCode2
        /// has a selection. In analyst mode it copies the chosen analyst, including its row number,
        /// into the form and pager. It then swaps the lookup back for the code text box and commits
        /// the search transaction even when nothing was picked.
        /// </summary>
        private void lkpCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lcOptionType == "ScripAnalyst")
                {
                    if (CurrCRUDState == "Search")
                    {
                        if (lkpCode1.ItemsSource != null && lkpCode1.SelectedItem != null)
                        {
                            this.txtSACode.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CANALYSTCODE;
                            this.txtAnalystName.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CANALYSTNAME;
                            this.ctxtScripCode.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CSCRIPCODE;
                            this.ctxtScripName.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CSCRIPNAME;
                            this.cbCallType.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CCALLTYPE;
                            this.cbBuySell.Text = (this.lkpCode1.SelectedItem as getScripAnalystMaster).CBUYSELL;
                            this.ntxtStopLoss.Text = Convert.ToString((this.lkpCode1.SelectedItem as getScripAnalystMaster).NSTOPLOSS);
                            this.ntxtTargetPrice.Text = Convert.ToString((this.lkpCode1.SelectedItem as getScripAnalystMaster).NTARGETPRICE);
                            this.ddpStartTime.DateTime = Convert.ToDateTime((this.lkpCode1.SelectedItem as getScripAnalystMaster).DSTARTTIME);
                            this.ddpEndTime.DateTime = Convert.ToDateTime((this.lkpCode1.SelectedItem as getScripAnalystMaster).DENDTTIME);
                        }
                    }
                    else
                    {
                        if (lkpCode2.ItemsSource != null && lkpCode2.SelectedItem != null)
                        {
                            this.txtAnalystName.Text = (this.lkpCode2.SelectedItem as getAnalystMaster).CNAME;
                            Dispatcher.BeginInvoke(() => { this.ctxtScripCode.Focus(); });
                        }
                    }
                }
                else
                {
                    if (lkpCode.ItemsSource != null && lkpCode.SelectedItem != null)
                    {
                        this.txtCode.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CCODE;
                        this.txtName.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CNAME;
                        this.txtAdd1.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CADDRESS1;
                        this.txtAdd2.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CADDRESS2;
                        this.txtAdd3.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CADDRESS3;
                        this.txtCity.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CCITY;
                        this.txtPinCode.Text = Convert.ToString((this.lkpCode.SelectedItem as getAnalystMaster).NPINCODE);
                        this.txtState.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CSTATE;
                        this.txtCountry.Text = (this.lkpCode.SelectedItem as getAnalystMaster).CCOUNTRY;
                        // NROWNUMBER becomes the current position. For example, picking row number
                        // 7 shows 7 in the pager, and a later browse focuses grid row 6.
                        ln_RecNo = Convert.ToInt32((this.lkpCode.SelectedItem as getAnalystMaster).NROWNUMBER);
                        myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                        myPager.IsEnabled = true;
                    }
                    this.txtCode.Visibility = Visibility.Visible;
                    this.lkpCode.Visibility = Visibility.Collapsed;
                    crud.CommitTransaction();
                    Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region " Crud Custom Function"

        /// <summary>
        /// Caches firm and year when the control loads; the save and delete calls read
        /// CurrentCompany directly instead.
        /// </summary>
        void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        /// <summary>
        /// Builds the shortcut help rows shown by InfoClick. Only the first three rows (Add, Edit,
        /// Delete) carry a fourth value, which differs by mode; the rest are shared by both modes.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (lcOptionType == "ScripAnalyst")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "SCRIPANALYST" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "SCRIPANALYST" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "SCRIPANALYST" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "ANALYSTMASTERADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "ANALYSTMASTEREDIT" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "ANALYSTMASTERDELETE" }); 
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        Boolean Validate()
        {
            return true;
        }

        /// <summary>
        /// Raises the base control's flag for showing the shortcut list that ShortCutBind filled.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        } 

        /// <summary>
        /// Chooses the export path from the size of the list last loaded in the current mode. With
        /// exactly one record, it builds and opens a fresh browse window and requests all records
        /// in "Excel" state, and the read handler exports them. With more than one, it makes the
        /// OptionHistory call, and the loaded list is exported in its completion. With none, or
        /// before any load, it only shows a message.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                if (lcOptionType == "ScripAnalyst")
                {
                    if (lo_ScripAnalystList != null && lo_ScripAnalystList.Count == 1)
                    {
                        lo_BrwsGrid = new SearchBox();
                        if (lo_BrwsGrid.GridControl.ItemsSource == null)
                        {
                            GenerateBrowseWindow();
                            lo_BrwsGrid.Open(true);
                            FillDataScrip(default(int?), true, "", "Excel", false);
                        }
                    }
                    else if (lo_ScripAnalystList != null && lo_ScripAnalystList.Count > 1)
                    {
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                        // The scrip export completes in mOptionHistory_OptionHistoryCompleted,
                        // which writes the scrip sheet and header in this mode.
                        mOptionHistory.OptionHistoryAsync("Masters", "General Master III - Scrip Analyst Master - Excel Click", 2783, null);
                    }
                    else
                        MessageHelper.Show("No record found for Export to Excel.");
            }
            else
            {
                if (lo_AnalystEntLst != null && lo_AnalystEntLst.Count == 1)
                {
                    lo_BrwsGrid = new SearchBox();
                    if (lo_BrwsGrid.GridControl.ItemsSource == null)
                    {
                        GenerateBrowseWindow();
                        lo_BrwsGrid.Open(true);
                        FillData(default(int?), true, "", "Excel", false);
                    }
                }
                else if (lo_AnalystEntLst != null && lo_AnalystEntLst.Count > 1)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Analyst Master - Excel Click", 1750, null);
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
        }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
}

        /// <summary>
        /// Clears and unlocks the form and focuses the code box. Unlike btnAdd_Click, it leaves the
        /// pager, CurrCRUDState and the mode panels unchanged.
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            IsReadOnlyControls(false);
            Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
        }

        /// <summary>
        /// Configures lo_BrwsGrid for the current mode with six parallel ten-entry arrays matched
        /// by position. For example, the third scrip column has the header "Scrip Code", width 100,
        /// field CSCRIPCODE, visible flag "Y" and type "C". In analyst mode the tenth column,
        /// NROWNUMBER, is bound but hidden.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            if (lcOptionType == "ScripAnalyst")
            {
                lo_BrwsGrid.SearchTitle = "Browse Scrip Analyst Master";
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.SetFieldHeader(new string[10] { "Analyst Code", "Analyst Name", "Scrip Code", "Scrip Name", "Call Type", "Buy/Sell", "Stop Loss", "Target Price", "Start Time", "End Time" });
                lo_BrwsGrid.SetColumnWidth(new string[10] { "100", "300", "100", "250", "100", "100", "120", "120", "120", "120" });
                lo_BrwsGrid.SetFieldName(new string[10] { "CANALYSTCODE", "CANALYSTNAME", "CSCRIPCODE", "CSCRIPNAME", "CCALLTYPE", "CBUYSELL", "NSTOPLOSS", "NTARGETPRICE", "DSTARTTIME", "DENDTTIME" });
                lo_BrwsGrid.SetColumnVisible(new string[10] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                lo_BrwsGrid.SetColumnSummary(new string[10] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
                lo_BrwsGrid.SetDataType(new string[10] { "C", "C", "C", "C", "C", "C", "N", "N", "D", "DR" });
            }
            else
            {
                lo_BrwsGrid.SearchTitle = "Browse Analyst Master";
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.SetFieldHeader(new string[10] { "Analyst Code", "Analyst Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country", "Sr.No." });
                lo_BrwsGrid.SetColumnWidth(new string[10] { "120", "300", "300", "300", "300", "200", "100", "150", "150", "70" });
                lo_BrwsGrid.SetFieldName(new string[10] { "CCODE", "CNAME", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "NPINCODE", "CSTATE", "CCOUNTRY", "NROWNUMBER" });
                lo_BrwsGrid.SetColumnVisible(new string[10] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N" });
                lo_BrwsGrid.SetColumnSummary(new string[10] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
                lo_BrwsGrid.SetDataType(new string[10] { "C", "C", "C", "C", "C", "C", "NF", "C", "C", "NR" });
            }
        }

        /// <summary>
        /// Switches to the first tab and copies the double-clicked row into the form, reading each
        /// cell by field name. In scrip mode the row's NROWNUMBER becomes ln_RecNo. In analyst mode
        /// ln_RecNo stays as it was and is shown again in the pager. A row with a blank code is
        /// ignored, but the browse transaction is still committed and every column filter cleared,
        /// so the next browse starts unfiltered.
        /// </summary>
        private void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (lcOptionType == "ScripAnalyst")
            {
                if (lo_BrwsGrid.GridControl.ItemsSource != null && !string.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CANALYSTCODE"))))
                {
                    this.TabControl.SelectedIndex = 0;
                    this.txtSACode.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CANALYSTCODE");
                    this.txtAnalystName.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CANALYSTNAME");
                    this.ctxtScripCode.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CSCRIPCODE");
                    this.ctxtScripName.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CSCRIPNAME");
                    this.cbCallType.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCALLTYPE");
                    this.cbBuySell.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CBUYSELL");
                    this.ntxtStopLoss.Text = Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NSTOPLOSS"));
                    this.ntxtTargetPrice.Text = Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NTARGETPRICE"));
                    this.ddpStartTime.DateTime = Convert.ToDateTime(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "DSTARTTIME"));
                    this.ddpEndTime.DateTime = Convert.ToDateTime(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "DENDTTIME"));
                    this.ln_RecNo = Convert.ToInt32(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NROWNUMBER"));
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    myPager._CurrRec = ln_RecNo.Value;
                }
                crud.CommitTransaction();
                foreach (GridColumn dc in lo_BrwsGrid.GridControl.Columns)
                {
                    GridColumn gc = dc as GridColumn;
                    lo_BrwsGrid.GridControl.ClearColumnFilter(gc.FieldName.ToString());
                }
                Dispatcher.BeginInvoke(() => { this.txtSACode.Focus(); });

            }
            else
            {
                if (lo_BrwsGrid.GridControl.ItemsSource != null && !string.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE"))))
                {
                    this.TabControl.SelectedIndex = 0;
                    this.txtCode.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE");
                    this.txtName.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CNAME");
                    this.txtAdd1.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CADDRESS1");
                    this.txtAdd2.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CADDRESS2");
                    this.txtAdd3.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CADDRESS3");
                    this.txtCity.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCITY");
                    this.txtPinCode.Text = Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NPINCODE"));
                    this.txtState.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CSTATE");
                    this.txtCountry.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCOUNTRY");
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    myPager._CurrRec = ln_RecNo.Value;
                }
                crud.CommitTransaction();
                foreach (GridColumn dc in lo_BrwsGrid.GridControl.Columns)
                {
                    GridColumn gc = dc as GridColumn;
                    lo_BrwsGrid.GridControl.ClearColumnFilter(gc.FieldName.ToString());
                }

                Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
            }
        }


        /// <summary>
        /// Sets the editable controls of both modes from cStatus, whichever mode is visible. The
        /// analyst name and scrip name stay read-only because they are filled from lookups and the
        /// scrip search. While the state is "Updated", the code stays read-only and out of the tab
        /// order even when the rest is unlocked.
        /// </summary>
        public void IsReadOnlyControls(Boolean cStatus, string vControlName = "MyControl")
        {
            try
            {
                txtCode.IsReadOnly = cStatus;
                txtName.IsReadOnly = cStatus;
                txtAdd1.IsReadOnly = cStatus;
                txtAdd2.IsReadOnly = cStatus;
                txtAdd3.IsReadOnly = cStatus;
                txtCity.IsReadOnly = cStatus;
                txtPinCode.IsReadOnly = cStatus;
                txtState.IsReadOnly = cStatus;
                txtCountry.IsReadOnly = cStatus;

                if (CurrCRUDState.ToString() == "Updated")
                {
                    txtCode.IsReadOnly = true;
                    txtCode.IsTabStop = false;
                }
                else
                {
                    txtCode.IsTabStop = true;
                }

                txtSACode.IsReadOnly = cStatus;
                lkpCode1.IsReadOnly = cStatus;
                txtAnalystName.IsReadOnly = true;
                ctxtScripCode.IsReadOnly = cStatus;
                ctxtScripName.IsReadOnly = true;
                cbCallType.IsReadOnly = cStatus;
                cbBuySell.IsReadOnly = cStatus;
                ntxtStopLoss.IsReadOnly = cStatus;
                ntxtTargetPrice.IsReadOnly = cStatus;
                ddpStartTime.IsReadOnly = cStatus;
                ddpEndTime.IsReadOnly = cStatus;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Resets the controls of both modes. Country defaults to the company's country, both
        /// combos return to their first item rather than to empty, and the two time pickers are
        /// cleared through EditValue.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                lkpCode.SelectedIndex = -1;
                txtCode.Text = string.Empty;
                txtName.Text = string.Empty;
                txtAdd1.Text = string.Empty;
                txtAdd2.Text = string.Empty;
                txtAdd3.Text = string.Empty;
                txtCity.Text = string.Empty;
                txtPinCode.Text = string.Empty;
                txtState.Text = string.Empty;
                txtCountry.Text = CurrentCompany.Countryname;
                txtSACode.Text = string.Empty;
                lkpCode1.SelectedIndex = -1;
                txtAnalystName.Text = string.Empty;
                ctxtScripCode.Text =  string.Empty;
                ctxtScripName.Text = string.Empty;
                cbCallType.SelectedIndex = 0;
                cbBuySell.SelectedIndex = 0;
                ntxtStopLoss.Text = string.Empty;
                ntxtTargetPrice.Text = string.Empty;
                ddpStartTime.EditValue = null;
                ddpEndTime.EditValue = null;

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Gathers all analyst-field errors into one message. The code must be non-blank and at
        /// most 10 characters, so an 11-character code adds a message. As a side effect, blank
        /// optional fields are filled with a space and a blank pin code with "0", even when
        /// validation fails. If any message was gathered, it shows them together, disables the
        /// pager, cancels the transaction and returns false.
        /// </summary>
        public bool ValidateControls()
        {
            Boolean lcStatus = false;
            lo_MsgStr = string.Empty;
            try
            {
                lcStatus = true;

                if (string.IsNullOrWhiteSpace(this.txtCode.Text))
                { lo_MsgStr = "Analyst Code cannot be Left Empty..." + Environment.NewLine; }
                else if (this.txtCode.Text.Length > 10)
                { lo_MsgStr = lo_MsgStr + "Analyst Code cannot be more than 10 Charater..." + Environment.NewLine; }

                // The name check rejects only null or empty text, so a name made only of spaces
                // passes, unlike the code check.
                if (this.txtName.Text == null || this.txtName.Text == string.Empty)
                { lo_MsgStr = lo_MsgStr + "Analyst Name cannot be Left Empty..." + Environment.NewLine; }

                if (this.txtAdd1.Text == null || this.txtAdd1.Text == "")
                { this.txtAdd1.Text = " "; }

                if (this.txtAdd2.Text == null || this.txtAdd2.Text == "")
                { this.txtAdd2.Text = " "; }

                if (this.txtAdd3.Text == null || this.txtAdd3.Text == "")
                { this.txtAdd3.Text = " "; }

                if (this.txtCity.Text == null || this.txtCity.Text == "")
                { this.txtCity.Text = " "; }

                if (this.txtPinCode.Text == null || this.txtPinCode.Text == "")
                { this.txtPinCode.Text = "0"; }

                if (this.txtState.Text == null || this.txtState.Text == "")
                { this.txtState.Text = " "; }
                
                if (this.txtCountry.Text == null || this.txtCountry.Text == "")
                { this.txtCountry.Text = " "; }


                if (lo_MsgStr != "")
                { MessageHelper.Show(lo_MsgStr); myPager.IsEnabled = false; crud.CancelTransaction(); lcStatus = false; }
                else
                { lcStatus = true; }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return lcStatus;
        }

        /// <summary>
        /// In "Search" state it swaps the code text box for the lkpCode lookup; in scrip mode it
        /// also hides txtSACode and lkpCode1. In other states it restores the text box and commits
        /// the current crud transaction. It then starts an analyst read whose reply goes to
        /// mClient_GetAnalystMasterCompleted.
        /// </summary>
        public void FillData(int? cRecordNumber, bool cAllRecords, string cFamilyCode, string cUserState, bool IsLoadCountry = false)
        {
            try
            {
                if (cUserState == "Search")
                {
                    if (lcOptionType == "ScripAnalyst")
                    {
                        this.txtSACode.Visibility = Visibility.Collapsed;
                        this.lkpCode1.Visibility = Visibility.Collapsed;
                        this.lkpCode.Visibility = Visibility.Visible; 
                    }
                    else
                    {
                        this.txtCode.Visibility = Visibility.Collapsed;
                        this.lkpCode.Visibility = Visibility.Visible; 
                    }
                }
                else
                {
                    this.txtCode.Visibility = Visibility.Visible;
                    this.lkpCode.Visibility = Visibility.Collapsed;
                    crud.CommitTransaction();
                }
                lcSql = string.Empty;
                IsLoading = true;
                if(lcOptionType != "ScripAnalyst")
                    IsReadOnlyControls(true);

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetAnalystMasterCompleted += new EventHandler<GetAnalystMasterCompletedEventArgs>(mClient_GetAnalystMasterCompleted);
                // cUserState is sent both as a request argument and as the async user token. It
                // comes back as e.UserState, and the completed handler branches on it.
                mClient.GetAnalystMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState, cUserState);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The scrip counterpart of FillData. In "Search" state it shows the lkpCode1 lookup in
        /// place of txtSACode. In other states it restores the text box and commits the current
        /// transaction, then starts a read whose reply goes to
        /// mClient_GetScripAnalystMasterCompleted.
        /// </summary>
        public void FillDataScrip(int? cRecordNumber, bool cAllRecords, string cAnalystCode, string cUserState, bool IsLoadCountry = false)
        {
            try
            {
                if (cUserState == "Search")
                {
                    this.txtSACode.Visibility = Visibility.Collapsed;
                    this.lkpCode1.Visibility = Visibility.Visible;
                }
                else
                {
                    this.txtSACode.Visibility = Visibility.Visible;
                    this.lkpCode1.Visibility = Visibility.Collapsed;
                    crud.CommitTransaction();
                }
                lcSql = string.Empty;
                IsLoading = true;
                if (lcOptionType != "ScripAnalyst")
                    IsReadOnlyControls(true);

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetScripAnalystMasterCompleted += new EventHandler<GetScripAnalystMasterCompletedEventArgs>(mClient_GetScripAnalystMasterCompleted);
                mClient.GetScripAnalystMasterAsync(cRecordNumber, cAllRecords, cAnalystCode, cUserState, cUserState);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region " Server"

        /// <summary>
        /// Detaches itself first, so it runs once per OptionHistory request. If the current browse
        /// grid has no data, a new one is built and opened. The grid is bound to the loaded list of
        /// the current mode and exported, with a header ending in the company's financial year,
        /// such as "Analyst Master For Financial Year : " followed by the year. The grid filter is
        /// then cleared, and any text the export returns is shown.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            if (lo_BrwsGrid.GridControl.ItemsSource == null)
            {
                lo_BrwsGrid = new SearchBox();
                GenerateBrowseWindow();
                lo_BrwsGrid.Open(true);
            }
            // The browse grid is filled with the currently loaded list of this mode before export.
            lo_BrwsGrid.GridControl.ItemsSource = lcOptionType == "ScripAnalyst" ? (object)lo_ScripAnalystList : lo_AnalystEntLst;
            sRepHdr = (lcOptionType == "ScripAnalyst" ? "Scrip Analyst Master" : "Analyst Master") + " For Financial Year : " + CurrentCompany.FinancialYear;
            string lcSheet = lcOptionType == "ScripAnalyst" ? "ScripAnalystMaster" : "AnalystMaster";
            lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.lo_BrwsGrid.GridControl, lcSheet, lcSheet, sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion, 0);
            this.lo_BrwsGrid.GridControl.FilterString = string.Empty;
            if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
        }
        
        /// <summary>
        /// Detaches itself, then in analyst mode applies role security and enables Save, Cancel,
        /// Browse and Excel. The reply is decoded into lo_AnalystList. Search and Browse use row
        /// ln_RecNo - 1, so position 5 gives row 4 and 0 gives row 0; other states use row 0.
        /// IsLoading and the grid's loading panel are switched off at the end, including when the
        /// reply fails or is empty.
        /// </summary>
        void mClient_GetAnalystMasterCompleted(object sender, GetAnalystMasterCompletedEventArgs e)
        {
            Int32 ln_Index;
            mClient.GetAnalystMasterCompleted -= new EventHandler<GetAnalystMasterCompletedEventArgs>(mClient_GetAnalystMasterCompleted);
            lo_AnalystList = null;
            if (lcOptionType != "ScripAnalyst")
            {
                Helper.RoleButton(crud, e.RoleButton);    // *** Add the Standard Role Security
                // *** Will ENABLE CRUD Buttons as per Security
                crud.SetEnable(ButtonType.Save, true);
                crud.SetEnable(ButtonType.Cancel, true);
                crud.SetEnable(ButtonType.Browse, true);
                crud.SetEnable(ButtonType.Excel, true);
            }
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getAnalystMaster>>(e.Result, out lo_AnalystList, true))
            {
                if (lo_AnalystList.Count > 0)
                {
                    if (lo_AnalystList.Count > 0)
                    {
                        if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                        {
                            ln_Index = ln_RecNo == 0 ? 0 : ln_RecNo.Value - 1;
                        }
                        else
                        {
                            ln_Index = 0;
                        }
                        // Only analyst mode shows the row and keeps the list. In scrip mode the
                        // list serves only as lookup choices for Add.
                        if (lcOptionType != "ScripAnalyst")
                        {
                            listAnalyst = lo_AnalystList;
                            lo_AnalystEntLst = lo_AnalystList;
                            this.txtCode.Text = listAnalyst[ln_Index].CCODE;
                            this.txtName.Text = listAnalyst[ln_Index].CNAME;
                            this.txtAdd1.Text = listAnalyst[ln_Index].CADDRESS1;
                            this.txtAdd2.Text = listAnalyst[ln_Index].CADDRESS2;
                            this.txtAdd3.Text = listAnalyst[ln_Index].CADDRESS3;
                            this.txtCity.Text = listAnalyst[ln_Index].CCITY;
                            this.txtPinCode.Text = listAnalyst[ln_Index].NPINCODE.ToString();
                            this.txtState.Text = listAnalyst[ln_Index].CSTATE;
                            this.txtCountry.Text = listAnalyst[ln_Index].CCOUNTRY;
                        }
                        if (e.UserState.Equals("Browse"))
                        {
                            Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
                        }
                        
                        if (e.UserState.Equals("Normal"))
                        {
                            // vCount is the total record count from the reply. For example, 25
                            // records sets up the pager for 25 positions, each fetched on its own
                            // through myPager_PagerIndexChanged.
                            ln_MaxRecNo = e.vCount;
                            if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                        }

                        if (e.UserState.Equals("Search"))
                        {
                            if (lcOptionType == "ScripAnalyst")
                            {
                                lkpCode1.IsReadOnly = false;
                                lkpCode1.ItemsSource = lo_AnalystList;
                                lkpCode2.IsReadOnly = false;
                                lkpCode2.ItemsSource = lo_AnalystList;
                                lkpCode.IsReadOnly = false;
                                lkpCode.ItemsSource = lo_AnalystList;
                            }
                            else
                            {
                                lkpCode.IsReadOnly = false;
                                lkpCode.ItemsSource = lo_AnalystList;
                                lkpCode.SelectedIndex = ln_Index;
                                Dispatcher.BeginInvoke(() => { this.lkpCode.Focus(); });
                            }
                        }
                        // Browse binds the grid, focuses the current row and opens the browse tab
                        // once. Excel exports the freshly bound grid, then clears its filter and
                        // shows any text the export returns.
                        if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                        {
                            IsLoading = false;
                            lo_BrwsGrid.GridControl.ItemsSource = lo_AnalystList;
                            if (e.UserState.Equals("Browse"))
                            {
                                lo_BrwsGrid.GridControl.View.FocusedRowHandle = ln_Index;
                                lo_BrwsGrid.GridView.ReportCode = "386";
                                if (!ContainsTab(string.Format("{0}-{1}", TitleHint, "Browse Window")))
                                    AddTabItem(this.lo_BrwsGrid.GridControl, string.Format("{0}-{1}", TitleHint, "Browse Window"));
                            }
                            if (e.UserState.Equals("Excel"))
                            {
                                sRepHdr = "Analyst Master For Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.lo_BrwsGrid.GridControl, "AnalystMaster", "AnalystMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion, 0);
                                this.lo_BrwsGrid.GridControl.FilterString = string.Empty;
                                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                            }

                        }
                    }
                    else
                    {
                        MessageHelper.Show("No data found for selected criteria");
                        this.txtCode.Visibility = Visibility.Visible;
                        this.lkpCode.Visibility = Visibility.Collapsed;
                        if (e.UserState.Equals("Browse")) ((Window)lo_BrwsGrid).Hide();
                    }
                }
                else
                {
                    MessageHelper.Show("No data found for selected criteria");
                }
            }
            IsLoading = false;
            lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// The scrip counterpart of the analyst read handler. Role security is applied only while
        /// CurrCRUDState is still empty, meaning during loads made before any toolbar action. In
        /// every state but Search, the form shows row 0 of the reply, not the ln_Index row. Search
        /// binds the list to lkpCode1. An empty list clears and locks the form, re-enables the
        /// pager and shows a message.
        /// </summary>
        void mClient_GetScripAnalystMasterCompleted(object sender, GetScripAnalystMasterCompletedEventArgs e)
        {
            Int32 ln_Index;
            mClient.GetScripAnalystMasterCompleted -= new EventHandler<GetScripAnalystMasterCompletedEventArgs>(mClient_GetScripAnalystMasterCompleted);
            lo_ScripAnalystList = null;
            if (string.IsNullOrWhiteSpace(CurrCRUDState.ToString()))
            {
                Helper.RoleButton(crud, e.RoleButton);    // *** Add the Standard Role Security
                // *** Will ENABLE CRUD Buttons as per Security
                crud.SetEnable(ButtonType.Save, true);
                crud.SetEnable(ButtonType.Cancel, true);
                crud.SetEnable(ButtonType.Browse, true);
                crud.SetEnable(ButtonType.Excel, true);
            }
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getScripAnalystMaster>>(e.Result, out lo_ScripAnalystList, true))
            {
                if (lo_ScripAnalystList.Count > 0)
                {
                    if (lo_ScripAnalystList.Count > 0)
                    {
                        if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                        {
                            ln_Index = ln_RecNo == 0 ? 0 : ln_RecNo.Value - 1;
                        }
                        else
                        {
                            ln_Index = 0;
                        }
                        if (!e.UserState.Equals("Search"))
                        {
                            listScripAnalyst = lo_ScripAnalystList;
                            this.lkpCode1.Visibility = Visibility.Collapsed;
                            this.lkpCode2.Visibility = Visibility.Collapsed;
                            this.txtSACode.Visibility = Visibility.Visible;
                            this.txtSACode.Text = lo_ScripAnalystList[0].CANALYSTCODE;
                            this.txtAnalystName.Text = lo_ScripAnalystList[0].CANALYSTNAME;
                            this.ctxtScripCode.Text = lo_ScripAnalystList[0].CSCRIPCODE;
                            this.ctxtScripName.Text = lo_ScripAnalystList[0].CSCRIPNAME;
                            this.cbCallType.Text = lo_ScripAnalystList[0].CCALLTYPE;
                            this.cbBuySell.Text = lo_ScripAnalystList[0].CBUYSELL;
                            this.ntxtStopLoss.Text = Convert.ToString(lo_ScripAnalystList[0].NSTOPLOSS);
                            this.ntxtTargetPrice.Text = Convert.ToString(lo_ScripAnalystList[0].NTARGETPRICE);
                            this.ddpStartTime.DateTime = Convert.ToDateTime(lo_ScripAnalystList[0].DSTARTTIME);
                            this.ddpEndTime.DateTime = Convert.ToDateTime(lo_ScripAnalystList[0].DENDTTIME);
                        }
                        
                        if (e.UserState.Equals("Browse"))
                        {
                            Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
                        }

                        if (e.UserState.Equals("Normal"))
                        {
                            ln_MaxRecNo = e.vCount;
                            if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                        }

                        if (e.UserState.Equals("Search"))
                        {
                            if (lcOptionType == "ScripAnalyst")
                            {
                                lkpCode1.IsReadOnly = false;
                                lkpCode1.ItemsSource = lo_ScripAnalystList;
                            }
                            else
                            {
                                lkpCode.IsReadOnly = false;
                                lkpCode.ItemsSource = lo_ScripAnalystList;
                                lkpCode.SelectedIndex = ln_Index;
                                Dispatcher.BeginInvoke(() => { this.lkpCode.Focus(); });
                            }
                        }
                        if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                        {
                            IsLoading = false;
                            lo_BrwsGrid.GridControl.ItemsSource = lo_ScripAnalystList;
                            if (e.UserState.Equals("Browse"))
                            {
                                lo_BrwsGrid.GridControl.View.FocusedRowHandle = ln_Index;
                                lo_BrwsGrid.GridView.ReportCode = "386";
                                if (!ContainsTab(string.Format("{0}-{1}", TitleHint, "Browse Window")))
                                    AddTabItem(this.lo_BrwsGrid.GridControl, string.Format("{0}-{1}", TitleHint, "Browse Window"));
                            }
                            if (e.UserState.Equals("Excel"))
                            {
                                sRepHdr = "Scrip Analyst Master For Financial Year : " + CurrentCompany.FinancialYear;
                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(this.lo_BrwsGrid.GridControl, "ScripAnalystMaster", "ScripAnalystMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion, 0);
                                this.lo_BrwsGrid.GridControl.FilterString = string.Empty;
                                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done", "");
                            }

                        }
                    }
                    else
                    {
                        MessageHelper.Show("No data found for selected criteria");
                        this.txtCode.Visibility = Visibility.Visible;
                        this.lkpCode.Visibility = Visibility.Collapsed;
                        if (e.UserState.Equals("Browse")) ((Window)lo_BrwsGrid).Hide();
                    }
                }
                else
                {
                    ClearControls();
                    IsReadOnlyControls(true);
                    myPager.IsEnabled = true;
                    MessageHelper.Show("No data found for Selected Criteria");
                }
            }
            IsLoading = false;
            lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Detaches itself, then shows either the transport error or the service's gMessage and
        /// stops there, leaving the crud transaction as it was. On a successful delete it clears
        /// the form, resets the position to 0, reloads the first record and commits. On a
        /// successful save it shows the result titled "Update" or "Insert".
        /// </summary>
        void mClient_SetAnalystMasterCompleted(object sender, SetAnalystMasterCompletedEventArgs e)
        {
            mClient.SetAnalystMasterCompleted -= new EventHandler<SetAnalystMasterCompletedEventArgs>(mClient_SetAnalystMasterCompleted);
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else if (!string.IsNullOrWhiteSpace(e.gMessage))
            {
                MessageHelper.Show(e.gMessage);
            }
            else
            {
                if (e.UserState.Equals("Delete"))
                {
                    MessageHelper.Show(e.Result, CurrCRUDState.ToString());
                    ClearControls();
                    ln_RecNo = 0;
                    FillData(default(int?), false, "", "Normal", true);
                    IsReadOnlyControls(true);
                    crud.CommitTransaction();
                }
                else if (e.UserState.Equals("Save"))
                {
                    AppControls.ErrorWindow.Result lcResult = MessageHelper.Show(e.Result, CurrCRUDState.ToString() == "Updated" ? "Update" : "Insert", MsgBoxBtnType.Ok);
                    if (lcResult == AppControls.ErrorWindow.Result.Ok && CurrCRUDState.ToString() == "Inserted")
                    {
                        Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
                    }
                    IsReadOnlyControls(true);
                    this.txtCode.IsEnabled = true;
                    // After an insert, the transaction is cancelled rather than committed and the
                    // form is reset as in btnAdd_Click, so another analyst can be typed straight
                    // away. After an update, the transaction is committed and the pager
                    // re-enabled.
                    if (CurrCRUDState.ToString() == "Inserted")
                    {
                        crud.CancelTransaction();
                        ClearControls();
                        myPager.IsEnabled = false;
                        IsReadOnlyControls(false);
                        txtCode.IsEnabled = true;
                        this.lkpCode.Visibility = Visibility.Collapsed;
                        this.txtCode.Visibility = Visibility.Visible;
                        Dispatcher.BeginInvoke(() => { this.txtCode.Focus(); });
                    }
                    else
                    {
                        crud.CommitTransaction();
                        myPager.IsEnabled = true;
                    }
                }
            }
        }

        #endregion


        #region ScripSearch
        /// <summary>
        /// Only while inserting, and only for a non-blank code, it asks the service for the name of
        /// the typed scrip code. The first match fills the scrip name. No match empties the name
        /// and shows an error, and btnSave_Click then refuses to save with the empty name.
        /// </summary>
        private void ctxtScripCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" & ctxtScripCode.Text.ToString().Trim() != string.Empty)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripnNameCompleted += (src, ex) =>
                {
                    mListContainer = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out mListContainer, true))
                    {
                        // The reply is a list of containers; the first container's ListItem is
                        // decoded again into the scrip names.
                        loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem);
                        if (loClientScripName.Count() > 0)
                        {
                            ctxtScripName.Text = loClientScripName[0].SEARCHNAME;
                        }
                        else
                        {
                            ctxtScripName.Text = "";
                            AppControls.MessageHelper.Show("Scrip Code does not Exist", "Scrip Code Error");
                            return;
                        }
                    }
                };
                mClient.GetClientScripnNameAsync("SCRIP", ctxtScripCode.Text, null);
            }
        }


        #region " Search ClientCode "
        /// <summary>
        /// Only while inserting, it clears the scrip code and name, rebuilds the dialog columns and
        /// shows the search dialog. The radio handler is added on each opening;
        /// mClientSearch_Closed removes it, so it does not stack across openings.
        /// </summary>
        void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted")
            {
                mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
                ctxtScripCode.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtScripCode.Text;
                ctxtScripName.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtScripName.Text;

                ScripGridColumnGenerator();
                mClientSearch.ShowDialog();
                mClientSearch.Title = "Account Search";
            }
        }
        #endregion

        /// <summary>
        /// The caption of the pressed button chooses a SQL condition appended to the company query.
        /// "All", or a button without content, adds no condition. "0-9" keeps names whose first
        /// character is outside ASCII 65 to 90, that is, not an uppercase A to Z. Any other caption
        /// becomes a prefix match, so "M" gives "And Company.fibsacct like 'M%' ". "Refresh" sends
        /// no condition, and "Confirm" sends nothing.
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mAddon = ServiceFactory.CreateAddonServiceClient();
            ScripGridColumnGenerator();
            string lcFilter= "";
            string lcButtonName = "";

            if (((ContentControl)sender).Content != null)
            {
                lcButtonName = ((ContentControl)sender).Content.ToString();
            }
            else
            {
                lcButtonName = "All";
            }
            if (lcButtonName != "Refresh" && lcButtonName != "Confirm")
            {
                if (lcButtonName == "All") lcFilter = "";
                else if (lcButtonName == "0-9")
                    lcFilter = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                else
                    lcFilter = "And Company.fibsacct like '" + lcButtonName.Replace("'", "''") + "%' ";

                // The request goes through whichever master client mClient holds at this point,
                // with "Button" as the user state that the completed handler checks.
                mClient.getClientScripCompanyCompleted+=new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(lcFilter, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
            if (lcButtonName == "Refresh")
            {
                if (lcButtonName == "All") lcFilter = "";
                mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(lcFilter, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
        }

        /// <summary>
        /// Decodes the first container's list of scrip companies. For a "Button" request it
        /// rebuilds the dialog columns and binds the distinct rows ordered by FIBSACCT, or shows
        /// "No data found" when the list is empty.
        /// </summary>
        private void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<Model.ListContainer> lContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lContainer, true))
                {
                    List<GetClientScripCompany> listScripCompany = DeCompressor.Execute<List<GetClientScripCompany>>(lContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        ScripGridColumnGenerator();
                        if (listScripCompany.Count > 0)
                        {
                            mClientSearch.ItemsSource = listScripCompany.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("No data found", "Data");
                        }
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removing and then re-adding SearchDone leaves exactly one subscription however often the
        /// dialog closes. The radio handler is removed so the next ctxtScripCode_DefaultButtonClick
        /// adds it once, and the dialog's items are cleared.
        /// </summary>
        private void mClientSearch_Closed(object sender, EventArgs e)
        {
            mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.ItemsSource = string.Empty;
        }

        /// <summary>
        /// On a completed search, the selected row's OOWNCODE becomes the scrip code and its
        /// FIBSACCT the scrip name; then the dialog is hidden and its DataContext released.
        /// </summary>
        void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                GetClientScripCompany list = (((DataViewBase)(mClientSearch.TableView)).DataControl.SelectedItem as GetClientScripCompany);
                if (list != null)
                {
                    ctxtScripCode.Text = list.OOWNCODE;
                    ctxtScripName.Text = list.FIBSACCT;
                }
                mClientSearch.Hide();
                mClientSearch.DataContext = null;
                completedWork = false;
            }
        }

        /// <summary>
        /// Clears the dialog grid's columns and filter, then generates three columns from the pipe
        /// lists, matched by position. For example, the first column has the header "Scrip Code",
        /// field OOWNCODE, width 100 and type "C".
        /// </summary>
        public void ScripGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;

                FieldHeader = "Scrip Code|Scrip Name|Demat";
                FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";

                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl, "", false);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region " Popup Events "
        /// <summary>
        /// Space opens the dropdown of whichever combo raised the event, because the sender is used
        /// rather than cbCallType.
        /// </summary>
        private void cbCallType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// Closes the list again as soon as it opens while the combo is read-only, so a locked
        /// record shows no choices.
        /// </summary>
        private void cbCallType_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbCallType.IsReadOnly)
            {
                cbCallType.IsPopupOpen = false;
            }
            else
            {
                cbCallType.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Same rule for the Buy/Sell combo.
        /// </summary>
        private void cbBuySell_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cbBuySell.IsReadOnly)
            {
                cbBuySell.IsPopupOpen = false;
            }
            else
            {
                cbBuySell.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Only the start-time picker's read-only state is checked, and only its popup is opened or
        /// closed.
        /// </summary>
        private void ddpBook_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (ddpStartTime.IsReadOnly)
            {
                ddpStartTime.IsPopupOpen = false;
            }
            else
            {
                ddpStartTime.IsPopupOpen = true;
            }
        }
        #endregion

        #region " Interface "
        /// <summary>
        /// The title depends only on the mode fixed at construction.
        /// </summary>
        public string GetTitle()
        {
            if (lcOptionType == "ScripAnalyst")
                return "Scrip Analyst Master";
            else
                return "Analyst Master";
        }

        /// <summary>
        /// The code text box is returned in both modes, including scrip mode, where it is not the
        /// visible code field.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtCode; }
        }

        /// <summary>
        /// Aborts the live service clients and detaches the read, save and export handlers before
        /// dropping them, so no late reply reaches a disposed control. It then clears cached state
        /// and sets the toolbar, pager and analyst text boxes to null, so the control cannot be
        /// used after this call.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetAnalystMasterCompleted -= new EventHandler<GetAnalystMasterCompletedEventArgs>(mClient_GetAnalystMasterCompleted);
                mClient.SetAnalystMasterCompleted -= new EventHandler<SetAnalystMasterCompletedEventArgs>(mClient_SetAnalystMasterCompleted);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            if (lo_BrwsGrid != null)
            {
                lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
                lo_BrwsGrid = null;
            }
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpCode.PopupClosed -= new ClosePopupEventHandler(lkpCode_PopupClosed);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            ln_RecNo = ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = null;
            CurrCRUDState = null;
            lo_MsgStr = null;
            lcSql = null;
            sRepHdr = null;
            lcStr = null;
            lo_AnalystEntLst = null;
            vAnalystParam = null;
            lo_AnalystList = null;
            listAnalyst = null;
            lstShortcutInfo = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            _contentLoaded = false;
            crud = null;
            lkpCode = null;
            lytBtns = null;
            myPager = null;
            txtAdd1 = null;
            txtAdd2 = null;
            txtAdd3 = null;
            txtCity = null;
            txtCode = null;
            txtCountry = null;
            txtName = null;
            txtPinCode = null;
            txtState = null;
        }
        #endregion

        /// <summary>
        /// Item type for the call type combo; CCALLTYPE is both its display member and its value
        /// member.
        /// </summary>
        public class GetCallType
        {
            public string CCALLTYPE { get; set; }
        }

        /// <summary>
        /// Item type for the Buy/Sell combo; CBUYSELL is both its display member and its value
        /// member.
        /// </summary>
        public class GetBuySell
        {
            public string CBUYSELL { get; set; }
        }
    }
}
