/*
 * Lets a user pick one of three filters (a date range, a client code or a cheque number), fetch
 * cheque-return audit rows through the addon service, show them in a grid and export that grid to
 * Excel. The filter values live in a modChqRetDetailsparam object held as the LayoutRoot
 * DataContext, so the XAML bindings and the service call share the same instance. The three radio
 * buttons wire their Checked handler on first Loaded. rdbtn_Checked then clears the other filters'
 * values and sets SelecnStatus. Refresh validates and starts an async call whose completion
 * handler unhooks itself and binds the decompressed rows. Dispose aborts any pending call and
 * drops handlers and references.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.PersonalAddonII
{
    public partial class ChequeReturnAuditDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Assigned only in the Loaded handlers below; rdbtn_Checked and Myvalidation read all
        /// three, so the buttons are expected to have loaded first.
        /// </summary>
        private RadioButton chkDate;
        private RadioButton chkClientcode;
        private RadioButton chkChequeno;
        /// <summary>
        /// Last radio button that raised Checked, kept so Dispose can clear its DataContext.
        /// </summary>
        private RadioButton rdbtn;

        /// <summary>
        /// Replaced by a new client on every Refresh or Excel click; the completion handler and
        /// Dispose act on whichever client is current.
        /// </summary>
        private AddonServiceClient _proxyaddon = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        List<ListContainer> mContainer = new List<ListContainer>();
        List<modChqRetAuditDetails> listAuditDetails = new List<modChqRetAuditDetails>();
        /// <summary>
        /// Starts as a detached grid; Excel repoints it at gridauditdetails before exporting.
        /// </summary>
        GridControl dGrid = new GridControl();

        /// <summary>
        /// Tag text of the last checked radio button, one of "DateS", "CodeS" or "ChequeS".
        /// </summary>
        string cheking = string.Empty;

        public ChequeReturnAuditDetails()
        {
            InitializeComponent();

            this.param = new modChqRetDetailsparam() { FromDate = DateTime.Now, ToDate = DateTime.Now };
            _CurrActionControl = btnBasic;

            this.CrudNavigation();
            this.ShortCutBind();

            this.txtCcode.IsEnabled = this.txtCheque.IsEnabled = false;
        }

        /// <summary>
        /// Reads and writes the LayoutRoot DataContext, so values bound in XAML land in the same
        /// object sent to the service; the getter yields null if the DataContext holds another
        /// type.
        /// </summary>
        private modChqRetDetailsparam param
        {
            get { return this.LayoutRoot.DataContext as modChqRetDetailsparam; }
            set { this.LayoutRoot.DataContext = value; }
        }

        private void chkdateselcn_Loaded(object sender, RoutedEventArgs e)
        {
            chkDate = sender as RadioButton;
            this.chkDate.Checked += new RoutedEventHandler(rdbtn_Checked);
            // Loaded can fire again when the control is re-added to the visual tree, so detaching
            // here keeps Checked from being subscribed twice.
            this.chkDate.Loaded -= new RoutedEventHandler(chkdateselcn_Loaded);
        }

        private void chkCcodeselecn_Loaded(object sender, RoutedEventArgs e)
        {
            chkClientcode = sender as RadioButton;
            this.chkClientcode.Checked += new RoutedEventHandler(rdbtn_Checked);
            this.chkClientcode.Loaded -= new RoutedEventHandler(chkCcodeselecn_Loaded);
        }

        private void chkChequeselecn_Loaded(object sender, RoutedEventArgs e)
        {
            chkChequeno = sender as RadioButton;
            this.chkChequeno.Checked += new RoutedEventHandler(rdbtn_Checked);
            this.chkChequeno.Loaded -= new RoutedEventHandler(chkChequeselecn_Loaded);
        }

        private void rdbtn_Checked(object sender, RoutedEventArgs e)
        {
            rdbtn = sender as RadioButton;
            // The Tag decides the branch; a Tag not matching any of the three strings changes
            // nothing below.
            cheking = rdbtn.Tag.ToString();

            if (cheking == "DateS")
            {
                // The date branch unchecks the other two buttons and nulls their values, so only
                // FromDate and ToDate reach the service, with SelecnStatus 1 marking the date
                // filter; the other branches send 2 or 3 the same way.
                this.chkClientcode.IsChecked = this.chkChequeno.IsChecked = false;
                this.txtCcode.IsEnabled = this.txtCheque.IsEnabled = false;
                this.dtfromdate.IsEnabled = this.dttodate.IsEnabled = true;

                param.ClCode = param.ChqNo = null;
                param.SelecnStatus = 1;
            }
            else if (cheking == "CodeS")
            {
                this.chkDate.IsChecked = this.chkChequeno.IsChecked = false;
                this.dtfromdate.IsEnabled = this.dttodate.IsEnabled = this.txtCheque.IsEnabled = false;
                this.txtCcode.IsEnabled = true;

                param.FromDate = param.ToDate = null;
                param.ChqNo = null;
                param.SelecnStatus = 2;
            }
            else if (cheking == "ChequeS")
            {
                this.chkDate.IsChecked = this.chkClientcode.IsChecked = false;
                this.dtfromdate.IsEnabled = this.dttodate.IsEnabled = this.txtCcode.IsEnabled = false;
                this.txtCheque.IsEnabled = true;

                param.FromDate = param.ToDate = null;
                param.ClCode = null;
                param.SelecnStatus = 3;
            }
        }

        private void CrudNavigation()
        {
            // Each toolbar func runs its action and returns true as the result the button expects.
            btnBasic.RefreshFunc = () => { Refresh(); return true; };
            btnBasic.ExportToExcelFunc = () => { Excel(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Checks run in order and the first failure shows its message, passing the input to focus,
        /// then returns false. For example, with the date button checked, FromDate set and ToDate
        /// null, it shows "Enter To Date" for dttodate.
        /// </summary>
        private bool Myvalidation()
        {
            if ((chkDate.IsChecked == false) &&
                (chkClientcode.IsChecked == false) &&
                (chkChequeno.IsChecked == false))
            {
                MessageHelper.Show("Select any 1 Filter Criteria", "Validation Problem");
                return false;
            }
            else if ((chkDate.IsChecked == true) && (param.FromDate == null || param.ToDate == null))
            {
                if (param.FromDate == null && param.ToDate == null)
                    MessageHelper.Show("Enter From and To Date", "Date Selection Problem", dtfromdate);
                else if (param.FromDate == null)
                    MessageHelper.Show("Enter From Date", "Date Selection Problem", dtfromdate);
                else
                    MessageHelper.Show("Enter To Date", "Date Selection Problem", dttodate);

                return false;
            }
            else if ((chkClientcode.IsChecked == true) && (param.ClCode == null))
            {
                MessageHelper.Show("Enter Client Code", "Client Code Problem", txtCcode);
                return false;
            }
            else if ((chkChequeno.IsChecked == true) && (param.ChqNo == null))
            {
                MessageHelper.Show("Enter Cheque No", "Cheque No Problem", txtCheque);
                return false;
            }

            return true;
        }

        private void Refresh()
        {
            // && short-circuits, so these filter messages appear only after the layout's own
            // binding validation passes.
            if (MyValidationHelper.IsValid(this.LayoutRoot) && Myvalidation())
            {
                this.IsLoading = true;
                // The Completed handler is attached before the async call starts so the result
                // cannot arrive unobserved; IsLoading is cleared in that handler.
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.getChqRetAuditDetailsCompleted += _proxyaddon_getChqRetAuditDetailsCompleted;
                _proxyaddon.getChqRetAuditDetailsAsync(param);
            }
        }

        private void Excel()
        {
            if (gridauditdetails.ItemsSource != null)
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                // Records the Excel action through the service without attaching any completion
                // handler to this call.
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Cheque Return Audit Details - Excel Click", 2387);

                this.Cursor = System.Windows.Input.Cursors.Wait;

                dGrid = gridauditdetails;

                // The heading uses the date editors' DisplayText, so it shows whatever they
                // display even when another filter was used.
                string val1 = "Cheque Return Audit Details for the Financial Year : " + CurrentCompany.FinancialYear + "|From Date :" + dtfromdate.DisplayText + " To:" + dttodate.DisplayText;
                string val2 = string.Empty;
                string val3 = string.Empty;

                string result = ExportToExcel.ExportDataGrid(dGrid, "ChequeReturnAuditDetails", "ChequeReturnAuditDetails", val1, CurrentCompany.Telnofen, val2, val3, AppResources.XLVersion);

                // An empty or whitespace result shows no message.
                if (!string.IsNullOrWhiteSpace(result))
                    MessageHelper.Show(result, "Excel");

                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
        }

        private void _proxyaddon_getChqRetAuditDetailsCompleted(object sender, getChqRetAuditDetailsCompletedEventArgs e)
        {
            try
            {
                this.IsLoading = false;
                // Unhooked on the client that raised the event; the next Refresh attaches to a
                // fresh client.
                _proxyaddon.getChqRetAuditDetailsCompleted -= _proxyaddon_getChqRetAuditDetailsCompleted;

                // Both must succeed. Execute fills mContainer, and the first container's ListItem
                // holds the compressed audit rows.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                {
                    listAuditDetails = DeCompressor.Execute<List<modChqRetAuditDetails>>(mContainer[0].ListItem);

                    if (listAuditDetails.Count > 0)
                    {
                        // Stamps every row with the current user's IP before binding.
                        listAuditDetails.ForEach(x => x.CMACHINEIP = CurrentUser.MyIpAddress);
                        gridauditdetails.ItemsSource = listAuditDetails;
                    }
                    else
                        gridauditdetails.ItemsSource = null;
                }
                else
                    gridauditdetails.ItemsSource = null;
            }
            catch (Exception err)
            {
                this.IsLoading = false;
                // On an exception the grid keeps its previous rows and the error is only logged.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(err.Message, err.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Cheque Return Audit Details";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Matches the date filter being the starting default.
            get { return this.dtfromdate; }
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            // The handler is detached before Abort so a completion raised by the abort does not
            // touch controls being cleared below.
            if (_proxyaddon != null)
            {
                _proxyaddon.getChqRetAuditDetailsCompleted -= _proxyaddon_getChqRetAuditDetailsCompleted;
                _proxyaddon.Abort();
                _proxyaddon = null;
            }

            // Resetting this generated flag lets InitializeComponent load the XAML again.
            this._contentLoaded = false;

            if (rdbtn != null)
            {
                rdbtn.DataContext = null;
                rdbtn = null;
            }

            cheking = null;

            // C# evaluates each target object before the inner assignments run, so the old text
            // boxes get their DataContext cleared before the fields are nulled.
            this.txtCheque.DataContext = this.txtCcode.DataContext
            = this.txtCheque = this.txtCcode = null;

            if (chkDate != null)
            {
                this.chkDate.Loaded -= new RoutedEventHandler(chkdateselcn_Loaded);
                this.chkDate.Checked -= new RoutedEventHandler(rdbtn_Checked);
                this.chkDate.DataContext = null;
                this.chkDate = null;
            }

            if (chkClientcode != null)
            {
                this.chkClientcode.Loaded -= new RoutedEventHandler(chkCcodeselecn_Loaded);
                this.chkClientcode.Checked -= new RoutedEventHandler(rdbtn_Checked);
                this.chkClientcode.DataContext = null;
                this.chkClientcode = null;
            }

            if (chkChequeno != null)
            {
                this.chkChequeno.Loaded -= new RoutedEventHandler(chkChequeselecn_Loaded);
                this.chkChequeno.Checked -= new RoutedEventHandler(rdbtn_Checked);
                this.chkChequeno.DataContext = null;
                this.chkChequeno = null;
            }

            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            mContainer.Clear();
            mContainer = null;
            listAuditDetails.Clear();
            listAuditDetails = null;
            btnBasic = null;
            param = new modChqRetDetailsparam();
            param = null;
            this.dtfromdate.DataContext = this.dttodate.DataContext
            = this.dtfromdate = this.dttodate = null;

            // After an export dGrid is gridauditdetails itself, so that grid is cleared here and
            // again just below.
            if (dGrid != null)
            {
                dGrid.ItemsSource = null;
                dGrid.Columns.Clear();
                dGrid.DataContext = null;
                dGrid = null;
            }

            gridauditdetails.ItemsSource = null;
            gridauditdetails.Columns.Clear();
            gridauditdetails.View.DataContext = null;
            gridauditdetails.DataContext = null;
            gridauditdetails = null;

            // The old LayoutRoot is evaluated as the target first, so its DataContext is cleared
            // before the field becomes null; the control's own DataContext and Content follow.
            this.LayoutRoot.DataContext = this.LayoutRoot = null;
            this.DataContext = this.Content = null;
        }

        #endregion
    }
}
