/*
 * Builds the list of client stock positions that may move to beneficiary accounts, lets the user
 * adjust the permitted quantities, and posts the result back through the day-to-day service. The
 * constructor wires the toolbar delegates, fills the selection criteria and dates, and asks the
 * server for branches, settlements, firms and any saved "AutoBen" settings. The completion
 * handlers bind those lists and then call AssignSetting, which needs the lists to be bound first.
 * Refresh uploads the held branches as a compressed file and, once the upload finishes, loads
 * grdAutoBen. Choosing "Auto Beneficiary Transfer" in the criteria reruns a formula that fills
 * grdZoom and grdAutoBen, and Save uploads the rows with a positive PERMITQTY. The exchange, book
 * type, settlement and filter fields, ExcelFileName and XmlFile are shared between these calls, so
 * a Refresh has to come before Excel, Save and the formula.
 */
#region NameSpaces
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Input;

using Microsoft.Win32;
using FenraTo;
using Model;
using DevExpress.Xpf.Grid;
using AppControls;
using DevExpress.Xpf.Grid.LookUp;
using System.Data;
using DevExpress.Xpf.Core.Native;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDay;
using DevExpress.Xpf.Printing;
using System.Drawing.Printing;
using System.Diagnostics;
using System.Reflection;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Docking;
using System.Windows.Controls.Primitives;
using FenraTo.MainReportProxy;
using FenraTo.MainReports;
using DevExpress.Xpf.Grid.Printing;
#endregion

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class AutoBeneficiary : BaseControl, IBaseControl
    {

        #region Class Level Variable Declaration

        #region Webservice proxy Declaration
        /// <summary>
        /// Created by CallSettlement each time the settlement master is reloaded for the
        /// transaction date; Dispose detaches its handler and aborts it.
        /// </summary>
        MainReportsServiceClient _MainReportProxy = null;
        /// <summary>
        /// Used only after a settings upload completes, to register the uploaded file as the saved
        /// layout.
        /// </summary>
        MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        /// <summary>
        /// Replaced with a new client by FillDetails, CommandRefresh, the save upload handler and
        /// AutoBenFormula. Handlers are attached to whichever instance is current, and Dispose
        /// detaches and aborts only the last one.
        /// </summary>
        private DayToDayServiceClient _DayToDayProxy = null;
        /// <summary>
        /// Recreated on each Settings, Import and Excel click to record that click; nothing waits
        /// for its result.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Holds the most recent uploader, so the Save, Save Settings and Refresh uploads each
        /// replace it. Handlers removed through this field are removed from the current instance
        /// only.
        /// </summary>
        Uploader objUploader = null;
        #endregion

        #region Service/General Variable Declaration
        /// <summary>
        /// Set to a new GUID on every Refresh and sent to the transfer service. CommandExcel
        /// downloads "&lt;this value&gt;.zip" and refuses while it is empty, so Excel needs a prior
        /// Refresh.
        /// </summary>
        string ExcelFileName = string.Empty;
        /// <summary>
        /// File name returned by the transfer service in vXmlFileName. AutoBenFormula passes it
        /// back, so the formula works on the output of the last Refresh.
        /// </summary>
        string XmlFile = string.Empty;

        /// <summary>
        /// Criteria options are identified only by their Criteria text. Helper.ComboSelectedItem
        /// and the Text.Contains checks elsewhere match these exact strings.
        /// </summary>
        List<Model.GetMarRiskMonitor> SelCri = null;
        /// <summary>
        /// Refers to the same list object as lebrdetails.ItemsSource once details load, so ticks
        /// made in the lookup are visible here.
        /// </summary>
        List<BranchHoldDetails> _Branchcode = new List<BranchHoldDetails>();
        /// <summary>
        /// Placeholder grid until the branch lookup popup first opens; lebrdetails_PopupOpened then
        /// replaces it with the lookup's own grid, which the Hold/Clear handler writes through.
        /// </summary>
        DevExpress.Xpf.Grid.GridControl brgrid = new GridControl();
        /// <summary>
        /// View of brgrid. It receives the CellValueChanging handler when the popup opens, and
        /// Dispose removes that handler from whichever view is held here.
        /// </summary>
        EvraNex brtable = new EvraNex();
        /// <summary>
        /// Created on each Excel click for the download of that click.
        /// </summary>
        DownloadEngine DownloadEngine = null;
        #endregion

        #region String Variables for storing Expression Fileter
        /// <summary>
        /// Filter string returned by Helper.ExchBookSettle. The two demat filters below are derived
        /// from it by replacing "Sauda" with "Demat".
        /// </summary>
        string tcCashsettlementfilter = string.Empty;
        string tcDematdetails = string.Empty;
        string tcDematsettlementfilter = string.Empty;
        /// <summary>
        /// Exchange and book type codes filled through out parameters of Helper.ExchBookSettle by
        /// getExchBookSett, ExchDetail and AutoBenFormula.
        /// </summary>
        string tcExchangecode = string.Empty;
        string tcBooktypecode = string.Empty;

        #endregion
        #region Variable for storing Data

        /// <summary>
        /// Settlement number taken from the selected settlement; it is reset to 0 before each
        /// Helper.ExchBookSettle call that fills it.
        /// </summary>
        int tnSettlement = 0;
        /// <summary>
        /// Starts as an empty instance, so cboSelectionCriteria_PopupClosed can read DisableCtrl
        /// before any saved settings arrive. It is replaced whenever the server returns saved
        /// settings, and CommandSaveSetting fills it from the form before serializing it.
        /// </summary>
        benoperation _benoperation = new benoperation();
        #endregion
        #endregion

        public AutoBeneficiary()
        {
            // Controls must exist before ShortCutBind and PageLoad touch them.
            InitializeComponent();
            ShortCutBind();
            this.AllowMultipleInstance = false;
            // Starts the asynchronous load of branches, settlements and firms; the lookups stay
            // empty until _DayToDayProxy_bentoclientDetailsCompleted runs.
            this.PageLoad();
            this.lycrud.Width = 450;
            this.crud.ShowSettings = true;
        }

        #region DateValidation
        /// <summary>
        /// When focus leaves the transaction date, an empty value is set to now. If the date is
        /// inside the company year, settlements are reloaded, unless the bound list already has an
        /// NM, NN or RN settlement on that date.
        /// </summary>
        private void dtpTranDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // LostFocus can fire while focus only moves inside the date editor, for example
                // into its popup; the work runs only once focus has left the editor entirely.
                if (dtpTranDate != null && !dtpTranDate.IsKeyboardFocusWithin)
                {
                    DateEdit _lodpDate = sender as DateEdit;

                    if (_lodpDate.EditValue == null)
                        _lodpDate.DateTime = DateTime.Now;

                    // Dates outside CurrentCompany.Startdate to Enddate skip the reload, so the
                    // bound settlements stay as they were.
                    if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                    {
                        // With no settlements bound yet, the reload always runs.
                        if (leExchBookType.ItemsSource == null)
                        {
                            CallSettlement();
                        }
                        else
                        {
                            List<Model.getSettlementMaster> lsBooktype = (List<Model.getSettlementMaster>)leExchBookType.ItemsSource;
                            // Counts settlements on the new date whose GROUPCODE is NM, NN or RN.
                            // For example, if an NM settlement on that same day is already bound,
                            // the count is 1 and no server call is made; if the new day has none
                            // of these, the count is 0 and CallSettlement runs.
                            int typecount = lsBooktype.Where(p => p.OP_DATE.Equals(dtpTranDate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                            if (typecount == 0)
                            {
                                CallSettlement();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Clears the busy indicator that a failed reload could otherwise leave on; the
                // error is only logged.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        void loWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {

            // Detaches itself first, because CallSettlement attaches this handler again to a new
            // client on every reload.
            _MainReportProxy.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            IsLoading = false;
            var lstStlemntMstr = new List<getSettlementMaster>();
            List<Model.ListContainer> lstData = null;

            // ErrorHandle passing and the outer list unpacking are both required. Container 0
            // holds the settlements and container 1 holds the saved settings.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstData))
            {
                lstStlemntMstr = DeCompressor.Execute<List<getSettlementMaster>>(lstData[0].ListItem);
                // Drops settlements whose GROUPCODE is YA, YF, FU or FB before binding. The first
                // load in _DayToDayProxy_bentoclientDetailsCompleted binds its list without this
                // filter.
                getSettlement(lstStlemntMstr.Where(Obj => Obj.GROUPCODE != "YA" && Obj.GROUPCODE != "YF" && Obj.GROUPCODE != "FU" && Obj.GROUPCODE != "FB").ToList());

                // Saved settings are applied only when bytes were returned; otherwise the current
                // _benoperation and control values stay.
                if (lstData[1].ListItem != null && lstData[1].ListItem.Length > 0)
                {
                    _benoperation = ServerSerialization.Client.Deserialize(lstData[1].ListItem) as benoperation;
                    AssignSetting();
                }
            }
        }

        /// <summary>
        /// The order matters. The toolbar delegates are set first, then the asynchronous load
        /// starts, then both grids get their columns, then the PERMITQTY check is hooked. Finally
        /// only Refresh is enabled, because Save and Excel need data from a Refresh.
        /// </summary>
        private void PageLoad()
        {
            this.CrudAction();
            this.FillDetails();
            this.GridColumnGenerator();
            this.PageEvents();
            this.ButtonEnable(false, true, false, false); 
        }

        /// <summary>
        /// Fill the selection criteria and dates, then load the branch, settlement and firm details
        /// </summary>
        private void FillDetails()
        {

            // These exact texts are the keys used by Helper.ComboSelectedItem, Text.Contains and
            // RemStr elsewhere, so changing a wording changes which flag the server calls receive.
            this.SelCri = new List<Model.GetMarRiskMonitor>();
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Include Margin Balance" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Exchange Finance Balance" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Auto Beneficiary Transfer" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Clear Balance" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Include F&O Balance" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "POA A/c Transfer" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore Partial Delivary" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "POA Eff. Balance As per POA Eff. Date" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore Val Factor" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore Beneficiary Stock Credit" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "SIP Stock Release" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Hair Cut to O/s Purchases" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore O/s Purchases" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Auto Hold LAS Client" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Mark ZERO for Permissible Quantity" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Transfer Mode Clearance" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore SEBI MTF" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Pledge Transfer" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Ignore Otp MTF Status" });
            this.SelCri.Add(new Model.GetMarRiskMonitor { Criteria = "Include Cash Var" });


            // Display and value are both the criteria text. AssignSetting restores a saved
            // selection by assigning the ";"-separated names to Text.
            this.cboSelectionCriteria.DisplayMember = "Criteria";
            this.cboSelectionCriteria.ValueMember = "Criteria";
            this.cboSelectionCriteria.ItemsSource = this.SelCri;


            // Defaults to today. dtpPOADt and dtpFinDrCr are overwritten with server dates when
            // details load, and saved settings may overwrite the rest.
            this.dtpEffLedBal.DateTime = DateTime.Now;
            this.dtpFinDrCr.DateTime = DateTime.Now;
            this.dtpPOADt.DateTime = DateTime.Now;
            this.dtpTranDate.DateTime = DateTime.Now;
            this.dtpPOAEffBal.DateTime = DateTime.Now;
            this.dtpSpanDt.DateTime = DateTime.Now;
            this._DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            // The handler is attached before the call so the completion is always caught. It
            // detaches itself when it runs.
            this._DayToDayProxy.bentoclientDetailsCompleted += new EventHandler<bentoclientDetailsCompletedEventArgs>(_DayToDayProxy_bentoclientDetailsCompleted);
            // Requests details for the transaction date under the key "AutoBen", the same name
            // CommandSaveSetting uses for the saved layout and CallSettlement uses for
            // settlements.
            this._DayToDayProxy.bentoclientDetailsAsync(this.dtpTranDate.DateTime, "AutoBen");
        }

        /// <summary>
        /// Copies saved settings into the controls. It must run after lebrdetails and ccboFirm have
        /// their ItemsSource, because it updates items in those lists rather than replacing them.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {

                if (_benoperation.tcbrdetails != null)
                {
                    // Saved branches are matched on both code and name, and only nHold is copied
                    // onto the bound item. Saved branches missing from the current list are
                    // ignored.
                    var _BranchFilter = (List<BranchHoldDetails>)lebrdetails.ItemsSource;
                    foreach (var item in _benoperation.tcbrdetails)
                    {
                        BranchHoldDetails Temp_Data = _BranchFilter.Where(x => x.cBranchcode == item.cBranchcode && x.cBranchname == item.cBranchname).FirstOrDefault();
                        if (Temp_Data != null)
                            Temp_Data.nHold = item.nHold;
                    }
                }

                if (_benoperation.tcccboFirm != null)
                {
                    // Same in-place approach for firms, matched on cFirmnumber, copying the
                    // NSelect flag.
                    var _FirmFilter = (List<GetFirmMaster>)ccboFirm.ItemsSource;
                    foreach (var item in _benoperation.tcccboFirm)
                    {
                        GetFirmMaster Temp_Data = _FirmFilter.Where(x => x.cFirmnumber == item.cFirmnumber).FirstOrDefault();
                        if (Temp_Data != null)
                            Temp_Data.NSelect = item.NSelect;
                    }
                }

                if(_benoperation.tcselection != null)
                {
                    // A null saved selection leaves the criteria as they are.
                    cboSelectionCriteria.Text = _benoperation.tcselection;
                }

                if (_benoperation.tcccboFirm != null)
                    ccboFirm.Text = string.Join(";", _benoperation.tcccboFirm.Select(x => x.CUSERFIRMCODE.ToString().Trim()));

                if (_benoperation.tntxtIgPOAAmt >= 0)
                    txtIgPOAAmt.Text = _benoperation.tntxtIgPOAAmt.ToString();

                if (_benoperation.tntxtOSSalePer >= 0)
                    txtOSSalePer.Text = _benoperation.tntxtOSSalePer.ToString();

                if (_benoperation.tntxtIgAmt >= 0)
                    txtIgAmt.Text = _benoperation.tntxtIgAmt.ToString();

                if (_benoperation.tntxtFinPer >= 0)
                    txtFinPer.Text = _benoperation.tntxtFinPer.ToString();

                if (_benoperation.tntxtHairCut >= 0)
                    txtHairCut.Text = _benoperation.tntxtHairCut.ToString();

                if (_benoperation.tntxtSpanPer >= 0)
                    txtSpanPer.Text = _benoperation.tntxtSpanPer.ToString();

                // DateSetting holds the six "|"-separated dates written by CommandSaveSetting:
                // transaction, span, effective ledger, fin Dr-Cr, POA effective balance and POA
                // date.
                var lcDtStg = _benoperation.DateSetting.Split('|');

                // Index 0, the transaction date, is not restored, so the screen keeps the date
                // already chosen. Indexes 1 onward map to the other date editors in the order they
                // were saved.
                if (lcDtStg.Count() >= 5)
                {
                    Helper.DateAssign(dtpSpanDt, lcDtStg[1]);
                    Helper.DateAssign(dtpEffLedBal, lcDtStg[2]);
                    Helper.DateAssign(dtpFinDrCr, lcDtStg[3]);
                    Helper.DateAssign(dtpPOAEffBal, lcDtStg[4]);
                    Helper.DateAssign(dtpPOADt, lcDtStg[5]);
                }

                DisableCtrl(this, _benoperation.DisableCtrl, "brDematStock854", "cboSelectionCriteria");

                // When the saved settings are locked, every setting input is disabled.
                // cboSelectionCriteria stays usable, but cboSelectionCriteria_PopupClosed reverts
                // any change other than the two action criteria.
                txtSpanPer.IsEnabled = dtpSpanDt.IsEnabled = dtpEffLedBal.IsEnabled = dtpFinDrCr.IsEnabled = dtpPOAEffBal.IsEnabled = dtpPOADt.IsEnabled = lebrdetails.IsEnabled = ccboFirm.IsEnabled = txtHairCut.IsEnabled = txtIgAmt.IsEnabled = txtIgPOAAmt.IsEnabled = txtOSSalePer.IsEnabled = txtFinPer.IsEnabled = !_benoperation.DisableCtrl;
            }
        }

        /// <summary>
        /// Save the settings and upload them as a layout
        /// </summary>
        private bool CommandSaveSetting()
        {
            // Records the Save Settings click with the option history service before asking the
            // user.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Auto Beneficiary - Save Settings Click", 854);
            // The busy flag is raised before the prompt. No and Cancel clear it below; Yes leaves
            // it on until objUploader_FileUploadCompleted_1 sees an "Uploaded" state or the upload
            // fails.
            this.IsLoading = true;
            // Yes stores the settings, No deletes the saved "AutoBen" default, and Cancel only
            // clears the busy flag.
            var result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.BtnYesNoCancel);
            if (result == ErrorWindow.Result.Yes)
            {
                // Only branches with Hold ticked are stored; AssignSetting later copies their
                // nHold back onto the matching bound branches.
                _benoperation.tcbrdetails = ((List<BranchHoldDetails>)lebrdetails.ItemsSource).Where(obj => obj.Hold == true).ToList();

                // With nothing selected, the earlier tcselection is kept. Otherwise each name is
                // followed by ";", so selecting "Clear Balance" and "Pledge Transfer" stores
                // "Clear Balance;Pledge Transfer;".
                if (cboSelectionCriteria.SelectedItems.Count > 0)
                {
                    _benoperation.tcselection = string.Empty;
                    for (int i = 0; i <= cboSelectionCriteria.SelectedItems.Count - 1; i++)
                    {
                        _benoperation.tcselection = _benoperation.tcselection + ((Model.GetMarRiskMonitor)cboSelectionCriteria.SelectedItems[i]).Criteria.ToString() + ";";
                    }
                }

                // Blank text keeps the earlier stored number; non-blank text has to parse as a
                // number for the save to continue.
                if (!string.IsNullOrWhiteSpace(txtIgPOAAmt.Text))
                    _benoperation.tntxtIgPOAAmt = Convert.ToDouble(txtIgPOAAmt.Text);

                if (!string.IsNullOrWhiteSpace(txtIgAmt.Text))
                    _benoperation.tntxtIgAmt = Convert.ToDouble(txtIgAmt.Text);

                if (!string.IsNullOrWhiteSpace(txtFinPer.Text))
                    _benoperation.tntxtFinPer = Convert.ToDouble(txtFinPer.Text);

                // Firms are stored as the bound items with NSelect ticked, which AssignSetting
                // matches back by cFirmnumber.
                _benoperation.tcccboFirm = ((List<GetFirmMaster>)ccboFirm.ItemsSource).Where(obj => obj.NSelect == true).ToList();

                if (!string.IsNullOrWhiteSpace(txtOSSalePer.Text))
                    _benoperation.tntxtOSSalePer = Convert.ToDouble(txtOSSalePer.Text);

                if (!string.IsNullOrWhiteSpace(txtHairCut.Text))
                    _benoperation.tntxtHairCut = Convert.ToDouble(txtHairCut.Text);

                if (!string.IsNullOrWhiteSpace(txtSpanPer.Text))
                    _benoperation.tntxtSpanPer = Convert.ToDouble(txtSpanPer.Text);

                // The field order here is the order AssignSetting reads back, so the two methods
                // have to change together.
                _benoperation.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}", Helper.DateFormat(dtpTranDate), Helper.DateFormat(dtpSpanDt), Helper.DateFormat(dtpEffLedBal), Helper.DateFormat(dtpFinDrCr), Helper.DateFormat(dtpPOAEffBal), Helper.DateFormat(dtpPOADt));

                var ObjLayOut = new LayoutSC();
                ObjLayOut.cSoftwaretype = "AS";
                ObjLayOut.gcUserName = ((App)Application.Current).gcUserid;
                ObjLayOut.NReportCode = 1;
                ObjLayOut.LayoutName = "AutoBen";
                ObjLayOut.Status = "S";
                // The settings object is serialized inside the layout record, then the whole
                // record is serialized again and compressed for upload.
                ObjLayOut.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);

                var _Data = ServerSerialization.Client.Serialize(ObjLayOut);
                var _lcCom = DeCompressor.GetCompressedByteArray(_Data);
                Random rnd = new Random();

                // The upload name is a random number from 1 to 999999 followed by the UTC time of
                // day with ":" and "." removed. For example, 4521 at 10:15:30.1234567 gives
                // "45211015301234567.txt".
                string FileName = string.Format("{0}{1}", rnd.Next(1, 1000000),
                                    Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

                objUploader = new Uploader(FileName, _lcCom);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                // The settings upload completes through objUploader_FileUploadCompleted_1, which
                // passes the uploaded name to SaveLayoutGridAsync.
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader.StartUpload();
                // Returns as soon as the upload starts; the Settings delegate in CrudAction
                // returns true whatever happens here.
                return true;
            }
            else
            {
                if (result == ErrorWindow.Result.No)
                    new CommonAsyncMethods().DeleteeDefSetting("AutoBen");
                IsLoading = false;
                return false;
            }
        }

        private void _DayToDayProxy_bentoclientDetailsCompleted(object sender, bentoclientDetailsCompletedEventArgs e)
        {
            // Detaches itself so the handler runs only for this request.
            this.IsLoading = false;
            this._DayToDayProxy.bentoclientDetailsCompleted -= new EventHandler<bentoclientDetailsCompletedEventArgs>(_DayToDayProxy_bentoclientDetailsCompleted);
            List<Model.ListContainer> lstData = null;

            // The reply is a list of containers: 0 holds branches, 1 settlements, 2 firms, 3 saved
            // settings, and 4 is read as ben master rows.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lstData))
            {
                // The same list is bound to the lookup and kept in _Branchcode, so Hold and Clear
                // edits in the lookup appear in both.
                this.lebrdetails.ItemsSource = _Branchcode = DeCompressor.Execute<List<BranchHoldDetails>>(lstData[0].ListItem);
                // The server sends these dates as day/month/year text; ParseExact with en-GB
                // requires exactly "dd/MM/yyyy" and throws on any other shape.
                this.dtpPOADt.DateTime = DateTime.ParseExact(e.POADate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                this.dtpFinDrCr.DateTime = DateTime.ParseExact(e.FinDrCr, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Binds the settlements unfiltered and preselects all of them through
                // getSettlement.
                this.getSettlement(DeCompressor.Execute<List<getSettlementMaster>>(lstData[1].ListItem));

                var _temp = DeCompressor.Execute<List<GetFirmMaster>>(lstData[2].ListItem);
                var BenMas = DeCompressor.Execute<List<GetBenMaster>>(lstData[4].ListItem);

                this.ccboFirm.ItemsSource = _temp;
                this.ccboFirm.ValueMember = "CUSERFIRMCODE";
                this.ccboFirm.DisplayMember = "CUSERFIRMCODE";

                int loopcnt = 0;

                // Selects the last firm whose trimmed code equals the company's firm number; if
                // none matches, the selection is left as it is.
                for (; loopcnt <= _temp.Count - 1; loopcnt++)
                {
                    if (_temp[loopcnt].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                        this.ccboFirm.SelectedIndex = loopcnt;
                }

                // Saved settings are applied last because AssignSetting writes into the lists
                // bound just above.
                if (lstData[3].ListItem != null && lstData[3].ListItem.Length > 0)
                {
                    _benoperation = ServerSerialization.Client.Deserialize(lstData[3].ListItem) as benoperation;
                    AssignSetting();
                }
            }
        }

        #region CrudAction Things

        /// <summary>
        /// Crud action assigning methods
        /// </summary>
        private void CrudAction()
        {
            // Each toolbar action maps to one method. Save, Refresh, Excel and Settings always
            // report true, and Import reports the result of CommandImport.
            this._CurrCRUDControl = crud;
            this.crud.SaveFunc = delegate { this.CommandSave(); return true; };
            this.crud.RefreshFunc = delegate { this.CommandRefresh(); return true; };
            this.crud.ImportFunc = delegate { return this.CommandImport(); };
            this.crud.ExcelFunc = delegate { this.CommandExcel(); return true; };
            this.crud.SettingsFunc = delegate { this.CommandSaveSetting(); return true; };
            // Cancel enables Refresh and Excel, disables Save, and calls DisableControl with true.
            this.crud.CancelFunc = delegate { this.ButtonEnable(false, true, true); this.DisableControl(true); return true; };
            this.crud.InfoFunc = delegate { this.InfoClick(); return true; };
        }

        #endregion

        #region GridEvent
        /// <summary>
        /// Grid Value Editing Events
        /// </summary>

        private void demotable_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // Hold and Clear are exclusive for a branch. Ticking Hold sets nHold to 1 and clears
            // Clear and nClear, and ticking Clear does the reverse. All writes go through brgrid
            // using the row's UGrowhandle.
            if (e.Row != null)
            {
                var lsBrDetails = e.Row as BranchHoldDetails;
                if (e.Cell.Property == "Hold")
                {
                    // The new value is cast to bool, so the Hold and Clear columns must hold
                    // boolean values.
                    if ((bool)e.Value == true)
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "nHold", 1);
                    else
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "nHold", 0);

                    if (((BranchHoldDetails)e.Row).Clear == true)
                    {
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "Clear", false);
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "nClear", 0);
                    }

                }
                else if (e.Cell.Property == "Clear")
                {
                    if ((bool)e.Value == true)
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "nClear", 1);
                    else
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "nClear", 0);

                    if (((BranchHoldDetails)e.Row).Hold == true)
                    {
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "Hold", false);
                        brgrid.SetCellValue(lsBrDetails.UGrowhandle, "nHold", 0);
                    }
                }
            }
        }

        private void lebrdetails_PopupOpened(object sender, RoutedEventArgs e)
        {
            // The lookup's internal grid exists only once the popup has opened, so the view is
            // fetched and set up for editing here on every opening.
            this.brgrid = ((LookUpEdit)this.lebrdetails).GetGridControl();
            this.brtable = this.brgrid.View as EvraNex;
            this.brtable.NavigationStyle = GridViewNavigationStyle.Row;
            this.brtable.AllowEditing = true;
            this.brtable.ShowAutoFilterRow = false;
            // Without this handler, ticking Hold or Clear would not update the numeric nHold and
            // nClear flags.
            this.brtable.CellValueChanging += new CellValueChangedEventHandler(demotable_CellValueChanging);
        }

        private void leDpdetails_popupclosed(object sender, ClosePopupEventArgs e)
        {
            // Any branch showing Hold ticked but still carrying nHold 0 is set to 1, so the
            // numeric flag agrees with the checkbox.
            foreach (BranchHoldDetails _BrhDet in ((List<BranchHoldDetails>)lebrdetails.ItemsSource).Where(x => (x.nHold == 0 && x.Hold == true)))
                _BrhDet.nHold = 1;

            if (this._Branchcode != null)
            {
                // The lookup text is rewritten only when every branch has nHold or nClear set. For
                // example, A held and B cleared gives "A,B", but if a third branch has neither
                // flag the text is left unchanged.
                if (this._Branchcode.All(x => (x.nHold == 1 || x.nClear == 1)))
                    this.lebrdetails.Text = string.Join(",", this._Branchcode.Where(x => (x.nHold == 1 || x.nClear == 1)).Select(y => y.cBranchcode));
            }
        }

        #endregion

        private void InfoClick()
        {
            // Shows the grid filled by ShortCutBind.
            this.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Rows for the shortcut help grid (action, keys, description, and for Save an extra
            // fourth value); this list does not bind the keys itself.
            List<tbllds> lstShrtKey = new List<tbllds>();
            lstShrtKey.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATINSERT/DEMATUPDATE" });
            lstShrtKey.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShrtKey.Add(new tbllds { STr1 = "Export", STr2 = "Alt + U", STr3 = "Export to Database" });
            lstShrtKey.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShrtKey.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstShrtKey, true);
        }

        #region File Save and Upload
        private void CommandSave()
        {
            // Save is enabled only after a Refresh or formula has bound grdAutoBen, so the list
            // exists here. Only rows with a positive permitted quantity are sent.
            List<AutoBeneficiaryEntity> lstLogEvent = grdAutoBen.ItemsSource as List<AutoBeneficiaryEntity>;
            lstLogEvent = lstLogEvent.Where(x => x.PERMITQTY > 0).ToList();

            // The rows are compressed and uploaded as "AutoHoldFormula_<GUID>.txt". The save call
            // then refers to that file by the name the uploader reports.
            var _lcCom = DeCompressor.ExecuteCompressInByte(lstLogEvent);

            var FileName = "AutoHoldFormula_" + Guid.NewGuid() + ".txt";
            objUploader = new Uploader(FileName, _lcCom);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();

            // The busy state and timer are cleared by the upload error handler, the save
            // completion, or the catch in objUploader_FileUploadCompleted.
            this.IsLoading = true;
            this.myFlipper.StartTimer();
        }

        /// <summary>
        /// Shared by the Save, Save Settings and Refresh uploads; it clears the busy state,
        /// detaches itself and shows the uploader's message.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            this.IsLoading = false;
            this.myFlipper.StopTimer();
            this.objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }

        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Detaches itself first, so the next Save upload attaches a fresh handler.
            this.objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                // Pledge transfer is read by searching the criteria text rather than through
                // Helper.ComboSelectedItem.
                int Temp = (this.cboSelectionCriteria.Text.Contains("Pledge Transfer")) ? 1 : 0;
                string tcNsdlfilename = "";
                string tcCdslfilename = "";
                // The user type sent to the server is "Branch" when CurrentUser.OleClass is true
                // and "H.O." otherwise.
                string Type = CurrentUser.OleClass == true ? "Branch" : "H.O.";
                int tnpoaFrDt = Helper.ComboSelectedItem(cboSelectionCriteria, "POA A/c Transfer");
                // A new client is created for this call, so Dispose detaches the save handler only
                // from this newest client.
                this._DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                this._DayToDayProxy.SaveAutobentransferCompleted += new EventHandler<SaveAutobentransferCompletedEventArgs>(_DayToDayProxy_SaveAutobentransferCompleted);
                // The uploaded file name identifies the rows. getExchBookSett re-reads the
                // exchange, book type and settlement from the lookup at this moment, and both
                // depository file names are sent empty.
                this._DayToDayProxy.SaveAutobentransferAsync(e.ItemInfo.Name, this.dtpTranDate.DateTime.Date, this.getExchBookSett(), Temp, tcNsdlfilename,
                                                             tcCdslfilename, Type, tnpoaFrDt);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                this.myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        private void objUploader_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Only an item in the "Uploaded" state goes on to save the layout; any other state
            // leaves the busy flag on.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                this.IsLoading = false;
                this.objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                this._MISReportProxy = ServiceFactory.CreateMISReportsClient();
                this._MISReportProxy.SaveLayoutGridCompleted += new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                // The server stores the layout from the uploaded file, identified only by its
                // name.
                this._MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }

        #endregion

        void _MISReportProxy_SaveLayoutGridCompleted(object sender, MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            this._MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<MISReportProxy.SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // Shows the server's reply text in a window titled "Layout Window" when the call
                // had no error.
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }

        private void _DayToDayProxy_SaveAutobentransferCompleted(object sender, SaveAutobentransferCompletedEventArgs e)
        {
            // Ends the busy state from CommandSave and shows the server's message when there was
            // no error.
            IsLoading = false;
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                MessageHelper.Show(e.Result);
        }

        /// <summary>
        /// Resets the shared exchange, book type and settlement fields, then refills them from the
        /// lookup's selection. It returns the cash settlement filter text used by Refresh and Save.
        /// </summary>
        private string getExchBookSett()
        {
            tcExchangecode = string.Empty;
            tcBooktypecode = string.Empty;
            tnSettlement = 0;

            return Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnSettlement);
        }

        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Keeps the shared fields in step with the settlement lookup each time its popup
            // closes.
            getExchBookSett();
        }

        /// <summary>
        /// Command Refresh loading the data into grid
        /// </summary>
        private void CommandRefresh()
        {

            // Each Refresh gets a new client and a new ExcelFileName, so Excel always downloads
            // the output of the latest Refresh.
            this._DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            ExcelFileName = Guid.NewGuid().ToString();

            int tnDatasessionid = 0;

            // Nothing happens while the settlement lookup is empty or shows no text.
            if (leExchBookType.ItemsSource != null && !string.IsNullOrWhiteSpace(leExchBookType.DisplayText))
            {
                // Takes the first selected settlement; getExchBookSett on the next lines then
                // overwrites these three fields with the helper's values.
                var Excbk = ((List<getSettlementMaster>)leExchBookType.ItemsSource).Where(x => x.NSelect == true).FirstOrDefault();
                this.tcExchangecode = Excbk.EXCHCODE;
                this.tcBooktypecode = Excbk.GROUPCODE;
                this.tnSettlement = Excbk.VALLAN;
                this.tcCashsettlementfilter = this.getExchBookSett();

                // Fixed at 1 for this call.
                int tnAngleselection = 1;
                DateTime tdEffectivedate = this.dtpEffLedBal.DateTime.Date;
                DateTime tdFinupto = this.dtpFinDrCr.DateTime.Date;
                // The amount is parsed as a double and rounded by Convert.ToInt32 to the nearest
                // whole number, with ties to even: 1234.6 becomes 1235 and 2.5 becomes 2.
                int tnIgnoreamount = !string.IsNullOrWhiteSpace(this.txtIgAmt.Text) ? Convert.ToInt32(Convert.ToDouble(this.txtIgAmt.Text)) : 0;
                // Both demat filters are the same text, derived from the cash filter by replacing
                // "Sauda" with "Demat".
                this.tcDematdetails = this.tcCashsettlementfilter.Replace("Sauda", "Demat");
                this.tcDematsettlementfilter = this.tcCashsettlementfilter.Replace("Sauda", "Demat");
                string tcBackend = "Oracle";
                // The criteria flags come from Helper.ComboSelectedItem, each keyed by the exact
                // criteria text.
                short tnDisplayledgerbalances = (short)Helper.ComboSelectedItem(cboSelectionCriteria, "Exchange Finance Balance");
                short tnClearbalance = (short)Helper.ComboSelectedItem(cboSelectionCriteria, "Clear Balance");
                short tnIgnorefirmnumber = 0;
                string tcFirmFilter = string.Empty;
                short tnIncludefobal = (short)Helper.ComboSelectedItem(cboSelectionCriteria, "Include F&O Balance");
                int tnIncludemargin = Helper.ComboSelectedItem(cboSelectionCriteria, "Include Margin Balance");

                List<GetFirmMaster> oFirmMaster = ccboFirm.ItemsSource as List<GetFirmMaster>;
                IList Fmslist = this.ccboFirm.SelectedItems;

                // Joins the selected firm codes with commas and trims the last comma; for example,
                // "01" and "02" give "01,02".
                foreach (var Firm in Fmslist)
                    tcFirmFilter = tcFirmFilter + ((Model.GetFirmMaster)Firm).CUSERFIRMCODE + ",";
                if (tcFirmFilter != "")
                    tcFirmFilter = tcFirmFilter.Substring(0, tcFirmFilter.Length - 1);


                // The request is refused when no firm is selected.
                if (string.IsNullOrWhiteSpace(tcFirmFilter))
                {
                    MessageHelper.Show("Firm Filter cannot left empty");
                }
                else
                {
                    int tnPoaAccounttransfer = Helper.ComboSelectedItem(cboSelectionCriteria, "POA A/c Transfer");
                    int tnSipformula = Helper.ComboSelectedItem(cboSelectionCriteria, "SIP Stock Release");
                    int tnHoldLasclient = Helper.ComboSelectedItem(cboSelectionCriteria, "Auto Hold LAS Client");
                    int tnTransferModeclearance = Helper.ComboSelectedItem(cboSelectionCriteria, "Transfer Mode Clearance");
                    // Pledge transfer and the OTP MTF status flag are taken by searching the
                    // criteria text.
                    int tnPledgetransfer = (this.cboSelectionCriteria.Text.Contains("Pledge Transfer")) ? 1 : 0;
                    bool tlIgnoreOtpMtfstatus = this.cboSelectionCriteria.Text.Contains("Ignore Otp MTF Status");
                    // Sent empty; the held branches reach the server as an uploaded file instead.
                    string tcBranchFilter = string.Empty;

                    // Only branches with Hold ticked are uploaded, as "BrHold_<GUID>.txt".
                    var lsHoldBranch = ((List<BranchHoldDetails>)lebrdetails.ItemsSource).Where(Obj => Obj.Hold == true).ToList();
                    var _lcCom = DeCompressor.ExecuteCompressInByte(lsHoldBranch);

                    var FileName = "BrHold_" + Guid.NewGuid() + ".txt";
                    objUploader = new Uploader(FileName, _lcCom);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.StartUpload();
                    // The transfer call waits for the branch file to finish uploading and refers
                    // to it by its uploaded name. The parameters above are captured as they were
                    // at the click.
                    objUploader.FileUploadCompleted += (srv, e) =>
                    {
                        // The busy state starts only after the upload completes and ends in
                        // _DayToDayProxy_AutobentransferCompleted.
                        this.IsLoading = true;
                        this.myFlipper.StartTimer();
                        this._DayToDayProxy.AutobentransferCompleted += new EventHandler<AutobentransferCompletedEventArgs>(_DayToDayProxy_AutobentransferCompleted);
                        // The list of selected settlements is read from the lookup when the upload
                        // completes, not when Refresh was clicked.
                        this._DayToDayProxy.AutobentransferAsync(tnDatasessionid, tcExchangecode, tcBooktypecode, tnSettlement, tnAngleselection, tdEffectivedate, tdFinupto, tnIgnoreamount,
                                                                 tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmFilter, tnIncludefobal, tcBranchFilter,
                                                                 tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, tnPoaAccounttransfer, tnSipformula, e.ItemInfo.Name,
                                                                 tnHoldLasclient, (leExchBookType.ItemsSource as List<getSettlementMaster>).Where(x => x.NSelect == true).ToList(),
                                                                 tnTransferModeclearance, tnPledgetransfer, tlIgnoreOtpMtfstatus);
                    };
                }
            }
        }

        /// <summary>
        /// Getting Exch, Book Details
        /// </summary>
        private void ExchDetail()
        {
            // Fills the shared exchange and book type fields straight from the helper. The
            // settlement goes into a local, so the tnSettlement field keeps its value.
            this.tcExchangecode = string.Empty;
            this.tcBooktypecode = string.Empty;
            int tnSettlement = 0;
            Helper.ExchBookSettle(leExchBookType, out this.tcExchangecode, out this.tcBooktypecode, out tnSettlement);
        }

        /// <summary>
        /// Button Enable 
        /// </summary>
        /// <param name="Save"></param>
        /// <param name="Refresh"></param>
        /// <param name="Excel"></param>
        /// <param name="Export"></param>
        private void ButtonEnable(bool Save, bool Refresh, bool Excel, bool Export)
        {
            // Sets all four toolbar buttons; the three-argument overload below leaves Export
            // untouched.
            this.crud.SetEnable(ButtonType.Save, Save);
            this.crud.SetEnable(ButtonType.Refresh, Refresh);
            this.crud.SetEnable(ButtonType.Excel, Excel);
            this.crud.SetEnable(ButtonType.Export, Export);
        }

        private void _DayToDayProxy_AutobentransferCompleted(object sender, AutobentransferCompletedEventArgs e)
        {
            // Ends the busy state started after the branch upload, whether or not the call
            // succeeded.
            this.IsLoading = false;
            this.myFlipper.StopTimer();

            List<AutoBeneficiaryEntity> lstLogEvent = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                && DeCompressor.Execute<List<AutoBeneficiaryEntity>>(e.Result, out lstLogEvent))
            {
                // Kept for AutoBenFormula, which sends this name back to the server.
                this.XmlFile = e.vXmlFileName;
                this.grdAutoBen.ItemsSource = lstLogEvent;
                // Permitted quantity is the only column made editable here;
                // grdVwAutoBen_CellValueChanged limits what may be typed.
                this.grdAutoBen.Columns["PERMITQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                // Edits are numeric and shown with three decimals.
                TextEditSettings editsetting = new TextEditSettings();
                editsetting.MaskType = MaskType.Numeric;
                editsetting.Mask = "#,##,##,##,##0.000;";
                editsetting.DisplayFormat = "n3";
                this.grdAutoBen.Columns["PERMITQTY"].EditSettings = editsetting;

                // Save and Excel become available only now that rows and ExcelFileName exist;
                // Export stays off.
                this.ButtonEnable(true, true, true, false);
            }
        }

        private bool CommandImport()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Records the Import click before the file dialog opens.
            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Auto Beneficiary - Import Click", 854);

            var openFileDialog = new OpenFileDialog();
            openFileDialog.Multiselect = false;
            openFileDialog.Filter = "All files (*.*)|*.*";

            // Cancelling the dialog changes nothing and still reports true.
            if (openFileDialog.ShowDialog() == true)
            {
                this.IsLoading = true;
                Stream reportfile = openFileDialog.OpenFile();
                var cvsLine = new StreamReader(reportfile);
                // The quantities are changed in the bound list itself, so grdAutoBen must already
                // hold rows.
                var lstLogEvent = (List<AutoBeneficiaryEntity>)grdAutoBen.ItemsSource;
                string Text = cvsLine.ReadLine();

                if (Text == null)
                    return true;

                // Each line is "|"-separated: exchange, book type, settlement, client, scrip,
                // quantity, product. Grid values are trimmed before comparing, and the file fields
                // are used as read.
                do
                {
                    var Temp = Text.Split(new[] { "|" }, StringSplitOptions.None);

                    foreach (var item in lstLogEvent.Where(x => x.CEXCHCODE.Trim() == Convert.ToString(Temp[0]) && x.CBOOKTYPECODE.Trim() == Convert.ToString(Temp[1])
                                                               && x.NSETTLEMENT == Convert.ToInt64(Temp[2]) && x.CCLIENTCODE.Trim() == Convert.ToString(Temp[3]) && x.CSCRIPCODE.Trim() == Convert.ToString(Temp[4])
                                                               && x.NPRODUCTCODE == Convert.ToUInt16(Temp[6])))
                    {
                        // The file quantity is subtracted from each matching row and the result is
                        // kept at zero or more. For example, 100 less 30 leaves 70, and 100 less
                        // 150 leaves 0.
                        double lnPermitQty = Convert.ToDouble(Temp[5]);
                        lnPermitQty = item.PERMITQTY - lnPermitQty;

                        if (lnPermitQty < 0)
                            lnPermitQty = 0;

                        item.PERMITQTY = lnPermitQty;
                    }
                    // Reading stops at the end of the file or at the first blank line; lines after
                    // a blank line are not read.
                    Text = cvsLine.ReadLine();
                }
                while ((Text != null && !String.IsNullOrWhiteSpace(Text)));

                // Rebinding the same list makes the grid show the changed quantities.
                grdAutoBen.ItemsSource = null;
                grdAutoBen.ItemsSource = lstLogEvent;
                IsLoading = false;
            }
            return true;
        }

        private void CommandExcel()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Records the Excel click before checking for data.
            mOptionHistory.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Auto Beneficiary - Excel Click", 854);

            // ExcelFileName is set only by Refresh, so before one the user gets "Details does not
            // exist".
            if (!string.IsNullOrWhiteSpace(ExcelFileName))
            {
                var result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.BtnOK);
                try
                {
                    // Download Excel File
                    this.DownloadEngine = new DownloadEngine();
                    this.DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                    // The server file is "<ExcelFileName>.zip"; the save dialog proposes the same
                    // name.
                    string FI_FileId = ExcelFileName + ".zip";

                    SaveFileDialog _lObjsfd = new SaveFileDialog();
                    _lObjsfd.FileName = FI_FileId;

                    if (_lObjsfd.ShowDialog() == true)
                    {
                        // The download is written into the stream opened from the chosen file;
                        // cancelling the dialog starts no download.
                        this.DownloadEngine.fileStream = _lObjsfd.OpenFile();
                        this.DownloadEngine.fileDialog = _lObjsfd;

                        this.DownloadEngine.DownloadFile(FI_FileId, _lObjsfd.FileName);
                        // The busy state started here is cleared in
                        // DownloadEngine_DownloadFileCompleted.
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
            else
                MessageHelper.Show("Details does not exist");

        }

        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            // Detaches itself, then offers to unzip and open the downloaded file.
            this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            this.IsLoading = false;
            var result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.BtnOpenFile);
            if (result == ErrorWindow.Result.OpenFile)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Disable Control
        /// </summary>
        /// <param name="_Control"></param>
        private void DisableControl(bool _Control)
        {

        }

        /// <summary>
        /// Grid Columns Setting Method
        /// </summary>
        private void GridColumnGenerator()
        {
            var columnoderFORvsPosition = string.Empty;
            var columnVisible = string.Empty;
            var columnwidth = string.Empty;
            var datatype = string.Empty;
            var columncaption = string.Empty;
            var Visible = string.Empty;

            // Clearing first means repeated calls do not add duplicate columns.
            this.grdAutoBen.Columns.Clear();
            SearchBox objBuildGrid = new SearchBox();

            // Six parallel "|"-separated lists describe the columns, where entry i of each list
            // belongs to column i. For example, entry 16 has caption "Ben A/c", field PERMITQTY,
            // width 100, type "N0", visible "Y" and the only "Y" in the first block's last list.
            // All six lists must keep the same number of entries.
            columncaption = "Scrip Code|Security Name|Client Code|Client Name|Exch.|Book Type|Settle|Product|Delivery|Hold|OTP Pending|To be Given|Beneficiary|Fin. Dr-Cr|Status|Ben A/c|Beneficiary Exist|POA Account|To Be Hold|No Delivery|Del Value|Bendpid|Bendpcode|Closing Rate|SIP Del Qty|Term Code|Family|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|SEBIMTF Position|CDSL Pledgee DP ID|CDSL Pledgee DP Code|NSDL Pledgee DP ID|NSDL Pledgee DP Code|CDSL SEBIMTF Pledgee DP ID|CDSL SEBIMTF Pledgee DP Code|NSDL SEBIMTF Pledgee DP ID|NSDL SEBIMTF Pledgee DP Code|OTP Req. Qty";
            columnVisible = "CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|NPRODUCTCODE|NDELQTY|NHOLD|NOTPQTY|NTOBEGIVEN|NBENACCT|FINBALANCE|CPAYOUTSTATUS|PERMITQTY|BENACCTEXIST|CPOAACCOUNT|NTOBEHOLD|NDEL|NDELVALUE|CBENDPID|CBENDPCODE|NMARKETRATE|NSIPDELQTY|cTermcode|cFamily|cSubFamily|cDealercode|cTeamleader|cIntroducercode|cRelationshipcode|CSEBIMTFPOSITION|CCDSLPLEDGEEDPID|CCDSLPLEDGEEDPCODE|CNSDLPLEDGEEDPID|CNSDLPLEDGEEDPCODE|CCDSLSEBIMTFPLEDGEEDPID|CCDSLSEBIMTFPLEDGEEDPCODE|CNSDLSEBIMTFPLEDGEEDPID|CNSDLSEBIMTFPLEDGEEDPCODE|NREQQTY";
            columnwidth = "80|150|90|200|50|110|60|50|80|80|80|80|80|100|60|100|80|50|80|50|80|80|80|70|70|80|80|80|80|80|80|80|90|90|90|90|90|90|90|90|90|90";
            datatype = "C|C|C|C|C|C|N|N|N|N|N|N|N|N|C|N0|C|C|N|C|N|C|C|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";
            Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N";
            columnoderFORvsPosition = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // The appended parts extend all six lists in step; Rights Scrip (NRIGHTSSCRIP) is the
            // only appended column marked visible.
            columncaption += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Branch Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Isin Code";
            columncaption += "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Rights Scrip";

            columnVisible += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cbranchcode|Cbranchname|Cregioncode|Cregionname|Czonalcode|Czonalname|CISINCODE";
            columnVisible += "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NRIGHTSSCRIP";

            columnwidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

            datatype += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N";

            Visible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";

            columnoderFORvsPosition += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";

            objBuildGrid.Generate(columncaption, columnVisible, Visible, columnwidth, datatype, columnoderFORvsPosition, this.grdAutoBen);
            // A fresh builder is used for the second grid.
            objBuildGrid = new SearchBox();

            // Client-level columns for grdZoom, which is filled only by the formula result.
            columncaption = "Client Code|Client Name|Eff. Balance|Ledger Balance|Stock Value|Stock Value With H-C|Settle-I|Settle-II|Eff. Margin Bal.|Led. Margin|POA Stock|Total Margin|Coll. Cash|Hold Amount|Payout Status|Terminal|Family|Branch Code|Sub Family|Dealer|Team Leader|Introducer Code|Relationship Code";
            columnVisible = "CCLIENTCODE|CCLIENTNAME|NEFFBALANCE|NFINBALANCE|NSTOCKVALUE|NSTOCKVALUEWITHHC|N1VLOSVAL|N2VLOSVAL|NEFFBALANCEMAR|FINAMTMAR|NPOASTOCK|NTOTALMARGIN|NCOLLCASH|NRELEASEAMOUNT|CPAYOUTSTATUSQUO|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
            columnwidth = "80|170|80|80|80|80|80|80|80|80|80|80|80|80|80|60|60|60|60|60|60|60|60";
            datatype = "C|C|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|C|C|C|C|C|C|C|C|C";
            Visible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
            columnoderFORvsPosition = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";

            columncaption += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
            columncaption += "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";

            columnVisible += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cbranchname|Cregioncode|Cregionname|Czonalcode|Czonalname";
            columnVisible += "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";

            columnwidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

            datatype += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

            Visible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            columnoderFORvsPosition += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            objBuildGrid.Generate(columncaption, columnVisible, Visible, columnwidth, datatype, columnoderFORvsPosition, this.grdZoom);
        }
        /// <summary>
        /// Button Enabled purpose
        /// </summary>
        /// <param name="Add"></param>
        /// <param name="Refresh"></param>
        /// <param name="Excel"></param>

        private void ButtonEnable(bool Add, bool Refresh, bool Excel)
        {
            // Sets Save, Refresh and Excel, and leaves the Export button as it was.
            this.crud.SetEnable(ButtonType.Save, Add);
            this.crud.SetEnable(ButtonType.Refresh, Refresh);
            this.crud.SetEnable(ButtonType.Excel, Excel);
        }


        #region Settlement 


        private void CallSettlement()
        {
            // Cleared in loWebSrv_getSettlementmasterCompleted when the reply arrives.
            IsLoading = true;


            _MainReportProxy = ServiceFactory.CreateMainReportsClient();
            // A new client is created per call, and its completion handler detaches itself when it
            // runs.
            _MainReportProxy.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            // Asks for the settlements of the transaction date under the "AutoBen" key.
            _MainReportProxy.getSettlementmasterAsync(9, "AutoBen", "", 0, dtpTranDate.DateTime.Date);
        }

        private void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            // An empty list changes nothing, so the previous settlements and their selection stay
            // bound.
            if (lstStlemntMstr.Count > 0)
            {
                if (lstStlemntMstr.Count > 0)
                {
                    // Every settlement starts selected, so Refresh and the formula cover them all
                    // unless the user deselects some.
                    foreach (var obj in lstStlemntMstr)
                        obj.NSelect = true;
                }

                leExchBookType.ItemsSource = lstStlemntMstr;
                // The codes are read from the newly bound list, then focus moves to the lookup.
                ExchDetail();
                this.leExchBookType.Focus();
            }
        }

        #endregion

        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // The formula runs only once grdAutoBen holds rows from a Refresh, because it depends
            // on that Refresh's ExcelFileName and XmlFile.
            if (this.grdAutoBen.ItemsSource != null)
            {
                if (this.cboSelectionCriteria.Text.Contains("Auto Beneficiary Transfer"))
                {
                    // Both action criteria stay selected, so every later close of the popup asks
                    // again.
                    var result = MessageHelper.Show("Do you want to run Auto Beneficiary Transfer", "Auto Beneficiary Transfer", MsgBoxBtnType.BtnYesNo);
                    if (result == ErrorWindow.Result.Yes)
                        this.AutoBenFormula();
                }
            }

            // Sets the permitted quantity to 0 for the rows the grid currently shows; rows hidden
            // by a filter keep their quantities.
            if (this.cboSelectionCriteria.Text.Contains("Mark ZERO for Permissible Quantity"))
            {
                List<AutoBeneficiaryEntity> lstLogEvent = grdAutoBen.ItemsSource as List<AutoBeneficiaryEntity>;
                List<AutoBeneficiaryEntity> _Selectedrow = new List<AutoBeneficiaryEntity>();
                for (int i = 0; i < grdAutoBen.VisibleRowCount; i++)
                    _Selectedrow.Add(grdAutoBen.GetRow(i) as AutoBeneficiaryEntity);

                if (_Selectedrow.Count > 0)
                {
                    foreach (AutoBeneficiaryEntity omodel in _Selectedrow)
                    {
                        omodel.PERMITQTY = 0;
                    }

                    lstLogEvent.Select(x => x).ToList().ForEach(y => y.PERMITQTY = _Selectedrow.Contains(y) ? 0 : y.PERMITQTY);
                }
                // Rebinding with the same list makes the zeroed values appear.
                grdAutoBen.ItemsSource = null;
                grdAutoBen.ItemsSource = lstLogEvent;
                grdAutoBen.RefreshData();
            }

            // With locked settings, the selection is compared after RemStr strips the two action
            // criteria and all semicolons. For example, saved "Clear Balance;" and current "Clear
            // Balance;Mark ZERO for Permissible Quantity" both become "Clear Balance", so no
            // revert happens.
            if (_benoperation.DisableCtrl == true && RemStr(cboSelectionCriteria.Text) != RemStr(_benoperation.tcselection))
            {
                MessageHelper.Show("You Can not able to change selection criteria");
                cboSelectionCriteria.Text = _benoperation.tcselection;
            }
        }

        /// <summary>
        /// Null or blank input gives "". The names left after stripping are joined with no
        /// separator, so the comparison depends on their order.
        /// </summary>
        private string RemStr(string Param)
        {
            if (string.IsNullOrWhiteSpace(Param))
                return "";

            return Param.Replace("Auto Beneficiary Transfer", "").Replace("Mark ZERO for Permissible Quantity", "").Replace(";", "");
        }

        private void PageEvents()
        {
            // Hooks the permitted quantity check; Dispose removes it.
            this.grdVwAutoBen.CellValueChanged += new CellValueChangedEventHandler(grdVwAutoBen_CellValueChanged);
        }

        private void AutoBenFormula()
        {

            int tnDatasessionid = 0;
            int tnAngleselection = 1;
            // Same rounding as in CommandRefresh: a blank amount gives 0, and other text is parsed
            // and rounded to the nearest whole number.
            int tnIgnoreamount = string.IsNullOrWhiteSpace(txtIgAmt.Text) ? 0 : Convert.ToInt32(Convert.ToDouble(txtIgAmt.Text));

            tcExchangecode = string.Empty;
            tcBooktypecode = string.Empty;
            tnSettlement = 0;

            // Re-reads the exchange, book type and settlement from the lookup, so the formula uses
            // the current selection.
            var ExExch = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnSettlement);

            // These locals shadow the fields of the same names, so the filters stored by Refresh
            // are not changed here.
            string tcCashsettlementfilter = ExExch;
            string tcDematsettlementfilter = ExExch.Replace("Sauda", "Demat");
            string tcDematdetails = ExExch.Replace("Sauda", "Demat");

            string tcBackend = "Oracle";
            // Fixed at 1 here, while Refresh takes this flag from the "Exchange Finance Balance"
            // criterion.
            short tnDisplayledgerbalances = 1;
            short tnClearbalance = (short)Helper.ComboSelectedItem(cboSelectionCriteria, "Clear Balance");
            short tnIgnorefirmnumber = 0;
            List<GetFirmMaster> oFirmMaster = ccboFirm.ItemsSource as List<GetFirmMaster>;
            IList Fmslist = this.ccboFirm.SelectedItems;
            string tcFirmFilter = string.Empty;
            foreach (var Firm in Fmslist)
                tcFirmFilter = tcFirmFilter + ((Model.GetFirmMaster)Firm).CUSERFIRMCODE + ",";
            if (tcFirmFilter != "")
                tcFirmFilter = tcFirmFilter.Substring(0, tcFirmFilter.Length - 1);

            short tnIncludefobal = (short)Helper.ComboSelectedItem(cboSelectionCriteria, "Include F&O Balance");
            string tcBranchFilter = string.Empty;

            // The branch filter lists branches that are not held, and only when at least one
            // branch is held; with none held it stays empty. For example, with A held and B and C
            // not, the loop builds ",B,C" and Substring(1) leaves "B,C".
            var lsBranch = ((List<BranchHoldDetails>)lebrdetails.ItemsSource).Where(Obj => Obj.Hold == false).ToList();
            if (lsBranch.Count != (((List<BranchHoldDetails>)lebrdetails.ItemsSource).Count))
            {
                // If every branch is held, nothing would be left to transfer, so the formula is
                // refused.
                if (lsBranch.Count == 0)
                {
                    MessageHelper.Show("You cannot hold the all the Branch");
                    return;
                }

                foreach (BranchHoldDetails BrMaster in lsBranch)
                    tcBranchFilter = tcBranchFilter + "," + BrMaster.cBranchcode;
                tcBranchFilter = tcBranchFilter.Substring(1);
            }

            int tnIgnoreSebiMtf = (Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore SEBI MTF"));
            int tnIncludemargin = Helper.ComboSelectedItem(cboSelectionCriteria, "Include Margin Balance");
            int tnIgnorepartialdelivery = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore Partial Delivary");

            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();

            int tnPoaEffBalAsperPoaDt = Helper.ComboSelectedItem(cboSelectionCriteria, "POA Eff. Balance As per POA Eff. Date");
            int tnIgnoreValFactor = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore Val Factor");
            int tnIgnoreBenStkCred = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore Beneficiary Stock Credit");

            int tnHairCutOsPur = Helper.ComboSelectedItem(cboSelectionCriteria, "Hair Cut to O/s Purchases");
            int tnIgnoreOsPur = Helper.ComboSelectedItem(cboSelectionCriteria, "Ignore O/s Purchases");
            DateTime tdPoaEffBal = dtpPOAEffBal.DateTime.Date;
            // TryParse leaves 0 for blank or non-numeric text, so these inputs never stop the
            // call.
            double tnHairCutPerc = 0;
            double.TryParse(txtHairCut.Text, out tnHairCutPerc);
            double tnSalesPersOsPur = 0;
            double.TryParse(txtOSSalePer.Text, out tnSalesPersOsPur);
            double tnpoaIgn = 0;
            double.TryParse(txtIgPOAAmt.Text, out tnpoaIgn);

            double poa_tnFinPer = 0;
            double poa_tnSpanPer = 0;
            double.TryParse(txtFinPer.Text, out poa_tnFinPer);
            double.TryParse(txtSpanPer.Text, out poa_tnSpanPer);

            int tnTransferModeclearance = Helper.ComboSelectedItem(cboSelectionCriteria, "Transfer Mode Clearance");
            int tnPoaAccounttransfer = Helper.ComboSelectedItem(cboSelectionCriteria, "POA A/c Transfer");
            int tnIncludeCash = Helper.ComboSelectedItem(cboSelectionCriteria, "Include Cash Var");

            // Cleared in _DayToDayProxy_AutobenformulaCompleted.
            this.IsLoading = true;
            this.myFlipper.StartTimer();
            this._DayToDayProxy.AutobenformulaCompleted += new EventHandler<AutobenformulaCompletedEventArgs>(_DayToDayProxy_AutobenformulaCompleted);
            // ExcelFileName and XmlFile from the last Refresh are passed so the server works on
            // that result.
            this._DayToDayProxy.AutobenformulaAsync(tnDatasessionid, tnAngleselection, dtpTranDate.DateTime.Date, dtpEffLedBal.DateTime.Date, dtpFinDrCr.DateTime.Date, tnIgnoreamount,
                                                    tcDematsettlementfilter, tcBackend, tnDisplayledgerbalances, tnClearbalance, tnIgnorefirmnumber, tcFirmFilter, tnIncludefobal, tcBranchFilter,
                                                    tcDematdetails, tnIncludemargin, tcCashsettlementfilter, ExcelFileName, XmlFile, tnIgnorepartialdelivery, tnPoaEffBalAsperPoaDt, tdPoaEffBal,
                                                    tnHairCutPerc, tnIgnoreValFactor, tnIgnoreBenStkCred, dtpPOADt.DateTime, tnHairCutOsPur, tnIgnoreOsPur, tnSalesPersOsPur, tnpoaIgn, dtpSpanDt.DateTime,
                                                    tnTransferModeclearance, poa_tnFinPer, poa_tnSpanPer, tnIgnoreSebiMtf, tnPoaAccounttransfer, tnIncludeCash);
        }

        private void _DayToDayProxy_AutobenformulaCompleted(object sender, AutobenformulaCompletedEventArgs e)
        {
            // Detaches itself, because AutoBenFormula attaches this handler to a new client on
            // every run.
            this._DayToDayProxy.AutobenformulaCompleted -= new EventHandler<AutobenformulaCompletedEventArgs>(_DayToDayProxy_AutobenformulaCompleted);
            this.IsLoading = false;
            this.myFlipper.StopTimer();

            List<ListContainer> _ListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
               && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ListContainer))
            {
                // Container 0 fills the client summary grid and container 1 replaces the transfer
                // rows in grdAutoBen.
                this.grdZoom.ItemsSource = DeCompressor.Execute<List<AutoBenZoomEntity>>(_ListContainer[0].ListItem);
                this.grdAutoBen.ItemsSource = DeCompressor.Execute<List<AutoBeneficiaryEntity>>(_ListContainer[1].ListItem);
            }
        }

        #region Event
        private void grdVwAutoBen_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // Runs only for PERMITQTY edits whose text actually changed. The single &
                // evaluates both sides for every column, and any exception here is only logged.
                if (e.Column.FieldName == "PERMITQTY" & e.OldValue.ToString() != e.Value.ToString())
                {

                    // Both limits are read from the same row: the delivery quantity, and the sum
                    // of Hold, To Be Given and Beneficiary.
                    double tnPqty = bllBase.Double(this.grdAutoBen.GetCellValue(e.RowHandle, this.grdAutoBen.Columns["NDELQTY"]));
                    double tnHold = bllBase.Double(this.grdAutoBen.GetCellValue(e.RowHandle, this.grdAutoBen.Columns["NHOLD"])) +
                                    bllBase.Double(this.grdAutoBen.GetCellValue(e.RowHandle, this.grdAutoBen.Columns["NTOBEGIVEN"])) +
                                    bllBase.Double(this.grdAutoBen.GetCellValue(e.RowHandle, this.grdAutoBen.Columns["NBENACCT"]));

                    // Minus signs are removed before the comparison, so an entry of -50 is checked
                    // as 50.
                    double tnValue = Convert.ToDouble(string.Format("{0:0.00}", e.Value.ToString().Replace("-", "")));

                    // A value is corrected when it is larger than either the delivery quantity
                    // or the Hold + To Be Given + Beneficiary total. The cell ends up at the
                    // smaller limit that was exceeded, and the message names that limit. For
                    // example, with delivery 100 and a total of 40+10+20=70, an entry of 120 or
                    // 80 becomes 70.
                    if (tnValue > tnPqty || tnValue > tnHold)
                    {
                        grdAutoBen.SetCellValue(e.RowHandle, this.grdAutoBen.Columns["PERMITQTY"], tnPqty);
                        string TexTValue = "Delivery";

                        if (tnValue > tnHold && tnHold < tnPqty)
                        {
                            TexTValue = "total of Hold, To Be Given and Beneficiary";
                            grdAutoBen.SetCellValue(e.RowHandle, this.grdAutoBen.Columns["PERMITQTY"], tnHold);
                        }

                        var result = MessageHelper.Show("Ben A/c cannot be greater than " + TexTValue + " Quantity");
                        // Focus returns to the edited cell only when the message result is Yes.
                        // BeginInvoke delays this until the current edit and message have
                        // finished.
                        if (result == ErrorWindow.Result.Yes)
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                grdAutoBen.Focus();
                                this.grdVwAutoBen.FocusedRowHandle = e.RowHandle;
                                grdAutoBen.CurrentColumn = this.grdAutoBen.Columns["PERMITQTY"];
                            });
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        private void cboSelectionCriteria_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the criteria popup when it is closed and closes it when it is open.
            if (e.Key == Key.Space)
            {
                if (!cboSelectionCriteria.IsPopupOpen)
                    cboSelectionCriteria.IsPopupOpen = true;
                else
                if (cboSelectionCriteria.IsPopupOpen)
                    cboSelectionCriteria.IsPopupOpen = false;

            }
        }

        public string GetTitle()
        {
            return "Auto Transfer to Beneficiary A/c";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // The transaction date gets focus first when the screen opens.
                return this.dtpTranDate;
            }
        }

        public void Dispose()
        {
            // Handlers are detached before the references are cleared, so no pending reply or edit
            // runs against a disposed screen.
            this.grdVwAutoBen.CellValueChanged -= new CellValueChangedEventHandler(grdVwAutoBen_CellValueChanged);
            this.brtable.CellValueChanging -= new CellValueChangedEventHandler(demotable_CellValueChanging);

            // Only the latest day-to-day client is detached and aborted; each of its four
            // completion handlers is removed.
            if (this._DayToDayProxy != null)
            {
                this._DayToDayProxy.bentoclientDetailsCompleted -= new EventHandler<bentoclientDetailsCompletedEventArgs>(_DayToDayProxy_bentoclientDetailsCompleted);
                this._DayToDayProxy.SaveAutobentransferCompleted -= new EventHandler<SaveAutobentransferCompletedEventArgs>(_DayToDayProxy_SaveAutobentransferCompleted);
                this._DayToDayProxy.AutobentransferCompleted -= new EventHandler<AutobentransferCompletedEventArgs>(_DayToDayProxy_AutobentransferCompleted);
                this._DayToDayProxy.AutobenformulaCompleted -= new EventHandler<AutobenformulaCompletedEventArgs>(_DayToDayProxy_AutobenformulaCompleted);
                this._DayToDayProxy.bentoclientDetailsCompleted -= new EventHandler<bentoclientDetailsCompletedEventArgs>(_DayToDayProxy_bentoclientDetailsCompleted);
                this._DayToDayProxy.Abort();
                this._DayToDayProxy = null;
            }

            if (this._MainReportProxy != null)
            {
                this._MainReportProxy.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
                this._MainReportProxy.Abort();
                this._MainReportProxy = null;
            }

            // Detaches the completion handler from the last download engine created by an Excel
            // click.
            if (this.DownloadEngine != null)
                this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

            // Removes this class's completion handlers from the last uploader.
            if (this.objUploader != null)
            {
                this.objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                this.objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                this.objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                this.objUploader = null;
            }

            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.Abort();
                this.mOptionHistory = null;
            }

            this.DownloadEngine = null;
            this.SelCri = null;
            this._Branchcode = null;
            this._benoperation = null;
            this.brgrid = null;
            this.brtable = null;
            // Resets the shared filter strings and file names to empty; after this the screen is
            // no longer usable.
            this.tcBooktypecode = this.tcExchangecode = this.tcDematsettlementfilter = this.tcDematdetails = this.tcCashsettlementfilter = this.XmlFile = this.ExcelFileName = string.Empty;
            dtpPOADt = dtpSpanDt = dtpPOAEffBal = dtpEffLedBal = dtpTranDate = null;
            leExchBookType = lebrdetails = null;
            cboSelectionCriteria = ccboFirm = null;
            txtHairCut = txtIgAmt = txtOSSalePer = txtIgPOAAmt = null;
            crud = null;
            myFlipper = null;
            TabSelection = null;
            grdAutoBen = null;
            grdVwAutoBen = null;
            TabSelection1 = null;
            grdZoom = null;
            grdVwZoom = null;
            this.tabControl.Items.Clear();
            this.tabControl = null;
            this.grdVwAutoBen = null;
            this.layOutMain = null;
        }
    }
}
