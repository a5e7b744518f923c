/*
 * Drives a demat stock transfer screen whose options depend on FormType. It fills the status and
 * multi-select criteria lists, tracks which DP rows and branches are ticked, checks the start/end
 * date window and limits which grid cells can be edited. On the "Beneficiary" form it can save the
 * current choices as a "BenToBen" default layout and load them again. Saving writes the selections
 * into param, serializes and compresses it, and uploads it. Loading deserializes the stored bytes
 * in two steps and applies them through AssignSetting. The fields param, _Benid and _Branchcode
 * carry state between these handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using System.Windows.Controls;
using DevExpress.Xpf.Docking;
using System.Reflection;
using System.Windows;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using System.Data;
using System.Windows.Input;
using FenraTo.QueryDataProxy;
using System.ServiceModel;
using FenraTo.MISReportProxy;
using Model;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.WindowsUI.Internal;
using System.Windows.Documents;
using Serialization;
using DevExpress.XtraReports.Parameters;
using DevExpress.Xpf.Core;
using System.Windows.Resources;
using DevExpress.Xpf.WindowsUI;
using DevExpress.Xpf.LayoutControl;
using FenraTo.QueryDataProxy;

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    public partial class NBFCtoPOA : BaseControl
    {
        /// <summary>
        /// Runs on the settings action. Every FormType except "NBFC" records an option-history
        /// entry, but only the "Beneficiary" form then asks to save. Yes serializes and uploads the
        /// current choices, No deletes the stored "BenToBen" default, and Cancel does nothing.
        /// </summary>
        private void SettingsClick()
        {
            if (FormType != "NBFC")            
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("DaytoDay", "Demat Stock Trf. - Beneficiary to Beneficiary Transfer - Save Settings Click", 1417);
            }

            if (FormType == "Beneficiary")
            {
                ErrorWindow.Result retval = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
                if (retval == ErrorWindow.Result.Yes)
                {
                    // Set before the upload starts and not cleared anywhere in this method.
                    IsLoading = true;
                    List<GetBenMaster> nDpcd = new List<GetBenMaster>();
                    List<BranchHoldDetails> Branches = new List<BranchHoldDetails>();

                    // Only rows ticked in the DP lookup (NSelect) are saved. A null or empty
                    // source leaves the list empty, and null rows are skipped.
                    List<GetBenMaster> dpList = leDpdetails.ItemsSource as List<GetBenMaster>;
                    if(dpList != null && dpList.Count >0)
                      {
                    foreach (GetBenMaster TempDp in dpList)
                    { if(TempDp != null && TempDp.NSelect)
                        nDpcd.Add(TempDp);}
                    }
                    // Same filter for branches: only rows with Hold set are kept.
                    List<BranchHoldDetails> brList = lebrdetails.ItemsSource as List<BranchHoldDetails>;
                    if (brList != null && brList.Count > 0)
                    {
                        foreach (BranchHoldDetails TempBr in brList)
                        {
                            if (TempBr != null && TempBr.Hold)
                                Branches.Add(TempBr);
                        }
                    }
                    var selectedItem = cmbmultislctn.SelectedItems;
                    List<ComboBoxData> selectedItemlist = new List<ComboBoxData>();
                    // The foreach casts each selected item to ComboBoxData, so any other item type
                    // would throw InvalidCastException.
                    foreach (ComboBoxData TempDp in selectedItem)
                    {
                        selectedItemlist.Add(TempDp);
                    }
                    modNBFCtoPOAparam data = new modNBFCtoPOAparam();
                    // data now refers to the same object as param, so the assignments below write
                    // the selections into param itself and the instance created on the line above
                    // is discarded.
                    data = param;
                    data.SelectedDp = nDpcd;
                    data.SelectedCriteria = selectedItemlist;
                    data.SelectedBranch = Branches;
                    data.SelectedBeneficiary = selectditem;
                
                    data.tcStatusfilter = cmbStatus.Text;
                    data.creason = txtreason.Text;
                    data.tnAdditionalpercentage = System.Convert.ToDouble(spnAddPerc.Text);

                    // Eleven dates are packed into one pipe-separated string, each as dd/MM/yyyy,
                    // at positions 0 to 10. A null nullable date such as Startdt is passed to
                    // Convert.ToDateTime as a null object and becomes DateTime.MinValue.
                    // AssignSetting reads positions 1 to 10 back, and GetFormDefaultSettings sets
                    // Trasdt to today instead of using position 0.
                    data.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}|{8}|{9}|{10}",
                                       System.Convert.ToDateTime(param.Trasdt).ToString("dd/MM/yyyy"),
                                       System.Convert.ToDateTime(param.Execdt).ToString("dd/MM/yyyy"),
                                       System.Convert.ToDateTime(param.Transferdt).ToString("dd/MM/yyyy"),
                                       System.Convert.ToDateTime(param.Startdt).ToString("dd/MM/yyyy"),
                                       System.Convert.ToDateTime(param.Enddt).ToString("dd/MM/yyyy"),
                                       System.Convert.ToDateTime(param.PoaHldgdt).ToString("dd/MM/yyyy"),
                                       param.tdFinupto.ToString("dd/MM/yyyy"),
                                       System.Convert.ToDateTime(param.Poadate).ToString("dd/MM/yyyy"),
                                       param.Marketdt.ToString("dd/MM/yyyy"),
                                       param.Vardt.ToString("dd/MM/yyyy"),
                                       param.tdPledgedate.ToString("dd/MM/yyyy"));

                    // The layout is keyed by LayoutName "BenToBen" with report code 1.
                    // GetFormDefaultSettings requests the same pair, and DeleteeDefSetting removes
                    // the same name.
                    LayoutSC ObjLay = new LayoutSC();
                    ObjLay.cSoftwaretype = "AS";
                    ObjLay.gcUserName = ((App)Application.Current).gcUserid;
                    ObjLay.NReportCode = 1;
                    ObjLay.LayoutName = "BenToBen";
                    ObjLay.Status = "S";
                    // The settings object is serialized into LayoutStream. The whole LayoutSC is
                    // then serialized again and compressed, so the stored bytes hold two levels of
                    // serialization.
                    ObjLay.LayoutStream = ServerSerialization.Client.Serialize(data);
                    byte[] compressedData = ServerSerialization.Client.Serialize(ObjLay);
                    byte[] compressedLayout = DeCompressor.GetCompressedByteArray(compressedData);
                    Random rnd = new Random();
                    // The name is built from a random number in 1..999999 and the UTC time of day
                    // with ':' and '.' removed. For example, 4821 and 10:15:30.1234567 give
                    // "Ben2Ben_Settings_48211015301234567.txt".
                    string fileName = String.Format("Ben2Ben_Settings_{0}{1}", rnd.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                    objUploader = new Uploader(fileName, compressedLayout);
                    // Both handlers are attached before StartUpload, so an early completion or
                    // error is still reported.
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
                else if (retval == ErrorWindow.Result.No)
                {
                    CommonAsyncMethods obj = new CommonAsyncMethods();
                    obj.DeleteeDefSetting("BenToBen");
                }
            }
        }

        /// <summary>
        /// Appends five fixed status codes to lstOpnTypeStauts without clearing it, so a second
        /// call would list each code twice. "ALL" is added first, and NBFCtoPOA_Loaded relies on
        /// that.
        /// </summary>
        private void FillStatus()
        {

            lstOpnTypeStauts.Add(new ComboBoxData { DisplayMember = "ALL" });
            lstOpnTypeStauts.Add(new ComboBoxData { DisplayMember = "AR" });
            lstOpnTypeStauts.Add(new ComboBoxData { DisplayMember = "AF" });
            lstOpnTypeStauts.Add(new ComboBoxData { DisplayMember = "AH" });
            lstOpnTypeStauts.Add(new ComboBoxData { DisplayMember = "CH" });
            cmbStatus.DisplayMember = "DisplayMember";
            cmbStatus.ItemsSource = lstOpnTypeStauts;


        }

        /// <summary>
        /// Fills the multi-select criteria for the current FormType. Value codes are set per form,
        /// so one code means different options on different forms: "5" is "SEBI MTF Shortage" on
        /// Beneficiary but "Include Ben Margin" on exben. An unmatched FormType adds nothing.
        /// </summary>
        private void FillMultiCombo()
        {
            if (FormType == "NBFC")
            {
                lstOpnType.Add(new ComboBoxData { DisplayMember = "POA with NBFC", CValueMember = "1" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Auto Add POA in Transit Stock", CValueMember = "2" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Include Expected Payout", CValueMember = "3" });
            }
            else if (FormType == "Beneficiary")
            {
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Ben. Approved Scrips", CValueMember = "1" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Product Shortage", CValueMember = "2" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Normal Transfer", CValueMember = "3" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Include Expected Payout", CValueMember = "4" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "SEBI MTF Shortage", CValueMember = "5" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "SEBI MTF Shortage movement", CValueMember = "6" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "SEBI MTF Credit", CValueMember = "7" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Only SEBI MTF Disapproved Scrips", CValueMember = "8" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "SEBI MTF Reverse Transfer", CValueMember = "9" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Ignore ELM", CValueMember = "10" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Ignore Square Off", CValueMember = "11" });
                // Only the Beneficiary form shows this label and the settings button, which
                // matches SettingsClick saving only for this form.
                lblFinUpto.Visibility=System.Windows.Visibility.Visible;
                btnbasic.ShowSettings = true;

            }

            else if (FormType == "exben")
            {
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Include Margin", CValueMember = "1" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Clear Balance", CValueMember = "2" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Include Cash Margin", CValueMember = "3" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Auto Beneficiary Transfer", CValueMember = "4" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Include Ben Margin", CValueMember = "5" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Include SEBI MTF", CValueMember = "6" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Exchange Pledge Formula", CValueMember = "7" });
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Exchange UnPledge Formula", CValueMember = "8" });
            }
            else if (FormType == "brDematStock2889" || FormType == "brDematStock2893")
            {
                // Both branch forms share code "1". 2893 then adds codes 5 to 8 and 2889 adds
                // codes 2 to 5, so the two sets overlap at 5 with different meanings.
                lstOpnType.Add(new ComboBoxData { DisplayMember = "Mark Zero All Quantity", CValueMember = "1" });
                if (FormType == "brDematStock2893")
                {
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Apply ELM Rate", CValueMember = "5" });
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Reverse Credit", CValueMember = "6" });
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Company Var", CValueMember = "7" });
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Exclude Repledge", CValueMember = "8" });
                }
                else if (FormType == "brDematStock2889")
                {
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Transfer on Highest to Lowest Turnover", CValueMember = "2" });
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Span Markup", CValueMember = "3" });
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Ignore SEBI MTF Clients", CValueMember = "4" });
                    lstOpnType.Add(new ComboBoxData { DisplayMember = "Only Unpledge", CValueMember = "5" });
                }
            }

            cmbmultislctn.DisplayMember = "DisplayMember";
            cmbmultislctn.ValueMember = "CValueMember";
            cmbmultislctn.ItemsSource = lstOpnType;
        }


        /// <summary>
        /// Requests the beneficiary master for FormType asynchronously on a new client, and
        /// loData_GetBenidCompleted receives the result. IsLoading is cleared here only if starting
        /// the call throws.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                IsLoading = true;
                loData = ServiceFactory.CreateQuanevoDataClient();
                loData.GetBenidCompleted += new EventHandler<FenraTo.QueryDataProxy.GetBenidCompletedEventArgs>(loData_GetBenidCompleted);

                loData.GetBenidAsync(FormType);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }

        }

        /// <summary>
        /// Starts the pledge-code request on a new MIS report client;
        /// mclient_getPledgeCodeCompleted receives the result.
        /// </summary>
        private void FillPledgecode()
        {
            IsLoading = true;
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.getPledgeCodeCompleted += new EventHandler<FenraTo.MISReportProxy.getPledgeCodeCompletedEventArgs>(mclient_getPledgeCodeCompleted);
            mclient.getPledgeCodeAsync();
        }

        /// <summary>
        /// Loads the stored "BenToBen" layout for report code 1. Nothing changes when null or empty
        /// bytes come back.
        /// </summary>
        private void GetFormDefaultSettings()
        {
            CommonAsyncMethods asynObj = new CommonAsyncMethods();
            byte[] layoutStreambyte = asynObj.GetFormDefaultParam("BenToBen", 1);
            if (layoutStreambyte != null && layoutStreambyte.Length > 0)
            {
                // Uses two Deserialize calls. The first must yield a byte array, since as gives
                // null otherwise, and that array is then deserialized into the settings object.
                Model.modNBFCtoPOAparam defaultconfiguration = (modNBFCtoPOAparam)Serialization.Server.Deserialize(Serialization.Server.Deserialize(layoutStreambyte) as byte[]);
                AssignSetting(defaultconfiguration);
                // The transaction date is not taken from the saved settings; after loading it is
                // always today.
                param.Trasdt = System.DateTime.Today;
            }
        }

        /// <summary>
        /// Applies saved settings to the controls and then replaces param with them. When saved DPs
        /// or branches exist, the matching ItemsSource lists must already be bound, because the
        /// lookups run on them directly.
        /// </summary>
        private void AssignSetting(modNBFCtoPOAparam mDefaultParam)
        {

            if (mDefaultParam != null)
            {
                List<GetBenMaster> _Benid = leDpdetails.ItemsSource as List<GetBenMaster>;
                if (mDefaultParam.SelectedDp != null && mDefaultParam.SelectedDp.Count > 0)
                {
                
                    foreach (GetBenMaster d in mDefaultParam.SelectedDp)
                    {
                        // Rows are matched by CBENDPCODE; saved codes missing from the current
                        // list are skipped.
                        GetBenMaster u = _Benid.Where(x =>  x.CBENDPCODE == d.CBENDPCODE).FirstOrDefault(); 
                        if(u != null)
                          u.NSelect = true;
                    }
                    // Rebuilds the DP text from the _Benid field once the ticks are applied.
                    UpdateDpCodeDetails();
                }

                if (mDefaultParam.SelectedCriteria != null && mDefaultParam.SelectedCriteria.Count > 0)
                {
                    foreach (ComboBoxData d in mDefaultParam.SelectedCriteria)
                    {
                        // These are deserialized objects, not the instances in lstOpnType. Whether
                        // the combo shows them as selected depends on how ComboBoxData compares.
                        cmbmultislctn.SelectedItems.Add(d);
                    }
                }
                List<BranchHoldDetails> mBranch = lebrdetails.ItemsSource as List<BranchHoldDetails>;

                if (mDefaultParam.SelectedBranch != null && mDefaultParam.SelectedBranch.Count > 0)
                {
                    foreach (BranchHoldDetails d in mDefaultParam.SelectedBranch)
                    {
                        // Branches are matched by cBranchcode. The text two lines below is built
                        // from _Branchcode, so it lists every held branch there; for example, held
                        // B01 and B03 give "B01,B03".
                        BranchHoldDetails u = mBranch.Where(x => x.cBranchcode == d.cBranchcode).FirstOrDefault();
                        if (u != null)
                            u.Hold = true;
                    }
                    // The beneficiary text is set only when saved branches exist, while
                    // SelectedItem below is set in every case.
                    leBenSelctndetails.Text = mDefaultParam.SelectedBeneficiary.CBENIDCode ;
                    lebrdetails.Text = String.Join(",", _Branchcode.Where(x => x.Hold).Select(y => y.cBranchcode));
                }

                leBenSelctndetails.SelectedItem = mDefaultParam.SelectedBeneficiary.CBENIDCode;

                spnAddPerc.EditValue = mDefaultParam.tnAdditionalpercentage;
                
                param.SelectedCriteria = mDefaultParam.SelectedCriteria;
                // From here param is the loaded object, so the dates parsed below and every later
                // read of param use the saved settings.
                param = mDefaultParam;
                string[] fromtobothdates = mDefaultParam.DateSetting.Split('|');
                // Positions follow the order SettingsClick writes them, and index 0 (the
                // transaction date) is skipped. Values are parsed with the current culture.
                if (fromtobothdates.Count() >= 10)
                {
                    param.Execdt = System.Convert.ToDateTime(fromtobothdates[1]);
                    param.Transferdt = System.Convert.ToDateTime(fromtobothdates[2]);
                    param.Startdt = System.Convert.ToDateTime(fromtobothdates[3]);
                    param.Enddt = System.Convert.ToDateTime(fromtobothdates[4]);
                    param.PoaHldgdt = System.Convert.ToDateTime(fromtobothdates[5]);
                    param.tdFinupto = System.Convert.ToDateTime(fromtobothdates[6]);
                    param.Poadate = System.Convert.ToDateTime(fromtobothdates[7]);
                    param.Marketdt = System.Convert.ToDateTime(fromtobothdates[8]);
                    param.Vardt = System.Convert.ToDateTime(fromtobothdates[9]);
                    param.tdPledgedate = System.Convert.ToDateTime(fromtobothdates[10]);
                }
               // DisableCtrl receives the saved flag, a form key and a comma list of control
               // names. The five controls after it are re-enabled afterwards, so they stay
               // editable whatever that call did.
               DisableCtrl(this, mDefaultParam.DisableCtrl, "brDematStock1417", "dttrasdate,leBenSelctndetails,leExchBookType,dtexecdt,leDpdetails,cmbmultislctn,dtend,leExchBookType2");
                dttrandt.IsEnabled =true;
                dtstart.IsEnabled = true;
                dtMarket.IsEnabled =true;
                btntransdt.IsEnabled = true;
                btnenddt.IsEnabled = true;
                LayoutRoot.UpdateLayout();

            }

        }

        /// <summary>
        /// Collects ticked rows from _Benid into mTempDpidCd and shows them in the DP box. The box
        /// reads "(All Selected)" when every row is ticked and is empty when none are. Otherwise
        /// each row adds "code - id ; ", so P1/10 and P2/20 give "P1 - 10 ; P2 - 20 ; ".
        /// </summary>
        private void UpdateDpCodeDetails()
        {
            mTempDpidCd = _Benid.Where(p => p.NSelect.Equals(true)).ToList();


            if (mTempDpidCd != null && mTempDpidCd.Count > 0)
            {
                if (mTempDpidCd.Count.Equals(_Benid.Count))
                {
                    leDpdetails.Text = "(All Selected)";
                }
                else
                {
                    string mDPCode = string.Empty;
                    foreach (GetBenMaster td in mTempDpidCd)
                    {
                        mDPCode += td.CBENDPCODE + " - " + td.CBENDPID + " ; ";
                    }
                    leDpdetails.Text = mDPCode;
                }
            }
            else
            {
                leDpdetails.Text = "";
            }

        }

        private void chkHold_Loaded(object sender, RoutedEventArgs e)
        {
            
        }
        /// <summary>
        /// Requires both start and end dates; otherwise it warns and returns. Both branches below
        /// reload settlements through CallSettlement2 and clear the selected value, whether or not
        /// a list was bound before.
        /// </summary>
        private void btnenddt_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (!param.Startdt.HasValue || !param.Enddt.HasValue)
                {
                    MessageHelper.Show("Date can not be left Empty", "Start/End Date problem", dtend);
                    return;
                }

                if (leExchBookType2.ItemsSource == null)
                {
                    CallSettlement2();
                    leExchBookType2.EditValue = null;

                }
                else
                {
                    CallSettlement2();
                    leExchBookType2.EditValue = null;
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Checks only while the value is changing. Lifted comparisons on nullable dates are false
        /// when either date is null, so missing dates raise no error here. The end may be up to
        /// seven days after the start: start day 1 allows day 8, and day 9 fails.
        /// </summary>
        private void End_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                if (param.Startdt > param.Enddt)
                {
                    dtend.Focus();
                    e.SetError("End Date cannot be less than Start date");
                }
                else if (param.Startdt.HasValue && param.Enddt > param.Startdt.Value.AddDays(7))
                {
                    dtend.Focus();
                    e.SetError("End Date cannot be grater than 7 days of Start date");

                }
            }
        }

        /// <summary>
        /// Header checkbox for the branch list. It sets both nHold and Hold on every branch and
        /// rebinds the lookup, and does nothing when _Branchcode is empty.
        /// </summary>
        private void chkHold_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (_Branchcode.Count > 0)
                if ((bool)e.NewValue)
                {
                    _Branchcode.ForEach(x => x.nHold = 1);
                    _Branchcode.ForEach(x => x.Hold = true);
                    lebrdetails.ItemsSource = _Branchcode;
                    lebrdetails.Text = "(All Selected)";
                }
                else
                {
                    _Branchcode.ForEach(x => x.nHold = 0);
                    _Branchcode.ForEach(x => x.Hold = false);
                    lebrdetails.ItemsSource = _Branchcode;
                    lebrdetails.Text = "";
                }
        }
        private void chkSelcnt_Loaded(object sender, RoutedEventArgs e)
        {
            // Keeps a reference to the select-all checkbox and attaches its change handler, which
            // fills pickup quantities.
            chkallSelctn = (DevExpress.Xpf.Editors.CheckEdit)sender;
            chkallSelctn.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkallSelctn_EditValueChanged);
        }


        private void chkallSelctn_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {

            // Only checking the box marks rows: each gets its permissible quantity as NSTKPICKUP (the
            // value the quantity check resets an entry to). Unchecking it does not clear NSTKPICKUP.
            if (FormType == "Beneficiary" && listBentoBen.Count > 0 && (bool)e.NewValue)
            {
                List<BentoBendetails> listBentoBenTem = new List<BentoBendetails>();

                for (int i = 0; i < gridnbfctopoa.VisibleRowCount; i++)
                    listBentoBenTem.Add(gridnbfctopoa.GetRow(i) as BentoBendetails);

                // With tnNormalTransfer 1, a mismatch of 40 and 60 available give a pickup of 100;
                // otherwise the pickup is 40.
                listBentoBenTem.Select(x => x).ToList().ForEach(x => x.NSTKPICKUP = param.tnNormalTransfer == 1 ? x.NMISMATCHQTY + x.NSTKAVAILABLE : x.NMISMATCHQTY);

                // Rebinds the full list so the quantities set on the visible rows are displayed.
                gridnbfctopoa.ItemsSource = listBentoBen;
                gridnbfctopoa.RefreshData();

            }

        }

        #region Grid Filter
        /// <summary>
        /// When any branch is held, the box shows their codes joined by commas. When none are held,
        /// it closes the popup and shows the first branch code in the list, or nothing if the list
        /// is empty.
        /// </summary>
        private void lebrdetails_popupclosed(object sender, ClosePopupEventArgs e)
        {
            if (_Branchcode != null)
            {
                if (_Branchcode.ToList().Where(x => x.Hold).ToList().Count() > 0)
                    lebrdetails.Text = String.Join(",", _Branchcode.Where(x => x.Hold).Select(y => y.cBranchcode));
                else
                {
                    lebrdetails.ClosePopup();
                    List<BranchHoldDetails> BranchhideDetails = lebrdetails.ItemsSource as List<BranchHoldDetails>;
                    lebrdetails.Text = (BranchhideDetails != null && BranchhideDetails.Count > 0) ? BranchhideDetails.ElementAt(0).cBranchcode : string.Empty;
                }
            }
        }
        private void lebrdetails_PopupOpened(object sender, System.Windows.RoutedEventArgs e)
        {
            // Prepares the branch grid each time the popup opens: cell navigation, editing, an
            // auto filter row, and a handler that mirrors Hold edits into nHold.
            brgrid = lebrdetails.GetGridControl();

            if (brgrid != null)
            {
                brtable = brgrid.View as EvraNex;
                brtable.NavigationStyle = GridViewNavigationStyle.Cell;
                brtable.AllowEditing = true;
                brtable.ShowAutoFilterRow = true;
                brtable.CellValueChanging += new CellValueChangedEventHandler(demotable_CellValueChanging);
            }

        }

        /// <summary>
        /// Mirrors the Hold checkbox into nHold (1 or 0) on the _Branchcode entry at index
        /// UGrowhandle, so that value must be the row's position in _Branchcode. Hold itself is
        /// left to the grid's own update.
        /// </summary>
        void demotable_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                BranchHoldDetails currrow = e.Row as BranchHoldDetails;
                if (e.Cell.Property == "Hold")
                {
                    if ((bool)e.Value)
                        _Branchcode[currrow.UGrowhandle].nHold = 1;
                    else
                        _Branchcode[currrow.UGrowhandle].nHold = 0;
                }
            }
        }
        #endregion


        void viewnbfctopoa_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            // Negative handles, such as the auto filter row, are not data rows and are ignored.
            if (e.RowHandle < 0) return;

            if (FormType=="Beneficiary")
            {
                if (e.Row != null)
                {
                    var colum = e.Column;
                    currentBenRow = e.Row as BentoBendetails;
                    // On the Beneficiary form the pickup quantity cannot be edited for rows
                    // without a POA client DP id. The row is also kept in currentBenRow.
                    if ((colum as GridColumn).FieldName == "NSTKPICKUP" && string.IsNullOrWhiteSpace(currentBenRow.CPOACLIENTDPID) && string.IsNullOrWhiteSpace(currentBenRow.CPOACLIENTDPID))
                        e.Handled = e.Cancel = true;

                }
            }

        }

        private void NBFCtoPOA_Loaded(object sender, RoutedEventArgs e)
        {
            // Index 0 is "ALL" when FillStatus has filled the list first.
            if (FormType == "Beneficiary")
                cmbStatus.SelectedIndex = 0;
        }


    }

}
