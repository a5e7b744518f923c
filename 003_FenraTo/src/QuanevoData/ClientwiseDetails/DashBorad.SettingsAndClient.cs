/*
 * Saves, restores and applies the dashboard's per-form settings, and provides helpers for filling
 * and clearing its inputs. The settings button goes through a Yes/No/Cancel prompt. Yes serializes
 * _benoperation under the key brCglobal2775, with the chosen panels joined into tcselection. No
 * deletes the setting stored under that key. FillSetting asks the service for that same key. Its
 * completion handler deserializes the reply back into _benoperation, and AssignSetting then
 * re-adds a page for each saved panel before it subscribes to the option combo's change event. The
 * other helpers fill the combos, reset the client and parameter fields, start the client-list and
 * selection-criteria loads, and check date ranges.
 */
using AppControls;
using DevExpress.Data.Utils;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Media.Animation;
using ServerSerialization;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for DashBorad.xaml
    /// </summary>
    public partial class DashBorad : BaseControl
    {
        #region Private funtions

        /// <summary>
        /// Sets ShowShortcutKeyInfo. ButtonFuncCall wires it to the navigation bar through
        /// navCrud.InfoFunc.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Connects the navigation bar's delegates to this control. Those delegates return a bool,
        /// so each void handler is wrapped in a lambda that returns true. CommandSaveSetting
        /// already returns bool, so it is assigned directly.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () =>
            {
                RefreshClick();
                return true;
            };
            navCrud.PrintFunc = () =>
            {
                PrintClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud.SettingsFunc = CommandSaveSetting;
        }

        /// <summary>
        /// Handles the settings button with a three-way prompt. Yes stores the whole serialized
        /// _benoperation under brCglobal2775. No deletes whatever is stored under that key. Cancel
        /// changes nothing. The loading flag is raised before the prompt and cleared after
        /// whichever branch runs. The method returns true in each of the three outcomes.
        /// </summary>
        private bool CommandSaveSetting()
        {
            this.IsLoading = true;
            ErrorWindow.Result act = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            if (act == ErrorWindow.Result.Yes)
            {

                // tcselection is rebuilt only when at least one option is ticked. With nothing
                // ticked, the value loaded earlier is saved unchanged.
                if (cboSelectOption.SelectedItems != null)
                {
                    if (cboSelectOption.SelectedItems.Count > 0)
                    {
                        _benoperation.tcselection = string.Empty;
                        for (int i = 0; i <= cboSelectOption.SelectedItems.Count - 1; i++)
                        {
                            // A comma is added after every display text, so ticking "Today Trades"
                            // and "Notes" gives "Today Trades,Notes,". When AssignSetting splits
                            // that string, the empty piece after the last comma matches no item.
                            _benoperation.tcselection += (cboSelectOption.SelectedItems[i] as ComboBoxData).DisplayMember.ToString() + ",";
                        }
                    }
                }
                // The whole object is serialized, so DisableCtrl and its other fields are saved
                // together with the selection.
                byte[] loser = ServerSerialization.Client.Serialize(_benoperation);
                CommonAsyncMethods com = new CommonAsyncMethods();
                com.SaveDefSetting("brCglobal2775", loser);
            }
            else if (act == ErrorWindow.Result.No)
            {
                CommonAsyncMethods com = new CommonAsyncMethods();
                com.DeleteeDefSetting("brCglobal2775");
            }

            this.IsLoading = false;
            return true;
        }

        /// <summary>
        /// Starts an asynchronous read of the setting saved under the same key that
        /// CommandSaveSetting writes. A new service client is created on each call, and the
        /// completion handler is attached before the request is sent. OptionType is passed straight
        /// through, and the current time is sent as the date argument.
        /// </summary>
        private void FillSetting(string OptionType = "")
        {
            loWebSrv = ServiceFactory.CreateQuanevoDataClient();

            loWebSrv.getFormAssignSettingCompleted += new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);
            loWebSrv.getFormAssignSettingAsync(DateTime.Now, "brCglobal2775", OptionType);
        }

        private void loWebSrv_getFormAssignSettingCompleted(object sender, getFormAssignSettingCompletedEventArgs e)
        {
            // The loading flag is cleared before anything else, so it drops even when the reply
            // cannot be decoded.
            this.IsLoading = false;

            List<ListContainer> listContainer = null;
            listContainer = new List<ListContainer>();
            // The handler detaches itself from the client, so one request raises it once.
            loWebSrv.getFormAssignSettingCompleted -= new EventHandler<getFormAssignSettingCompletedEventArgs>(loWebSrv_getFormAssignSettingCompleted);

            // DeCompressor.Execute turns the raw result and error into the container list. The
            // setting is applied only when Execute returns true and the reply holds exactly one
            // non-null container with a non-null payload. In every other case the current settings
            // stay as they are.
            if (DeCompressor.Execute(e.Result, e.Error, out listContainer))
            {
                if (listContainer != null && listContainer.Count == 1 && listContainer[0] != null)
                {
                    if (listContainer[0].ListItem != null)
                    {
                        // The "as" cast yields null if the payload is another type, and
                        // AssignSetting then does nothing.
                        _benoperation = ServerSerialization.Client.Deserialize(listContainer[0].ListItem) as benoperation;
                        AssignSetting();
                    }

                }
            }
        }

        /// <summary>
        /// Applies the loaded _benoperation to the screen. Each panel whose display text equals one
        /// of the saved names gets its page added through AddPages. Matched Selection Criteria,
        /// Financial Statement and Client Information entries are marked disabled, and every other
        /// match is marked enabled. The disable rule and the combo's enabled state are applied even
        /// when no selection was saved.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                if (_benoperation.tcselection != null)
                {
                    // The combo text is set from the raw stored string, trailing comma included.
                    cboSelectOption.Text = _benoperation.tcselection;

                    string[] atcSelection = _benoperation.tcselection.Split(new string[] { "," }, StringSplitOptions.None);

                    // ToList makes a copy, so the loop enumerates a snapshot of the collection
                    // while pages are added.
                    foreach (ComboBoxData _item in _DashBoardFormCollection.ToList())
                    {
                        foreach (string _selected in atcSelection)
                        {
                            // The match is exact and case-sensitive. If a display text in
                            // AssignOptionValue is renamed, settings saved under the old text stop
                            // restoring that panel.
                            if (_item.DisplayMember.ToString() == _selected.ToString())
                            {
                                if (_item.DisplayMember.ToString() == "Selection Criteria" || _item.DisplayMember.ToString() == "Financial Statement" || _item.DisplayMember.ToString() == "Client Information")
                                    _item.IsEnabled = false;
                                else
                                    _item.IsEnabled = true;
                                // Pages are added in the order of _DashBoardFormCollection, not in
                                // the order of the saved string. For example, a saved "Notes,Today
                                // Trades," still adds Today Trades first.
                                AddPages(_item.CValueMember);
                            }
                        }
                    }
                    // The change handler is attached after the restore loop, so the pages above
                    // are added before it is listening. This step runs only when a selection
                    // string was stored.
                    cboSelectOption.SelectedIndexChanged += cboSelectOption_SelectedIndexChanged;
                }
                // The stored DisableCtrl flag is passed to BaseControl.DisableCtrl for this form
                // key. The selection-criteria combo gets the opposite enabled state, so a true
                // flag turns it off.
                BaseControl.DisableCtrl(this, _benoperation.DisableCtrl, "brCglobal2775", " ");
                cboSelectionCriteria.IsEnabled = !_benoperation.DisableCtrl;
            }
        }

        /// <summary>
        /// Fills the shortcut grid with three rows, each holding a name, a key combination and a
        /// description. true is passed as the second argument of FillGrid.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _item = new List<tbllds>();
            _item.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            _item.Add(new tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            _item.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh" });
            ShortcutKeyInfo.FillGrid(_item, true);
        }

        /// <summary>
        /// Resets the client code, the date pickers and both groups of query parameters, then
        /// copies the emptied Boid values to the images panel.
        /// </summary>
        private void ClearSelectionCriteria()
        {
            txtAccCode.Text = lcClientCode = string.Empty;                      

            // A chained assignment evaluates DateTime.Now once, so every picker receives the same
            // instant.
            dtpNSDLHldgDate.DateTime = dtpCDSLHldgDate.DateTime = dtpCDSLHldgClsDate.DateTime = dtpNSDLHldgClsDate.DateTime = dtpCDSLTrnStartDate.DateTime = dtpCDSLLdgrStartDate.DateTime = dtpCDSLSlpStartDate.DateTime = dtpNSDLTrnStartDate.DateTime = dtpNSDLLdgrStartDate.DateTime = dtpNSDLSlpStartDate.DateTime = dtpCDSLTrnEndDate.DateTime = dtpCDSLLdgrEndDate.DateTime = dtpCDSLSlpEndDate.DateTime = dtpNSDLTrnEndDate.DateTime = dtpNSDLLdgrEndDate.DateTime = DateTime.Now;

            // Only the common object of each group is null-checked. Once it exists, the other five
            // parameter objects in its group are written as well, so they must have been created
            // alongside it.
            if (_NSDLCommonParam != null)
            {
                _NSDLCommonParam.nFirmNumber = _NSDLClientInfoParam.nFirmNumber = _NSDLHoldingParam.nFirmNumber = _NSDLInstructionParam.nFirmNumber = _NSDLLedgerParam.nFirmNumber = _NSDLTransactionParam.nFirmNumber = 0;

                _NSDLCommonParam.cDPNumber = _NSDLClientInfoParam.cDPNumber = _NSDLHoldingParam.cDPNumber = _NSDLInstructionParam.cDPNumber = _NSDLLedgerParam.cDPNumber = _NSDLTransactionParam.cDPNumber = string.Empty;

                _NSDLCommonParam.cBoid = _NSDLClientInfoParam.cBoid = _NSDLHoldingParam.cBoid = _NSDLInstructionParam.cBoid = _NSDLLedgerParam.cBoid = _NSDLTransactionParam.cBoid = string.Empty;
            }
            // Copies the now-empty cBoid into _DashBoardImages, keeping it in step with the reset
            // parameters.
            if (_DashBoardImages != null && _NSDLCommonParam != null)
                _DashBoardImages.NSDLBoid = _NSDLCommonParam.cBoid;

            // Same reset for the second group of six parameter objects: firm number 0, and empty
            // DP number and Boid.
            if (_CDSLCommonParam != null)
            {
                _CDSLCommonParam.nFirmNumber = _CDSLClientInfoParam.nFirmNumber = _CDSLHoldingParam.nFirmNumber = _CDSLInstructionParam.nFirmNumber = _CDSLLedgerParam.nFirmNumber = _CDSLTransactionParam.nFirmNumber = 0;

                _CDSLCommonParam.cDPNumber = _CDSLClientInfoParam.cDPNumber = _CDSLHoldingParam.cDPNumber = _CDSLInstructionParam.cDPNumber = _CDSLLedgerParam.cDPNumber = _CDSLTransactionParam.cDPNumber = string.Empty;

                _CDSLCommonParam.cBoid = _CDSLClientInfoParam.cBoid = _CDSLHoldingParam.cBoid = _CDSLInstructionParam.cBoid = _CDSLLedgerParam.cBoid = _CDSLTransactionParam.cBoid = string.Empty;
            }
            // Copies this group's emptied cBoid into the images panel, mirroring the step above.
            if (_DashBoardImages != null && _CDSLCommonParam != null)
                _DashBoardImages.CDSLBoid = _CDSLCommonParam.cBoid;
        }

        /// <summary>
        /// Builds the fixed list of dashboard panels and fills the method combos. Each panel entry
        /// carries three values. The display text is what settings store and match. CValueMember is
        /// what AddPages receives. A DashBoardForms name goes into CMSBank. The first three entries
        /// have AccountNumber "Y" and start disabled, and the rest have "N" and start enabled.
        /// </summary>
        private void AssignOptionValue()
        {
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Selection Criteria", CValueMember = "SelectionCriteria", AccountNumber = "Y", CMSBank = DashBoardForms.SelectionCriteria.ToString(), IsEnabled = false });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Client Information", CValueMember = "ClientInformation", AccountNumber = "Y", CMSBank = DashBoardForms.ClientInformation.ToString(), IsEnabled = false });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Financial Statement", CValueMember = "FinancialStatement", AccountNumber = "Y", CMSBank = DashBoardForms.FinancialStatement.ToString(), IsEnabled = false });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Today Trades", CValueMember = "TodayTrd", AccountNumber = "N", CMSBank = DashBoardForms.TodayTrades.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Ultimate Delivery", CValueMember = "UltimateDelivery", AccountNumber = "N", CMSBank = DashBoardForms.BSE_UltimateDelivery.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Beneficiary Holding", CValueMember = "BeneficiaryHolding", AccountNumber = "N", CMSBank = DashBoardForms.BeneficiaryHolding.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Brokerage Details", CValueMember = "BrokerageDetails", AccountNumber = "N", CMSBank = DashBoardForms.BrokerageDetails.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Risk Details", CValueMember = "RiskDetails", AccountNumber = "N", CMSBank = DashBoardForms.RiskDetails.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Global Report Cash", CValueMember = "GlobalReportCash", AccountNumber = "N", CMSBank = DashBoardForms.GlobalReportCash.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Global Report Derivative", CValueMember = "GlobalReportDerivative", AccountNumber = "N", CMSBank = DashBoardForms.GlobalReportDerivative.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Margin Details", CValueMember = "MarginDetails", AccountNumber = "N", CMSBank = DashBoardForms.MarginDetails.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "SEBI MTF Position", CValueMember = "SEBIMTFPosition", AccountNumber = "N", CMSBank = DashBoardForms.SEBIMTFPosition.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Cash+Derivatives+Finance Portfolio", CValueMember = "CashDerivativesFinance", AccountNumber = "N", CMSBank = DashBoardForms.CashDerivativesFinance.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Ageing + Cheque Bounce + Payment request", CValueMember = "AgeingCheqPay", AccountNumber = "N", CMSBank = DashBoardForms.AgeingCheqPay.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "NBFC Funding", CValueMember = "NBFCFunding", AccountNumber = "N", CMSBank = DashBoardForms.NBFCFunding.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "MISC", CValueMember = "MISC", AccountNumber = "N", CMSBank = DashBoardForms.Misc.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Images", CValueMember = "Images", AccountNumber = "N", CMSBank = DashBoardForms.Images.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Notes", CValueMember = "Notes", AccountNumber = "N", CMSBank = DashBoardForms.Notes.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Digital Contract", CValueMember = "DigContract", AccountNumber = "N", CMSBank = DashBoardForms.DigContract.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "Live Rakshak", CValueMember = "LiveRakshak", AccountNumber = "N", CMSBank = DashBoardForms.LiveRakshak.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "NSDL Holding", CValueMember = "NSDLHolding", AccountNumber = "N", CMSBank = DashBoardForms.NSDLHolding.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "NSDL Instruction", CValueMember = "NSDLInstruction", AccountNumber = "N", CMSBank = DashBoardForms.NSDLInstruction.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "NSDL Statement", CValueMember = "NSDLStatement", AccountNumber = "N", CMSBank = DashBoardForms.NSDLStatement.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "NSDL Client Info", CValueMember = "NSDLClientInfo", AccountNumber = "N", CMSBank = DashBoardForms.NSDLClientInfo.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "NSDL Ledger", CValueMember = "NSDLLedger", AccountNumber = "N", CMSBank = DashBoardForms.NSDLLedger.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "CDSL Holding", CValueMember = "CDSLHolding", AccountNumber = "N", CMSBank = DashBoardForms.CDSLHolding.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "CDSL Instruction", CValueMember = "CDSLInstruction", AccountNumber = "N", CMSBank = DashBoardForms.CDSLInstruction.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "CDSL Statement", CValueMember = "CDSLStatement", AccountNumber = "N", CMSBank = DashBoardForms.CDSLStatement.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "CDSL Client Info", CValueMember = "CDSLClientInfo", AccountNumber = "N", CMSBank = DashBoardForms.CDSLClientInfo.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "CDSL Ledger", CValueMember = "CDSLLedger", AccountNumber = "N", CMSBank = DashBoardForms.CDSLLedger.ToString(), IsEnabled = true });
            _DashBoardFormCollection.Add(new ComboBoxData() { DisplayMember = "CCM Client Information", CValueMember = "CCMClInfo", AccountNumber = "N", CMSBank = DashBoardForms.CCMClientInformation.ToString(), IsEnabled = true });
            // The combo is bound only after every panel entry has been added.
            this.cboSelectOption.ItemsSource = _DashBoardFormCollection;

            // Two selection criteria, with value codes "1" and "2". DisplayMember and ValueMember
            // are both set to Criteria, so the text itself is the combo's value.
            List<GetMarRiskMonitor> lstdata = new List<GetMarRiskMonitor>();
            lstdata.Add(new GetMarRiskMonitor { Criteria = "Current Firm", ValueMem = "1" });
            lstdata.Add(new GetMarRiskMonitor { Criteria = "Mismatch Quantity", ValueMem = "2" });
            cboUlmtSlctCrtr.DisplayMember = "Criteria";
            cboUlmtSlctCrtr.ValueMember = "Criteria";
            cboUlmtSlctCrtr.ItemsSource = lstdata;
            // The first criterion, "Current Firm", is preselected.
            cboUlmtSlctCrtr.SelectedItems.Add(lstdata[0]);

            cboUlmtOtptCrtr.ItemsSource = new OutputCriteriaList();
            cboUlmtOtptCrtr.SelectedIndex = 0;
            // Cash method options. Each entry pairs a display text with a ValueMem code from "1"
            // to "10", which becomes the combo's value, and with a MenuId. Several entries share
            // the same MenuId.
            List<GetMarRiskMonitor> lstCash = new List<GetMarRiskMonitor>();
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative", ValueMem = "1", MenuId = "glnocade235" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative Normal Terminal", ValueMem = "2", Terminal = "Normal Terminal", MenuId = "glnocade235" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative Include Charges", ValueMem = "3", MenuId = "glnocade235" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Details", ValueMem = "4", MenuId = "glnocade237" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Details Include Charges", ValueMem = "5", MenuId = "glnocade237" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cost-Basis", ValueMem = "6", MenuId = "glnocade1315" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cost-Basis Include Charges", ValueMem = "7", MenuId = "glnocade1315" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cash + Derivatives", ValueMem = "8", MenuId = "glnocade241" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cash + Derivatives Include Charges", ValueMem = "9", MenuId = "glnocade241" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cash+Expiry-Expired Position", ValueMem = "10", MenuId = "glnocade1498" });

            cboMethod.ItemsSource = lstCash;
            cboMethod.ValueMember = "ValueMem";
            cboMethod.DisplayMember = "Criteria";
            cboMethod.SelectedIndex = 0;


            // A new List is created instead of clearing the old one, because cboMethod is still
            // bound to the first list. The derivative entries also carry a Terminal text.
            lstCash = new List<GetMarRiskMonitor>();
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative", ValueMem = "1", Terminal = "Normal", MenuId = "glnocade239" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative Normal Terminal", ValueMem = "2", Terminal = "Normal Terminal", MenuId = "glnocade239" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative Include Charges", ValueMem = "3", Terminal = "Normal", MenuId = "glnocade239" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative Expiry", ValueMem = "4", Terminal = "Expiry", MenuId = "glnocade239" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cumulative Expiry Terminal", ValueMem = "5", Terminal = "Expiry Terminal", MenuId = "glnocade239" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cost-Basis", ValueMem = "6", MenuId = "glnocade1338" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Options Closing", ValueMem = "7", MenuId = "glnocade1453" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cash + Derivatives", ValueMem = "8", MenuId = "glnocade241" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Cash + Derivatives Include Charges", ValueMem = "9", MenuId = "glnocade241" });

            cboDervMethod.ItemsSource = lstCash;
            cboDervMethod.ValueMember = "ValueMem";
            cboDervMethod.DisplayMember = "Criteria";
            cboDervMethod.SelectedIndex = 0;

            // Cost-calculation options use text codes such as "FIFO" or "WEIGHTED" as ValueMem
            // instead of numbers. The first entry is preselected.
            lstCash = new List<GetMarRiskMonitor>();
            lstCash.Add(new GetMarRiskMonitor { Criteria = "FIFO Basis", ValueMem = "FIFO" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Weighted Average", ValueMem = "WEIGHTED" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "Delivery Basis", ValueMem = "DELIVERY" });
            lstCash.Add(new GetMarRiskMonitor { Criteria = "FIFO Basis Cost Inclusive", ValueMem = "FIFOCOSTIN" });
            cboCostCalc.ItemsSource = lstCash;
            cboCostCalc.ValueMember = "ValueMem";
            cboCostCalc.DisplayMember = "Criteria";
            cboCostCalc.SelectedIndex = 0;
        }

        /// <summary>
        /// Marks the selection-criteria tab as loading, then requests its data for the date in
        /// dtpTrnDt. The completion handler is subscribed before the call, and null is passed for
        /// the other two arguments.
        /// </summary>
        private void GetSelectionCriteria()
        {
            this.IsLoading = true;
            UpdateCommonTabIndicator(DashBoardForms.SelectionCriteria, PageStatus.Loading);

            _QuanevoProxy.GetDashBoardSelectionCriteriaCompleted += new EventHandler<GetDashBoardSelectionCriteriaCompletedEventArgs>(_QuanevoProxy_GetDashBoardSelectionCriteriaCompleted);
            _QuanevoProxy.GetDashBoardSelectionCriteriaAsync(null, dtpTrnDt.DateTime, null);
        }

        /// <summary>
        /// Requests the client list, sorted by FIBSACCT. Without a client code it asks for page 1
        /// with an empty filter. With a code it adds a filter on OOWNCODE and asks for page 2.
        /// lClientOption is always sent empty, and vUserState is passed through.
        /// </summary>
        private void GetClientDeails(string vClientCode = "", string vUserState = " ")
        {
            string lClientCode = string.Empty;
            string lClientFilter = string.Empty;
            string lClientOption = string.Empty;
            int _page = 1;

            try
            {

                _FinancialGridContext.SortingBy = "FIBSACCT";
                if (!string.IsNullOrWhiteSpace(vClientCode))
                {
                    // Single quotes in the code are doubled before it is placed inside the quoted
                    // filter text, so O'NEIL becomes O''NEIL.
                    lClientFilter = string.Format(" and Ldfibs.OOWNCODE = '{0}' ", vClientCode.Replace("'", "''"));
                    _page = 2;
                }
                this.IsLoading = true;
                _QuanevoProxy.GetDashBoradClientListTableCompleted += new EventHandler<GetDashBoradClientListTableCompletedEventArgs>(_QuanevoProxy_GetDashBoradClientListTableCompleted);
                _QuanevoProxy.GetDashBoradClientListTableAsync(_page, _FinancialGridContext.SortingBy, lClientFilter, lClientOption, vUserState);

            }
            catch (Exception _err)
            {
                // Exceptions thrown while starting the request are written to the error log with
                // their message, stack trace and the name of this method, and are not rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(_err.Message, _err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Does nothing until the client list holds at least one entry. It then stores the code,
        /// and the name when one is given, in the grid context. The lookup's EditValue changes only
        /// when a list entry has that code, so an unknown code updates the context but leaves the
        /// lookup as it was.
        /// </summary>
        private void SetClientCode(string vClientCode, string vClientName)
        {
            if (_ClientList != null && _ClientList.Count > 0)
            {
                _FinancialGridContext.OOWNCODE = vClientCode;
                if (!string.IsNullOrWhiteSpace(vClientName))
                    _FinancialGridContext.FIBSACCT = vClientName;

                getClientlisttable _Client = _ClientList.Where(x => x.OOWNCODE == vClientCode).FirstOrDefault();


                if (_Client != null && !string.IsNullOrWhiteSpace(_Client.OOWNCODE))
                    lkpClientCode.EditValue = _Client.OOWNCODE;
            }
        }

        /// <summary>
        /// With no selection, a new empty getClientlisttable is returned instead of null. A
        /// selected item of another type makes the "as" cast return null.
        /// </summary>
        private getClientlisttable GetSelectedClient()
        {
            getClientlisttable _temp = new getClientlisttable();
            if (lkpClientCode != null && lkpClientCode.SelectedItem != null)
                _temp = lkpClientCode.SelectedItem as getClientlisttable;
            return _temp;
        }

        /// <summary>
        /// Fails only when both dates are set and the start is later than the end. In that case it
        /// shows a message and returns false. DateTime.MinValue on either side counts as unset and
        /// skips the check. For example, start day 10 with end day 5 of the same month fails, while
        /// equal dates pass.
        /// </summary>
        private bool CheckDates(DateTime vStartDate, DateTime vEndDate)
        {
            bool _checkNoresult = true;
            if (!vStartDate.Equals(DateTime.MinValue) && !vEndDate.Equals(DateTime.MinValue))
            {
                if (vStartDate > vEndDate)
                {
                    _checkNoresult = false;
                    ShowInformation("Start Date must be less then End Date.");                    
                }
            }
            return _checkNoresult;
        }
        #endregion
    }
}
