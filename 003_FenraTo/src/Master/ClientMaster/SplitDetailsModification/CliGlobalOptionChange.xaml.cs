/*
 * Lets a user change client options in bulk, or edit the brokerage or margin settings of one
 * client, and send the change to the master service. The constructor picks one of three modes: a
 * delivery-brokerage row, a margin-money row, or neither, which means global mode. It fills the
 * combos and requests the current option data with FillDetails. The reply fills the branch lookup
 * and, in margin mode, the margin checkboxes. Checkbox handlers keep the private flags in step
 * with the screen. On save, btnBasic_SaveClick checks those flags, builds a CliGlobalOptionParam
 * (through Assign in global mode) and sends it with GetGlobalOptUpdateAsync.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using FenraTo.LDErrorWriter;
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
    /// <summary>
    /// Interaction logic for CliGlobalOptionChange.xaml
    /// </summary>
    public partial class CliGlobalOptionChange : BaseControl, IBaseControl
    {

        /// <summary>
        /// Service proxy. A new one is created for each load or save, and its completion handler
        /// removes itself once it runs.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Set only in delivery-brokerage mode. When it is set, save sends option "DelBrokerage"
        /// for this row's own code.
        /// </summary>
        SCDelChk loRow = null;
        /// <summary>
        /// Set only in margin-verification mode. It supplies the client code for the load request
        /// and the heading, and save then sends option "ClMargVerf".
        /// </summary>
        ModMarginMoneySC loRowMargin = null;
        /// <summary>
        /// Popup window that setCashMArAc closes after it writes the cash margin value.
        /// </summary>
        DevExpress.Xpf.Core.DXWindow loDXWindow = null;
        #region Variable
        /// <summary>
        /// Last list returned by the option load. The first entry's BRANCHCODE seeds the branch
        /// lookup text.
        /// </summary>
        List<getClientGlobalDetails> _Branchcode;   
        /// <summary>
        /// True means the whole scope (all branches, families or clients) is in play and the
        /// matching range inputs are ignored. All three start true, matching checked "entire"
        /// boxes.
        /// </summary>
        bool chkentirebranchflag = true;
        bool chkfamilyflag = true;
        bool chkentireclientflag = true;
        /// <summary>
        /// Option-group flags, set by the group checkbox handlers. Assign and the save checks read
        /// them to decide which sub-values to send and whether anything was chosen at all.
        /// </summary>
        bool chklatepayment = false;
        bool chkathoflag = false;
        bool chkmargincalcflag = false;
        bool chkbrokoptionflag = false;
        bool chkdelstatusflag = false;
        bool chkgenoptionflag = false;
        bool chkdematallocation = false;
        string lcAllBranch = string.Empty;
        #endregion

        /// <summary>
        /// Both arguments are optional. Passing loRow gives delivery-brokerage mode and passing
        /// loRowMargin gives margin mode; loRow wins if both are given. Passing neither gives
        /// global mode.
        /// </summary>
        public CliGlobalOptionChange(SCDelChk loRow = null, ModMarginMoneySC loRowMargin = null)
        {
            InitializeComponent();
            this.loRow = loRow;
            this.loRowMargin = loRowMargin;
            ShortCutBind();
            AllowMultipleInstance = false;
            ToolTips();
            TextReadOnly();
            // Starts with every dependent input disabled until the user ticks the group that owns
            // it or enters edit mode.
            TextEnable(false);
            ComboEnable(false);
            CrudNavigation();
            // Runs after the mode fields are stored, because FillDetails reads loRowMargin to
            // build its request.
            FillDetails();
            chkActInactive.Margin = new Thickness(-40, 0, 0, 0);
            // Delivery-brokerage mode hides the range and authorization sections and leaves only
            // the active/inactive part visible.
            if (loRow != null)
            {
                lyClGlob.Header = "";
                Lyactive.Width = 150;
                ly1.Visibility = ly2.Visibility = ly3.Visibility = ly4.Visibility = Lyauthrizestatus.Visibility = Lyreactivedt.Visibility = Visibility.Collapsed;
            }
            else if (loRowMargin != null)
            {
                // Margin mode shows the client in the header, hides the global sections and shows
                // the margin-verification panels.
                lyClGlob.Header = "Client Code : " + loRowMargin.CCLIENTCODE + " Name : " + loRowMargin.CCLIENTNAME;

                ly1.Visibility = ly2.Visibility = ly3.Visibility = ly4.Visibility = ly5.Visibility = Visibility.Collapsed;

                ly6.Visibility = ly7.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Writes a cash margin value chosen elsewhere into the text box, then closes the popup
        /// window if this control holds one.
        /// </summary>
        public void setCashMArAc(string paramVal)
        {
            txtCashMargin.Text = paramVal;
            if (loDXWindow != null)
                loDXWindow.Close();
        }

        /// <summary>
        /// Either turns off Modify for the firm numbers listed below, or wires Save, Cancel and
        /// Info on the CRUD control to this screen's methods.
        /// </summary>
        void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            if ((CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001"|| CurrentCompany.Firmnumber == "REN-000001" 
                || CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001"
                || CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001"
                || CurrentCompany.Firmnumber == "ASK-000001" || CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001"
                || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001"
                || CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" 
                || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001"
                || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01"))
            {
                MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
                crud.SetEnable(ButtonType.Modify, false);
            }
            else
            {
                // Returns true straight away. The save itself is asynchronous, and its outcome is
                // reported later by mClient_GetGlobalOptUpdateCompleted.
                crud.SaveFunc = () =>
                {
                    btnBasic_SaveClick(null, null);
                    return true;
                };

                // Cancel reloads data from the service and resets the enabled state of the inputs.
                // The focus is deferred through the dispatcher so it is applied after the current
                // UI work finishes.
                crud.CancelFunc = () =>
                {
                    IsLoading = false;
                    Dispatcher.BeginInvoke(() =>
                        {
                            leBranch.Focus();
                        });
                    FillDetails(); TextReadOnly(); TextEnable(false);
                    return true;
                };

                crud.InfoFunc = () =>
                {
                    InfoClick();
                    return true;
                };
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows of the shortcut-key help grid that InfoClick shows.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> lstds = new List<tbllds>();
            lstds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CLIENTEDT" });
            lstds.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstds);
        }

        /// <summary>
        /// Turns the screen state into the update parameter for global mode. Each checkbox becomes
        /// "Y" or "N", and a null (indeterminate) state counts as "N". Each dependent value is sent
        /// only when its group flag or checkbox is set; otherwise a fixed default goes out, for
        /// example demat status "AF", buy and sell transaction "+" and priority grade "E".
        /// </summary>
        global::Model.CliGlobalOptionParam Assign()
        {
            List<getClientGlobalDetails> _lstBranchParty = leBranch.ItemsSource as List<getClientGlobalDetails>;
            string a_string = string.Empty;
            string _branchcode_data = string.Empty;
            int rowNo;
            // When the branch scope is narrowed, joins branch codes from the lookup's item list
            // into a comma list and drops the trailing comma.
            if (!chkentirebranchflag)
            {
                for (rowNo = 0; rowNo < _lstBranchParty.Count - 1; rowNo++)
                {
                    a_string = a_string + _lstBranchParty.ElementAt(rowNo).BRANCHCODE + ",";
                }

                if (a_string.Length > 0)
                {
                    _branchcode_data = a_string.Substring(0, a_string.Length - 1);
                }
            }

            // Family and client ranges are sent as empty strings when their "entire" flag is true,
            // so only a narrowed scope passes the typed range codes.
            string _branchcode = !chkentirebranchflag ? leBranch.Text : _branchcode_data;
            string _familyfrom = !chkfamilyflag ? ctxtfamilyFrom.Text : "";
            string _familyto = !chkfamilyflag ? ctxtfamilyTo.Text : "";
            string _clientfrom = !chkentireclientflag ? ctxtclientFrom.Text : "";
            string _clientto = !chkentireclientflag ? ctxtclientTo.Text : "";
            double _intrate = 0;
            if (!string.IsNullOrWhiteSpace(txtintrate.Text))
            {
                _intrate = Convert.ToDouble(txtintrate.Text);
            }
            double _intra = !chklatepayment ? _intrate : _intrate;
            Int16 _gperiod = 0;
            // Convert.ToInt16 also throws for values outside -32768..32767, and that is caught the
            // same way as for the rate.
            if (!string.IsNullOrWhiteSpace(txtgraceperiod.Text))
            {
                _gperiod = Convert.ToInt16(txtgraceperiod.Text);
            }

            Int16 _graceperiod = chklatepayment ? _gperiod : _gperiod;
            string _onesidebrok = chkonesidebrok.IsChecked == true ? "Y" : "N";
            string _delbrok = chkdelbrok.IsChecked == true ? "Y" : "N";
            string _printcontract = chkprintcont.IsChecked == true ? "Y" : "N";
            string _printbill = chkprintbill.IsChecked == true ? "Y" : "N";
            string _postspanmargin = chkspanmarginac.IsChecked == true ? "Y" : "N";
            string _exchmarginrules = chkexchmarginrules.IsChecked == true ? "Y" : "N";
            // When delivery status is off, the three delivery values are sent as the literal text
            // quote, space, quote rather than an empty string.
            string _contractdel = chkdelstatusflag ? cbodelcontract.Text : "' '";
            string _billdel = chkdelstatusflag ? cbobilldelivery.Text : "' '";
            string _sharesdel = chkdelstatusflag ? cbosharesdelivery.Text : "' '";
            string _dematstatus = chkgenoptionflag ? cbodematstaus.Text : "AF";
            string _eConfirm = chkeconfirm.IsChecked == true ? "Y" : "N";
            string _buytrans = chkBuy.IsChecked == true ? cbobuytrans.Text : "+";
            string _selltrans = chkSell.IsChecked == true ? cboSelltrans.Text : "+";
            string _prioritygrade = chkdematallocation ? cboproritygrade.Text : "E";
            string _active = chkActive.IsChecked == true ? "Y" : "N";
            string _actinactive = chkActInactive.IsChecked == true ? "Y" : "N";
            // Authorization is always taken from the combo text, whatever the state of any
            // checkbox.
            string _authorization = cboautorization.Text;

            // Each option group is sent as a pair: its own Y/N group flag from the group checkbox,
            // and the detail values worked out above.
            CliGlobalOptionParam ltparam = new CliGlobalOptionParam
            {
                icfirmnumber = CurrentCompany.Firmnumber,
                icbranchcode = _branchcode,
                icfamilyfrom = _familyfrom,
                icfamilyto = _familyto,
                icclientfrom = _clientfrom,
                icclientto = _clientto,
                icintrate = _intra,
                icLatepaymentflag = chkPayment.IsChecked == true ? "Y" : "N",

                icgraceperiod = _graceperiod,
                icBrokerageOptionflag = chkBrok.IsChecked == true ? "Y" : "N",
                iconesidebrok = _onesidebrok,
                icdelbrok = _delbrok,
                icPrintathoflag = chkatho.IsChecked == true ? "Y" : "N",
                icprintcontract = _printcontract,
                icprintbill = _printbill,
                icMarginCalculation = chkmargincalc.IsChecked == true ? "Y" : "N",
                icpostspanmargin = _postspanmargin,
                icexchmarginrules = _exchmarginrules,
                icDeliverystatusflag = chkdelstatus.IsChecked == true ? "Y" : "N",
                iccontractdel = _contractdel,
                icbilldel = _billdel,
                icsharesdel = _sharesdel,
                icGeneralOptionflag = chkgenopt.IsChecked == true ? "Y" : "N",
                icdematstatus = _dematstatus,
                icEconfirmationFlag = chkEconfirmFlag.IsChecked == true ? "Y" : "N",
                iceconfirm = _eConfirm,
                icBuyTransactionflag = chkBuy.IsChecked == true ? "Y" : "N",
                icbuytrans = _buytrans,
                icSellTransactionflag = chkSell.IsChecked == true ? "Y" : "N",
                icselltrans = _selltrans,
                icDematGradation = chkdematgrad.IsChecked == true ? "Y" : "N",
                icprioritygrade = _prioritygrade,
                icuseraction = Convert.ToString("Updated").Substring(0, 1),
                icActive = _active,
                icActInActive = _actinactive,
                icAuthorization = _authorization,
                idReactivationdate = dtReactivationDate.DateTime.ToString("dd/MM/yyyy")
            };
            return ltparam;
        }

        /// <summary>
        /// Turns all option combos and the branch lookup on or off together. Group checkbox
        /// handlers can later enable single combos.
        /// </summary>
        void ComboEnable(bool readcmbflag)
        {
            cboautorization.IsEnabled = leBranch.IsEnabled = cbobilldelivery.IsEnabled = cbosharesdelivery.IsEnabled = cbodelcontract.IsEnabled = cbodematstaus.IsEnabled = cbobuytrans.IsEnabled = cboSelltrans.IsEnabled = cboproritygrade.IsEnabled = readcmbflag;
        }

        /// <summary>
        /// Despite its name, this sets IsEnabled: the family and client range boxes are usable only
        /// while their "entire" flag is false.
        /// </summary>
        void TextReadOnly()
        {
            if (chkfamilyflag == true)
            {
                ctxtfamilyFrom.IsEnabled = false;
                ctxtfamilyTo.IsEnabled = false;
            }
            else if (chkfamilyflag == false)
            {
                ctxtfamilyFrom.IsEnabled = true;
                ctxtfamilyTo.IsEnabled = true;
            }

            if (chkentireclientflag == true)
            {
                ctxtclientFrom.IsEnabled = false;
                ctxtclientTo.IsEnabled = false;
            }
            else if (chkentireclientflag == false)
            {
                ctxtclientFrom.IsEnabled = true;
                ctxtclientTo.IsEnabled = true;
            }
        }

        /// <summary>
        /// Brings the sub-checkboxes into line with the checked state of their group checkbox, for
        /// example after a reload.
        /// </summary>
        void TextEnable(bool readflag)
        {
            if (chkBrok.IsChecked == true)
            {
                chkonesidebrok.IsEnabled = chkdelbrok.IsEnabled = true;
            }
            else
                chkonesidebrok.IsEnabled = chkdelbrok.IsEnabled = false;

            if (chkatho.IsChecked == true)
            {
                chkprintcont.IsEnabled = chkprintbill.IsEnabled = true;
            }
            else
                chkprintcont.IsEnabled = chkprintbill.IsEnabled = false;

            if (chkmargincalc.IsChecked == true)
            {
                chkspanmarginac.IsEnabled = chkexchmarginrules.IsEnabled = true;
            }
            else
                chkspanmarginac.IsEnabled = chkexchmarginrules.IsEnabled = false;

            // Rate and grace period are changed only while chkActive is checked. They then take
            // readflag; otherwise they keep their current state.
            if (chkActive.IsChecked == true)
            {
                txtintrate.IsEnabled = txtgraceperiod.IsEnabled = readflag;
            }
        }

        #region Methods

        /// <summary>
        /// Fill Details
        /// </summary>
        public void FillDetails()
        {
            // Errors thrown while starting the request are logged and not shown to the user.
            try
            {
                // Global and delivery modes send an empty parameter. Margin mode sends
                // "ClMargVerf|" plus the client code, for example "ClMargVerf|C001".
                string paramVal = "";
                if (loRowMargin != null)
                    paramVal = "ClMargVerf|" + loRowMargin.CCLIENTCODE;
                // Fills the combos before the request goes out, so the lists are in place when the
                // reply arrives.
                FillComobo();
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getClientGlobalOptionCompleted += new EventHandler<getClientGlobalOptionCompletedEventArgs>(mClient_getClientGlobalOptionCompleted);
                mClient.getClientGlobalOptionAsync(paramVal, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the option load finishes. It removes itself first, so a later FillDetails on a
        /// new proxy does not stack handlers.
        /// </summary>
        void mClient_getClientGlobalOptionCompleted(object sender, getClientGlobalOptionCompletedEventArgs e)
        {
            mClient.getClientGlobalOptionCompleted -= mClient_getClientGlobalOptionCompleted;
            List<getClientGlobalDetails> _lstGlobalDetails = null;
            // Continues only when the call had no error and the result could be unpacked into the
            // detail list.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _lstGlobalDetails))
            {
                // Element 1 of RoleButton is the modify permission. When it is false, Modify stays
                // disabled for this user.
                if (!Convert.ToBoolean(e.RoleButton[1]))
                    crud.SetEnable(ButtonType.Modify, false);
                else
                    crud.SetEnable(ButtonType.Modify, true);
                leBranch.ItemsSource = _lstGlobalDetails;
                _Branchcode = _lstGlobalDetails;
                if (_Branchcode != null && _Branchcode.Count > 0)
                    leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
                // In margin mode, the first record's ClMargVerf holds six comma-separated parts:
                // five Y/N flags followed by the cash margin text. For example "Y,N,Y,Y,N,500"
                // checks chkMargSep, chkExSpanMarg and chkMTMMarg and sets the cash margin box to
                // "500". The string must have at least six parts.
                if (loRowMargin != null && _lstGlobalDetails != null && 
                    _lstGlobalDetails.Count > 0 && _lstGlobalDetails[0].ClMargVerf.Contains(","))
                {
                    string[] paramVal = _lstGlobalDetails[0].ClMargVerf.Split(',');
                    CheckBoxSet(chkMargSep, paramVal[0]);
                    CheckBoxSet(chkCrgCFMArg, paramVal[1]);
                    CheckBoxSet(chkExSpanMarg, paramVal[2]);
                    CheckBoxSet(chkMTMMarg, paramVal[3]);
                    CheckBoxSet(chkSpanMargtoMarg, paramVal[4]);
                    txtCashMargin.Text = paramVal[5];
                }
            }
        }

        /// <summary>
        /// Only an exact "Y" checks the box. Any other value, including "y" or null, unchecks it.
        /// </summary>
        void CheckBoxSet(CheckEdit _CheckEdit, string paramVal)
        {
            if (paramVal == "Y")
                _CheckEdit.IsChecked = true;
            else
                _CheckEdit.IsChecked = false;
        }

        /// <summary>
        /// Fill Comobo
        /// </summary>
        public void FillComobo()
        {
            // Each combo gets DisplayMember and a starting index before its ItemsSource, and shows
            // its first entry at first. Bill and shares delivery share one list instance, and so
            // do buy and sell transaction.
            try
            {
                List<tblld> lstDelCon = new List<tblld>();
                lstDelCon.Add(new tblld { Str1 = "Reception" });
                lstDelCon.Add(new tblld { Str1 = "Courier" });
                lstDelCon.Add(new tblld { Str1 = "Hand Delivery" });
                lstDelCon.Add(new tblld { Str1 = "Postal" });
                lstDelCon.Add(new tblld { Str1 = "BTD" });
                cbodelcontract.DisplayMember = "Str1"; cbodelcontract.SelectedIndex = 0;
                cbodelcontract.ItemsSource = lstDelCon;

                List<tblld> lstFill_Bill = new List<tblld>();
                lstFill_Bill.Add(new tblld { Str1 = "Reception" });
                lstFill_Bill.Add(new tblld { Str1 = "Courier" });
                lstFill_Bill.Add(new tblld { Str1 = "Hand Delivery" });
                lstFill_Bill.Add(new tblld { Str1 = "Postal" });
                cbobilldelivery.DisplayMember = "Str1";
                cbobilldelivery.SelectedIndex = 0;
                cbobilldelivery.ItemsSource = lstFill_Bill;
                cbosharesdelivery.DisplayMember = "Str1";
                cbosharesdelivery.SelectedIndex = 0;
                cbosharesdelivery.ItemsSource = lstFill_Bill;

                List<tblld> lstFill_DematStatus = new List<tblld>();
                lstFill_DematStatus.Add(new tblld { Str1 = "AF" });
                lstFill_DematStatus.Add(new tblld { Str1 = "AR" });
                lstFill_DematStatus.Add(new tblld { Str1 = "AH" });
                lstFill_DematStatus.Add(new tblld { Str1 = "CH" });
                cbodematstaus.DisplayMember = "Str1";
                cbodematstaus.SelectedIndex = 0;
                cbodematstaus.ItemsSource = lstFill_DematStatus;

                // Priority grade choices run from D to Z. The default sent when demat gradation is
                // off is "E", which is also in the list.
                List<tblld> lstFill_Grade = new List<tblld>();
                lstFill_Grade.Add(new tblld { Str1 = "D" });
                lstFill_Grade.Add(new tblld { Str1 = "E" });
                lstFill_Grade.Add(new tblld { Str1 = "F" });
                lstFill_Grade.Add(new tblld { Str1 = "G" });
                lstFill_Grade.Add(new tblld { Str1 = "H" });
                lstFill_Grade.Add(new tblld { Str1 = "I" });
                lstFill_Grade.Add(new tblld { Str1 = "J" });
                lstFill_Grade.Add(new tblld { Str1 = "K" });
                lstFill_Grade.Add(new tblld { Str1 = "L" });
                lstFill_Grade.Add(new tblld { Str1 = "M" });
                lstFill_Grade.Add(new tblld { Str1 = "N" });
                lstFill_Grade.Add(new tblld { Str1 = "O" });
                lstFill_Grade.Add(new tblld { Str1 = "P" });
                lstFill_Grade.Add(new tblld { Str1 = "Q" });
                lstFill_Grade.Add(new tblld { Str1 = "R" });
                lstFill_Grade.Add(new tblld { Str1 = "S" });
                lstFill_Grade.Add(new tblld { Str1 = "T" });
                lstFill_Grade.Add(new tblld { Str1 = "U" });
                lstFill_Grade.Add(new tblld { Str1 = "V" });
                lstFill_Grade.Add(new tblld { Str1 = "W" });
                lstFill_Grade.Add(new tblld { Str1 = "X" });
                lstFill_Grade.Add(new tblld { Str1 = "Y" });
                lstFill_Grade.Add(new tblld { Str1 = "Z" });
                cboproritygrade.DisplayMember = "Str1";
                cboproritygrade.SelectedIndex = 0;
                cboproritygrade.ItemsSource = lstFill_Grade;

                List<tblld> lstFill_Trans = new List<tblld>();
                lstFill_Trans.Add(new tblld { Str1 = "/" });
                lstFill_Trans.Add(new tblld { Str1 = "+" });
                lstFill_Trans.Add(new tblld { Str1 = "P" });
                cbobuytrans.DisplayMember = "Str1";
                cbobuytrans.SelectedIndex = 0;
                cbobuytrans.ItemsSource = lstFill_Trans;
                cboSelltrans.DisplayMember = "Str1";
                cboSelltrans.SelectedIndex = 0;
                cboSelltrans.ItemsSource = lstFill_Trans;

                // Authorization status choices. cboautorization_Validate checks the "Active" entry
                // against the active/inactive checkbox.
                List<tblld> lstFiil_Active = new List<tblld>();
                lstFiil_Active.Add(new tblld { Str1 = "Active" });
                lstFiil_Active.Add(new tblld { Str1 = "Closed" });
                lstFiil_Active.Add(new tblld { Str1 = "Dormant" });
                lstFiil_Active.Add(new tblld { Str1 = "Sqroff" });
                lstFiil_Active.Add(new tblld { Str1 = "Suspended" });
                cboautorization.DisplayMember = "Str1";
                cboautorization.SelectedIndex = 0;
                cboautorization.ItemsSource = lstFiil_Active;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        private void ToolTips()
        {
            ToolTipService.SetToolTip(ctxtfamilyFrom, "Enter Starting Family Code");
            ToolTipService.SetToolTip(ctxtfamilyTo, "Enter End Family Code");
            ToolTipService.SetToolTip(ctxtclientFrom, "Enter Starting Client Code");
            ToolTipService.SetToolTip(ctxtclientTo, "Enter End Client Code");
        }

        /// <summary>
        /// Ticking "entire family" clears and locks the range, so no stale codes are sent.
        /// </summary>
        private void chkFamily_Checked(object sender, RoutedEventArgs e)
        {
            ctxtfamilyFrom.IsEnabled = false;
            ctxtfamilyTo.IsEnabled = false;
            chkfamilyflag = true;
            ctxtfamilyFrom.Text = "";
            ctxtfamilyTo.Text = "";
            TextReadOnly();
        }

        /// <summary>
        /// Unticking unlocks the range and defers focus to the start code, so it is applied after
        /// the check event finishes.
        /// </summary>
        private void chkFamily_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtfamilyFrom.IsEnabled = true;
            ctxtfamilyTo.IsEnabled = true;
            chkfamilyflag = false;
            TextReadOnly();
            Dispatcher.BeginInvoke(() =>
            {
                ctxtfamilyFrom.Focus();
            });
        }

        /// <summary>
        /// Works the same way as the family pair, but for the client code range.
        /// </summary>
        private void chkClient_Checked(object sender, RoutedEventArgs e)
        {
            ctxtclientFrom.IsEnabled = false;
            ctxtclientTo.IsEnabled = false;
            ctxtclientFrom.Text = "";
            ctxtclientTo.Text = "";
            chkentireclientflag = true;
            TextReadOnly();
        }

        private void chkClient_Unchecked(object sender, RoutedEventArgs e)
        {
            ctxtclientFrom.IsEnabled = true;
            ctxtclientTo.IsEnabled = true;
            chkentireclientflag = false;
            TextReadOnly();
            Dispatcher.BeginInvoke(() =>
            {
                ctxtclientFrom.Focus();
            });
        }

        /// <summary>
        /// Whole-branch scope locks the branch lookup. Unticking it unlocks the lookup for a single
        /// choice.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = false;
            chkentirebranchflag = true;
        }

        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = true;
            chkentirebranchflag = false;
        }

        /// <summary>
        /// Turning late payment on clears the rate and grace boxes so they are entered fresh.
        /// Turning it off disables them but keeps their text, and Assign still reads that text.
        /// </summary>
        private void chkPayment_Checked(object sender, RoutedEventArgs e)
        {
            txtintrate.IsEnabled = true;
            txtgraceperiod.IsEnabled = true;
            chklatepayment = true;
            txtintrate.Text = "";
            txtgraceperiod.Text = "";
        }

        private void chkPayment_Unchecked(object sender, RoutedEventArgs e)
        {
            txtintrate.IsEnabled = false;
            txtgraceperiod.IsEnabled = false;
            chklatepayment = false;
        }

        private void chkBrok_Checked(object sender, RoutedEventArgs e)
        {
            chkonesidebrok.IsEnabled = true;
            chkdelbrok.IsEnabled = true;
            chkbrokoptionflag = true;
        }

        /// <summary>
        /// Unticking also unchecks the sub-options, so Assign sends "N" for them and not values
        /// left from before.
        /// </summary>
        private void chkBrok_Unchecked(object sender, RoutedEventArgs e)
        {
            chkonesidebrok.IsEnabled = false;
            chkdelbrok.IsEnabled = false;
            chkbrokoptionflag = false;
            chkonesidebrok.IsChecked = false;
            chkdelbrok.IsChecked = false;
        }

        private void chkatho_Checked(object sender, RoutedEventArgs e)
        {
            chkprintcont.IsEnabled = true;
            chkprintbill.IsEnabled = true;
            chkathoflag = true;
        }

        /// <summary>
        /// Works like the brokerage group: it disables and clears both print sub-options.
        /// </summary>
        private void chkatho_Unchecked(object sender, RoutedEventArgs e)
        {
            chkprintcont.IsEnabled = false;
            chkprintbill.IsEnabled = false;
            chkathoflag = false;
            chkprintcont.IsChecked = false;
            chkprintbill.IsChecked = false;
        }

        private void chkdelstatus_Checked(object sender, RoutedEventArgs e)
        {
            cbodelcontract.IsEnabled = true;
            cbobilldelivery.IsEnabled = true;
            cbosharesdelivery.IsEnabled = true;
            chkdelstatusflag = true;
        }

        /// <summary>
        /// Only disables the delivery combos. Their selection is kept, but Assign sends the
        /// placeholder while the flag is false.
        /// </summary>
        private void chkdelstatus_Unchecked(object sender, RoutedEventArgs e)
        {
            cbodelcontract.IsEnabled = false;
            cbobilldelivery.IsEnabled = false;
            cbosharesdelivery.IsEnabled = false;
            chkdelstatusflag = false;
        }

        private void chkmargincalc_Checked(object sender, RoutedEventArgs e)
        {
            chkspanmarginac.IsEnabled = true;
            chkexchmarginrules.IsEnabled = true;
            chkmargincalcflag = true;
        }

        /// <summary>
        /// Disables and unchecks both margin sub-options, so both go out as "N".
        /// </summary>
        private void chkmargincalc_Unchecked(object sender, RoutedEventArgs e)
        {
            chkspanmarginac.IsEnabled = false;
            chkexchmarginrules.IsEnabled = false;
            chkmargincalcflag = false;
            chkspanmarginac.IsChecked = false;
            chkexchmarginrules.IsChecked = false;
        }

        /// <summary>
        /// The priority grade combo is used only while demat gradation is on. Otherwise Assign
        /// sends "E".
        /// </summary>
        private void chkdematgrad_Checked(object sender, RoutedEventArgs e)
        {
            cboproritygrade.IsEnabled = true;
            chkdematallocation = true;
        }

        private void chkdematgrad_Unchecked(object sender, RoutedEventArgs e)
        {
            cboproritygrade.IsEnabled = false;
            chkdematallocation = false;
        }

        /// <summary>
        /// The demat status combo is used only while general options are on. Otherwise Assign sends
        /// "AF".
        /// </summary>
        private void chkgenopt_Checked(object sender, RoutedEventArgs e)
        {
            cbodematstaus.IsEnabled = true;
            chkgenoptionflag = true;
        }

        private void chkgenopt_Unchecked(object sender, RoutedEventArgs e)
        {
            cbodematstaus.IsEnabled = false;
            chkgenoptionflag = false;
        }

        /// <summary>
        /// Enables or disables both buy and sell transaction combos together. Dispose shows these
        /// handlers hooked to chkonesidebrok.
        /// </summary>
        private void chkoptbrok_Checked(object sender, RoutedEventArgs e)
        {
            cbobuytrans.IsEnabled = true;
            cboSelltrans.IsEnabled = true;
        }

        private void chkoptbrok_Unchecked(object sender, RoutedEventArgs e)
        {
            cbobuytrans.IsEnabled = false;
            cboSelltrans.IsEnabled = false;
        }

        /// <summary>
        /// Enables the buy combo when its checkbox is ticked. Assign sends the combo text only
        /// while chkBuy is checked, and "+" otherwise.
        /// </summary>
        private void chkBuy_Checked(object sender, RoutedEventArgs e)
        {
            if (chkBuy.IsChecked == true)
            {
                cbobuytrans.IsEnabled = true;
            }
        }

        private void chkSell_Checked(object sender, RoutedEventArgs e)
        {
            if (chkSell.IsChecked == true)
            {
                cboSelltrans.IsEnabled = true;
            }
        }

        private void chkBuy_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkBuy.IsChecked == false)
            {
                cbobuytrans.IsEnabled = false;
            }
        }

        private void chkSell_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkSell.IsChecked == false)
            {
                cboSelltrans.IsEnabled = false;
            }
        }

        /// <summary>
        /// Copies the picked item's BRANCHCODE into the lookup text, which Assign reads as the
        /// branch code. If the sender is not a MyLookUp, the null reference is caught and its
        /// message shown.
        /// </summary>
        private void leBranch_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                MyLookUp CurrentMyBranch = sender as MyLookUp;
                if ((getClientGlobalDetails)(CurrentMyBranch.SelectedItemValue) != null)
                {
                    leBranch.Text = ((getClientGlobalDetails)(CurrentMyBranch.SelectedItemValue)).BRANCHCODE;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// The Space key opens or closes a combo's drop-down. All other keys pass through
        /// unchanged.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control c = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (c is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit currentCom = (DevExpress.Xpf.Editors.ComboBoxEdit)c;
                    if (currentCom.IsPopupOpen)
                        currentCom.ClosePopup();
                    else
                        currentCom.ShowPopup();
                }

                if (c is DevExpress.Xpf.Editors.LookUpEditBase)
                {
                    DevExpress.Xpf.Editors.LookUpEditBase currentLookup = (DevExpress.Xpf.Editors.LookUpEditBase)c;
                    if (currentLookup.IsPopupOpen)
                        currentLookup.ShowPopup();
                    else
                        currentLookup.ClosePopup();
                }
            }
        }

        private void btnSetupAccount_Click(object sender, MouseButtonEventArgs e)
        {
        }

        /// <summary>
        /// Reactivation date, active/inactive and authorization are usable only while the active
        /// option is checked.
        /// </summary>
        private void chkActive_Checked(object sender, RoutedEventArgs e)
        {
            dtReactivationDate.IsEnabled = true;
            chkActInactive.IsEnabled = true;
            cboautorization.IsEnabled = true; 
        }

        private void chkActive_Unchecked(object sender, RoutedEventArgs e)
        {
            dtReactivationDate.IsEnabled = false;
            chkActInactive.IsEnabled = false;
            cboautorization.IsEnabled = false;
        }

        /// <summary>
        /// The e-confirmation value box follows its group checkbox. Assign sends both the group
        /// flag and the box value.
        /// </summary>
        private void chkEconfirmFlag_Checked(object sender, RoutedEventArgs e)
        {
            chkeconfirm.IsEnabled = true;
        }

        private void chkEconfirmFlag_Unchecked(object sender, RoutedEventArgs e)
        {
            chkeconfirm.IsEnabled = false;
        }

        #region Events
        /// <summary>
        /// Checks the input for the current mode, builds the parameter and sends the update
        /// asynchronously. In global mode the save stops when no option group is chosen and all
        /// three scopes are "entire", since there would be nothing to change.
        /// </summary>
        private void btnBasic_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                CliGlobalOptionParam _myglobaloptionparam = new CliGlobalOptionParam();
                bool lb = true;

                if (loRow == null && loRowMargin == null)
                {
                    if (chklatepayment == false & chkbrokoptionflag == false & chkathoflag == false & chkmargincalcflag == false & chkdelstatusflag == false & chkgenoptionflag == false & chkBuy.IsChecked == false & chkSell.IsChecked == false & chkdematallocation == false & chkEconfirmFlag.IsChecked == false
                        & chkentireclientflag == true & chkfamilyflag == true & chkentirebranchflag == true)
                    {
                        lb = false;
                    }
                }

                if (lb == false)
                {
                    // The message result decides the next step. "No" cancels the CRUD transaction
                    // and focuses the first narrowed scope input. Any other result only puts focus
                    // back on the branch lookup.
                    var msg = MessageHelper.Show("No Option Selected for Change", "Error");
                    if (msg == ErrorWindow.Result.No)
                    {
                        IsLoading = false;
                        crud.CancelTransaction();

                        if (!ctxtclientFrom.IsReadOnly)
                        {
                            Dispatcher.BeginInvoke(() => { ctxtclientFrom.Focus(); });
                            return;
                        }
                        else if (!chkentirebranchflag)
                        {
                            Dispatcher.BeginInvoke(() => { leBranch.Focus(); });
                            return;
                        }
                        if (!ctxtfamilyFrom.IsReadOnly)
                        {
                            Dispatcher.BeginInvoke(() => { ctxtfamilyFrom.Focus(); });
                            return;
                        }
                    }
                    Dispatcher.BeginInvoke(() => { leBranch.Focus(); });
                    return;
                }

                // With a narrowed scope in global mode, at least one option must still be chosen,
                // and any range that is used needs both a start and an end code. Only then is the
                // parameter built by Assign.
                if (loRow == null && loRowMargin == null && (!ctxtclientFrom.IsReadOnly || !ctxtfamilyFrom.IsReadOnly || !chkentirebranchflag))
                {
                    // Unlike the first check, this list also counts chkActive, so a status-only
                    // change passes here.
                    if (chklatepayment == false & chkbrokoptionflag == false & chkathoflag == false & chkmargincalcflag == false & chkdelstatusflag == false & chkgenoptionflag == false & chkBuy.IsChecked == false & chkSell.IsChecked == false & chkdematallocation == false & chkActive.IsChecked == false & chkEconfirmFlag.IsChecked == false)
                    {
                        var msg = MessageHelper.Show("No Option Selected for Change", "Error");
                        if (msg == ErrorWindow.Result.No)
                        {
                            IsLoading = false;
                            crud.CancelTransaction();

                            if (!ctxtclientFrom.IsReadOnly)
                            {
                                Dispatcher.BeginInvoke(() => { ctxtclientFrom.Focus(); });
                                return;
                            }
                            else if (!chkentirebranchflag)
                            {
                                Dispatcher.BeginInvoke(() => { leBranch.Focus(); });
                                return;
                            }
                            if (!ctxtfamilyFrom.IsReadOnly)
                            {
                                Dispatcher.BeginInvoke(() => { ctxtfamilyFrom.Focus(); });
                                return;
                            }
                        }
                        Dispatcher.BeginInvoke(() => { leBranch.Focus(); });
                        return;
                    }

                    // The single | evaluates both sides. Either end being blank fails the check,
                    // but only while the family range is in use.
                    if ((ctxtfamilyFrom.Text == "" | ctxtfamilyTo.Text == "") && chkfamilyflag == false)
                    {
                        MessageHelper.Show("Start or End Family code cannot be left blank");
                        IsLoading = false;
                        Dispatcher.BeginInvoke(() => { ctxtfamilyFrom.Focus(); });
                        return;
                    }

                    if ((ctxtclientFrom.Text == "" | ctxtclientTo.Text == "") && chkentireclientflag == false)
                    {
                        MessageHelper.Show("Start or End Client code cannot be left blank");
                        IsLoading = false;
                        Dispatcher.BeginInvoke(() => { ctxtclientFrom.Focus(); });
                        return;
                    }

                    _myglobaloptionparam = Assign();
                }

                // Mode-specific fields are set after validation. Delivery mode sends the row's own
                // code as the client-from value together with the active/inactive flag.
                if (loRow != null)
                {
                    _myglobaloptionparam.icoption = "DelBrokerage";
                    _myglobaloptionparam.icActInActive = chkActInactive.IsChecked == true ? "Y" : "N";
                    _myglobaloptionparam.icclientfrom = loRow.OOWNCODE;
                }
                else if (loRowMargin != null)
                {
                    // Margin mode sends the five margin checkboxes as Y/N and the cash margin
                    // text. These are the same six values the load reply supplies through
                    // ClMargVerf.
                    _myglobaloptionparam.icoption = "ClMargVerf";
                    _myglobaloptionparam.chkMargSep = getCheckboxVal(chkMargSep);
                    _myglobaloptionparam.chkCrgCFMArg = getCheckboxVal(chkCrgCFMArg);
                    _myglobaloptionparam.chkExSpanMarg = getCheckboxVal(chkExSpanMarg);
                    _myglobaloptionparam.chkMTMMarg = getCheckboxVal(chkMTMMarg);
                    _myglobaloptionparam.chkSpanMargtoMarg = getCheckboxVal(chkSpanMargtoMarg);
                    _myglobaloptionparam.txtCashMargin = txtCashMargin.Text;
                }

                // The loading indicator stays on until mClient_GetGlobalOptUpdateCompleted clears
                // it, or until the catch below clears it when the call cannot be started.
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetGlobalOptUpdateCompleted += new EventHandler<GetGlobalOptUpdateCompletedEventArgs>(mClient_GetGlobalOptUpdateCompleted);
                mClient.GetGlobalOptUpdateAsync(_myglobaloptionparam, "Updated", null);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Checked gives "Y". Unchecked and null (indeterminate) both give "N".
        /// </summary>
        string getCheckboxVal(CheckEdit _CheckEdit)
        {
            return _CheckEdit.IsChecked == true ? "Y" : "N";
        }

        /// <summary>
        /// Clears loading first, so the indicator goes off even on error. On success it confirms,
        /// resets the enabled state of the inputs and ends the CRUD transaction so the screen
        /// leaves edit mode.
        /// </summary>
        void mClient_GetGlobalOptUpdateCompleted(object sender, GetGlobalOptUpdateCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetGlobalOptUpdateCompleted -= mClient_GetGlobalOptUpdateCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Record Updated Successfully");
                TextReadOnly();
                TextEnable(false);
                crud.CancelTransaction();
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Global Modification";
        }

        /// <summary>
        /// Returns null, so this screen names no control for the host to focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Unhooks the XAML handlers and key events and aborts any pending service call. It resets
        /// the flags to their constructor values so that no event fires into a torn-down control.
        /// </summary>
        public void Dispose()
        {
            _Branchcode = null;
            leBranch.PopupClosed -= leBranch_PopupClosed;
            chkFamily.Checked -= chkFamily_Checked;
            chkFamily.Unchecked -= chkFamily_Unchecked;
            chkClient.Checked -= chkClient_Checked;
            chkClient.Unchecked -= chkClient_Unchecked;
            chkBranch.Checked -= chkBranch_Checked;
            chkBranch.Unchecked -= chkBranch_Unchecked;
            chkPayment.Checked -= chkPayment_Checked;
            chkPayment.Unchecked -= chkPayment_Unchecked;
            chkBrok.Checked -= chkBrok_Checked;
            chkBrok.Unchecked -= chkBrok_Unchecked;
            chkatho.Checked -= chkatho_Checked;
            chkatho.Unchecked -= chkatho_Unchecked;
            chkdelstatus.Checked -= chkdelstatus_Checked;
            chkdelstatus.Unchecked -= chkdelstatus_Unchecked;
            chkmargincalc.Checked -= chkmargincalc_Checked;
            chkmargincalc.Unchecked -= chkmargincalc_Unchecked;
            chkdematgrad.Checked -= chkdematgrad_Checked;
            chkdematgrad.Unchecked -= chkdematgrad_Unchecked;
            chkgenopt.Checked -= chkgenopt_Checked;
            chkgenopt.Unchecked -= chkgenopt_Unchecked;
            chkonesidebrok.Checked -= chkoptbrok_Checked;
            chkonesidebrok.Unchecked -= chkoptbrok_Unchecked;
            chkBuy.Checked -= chkBuy_Checked;
            chkSell.Checked -= chkSell_Checked;
            chkBuy.Unchecked -= chkBuy_Unchecked;
            chkSell.Unchecked -= chkSell_Unchecked;
            leBranch.PopupClosed -= leBranch_PopupClosed;
            chkActive.Checked -= chkActive_Checked;
            chkActive.Unchecked -= chkActive_Unchecked;
            chkEconfirmFlag.Checked -= chkEconfirmFlag_Checked;
            chkEconfirmFlag.Unchecked -= chkEconfirmFlag_Unchecked;
            if (mClient != null)
            {
                // Aborts before detaching, so an in-flight load or save cannot complete into this
                // control afterwards.
                mClient.Abort();
                mClient.getClientGlobalOptionCompleted -= mClient_getClientGlobalOptionCompleted;
                mClient.GetGlobalOptUpdateCompleted -= mClient_GetGlobalOptUpdateCompleted;
                mClient = null;
            }
            lcAllBranch = null;
            loDXWindow = null;
            cbobilldelivery.KeyDown -= ComboBoxKeyEvent;
            cbobuytrans.KeyDown -= ComboBoxKeyEvent;
            cbodelcontract.KeyDown -= ComboBoxKeyEvent;
            cbodematstaus.KeyDown -= ComboBoxKeyEvent;
            cboproritygrade.KeyDown -= ComboBoxKeyEvent;
            cboSelltrans.KeyDown -= ComboBoxKeyEvent;
            cbosharesdelivery.KeyDown -= ComboBoxKeyEvent;
            leBranch.KeyDown -= ComboBoxKeyEvent;
            chkentireclientflag = chkfamilyflag = chkentirebranchflag = true;
            chkdematallocation = chkgenoptionflag = chklatepayment = chkathoflag = chkmargincalcflag = chkbrokoptionflag = chkdelstatusflag = false;
            DataContext = null;
        }

        #endregion

        /// <summary>
        /// Runs only while the value is changing. It warns when an "Active" status is picked with
        /// active/inactive unchecked, but only warns and does not mark the value invalid, so the
        /// choice is kept.
        /// </summary>
        private void cboautorization_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.ValueChanging)
            {
                if (cboautorization.Text.Contains("Active") && chkActInactive.IsChecked == false)
                {
                    MessageHelper.Show("Active flag must be Y for Active status");
                }
            }

        }
    }
}
