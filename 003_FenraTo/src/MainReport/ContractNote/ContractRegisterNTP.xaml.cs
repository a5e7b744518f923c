/*
 * Drives a report screen whose behaviour depends on the option string given to the constructor.
 * Construction checks roles, builds the grid, fills data, then binds toolbar delegates and
 * shortcuts. SaveSetting writes a dictionary of control values as the default settings for one of
 * two option keys, and Assignsetting reads such a dictionary back into the same controls.
 * FormatComboString uses PurDtOTransT to pick one of three settlement lists and the matching
 * exchange/book-type combo box, then refreshes or clears that combo.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using DevExpress.Xpf.Grid;
using Model;

namespace FenraTo.MainReport.ContractNote
{
    /// <summary>
    /// ContractRegisterNTP.xaml 的交互逻辑
    /// </summary>
    public partial class ContractRegister : AppControls.BaseControl, IBaseControl
    {
        bool SortingFlag = false;


        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// Field initializers run before the constructor body, so if the company start or end date
        /// is not exactly in dd/MM/yyyy form, ParseExact throws a FormatException while the control
        /// is being created.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        FenraTo.MainReportProxy.MainReportsServiceClient mClient = null;
        FenraTo.DayToDayProxy.DayToDayServiceClient loData = null;
        FenraTo.ReportDataProxy.MyServiceClient mReport = null;
        FenraTo.AddonProxy.AddonServiceClient _OptionHistory = null;
        SaveFileDialog objSFD = null;
        List<ModContractRegSC> _ContractReg = new List<ModContractRegSC>();
        private List<ModbrokdatecompareSC> _BrokDetail = new List<ModbrokdatecompareSC>();
        BaseDXWindow dxWindow = null;
        string OptionCalledFor = string.Empty;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BillPrintOption ReportContrReg = new BillPrintOption(" ");
        List<GetTransactionType> _Tratype = new List<GetTransactionType>();
        List<getMethods> _Method = new List<getMethods>();
        List<Booktype> _Booktype = new List<Booktype>();
        List<getExchangemaster> _Exch = new List<getExchangemaster>();
        List<GetFirmMaster> _Firm = new List<GetFirmMaster>();
        List<ModNBFCControlSheetSC> _NBFCControl = new List<ModNBFCControlSheetSC>();
        List<ModNBFCControlSheetSC> _SebiMTBreakup = new List<ModNBFCControlSheetSC>();
        /// <summary>
        /// _listSettlementEntity, _listPurSettlementEntity and _listDemSettlementEntity are the
        /// three lists FormatComboString chooses between using PurDtOTransT.
        /// </summary>
        public List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        public List<getSettlementMaster> _listPurSettlementEntity = new List<getSettlementMaster>();
        List<ModDematRevrseSC> _DematRev = new List<ModDematRevrseSC>();
        public List<getSettlementMaster> _listDemSettlementEntity = new List<getSettlementMaster>();
        public List<getSettlementMaster> _listMergeSettlement = new List<getSettlementMaster>();
        List<ModProviAuctderSC> _ProvAuct = new List<ModProviAuctderSC>();
        GridControl brgrid = null; EvraNex brtable = new EvraNex();
        string OptionTyp = string.Empty;
        /// <summary>
        /// Selector for FormatComboString: 1 picks the first settlement list and
        /// cboExchangeBooktype, 2 picks the purchase list and cboPurExchangeBooktype, and any other
        /// value picks the demat list and cboDematExchangeBooktype.
        /// </summary>
        int PurDtOTransT = 0;
        Uploader objUploader = null;
        List<GetProductMaster> _productcode = null;
        List<GetMarRiskMonitor> SelCri = null;

        bool IsSaveRole = true;
        string tcoptname = string.Empty;

        /// <summary>
        /// InitializeComponent must run first because every later step reads or wires the XAML
        /// controls, and CheckRole runs before the grid and data are loaded.
        /// </summary>
        public ContractRegister(string Option)
        {
            InitializeComponent();
            OptionTyp = Option;
            _CurrActionControl = BtnBasic;
            CheckRole();
            GenerateGrid(null);
            FillData();
            // The settings button is shown only for this option, although SaveSetting and
            // Assignsetting use the same branch for every option other than brVallanWise2656.
            if (OptionTyp == "brInternalMa1148")
                BtnBasic.ShowSettings = true;
            CrudNavigation();
            ShortCutBind();
        }
        /// <summary>
        /// Each toolbar delegate calls its handler and returns true, except SettingsFunc, which is
        /// bound directly to SaveSetting.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () =>
            {
                BtnBasic_RefreshClick();
                return true;
            };

            BtnBasic.ExportToExcelFunc = () =>
            {
                BtnBasic_ExcelClick();
                return true;
            };

            BtnBasic.PrintFunc = () =>
            {
                BtnBasic_PrintClick();
                return true;
            };
            // The toolbar Save action runs ExportFunc, while the separate Export action runs
            // CommandExport.
            BtnBasic.SaveFunc = () =>
            {
                ExportFunc();
                return true;
            };

            BtnBasic.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            BtnBasic.ExportFunc = () =>
            {
                CommandExport();
                return true;
            };
            BtnBasic.SettingsFunc = SaveSetting;

        }
        /// <summary>
        /// Yes stores the current control values as defaults under tcoptname, No deletes the
        /// defaults for tcoptname, and Cancel does nothing, so only Yes assigns tcoptname. The
        /// method returns false on every path.
        /// </summary>
        private bool SaveSetting()
        {
            var lResult = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            if (lResult == ErrorWindow.Result.Yes)
            {
                IsLoading = true;
                if (OptionTyp == "brVallanWise2656")
                {
                    tcoptname = "VallanWise2656";
                    // Every Add uses a distinct literal key, so Dictionary.Add never throws a
                    // duplicate-key exception here. The key names must match the keys
                    // Assignsetting reads back.
                    IDictionary<string, string> loDic = new Dictionary<string, string>();
                    {
                        // The stock balance key is written only when the combo text is non-blank,
                        // so the saved dictionary can lack this key. Every other key is always
                        // written, even with empty text.
                        if (!string.IsNullOrWhiteSpace(cboStockBal.Text)) loDic.Add("cboStockBal", cboStockBal.Text);
                        loDic.Add("spnValFact", spnValFact.Text);
                        loDic.Add("cboProduct", cboProduct.Text);
                        loDic.Add("spnRiskPer", spnRiskPer.Text);
                        loDic.Add("spnRetainPer", spnRetainPer.Text);
                        // Check boxes are stored as strings through Helper.ChktoString so that the
                        // dictionary holds only string values.
                        loDic.Add("chkretaintiononvar", Helper.ChktoString(chkretaintiononvar));
                        loDic.Add("chkPledEna", Helper.ChktoString(chkPledEna));
                        loDic.Add("chkExclStk", Helper.ChktoString(chkExclStk));
                        loDic.Add("chkCalcSqOffTrd", Helper.ChktoString(chkCalcSqOffTrd));
                        loDic.Add("chkExpJV", Helper.ChktoString(chkExpJV));
                        loDic.Add("chkMTFVarFac", Helper.ChktoString(chkMTFVarFac));
                        loDic.Add("spnAddPer", spnAddPer.Text);
                    }
                    // The dictionary is serialized to a single string and saved under the option
                    // name, which is what keeps the VallanWise2656 and InternalMa1148 defaults
                    // apart.
                    var gencode = ServerSerialization.Client.Serialize(loDic);
                    CommonAsyncMethods objMethodsC = new CommonAsyncMethods();
                    objMethodsC.SaveDefSetting(tcoptname, gencode);
                }
                else
                {
                    tcoptname = "InternalMa1148";
                    IDictionary<string, string> loDic = new Dictionary<string, string>();
                    {
                        loDic.Add("cboBuyin", cboBuyin.Text);
                        loDic.Add("ntxtMarkup", ntxtMarkup.Text);
                        loDic.Add("chkAppltStand", Helper.ChktoString(chkAppltStand));
                        loDic.Add("chkStockExch", Helper.ChktoString(chkStockExch));
                        loDic.Add("chkInclShort", Helper.ChktoString(chkInclShort));
                        loDic.Add("chkAtleastAvg", Helper.ChktoString(chkAtleastAvg));
                    }
                    var gencode = ServerSerialization.Client.Serialize(loDic);
                    CommonAsyncMethods objMethodsC = new CommonAsyncMethods();
                    objMethodsC.SaveDefSetting(tcoptname, gencode);
                }
                IsLoading = false;
            }
            else if (lResult == ErrorWindow.Result.No)
            {
                CommonAsyncMethods objMethodsC = new CommonAsyncMethods();
                objMethodsC.DeleteeDefSetting(tcoptname);
            }
            return false;
        }
        /// <summary>
        /// Uses the same option test as SaveSetting, so each branch reads back the keys its
        /// matching SaveSetting branch writes.
        /// </summary>
        private void Assignsetting(IDictionary<string, string> loDic)
        {
            if (OptionTyp == "brVallanWise2656")
            {
                Helper.getDicTextEdit(loDic, "cboStockBal", cboStockBal);
                Helper.getDicSpinEdit(loDic, "spnValFact", spnValFact);
                Helper.getDicTextEdit(loDic, "cboProduct", cboProduct);
                Helper.getDicSpinEdit(loDic, "spnRiskPer", spnRiskPer);
                Helper.getDicSpinEdit(loDic, "spnRetainPer", spnRetainPer);
                Helper.getDicCheckEdit(loDic, "chkretaintiononvar", chkretaintiononvar);
                Helper.getDicCheckEdit(loDic, "chkPledEna", chkPledEna);
                Helper.getDicCheckEdit(loDic, "chkExclStk", chkExclStk);
                Helper.getDicCheckEdit(loDic, "chkExpJV", chkExpJV);
                Helper.getDicCheckEdit(loDic, "chkMTFVarFac", chkMTFVarFac);
                Helper.getDicCheckEdit(loDic, "chkCalcSqOffTrd", chkCalcSqOffTrd);
                Helper.getDicSpinEdit(loDic, "spnAddPer", spnAddPer);
            }
            else
            {
                Helper.getDicTextEdit(loDic, "cboBuyin", cboBuyin);
                Helper.getDicTextEdit(loDic, "ntxtMarkup", ntxtMarkup);
                Helper.getDicCheckEdit(loDic, "chkAppltStand", chkAppltStand);
                Helper.getDicCheckEdit(loDic, "chkStockExch", chkStockExch);
                Helper.getDicCheckEdit(loDic, "chkInclShort", chkInclShort);
                Helper.getDicCheckEdit(loDic, "chkAtleastAvg", chkAtleastAvg);

                // Convert.ToBoolean turns "True" or "False" into a bool and a null value into
                // false, and any other text throws a FormatException. SaveSetting never writes the
                // DisableCtrl key, so its value comes only from whatever dictionary the caller
                // passes in.
                bool IsDisableCtrl = Convert.ToBoolean(Helper.getDicVal(loDic, "DisableCtrl"));
                DisableCtrl(this, IsDisableCtrl, "InternalMa1148", "dtTransaction,cboExchangeBooktype");
                // The six setting controls are enabled exactly when the flag is false, so a true
                // DisableCtrl locks the buy-in, markup and check-box inputs.
                cboBuyin.IsEnabled = ntxtMarkup.IsEnabled = chkAppltStand.IsEnabled = chkAtleastAvg.IsEnabled = chkStockExch.IsEnabled = chkInclShort.IsEnabled = !IsDisableCtrl;
            }
        }
        private void FormatComboString()
        {
            // Keeps only rows whose NSelect is true from the list chosen by PurDtOTransT. For
            // example, with PurDtOTransT 2 and two of five purchase settlements ticked, Items
            // holds those two rows.
            var Items = (PurDtOTransT.Equals(1) ? _listSettlementEntity : PurDtOTransT.Equals(2) ? _listPurSettlementEntity : _listDemSettlementEntity).Where(p => p.NSelect.Equals(true)).ToList();
            if (Items.Count > 0)
            {
                string CSovQry = string.Empty; string CCovQry = string.Empty;
                int CSovChkCount = 0;
                // The out values CSovQry, CCovQry and CSovChkCount are not used afterwards, so the
                // call matters only for what it does to the combo box chosen by PurDtOTransT.
                Helper.ExchBookSettle(PurDtOTransT.Equals(1) ? cboExchangeBooktype : PurDtOTransT.Equals(2) ? cboPurExchangeBooktype : cboDematExchangeBooktype, out CSovQry, out CCovQry, out CSovChkCount, "");
            }
            else
            {
                // Only values 1, 2 and 3 clear a combo box. Any other value reads the demat list
                // above but, when nothing in it is selected, leaves every combo box unchanged.
                if (PurDtOTransT.Equals(1))
                {
                    cboExchangeBooktype.ItemsSource = null; cboExchangeBooktype.Text = string.Empty;
                }
                else if (PurDtOTransT.Equals(2))
                {
                    cboPurExchangeBooktype.ItemsSource = null; cboPurExchangeBooktype.Text = string.Empty;
                }
                else if (PurDtOTransT.Equals(3))
                {
                    cboDematExchangeBooktype.ItemsSource = null; cboDematExchangeBooktype.Text = string.Empty;
                }
            }
        }
    }
}
