/*
 * Drives a screen that produces depository instruction files and their printed reports for three
 * kinds of option name passed to the constructor: "brDpPoolDeta792", "brInterDepos860", and any
 * other value, which gets the normal inter-depository behaviour. On construction it asks one
 * service for exchanges, DP entries and slip books and fills the lookups from that reply. For the
 * two named options it also asks for role rights, and the answer decides whether Ok is enabled.
 * Picking an exchange or DP sets the shared Depository, Operation and Address fields and
 * recomputes the next free slip number from the cached slip books. Ok validates the form, then
 * calls either the pool-to-principal or the normal report service, and that reply either builds an
 * on-screen report or requests a text file that a second reply prints, saves or previews according
 * to the selected output.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using AppControls;
using Model;
using FenraTo.QueryDataProxy;
using System.Reflection;
using FenraTo.LDErrorWriter;
using DevExpress.XtraPrinting;
using System.Drawing.Printing;
using FenraTo;
using System.Windows.Input;
using FenraTo.ReportDataProxy;
using System.IO;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraReports;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors;
using FenraTo.Web.Reports;

namespace FenraTo.QuanevoData.DpPool_Details.InterDepositoryInstruction
{
    /// <summary>
    /// Interaction logic for NormalInterDepository.xaml
    /// </summary>
    public partial class NormalInterDepository : BaseControl, IBaseControl
    {
        #region PrivateVariables
        /// <summary>
        /// Depository code of the selected DP entry, set in leDpDetails_SelectedIndexChanged; it
        /// filters slip books and is passed to the services and reports.
        /// </summary>
        string Depository = string.Empty;
        /// <summary>
        /// Operation value of the selected exchange, taken in ccboExchange_SelectedIndexChanged and
        /// passed through to both report services.
        /// </summary>
        string Operation = string.Empty;
        /// <summary>
        /// Address of the selected DP joined with '?' separators; it is sent to the DOS file
        /// services and to the report "Address" parameter.
        /// </summary>
        string Address = string.Empty;
        /// <summary>
        /// Slip books from the third list of the exchanges reply; leDpDetails_LostFocus searches it
        /// for the next unused slip.
        /// </summary>
        List<getSlipBookMaster> _listSlip = new List<getSlipBookMaster>();
        /// <summary>
        /// Proxy for the startup exchanges request, kept so Dispose can abort it.
        /// </summary>
        QuanevoDataServiceClient mclient = null;
        /// <summary>
        /// Report service proxy; CallFunc and both first-stage reply handlers replace it with a
        /// fresh client for each request, so it always holds the client created last.
        /// </summary>
        MyServiceClient mobject = null;
        string OptionName = string.Empty;
        /// <summary>
        /// DP entries from the second list of the exchanges reply; it is the DP lookup's source and
        /// the list CallFunc scans for the depository check.
        /// </summary>
        List<GetInterSettlementTransfer> _listSerachDepository = null;
        /// <summary>
        /// Role service proxy, only created by CheckRole for the two named options.
        /// </summary>
        AddonServiceClient _AddonProxy = null;
        #endregion

        #region Constructor
        /// <summary>
        /// Takes the option name that selects every branch in this screen; any value other than the
        /// two named ones gets the normal titles, grid layout and service call.
        /// </summary>
        public NormalInterDepository(string OptType)
        {
            InitializeComponent();
            // Registering Crud as the current action control before CrudCall lets the base control
            // route the Ok and Info actions to the delegates set next.
            _CurrActionControl = Crud;
            OptionName = OptType;
            CrudCall();
            // With entire serial checked by default, CallFunc skips the serial range check and the
            // whole set is requested unless the user unchecks it.
            dtExecutionDate.DateTime = DateTime.Now;
            chkEntireSerial.IsChecked = true;
            mclient = ServiceFactory.CreateQuanevoDataClient();
            mclient.GetExchangesCompleted += new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            // The reply is handled asynchronously in mclient_GetExchangesCompleted; until it
            // arrives the exchange and DP lookups have no items and the slip list is empty.
            mclient.GetExchangesAsync(null);
            ShortCutBind();
            FillCombo();
            // Columns are built here so the grid has its layout before any data; both report
            // replies rebuild them before binding results.
            GridColumnGenerator();
            // Both named options start with the detail tabs disabled and a default text file name;
            // cboSlctOtput_SelectedIndexChanged later enables the tabs only when the output is not
            // Printer, Dos Preview or File. Only these two options run the role check.
            if (OptionName == "brInterDepos860" || OptionName == "brDpPoolDeta792")
            {
                TabDetails.IsEnabled = false;
                TabPayoutWrong.IsEnabled = false;
                ctxtFileName.Text = "PTRINST";
                if (OptionName == "brDpPoolDeta792")
                {
                    lgmain.Header = "Pool to Principal Instructions";
                    TabDetails.Header = "Pool Instructions";
                    TabDetails.Width = 180;
                    // The payout-in-wrong-ID tab is hidden for this option because its reply
                    // handler builds only the pool instructions report.
                    TabPayoutWrong.Visibility = System.Windows.Visibility.Hidden;
                    CheckRole();
                }
                else if (OptionName == "brInterDepos860")
                {
                    lgmain.Header = "CDSL Pool to NSDL Pool";
                    TabDetails.Header = "Pool Instructions";
                    TabDetails.Width = 180;
                    CheckRole();
                }
            }
        }
        /// <summary>
        /// This tell what Crud button to call which function
        /// </summary>
        private void CrudCall()
        {
            // Both delegates return true whatever happens, so the Crud control sees every Ok and
            // Info press as handled even when OkClick stops on a validation message.
            Crud.OkFunc = new Func<bool>(() =>
            {
                OkClick();
                return true;
            });
            Crud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });
        }
        /// <summary>
        /// Asks the role service for rights under the key that matches the option,
        /// "POOLTOPRINCIPAL" or "DPPOOLDETAILS", the same keys ShortCutBind shows.
        /// </summary>
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (OptionName == "brDpPoolDeta792")
                _AddonProxy.GetRolesDetailsAsync("POOLTOPRINCIPAL", "", "", null);
            else
                _AddonProxy.GetRolesDetailsAsync("DPPOOLDETAILS", "", "", null);
        }
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // The handler is detached first, so a later reply on the same proxy does not run it
            // again.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The first element of the result is read as a boolean: false disables Ok and shows
            // the no-rights message, and true enables Ok.
            Crud.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            if (Convert.ToBoolean(e.Result[0]) == false)
            {
                MessageHelper.Show("You do not have rights to access this option");
            }
        }
        /// <summary>
        /// Shows the shortcut key info.
        /// </summary>
        private void InfoClick()
        {
            // Setting this flag on the base control shows the shortcut grid filled by
            // ShortCutBind.
            base.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// PopulateGrid
        /// </summary>
        private void ShortCutBind()
        {
            // Builds one shortcut row for Ok. Its fourth field holds the role key for the option
            // and stays empty for names that match none of the three listed.
            List<tbllds> _listOption = new List<tbllds>();
            _listOption.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = OptionName == "brInterDepos862" ? "DEMATUPDATE" : OptionName == "brInterDepos860" ? "DPPOOLDETAILS" : OptionName == "brDpPoolDeta792" ? "POOLTOPRINCIPAL" : "" });
            ShortcutKeyInfo.FillGrid(_listOption, true);
            _listOption = null;
        }
        /// <summary>
        /// fill combo with the dynamic Value.
        /// </summary>
        private void FillCombo()
        {
            // These four texts are the only output values the reply handlers and
            // cboSlctOtput_SelectedIndexChanged compare against, so renaming one means changing
            // every Equals check on cboSlctOtput.Text.
            List<tblld> _lst = new List<tblld>();
            _lst.Add(new tblld { Str1 = "Printer", });
            _lst.Add(new tblld { Str1 = "File", });
            _lst.Add(new tblld { Str1 = "Dos Preview", });
            _lst.Add(new tblld { Str1 = "Window Preview", });
            cboSlctOtput.ValueMember = "Str1";
            cboSlctOtput.DisplayMember = "Str1";
            cboSlctOtput.SelectedIndex = 1;
            cboSlctOtput.ItemsSource = _lst;
            // Focus is queued on the dispatcher so it runs after the current construction work,
            // when the combo can take it.
            Dispatcher.BeginInvoke(() => { cboSlctOtput.Focus(); });
        }
        /// <summary>
        /// Standard WCF Async call methods.
        /// </summary>
        void mclient_GetExchangesCompleted(object sender, GetExchangesCompletedEventArgs e)
        {
            // The handler is removed on entry, so the startup request fills the lookups only once.
            mclient.GetExchangesCompleted -= new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            List<ListContainer> _lstcontainer = new List<ListContainer>();
            _listSlip = new List<getSlipBookMaster>();
            // On a transport error ErrorHandle returns false and the method stops, leaving the
            // lookups empty and _listSlip as the new empty list created above.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") == false)
            {
                return;
            }
            // The reply unpacks into containers that are read by position: 0 holds exchanges, 1
            // holds DP entries and 2 holds slip books. These positions must match the order in
            // which the service fills them.
            if (DeCompressor.Execute(e.Result, out _lstcontainer, true, "", ""))
            {
                List<ExchangeMaster> lstExchange = DeCompressor.Execute<List<ExchangeMaster>>(_lstcontainer[0].ListItem, "");
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                ccboExchange.ItemsSource = lstExchange;
                // If this selection raises ccboExchange_SelectedIndexChanged, its slip lookup runs
                // before _listSlip is filled below. The last slip is then computed again when the
                // DP lookup loses focus.
                ccboExchange.SelectedIndex = 0;
                _listSerachDepository = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_lstcontainer[1].ListItem, "");
                leDpDetails.DisplayMember = "CDPCODE";
                leDpDetails.ValueMember = "CDPCODE";
                leDpDetails.ItemsSource = _listSerachDepository;
                // Selecting the first DP is what gives Depository, the DP name and Address their
                // first values through leDpDetails_SelectedIndexChanged.
                leDpDetails.SelectedIndex = 0;
                _listSlip = DeCompressor.Execute<List<getSlipBookMaster>>(_lstcontainer[2].ListItem, "");
                _lstcontainer = null;
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// This fill the exchange code text box with corresponding value in combo box.
        /// </summary>
        private void ccboExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboExchange.SelectedItem != null)
            {
                // Joins CODE and OPERATION with '~' and splits them back, so CODE "A" with
                // OPERATION "B" gives "A~B", which yields "A" for the combo text and "B" for
                // Operation.
                string _str = (ccboExchange.SelectedItem as ExchangeMaster).CODE + "~" + (ccboExchange.SelectedItem as ExchangeMaster).OPERATION;
                string[] arr = _str.Split('~');
                ccboExchange.Text = arr[0];
                Operation = arr[1];
                // Recomputes the last slip number because the slip book filter includes the
                // exchange code.
                leDpDetails_LostFocus(null, null);
                _str = null;
                arr = null;
            }
        }
        /// <summary>
        /// Event to fill the components on Key down of enter or space.
        /// </summary>
        private void ccboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Space opens the popup of a combo edit and Return closes it; other keys are left to
            // the control.
            Control ctl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (ctl is CheckEdit)
                {
                    ctl.IsEnabled = !ctl.IsEnabled;
                }
                else if (ctl is ComboBoxEdit)
                {
                    ComboBoxEdit cmb = (ComboBoxEdit)ctl;
                    cmb.IsPopupOpen = true;
                }
            }
            else if (e.Key == Key.Return)
            {
                if (ctl is ComboBoxEdit)
                {
                    ComboBoxEdit cmb = (ComboBoxEdit)ctl;
                    cmb.IsPopupOpen = false;
                }
            }
            ctl = null;
        }
        /// <summary>
        /// Event to fill last slip on basis of Dp Id.
        /// </summary>
        private void leDpDetails_LostFocus(object sender, RoutedEventArgs e)
        {
            // Runs only when a DP code is present; an empty lookup text leaves the last slip box
            // unchanged.
            if (leDpDetails.Text != "")
            {
                List<getSlipBookMaster> _lstSlipBookMaster = new List<getSlipBookMaster>();
                // Pool-to-principal looks for slip books of type "PP" and every other option looks
                // for "ID"; both also require the selected depository and the exchange text.
                if (OptionName.Equals("brDpPoolDeta792"))
                    _lstSlipBookMaster = _listSlip.Where(p => ((p.CBOOKTYPE.Equals(Depository)) & (p.CSLIPBOOK.Equals("PP")) & (p.CEXCHCODE.Equals(ccboExchange.Text)))).ToList();
                else
                    _lstSlipBookMaster = _listSlip.Where(p => ((p.CBOOKTYPE.Equals(Depository)) & (p.CSLIPBOOK.Equals("ID")) & (p.CEXCHCODE.Equals(ccboExchange.Text)))).ToList();

                int noUsed = 0;
                long iStartSlip = 0;
                // Takes the first book in list order that still has room. With start 1000, used 25
                // and end 1099, 1025 is at most 1099, so the last slip becomes 1025. A book with
                // used 100 gives 1100, which is over 1099, so it is skipped. If no book has room,
                // the box shows 0.
                for (int i = 0; i < _lstSlipBookMaster.Count; i++)
                {
                    // The sum is done in long; NUSED is then converted to int, which throws
                    // OverflowException if it is outside the Int32 range.
                    long StartPlusUsed = Convert.ToInt64(_lstSlipBookMaster[i].NUSED) + Convert.ToInt64(_lstSlipBookMaster[i].NSTARTSLIPNUMBER);
                    if (StartPlusUsed <= Convert.ToInt64(_lstSlipBookMaster[i].NENDSLIPNUMBER))
                    {
                        noUsed = Convert.ToInt32(_lstSlipBookMaster[i].NUSED);
                        iStartSlip = _lstSlipBookMaster[i].NSTARTSLIPNUMBER + noUsed;
                        break;
                    }
                }
                ctxtLastSlip.Text = Convert.ToString(iStartSlip);
                _lstSlipBookMaster = null;
            }
        }
        /// <summary>
        /// Fills Dp name, depository and address of the selected Dp
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A cleared selection returns early and keeps the previous Depository and Address.
            GetInterSettlementTransfer _depository = leDpDetails.SelectedItem as GetInterSettlementTransfer;
            if (_depository == null)
                return;
            leDpDetails.Text = _depository.CDPCODE;
            ctxtDPName.Text = _depository.DepositoryName;
            Depository = _depository.CDepository;
            // Six parts joined with '?': Address1 "A", empty Address2, Address3 "C", City "D",
            // State "E" and PinCode "F" give "A??C?D?E?F". Empty parts keep their slot, so the
            // positions stay fixed.
            Address = _depository.Address1 + "?" + _depository.Address2 + "?" + _depository.Address3 + "?" + _depository.City + "?" + _depository.State + "?" + _depository.PinCode;
            _depository = null;
        }
        #endregion

        #region JS
        /// <summary>
        /// Task performed  after clicking on Ok
        /// </summary>
        private void OkClick()
        {
            // IsLoading is set before validation, so every early return below must clear it again.
            IsLoading = true;
            if (string.IsNullOrWhiteSpace(ctxtFileName.Text))
            {
                MessageHelper.Show("Text File Name cannot be null");
                IsLoading = false;
                return;
            }
            // The range is compared only when both boxes hold text: From 50 with To 20 stops with
            // a message, while 20 with 50 continues. Text that is not a whole number makes
            // Convert.ToInt64 throw FormatException.
            if ((string.IsNullOrEmpty(ctxtSerialNoFrom.Text) == false) && (string.IsNullOrEmpty(ctxtSerialNoTo.Text) == false))
            {
                if (Convert.ToInt64(ctxtSerialNoFrom.Text) > Convert.ToInt64(ctxtSerialNoTo.Text))
                {
                    MessageHelper.Show("Start Serial Number cannot be greater than To Serial Number.");
                    IsLoading = false;
                    return;
                }
                else
                    CallFunc();
            }
            else
                CallFunc();

        }
        /// <summary>
        /// Validates the last slip and the serial range, then sends one of two report requests; the
        /// reply goes to the matching Completed handler, which clears IsLoading.
        /// </summary>
        private void CallFunc()
        {
            if ((string.IsNullOrWhiteSpace(ctxtLastSlip.Text))) { MessageHelper.Show("Last Slip Number cannot be left Empty."); IsLoading = false; return; }
            // A null check state counts as checked, so the range check is skipped. When unchecked,
            // only both boxes empty is rejected; a single filled box passes.
            if (!(chkEntireSerial.IsChecked ?? true))
                if (string.IsNullOrWhiteSpace(ctxtSerialNoFrom.Text) && string.IsNullOrWhiteSpace(ctxtSerialNoTo.Text))
                { MessageHelper.Show("Start & End Serial No. has to be specified", "Error Message", ctxtSerialNoFrom); IsLoading = false; return; }
            // Pool-to-principal is refused when the typed DP code matches an entry whose
            // depository equals the literal below. The whole list is scanned, so several matching
            // entries show the message once each.
            if (OptionName == "brDpPoolDeta792")
            {
                bool NsdlError = false;
                foreach (GetInterSettlementTransfer _depository in _listSerachDepository)
                {
                    if (leDpDetails.Text == _depository.CDPCODE && _depository.CDepository == "NSDL")
                    {
                        MessageHelper.Show("Pool to Principal Instructions is for CDSL Depository Only");
                        IsLoading = false;
                        NsdlError = true;
                        Dispatcher.BeginInvoke(() => { leDpDetails.Focus(); });
                    }
                }
                if (NsdlError == false)
                {
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.GetPoolToPrincipalCompleted += new EventHandler<GetPoolToPrincipalCompletedEventArgs>(mobject_GetPoolToPrincipalCompleted);
                    // Serial bounds are converted to int here, while the normal path below uses
                    // long. Empty boxes send 0, and the entire-serial, reinitialize and club flags
                    // go as 1 when checked and 0 otherwise.
                    mobject.GetPoolToPrincipalAsync(string.IsNullOrEmpty(ctxtLastSlip.Text) ? 0 : Convert.ToInt64(ctxtLastSlip.Text), "", leDpDetails.Text, Depository, 6, ccboExchange.Text, dtExecutionDate.DateTime, Convert.ToInt32(chkEntireSerial.IsChecked), string.IsNullOrEmpty(ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt32(ctxtSerialNoFrom.Text), string.IsNullOrEmpty(ctxtSerialNoTo.Text) ? 0 : Convert.ToInt32(ctxtSerialNoTo.Text), " ", Operation, Convert.ToInt32(chkReinitializeSlip.IsChecked), Convert.ToInt32(chkClubCommonISIN.IsChecked), cmbOrderDataBy.Text, OptionName, null);
                }
                else
                    Dispatcher.BeginInvoke(() => { leDpDetails.Focus(); });
            }
            else
            {
                // A new client and a new handler subscription are created for every request, and
                // mobject keeps only this latest client.
                mobject = ServiceFactory.CreateMyReportsClient();
                mobject.GetNormalDepositoryCompleted += new EventHandler<GetNormalDepositoryCompletedEventArgs>(mobject_GetNormalDepositoryCompleted);
                mobject.GetNormalDepositoryAsync(string.IsNullOrEmpty(ctxtLastSlip.Text) ? 0 : Convert.ToInt64(ctxtLastSlip.Text), "", leDpDetails.Text, Depository, 1, ccboExchange.Text, dtExecutionDate.DateTime, Convert.ToInt32(chkEntireSerial.IsChecked), string.IsNullOrEmpty(ctxtSerialNoFrom.Text) ? 0 : Convert.ToInt64(ctxtSerialNoFrom.Text), string.IsNullOrEmpty(ctxtSerialNoTo.Text) ? 0 : Convert.ToInt64(ctxtSerialNoTo.Text), " ", Operation, Convert.ToInt32(chkReinitializeSlip.IsChecked), Convert.ToInt32(chkClubCommonISIN.IsChecked), cmbOrderDataBy.Text, OptionName, null);
            }
        }
        /// <summary>
        /// MyServiceClient.GetPoolToPrincipal event handler
        /// </summary>
        void mobject_GetPoolToPrincipalCompleted(object sender, GetPoolToPrincipalCompletedEventArgs e)
        {
            // Clears IsLoading on entry, then continues only when the call had no error and the
            // reply unpacks into pool-to-principal rows.
            List<PoolToPrincipal> _lstPoolToPrincipal = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") == true && DeCompressor.Execute(e.Result, out _lstPoolToPrincipal, true, "", ""))
            {
                GridColumnGenerator();
                gcInterSettlement.ItemsSource = _lstPoolToPrincipal;
                // ZipName of the reply is the server-side file name. It is used for the download,
                // for the report's FileName parameter and for the DOS file request.
                string strFileName = e.Result.ZipName;
                if (cboSlctOtput.Text.Equals("Window Preview"))
                {
                    if (string.IsNullOrWhiteSpace(strFileName) == false)
                    {
                        // The zip is downloaded and unpacked locally. The file at the download
                        // path named after the zip (with ".txt" replaced by ".zip") is then moved
                        // to the server file name, and File.Move throws if that target already
                        // exists.
                        Model.clsZipFile _FileToDelete = mobject.DownloadFile(strFileName);
                        if (_FileToDelete != null)
                        {
                            //Getting File Name from zip folder
                            DeCompressor.UnZipFile(_FileToDelete, ".txt", false);
                            File.Move(bllBase.getDownloadPath() + _FileToDelete.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + strFileName);
                        }
                    }
                    // Switches to the second tab and hides the details tab, then fills the report
                    // parameters by name, so each key must exist in the report definition.
                    tabControl.SelectedIndex = 1;
                    TabDetails.Visibility = System.Windows.Visibility.Hidden;
                    PoolToPrincRPT _lstPrint = new PoolToPrincRPT();
                    _lstPrint.Parameters["Address"].Value = Address;
                    _lstPrint.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                    _lstPrint.Parameters["DepositoryCode"].Value = leDpDetails.Text;
                    _lstPrint.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    _lstPrint.Parameters["ExecutionDate"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                    _lstPrint.Parameters["FileName"].Value = strFileName;
                    _lstPrint.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _lstPrint.Parameters["Depository"].Value = Depository;
                    // The serial comes from the first row only and is empty when no rows came
                    // back.
                    _lstPrint.Parameters["SerialNo"].Value = (_lstPoolToPrincipal != null && _lstPoolToPrincipal.Count > 0) ? _lstPoolToPrincipal[0].Serial.ToString() : string.Empty;
                    _lstPrint.Parameters["ExtraBlankLine"].Value = Convert.ToString(chkExtraBlankLine.IsChecked);
                    _lstPrint.Parameters["OptionType"].Value = OptionName;
                    _lstPrint.Parameters["Exchange"].Value = ccboExchange.Text;
                    // Creating ReportModel with this control as owner is what shows the report;
                    // the instance is not kept.
                    new ReportModel(_lstPrint, this, "Pool Instructions",true);
                }
                else
                {
                    // For File, Printer and Dos Preview, a second request builds the text file.
                    // The file name box and the depository are sent joined by '|', and spnNosCopy
                    // must hold an integer.
                    string Exchange = ccboExchange.Text;
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.GetPoolToPrincipalDosFileCompleted += new EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs>(mobject_GetPoolToPrincipalDosFileCompleted);
                    mobject.GetPoolToPrincipalDosFileAsync(strFileName, ctxtDPName.Text, leDpDetails.Text, dtExecutionDate.DateTime, ctxtFileName.Text + "|" + Depository, Convert.ToInt32(spnNosCopy.Text), cboSlctOtput.Text.ToString(), Address, Exchange, null);
                }
                IsLoading = false;
                // After a successful run the serial range boxes are disabled whatever the entire
                // serial box says, until it is toggled again.
                ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
                _lstPoolToPrincipal = null;
            }
            else
                IsLoading = false;
        }
        /// <summary>
        /// This checks the output choice before the error, and for Window Preview it enables the
        /// detail tabs without looking at the error.
        /// </summary>
        void mobject_GetPoolToPrincipalDosFileCompleted(object sender, GetPoolToPrincipalDosFileCompletedEventArgs e)
        {
            IsLoading = false;
            mobject.GetPoolToPrincipalDosFileCompleted -= new EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs>(mobject_GetPoolToPrincipalDosFileCompleted);
            if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") == true)
                {
                    // Maps the output to a print option: File is 2, Printer is 1 and anything else
                    // (here Dos Preview) is 4; the reply is a single file.
                    int pOption = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, pOption, null, true);
                }
            }
            else if (cboSlctOtput.Text.Equals("Window Preview"))
            {
                TabDetails.IsEnabled = true;
                TabPayoutWrong.IsEnabled = true;
            }
        }
        /// <summary>
        /// MyServiceClient.GetNormalDepository event handler
        /// </summary>
        void mobject_GetNormalDepositoryCompleted(object sender, GetNormalDepositoryCompletedEventArgs e1)
        {
            // Follows the same flow as the pool-to-principal handler, but the reply is a container
            // list whose first entry holds the instruction rows, and Window Preview builds two
            // reports.
            List<ListContainer> _lstcontainer = new List<ListContainer>();
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e1.Error, "", null, "") == false)
            {
                return;
            }
            if (DeCompressor.Execute(e1.Result, out _lstcontainer, true, "", ""))
            {
                GridColumnGenerator();
                List<GetInterSettlementTransfer> lstGetInterSettlementTransfer = DeCompressor.Execute<List<GetInterSettlementTransfer>>(_lstcontainer[0].ListItem, "");
                // A null row list leaves the grid showing its previous data.
                if (lstGetInterSettlementTransfer != null)
                {
                    gcInterSettlement.ItemsSource = lstGetInterSettlementTransfer;
                }
                string strFileName = e1.Result.ZipName;
                
                if (cboSlctOtput.Text.Equals("Window Preview"))
                {
                    if (string.IsNullOrWhiteSpace(strFileName) == false)
                    {
                        Model.clsZipFile _FileToDelete = mobject.DownloadFile(strFileName);
                        if (_FileToDelete != null)
                        {
                            //Getting File Name from zip folder
                            DeCompressor.UnZipFile(_FileToDelete, ".txt", false);
                            File.Move(bllBase.getDownloadPath() + _FileToDelete.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + strFileName);
                        }
                    }
                    // Unlike the pool path, the selected tab is not changed here; only the details
                    // tab is hidden.
                    TabDetails.Visibility = System.Windows.Visibility.Hidden;
                    NormalInterDeporitoryRPT _lstPrint = new NormalInterDeporitoryRPT();
                    _lstPrint.Parameters["Address"].Value = Address;
                    _lstPrint.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                    _lstPrint.Parameters["DepositoryCode"].Value = leDpDetails.Text;
                    _lstPrint.Parameters["DepositoryName"].Value = ctxtDPName.Text;
                    _lstPrint.Parameters["ExecutionDate"].Value = dtExecutionDate.DateTime.ToString("dd/MM/yyyy");
                    _lstPrint.Parameters["FileName"].Value = strFileName;
                    _lstPrint.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _lstPrint.Parameters["Depository"].Value = Depository;
                    _lstPrint.Parameters["SerialNo"].Value = (lstGetInterSettlementTransfer != null && lstGetInterSettlementTransfer.Count > 0) ? lstGetInterSettlementTransfer[0].Serial.ToString() : string.Empty;
                    _lstPrint.Parameters["ExtraBlankLine"].Value = Convert.ToString(chkExtraBlankLine.IsChecked);
                    _lstPrint.Parameters["OptionType"].Value = OptionName;
                    new ReportModel(_lstPrint, this, "Inter Depository Instruction",true);
                    //Payout In Wrong Id
                    TabPayoutWrong.Visibility = System.Windows.Visibility.Hidden;
                    PayoutWrongInstruction _lstPrint1 = new PayoutWrongInstruction();
                    _lstPrint1.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    _lstPrint1.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    _lstPrint1.Parameters["FileName"].Value = strFileName;
                    new ReportModel(_lstPrint1, this, "Payout in Wrong ID",true);
                }
                else
                {
                    mobject = ServiceFactory.CreateMyReportsClient();
                    mobject.GetNormalDepositoryDosFileCompleted += new EventHandler<GetNormalDepositoryDosFileCompletedEventArgs>(mobject_GetNormalDepositoryDosFileCompleted);
                    // The last argument here is the option name, where the pool variant sends the
                    // exchange code.
                    mobject.GetNormalDepositoryDosFileAsync(strFileName, ctxtDPName.Text, leDpDetails.Text, dtExecutionDate.DateTime, ctxtFileName.Text + "|" + Depository, Convert.ToInt32(spnNosCopy.Text), cboSlctOtput.Text.ToString(), Address, OptionName, null);
                }
                IsLoading = false;
                ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
                _lstcontainer = null;
                lstGetInterSettlementTransfer = null;
            }
            else
                IsLoading = false;
        }
        /// <summary>
        /// The reply is a list of files, and the output choice decides which of them are handed to
        /// PrintFactory.
        /// </summary>
        void mobject_GetNormalDepositoryDosFileCompleted(object sender, GetNormalDepositoryDosFileCompletedEventArgs e2)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e2.Error, "", null, "") == true)
            {
                if (cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File") || cboSlctOtput.Text.Equals("Printer"))
                {
                    // Uses the same mapping as the pool variant: File is 2, Printer is 1 and Dos
                    // Preview is 4.
                    int pOption = cboSlctOtput.Text.Equals("File") ? 2 : cboSlctOtput.Text.Equals("Printer") ? 1 : 4;
                    foreach (Model.clsZipFile m in e2.Result)
                    {
                        // For File, only entries whose name contains ".zip" are passed on; for
                        // Printer and Dos Preview, only the others. With replies "a.txt" and
                        // "a.zip", File gets "a.zip" and the other outputs get "a.txt".
                        if (pOption == 2)
                        {
                            if (m.ZipName.Contains(".zip"))
                                PrintFactory.PrintData(m.ZipName, m.ZipStream, pOption, null, true);
                        }
                        else
                        {
                            if (!m.ZipName.Contains(".zip"))
                                PrintFactory.PrintData(m.ZipName, m.ZipStream, pOption, null, true);
                        }
                    }                    
                }
                else if (cboSlctOtput.Text.Equals("Window Preview"))
                {
                    // Only option "brInterDepos860" re-enables the detail tabs here.
                    if (OptionName == "brInterDepos860")
                    {
                        TabDetails.IsEnabled = true;
                        TabPayoutWrong.IsEnabled = true;
                    }
                }
            }
        }
        /// <summary>
        /// Generates grid column on basis of selection
        /// </summary>
        private void GridColumnGenerator()
        {
            // Each option defines six pipe-separated lists that SearchBox.Generate reads in
            // parallel: header, width, type C or N, field name, visibility Y or N, and fixed flag,
            // all for the same position. Adding a column means adding one entry at the same
            // position in every list.
            try
            {
                gcInterSettlement.ShowLoadingPanel = true;
                SearchBox _search = new SearchBox();
                string _Headers = string.Empty;
                string _Columns = string.Empty;
                string _ColType = string.Empty;
                string _FieldNames = string.Empty;
                string _Visiblecol = string.Empty;
                string _Fixedcol = string.Empty;

                // This layout is the normal one plus ten trailing columns, and here "Serial No."
                // binds to Serial, where the normal layout binds it to InterSerial.
                if (OptionName == "brInterDepos860")
                {
                    _Headers = "Transaction|Sub Transaction|Exchange|Book Type|Settlement|Isin Code|Scrip Code|Scrip Name|Client Code|Client Name|DP ID|DP CODE|Serial No.|Give Quantity|Give Depository|Receive Depository|Direct Client|Active|Total ID|Restrict Out Going|Unknown ID|Originated From|Prefix|Send SMS|Indicator|Value|Mobile|SMS Message|Market Type|CDSL Principal Account|CDSL DP Id|CDSl DP Code|Depository Name";
                    _Columns = "80|90|100|100|80|90|100|200|100|200|100|90|80|90|100|80|100|100|100|100|100|100|100|80|80|80|80|120|80|80|80|80|120";
                    _ColType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|N|C|C|C|N|C|C|C|C|C|C|C";
                    _FieldNames = "Transaction|Subtrans|Exchcode|CBookType|Vallan|Isincode|Compcode|Shortscrip|ClientCode|ClientName|CDPID|CDPCODE|Serial|Givqty|Givdepository|RecDepository|DirClint|Active|NTOTID|CRestrictOutGoing|CUnknownID|OriginatedFrom|ICPREFIX|CSendSMS|CIndicator|NValue|CMobile|CSMSMessage|Market1|CCDSLPrincipalAccount|CSDLDPID|CDSLDPCode|DepositoryName";
                    _Visiblecol = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N|N";
                    _Fixedcol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionName == "brDpPoolDeta792")
                {
                    _Headers = "Transaction|Subtrans|Givqty|Egroup|Vallan|Givdepository|Serial|Prefix|Trfegroup|Trfvallan|ISIN Code|Comp Code|Scrip Name|Dp Code|Dp ID";
                    _Columns = "80|80|80|80|80|80|80|80|80|80|80|80|200|80|80";
                    _ColType = "C|C|N|C|N|C|N|C||N|C|C|C|C|C";
                    _FieldNames = "Transaction|Subtrans|Givqty|Egroup|Vallan|Givdepository|Serial|ICPREFIX|Trfegroup|Trfvallan|Isincode|Compcode|Shortscrip|CDPCODE|CDPID";
                    _Visiblecol = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    _Fixedcol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    _Headers = "Transaction|Sub Transaction|Exchange|Book Type|Settlement|Isin Code|Scrip Code|Scrip Name|Client Code|Client Name|DP ID|DP CODE|Serial No.|Give Quantity|Give Depository|Receive Depository|Direct Client|Active|Total ID|Restrict Out Going|Unknown ID|Originated From|Prefix";
                    _Columns = "80|90|100|100|80|90|100|200|100|200|100|90|80|90|100|80|100|100|100|100|100|100|100";
                    _ColType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|N|C";
                    _FieldNames = "Transaction|Subtrans|Exchcode|CBookType|Vallan|Isincode|Compcode|Shortscrip|ClientCode|ClientName|CDPID|CDPCODE|InterSerial|Givqty|Givdepository|RecDepository|DirClint|Active|NTOTID|CRestrictOutGoing|CUnknownID|OriginatedFrom|ICPREFIX";
                    _Visiblecol = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y";
                    _Fixedcol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                // Generate builds the columns on gcInterSettlement from these lists; any exception
                // in this method is written to the error log with the method name.
                _search.Generate(_Headers, _FieldNames, _Visiblecol, _Columns, _ColType, _Fixedcol, gcInterSettlement, "", false, "", "");
                gcInterSettlement.ShowLoadingPanel = false;
                _search = null;
                _Fixedcol = null;
                _Visiblecol = null;
                _FieldNames = null;
                _ColType = null;
                _Columns = null;
                _Headers = null;
            }
            catch (Exception er)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(er.Message, er.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// On Checking the CheckEdit
        /// </summary>
        private void chkEntireSerial_Checked(object sender, RoutedEventArgs e)
        {
            // Disables the range boxes; CallFunc then skips the range check and sends the entire
            // flag as 1.
            ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = false;
        }
        /// <summary>
        /// On Unchecking the CheckEdit
        /// </summary>
        private void chkEntireSerial_Unchecked(object sender, RoutedEventArgs e)
        {
            // Re-enables the range boxes; CallFunc then needs at least one of them filled.
            ctxtSerialNoFrom.IsEnabled = ctxtSerialNoTo.IsEnabled = true;
        }
        #region ComboBoxKeyEvent
        /// <summary>
        /// Event to fill the components on Key down of enter or space.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            // Space toggles a combo edit's popup, closing it when open and opening it when closed.
            Control ctl = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (ctl is ComboBoxEdit)
                {
                    ComboBoxEdit _cmb = (ComboBoxEdit)ctl;
                    if (_cmb.IsPopupOpen)
                        _cmb.ClosePopup();
                    else
                        _cmb.ShowPopup();
                }
                if (ctl is LookUpEditBase)
                {
                    LookUpEditBase _cmb = (LookUpEditBase)ctl;
                    if (_cmb.IsPopupOpen)
                        _cmb.ShowPopup();
                    else
                        _cmb.ClosePopup();
                }
            }
        }
        #endregion
        /// <summary>
        /// Enable & Disable fields on basis of Select Output
        /// </summary>
        private void cboSlctOtput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Every change of output resets the copy count to 1; only File makes the file name and
            // copy count editable.
            spnNosCopy.Text = "1";
            if (cboSlctOtput.Text.Equals("Printer") || cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("Window Preview"))
            {
                spnNosCopy.IsEnabled = ctxtFileName.IsEnabled = false;
                ctxtFileName.IsReadOnly = spnNosCopy.IsReadOnly = true;
            }
            else if (cboSlctOtput.Text.Equals("File"))
            {
                spnNosCopy.IsEnabled = ctxtFileName.IsEnabled = true;
                spnNosCopy.IsReadOnly = ctxtFileName.IsReadOnly = false;
            }
            // For the two named options the detail tabs are disabled for Printer, Dos Preview and
            // File, and enabled for any other output text.
            if (OptionName == "brInterDepos860" || OptionName == "brDpPoolDeta792")
            {
                if (cboSlctOtput.Text.Equals("Printer") || cboSlctOtput.Text.Equals("Dos Preview") || cboSlctOtput.Text.Equals("File"))
                {
                    TabDetails.IsEnabled = false;
                    TabPayoutWrong.IsEnabled = false;
                }
                else
                {
                    TabDetails.IsEnabled = true;
                    TabPayoutWrong.IsEnabled = true;
                }
            }
        }
        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            // Returns the same titles the constructor puts in the group header, and "Normal
            // InterDepository" for any other option.
            if (OptionName == "brDpPoolDeta792")
                return "Pool to Principal Instructions";
            else if (OptionName == "brInterDepos860")
                return "CDSL Pool to NSDL Pool";
            else
                return "Normal InterDepository";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The output combo is the control the host focuses first, which matches the deferred
            // focus in FillCombo.
            get { return cboSlctOtput; }
        }

        #endregion
        #region Dispose
        /// <summary>
        /// Release Managed Resource.
        /// </summary>
        public void Dispose()
        {
            // Detaches the control and proxy handlers, aborts any proxy still held and drops
            // references. The named elements are set to null, so the control cannot be used
            // afterwards.
            _CurrActionControl = null;
            _CurrCRUDControl = null;
            ccboExchange.KeyDown -= new System.Windows.Input.KeyEventHandler(ccboExchange_KeyDown);
            ccboExchange.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ccboExchange_SelectedIndexChanged);
            cboSlctOtput.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cboSlctOtput_SelectedIndexChanged);
            if (chkEntireSerial != null)
            {
                chkEntireSerial.Checked -= new System.Windows.RoutedEventHandler(chkEntireSerial_Checked);
                chkEntireSerial.Unchecked -= new System.Windows.RoutedEventHandler(chkEntireSerial_Unchecked);
                chkEntireSerial = null;
            }
            leDpDetails.LostFocus -= new System.Windows.RoutedEventHandler(leDpDetails_LostFocus);
            leDpDetails.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leDpDetails_SelectedIndexChanged);
            Depository = null;
            Operation = null;
            _listSlip = null;
            if (mclient != null)
            {
                // Abort ends the channel without waiting, and the handler is then removed so a
                // late reply does not reach this screen.
                mclient.Abort();
                mclient.GetExchangesCompleted -= new EventHandler<GetExchangesCompletedEventArgs>(mclient_GetExchangesCompleted);
            }
            mclient = null;
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            if (mobject != null)
            {
                // All four report handlers are detached because mobject may be the client of
                // either the first-stage request or the DOS file request.
                mobject.Abort();
                mobject.GetNormalDepositoryCompleted -= new EventHandler<GetNormalDepositoryCompletedEventArgs>(mobject_GetNormalDepositoryCompleted);
                mobject.GetNormalDepositoryDosFileCompleted -= new EventHandler<GetNormalDepositoryDosFileCompletedEventArgs>(mobject_GetNormalDepositoryDosFileCompleted);
                mobject.GetPoolToPrincipalCompleted -= new EventHandler<GetPoolToPrincipalCompletedEventArgs>(mobject_GetPoolToPrincipalCompleted);
                mobject.GetPoolToPrincipalDosFileCompleted -= new EventHandler<GetPoolToPrincipalDosFileCompletedEventArgs>(mobject_GetPoolToPrincipalDosFileCompleted);
            }
            mobject = null;
            Address = null;
            ccboExchange.ItemsSource = null;
            leDpDetails.ItemsSource = null;
            cboSlctOtput.ItemsSource = null;
            grInterDepository.DataContext = null;
            gcInterSettlement.ItemsSource = null;
            gcInterSettlement.DataContext = null;
            _listSerachDepository = null;
            tabControl = null;
            TabSelection = null;
            Layout = null;
            lytRepSlctn = null;
            cboSlctOtput = null;
            ctxtFileName = null;
            lytNosCopy = null;
            spnNosCopy = null;
            ccboExchange = null;
            leDpDetails = null;
            ctxtDPName = null;
            chkReinitializeSlip = null;
            ctxtLastSlip = null;
            chkEntireSerial = null;
            ctxtSerialNoFrom = null;
            ctxtSerialNoTo = null;
            chkClubCommonISIN = null;
            chkExtraBlankLine = null;
            chkPrintDpName = null;
            cmbOrderDataBy = null;
            dtExecutionDate = null;
            Crud = null;
            TabDetails = null;
            TabPayoutWrong = null;
            TabLdDetails = null;
            gcInterSettlement = null;
            grInterDepository = null;
            lgmain = null;
            this.DataContext = null;
            this.Content = null;
            OptionName = string.Empty;
        }
        #endregion
    }
}
