/*
 * Collects a client code, segment, date, exchange filter and two balance flags, sends them to an
 * add-on service that builds ledger balance data, and offers to save the zip archive it returns.
 * The constructor sets defaults. For options other than the two titled POA Ledger Balance, it also
 * loads exchanges asynchronously into the exchange combo. OkClick copies the form into fields and
 * starts the export call. Its completion handler detaches itself, asks the user, writes the
 * returned bytes and opens the saved archive. Dispose aborts a pending call, removes handlers and
 * releases control references.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Globalization;
using AppControls;
using Model;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Editors;
using System.IO;
using System.Windows.Input;

namespace FenraTo.GeneralUtilities.Export.AsianCERC
{
    public partial class EffectiveLedgerBal : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Export client; OkClick creates a new one on each click, and Dispose aborts whichever is
        /// current.
        /// </summary>
        private AddonServiceClient loEffLedger = null;
        /// <summary>
        /// Used only by the constructor to load the exchange list.
        /// </summary>
        private QuanevoDataServiceClient objService = null;
        private ObservableCollection<LienPayinPayoutSC> _EffectiveLedgerBal = new ObservableCollection<LienPayinPayoutSC>();
        private SaveFileDialog objSFD = null;
        private DateTime tdDate = DateTime.Now;
        private Int32 lnSegment = 0;
        private String tcLienfile = string.Empty;
        private String tcCliectCode = string.Empty;
        private String tcSegment = string.Empty;
        private String tcOption = string.Empty;
        private string lcExchString = string.Empty;
        private string tcMainstring = string.Empty;
        private String lcFilename = string.Empty;
        /// <summary>
        /// Decompressed exchange response; the handler reads only its first entry.
        /// </summary>
        private List<ListContainer> mContainer = null;
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// The company system date must be in dd/MM/yyyy form, or ParseExact throws while the
        /// screen is being built.
        /// </summary>
        public EffectiveLedgerBal(string OptionName)
        {
            this.InitializeComponent();
            tcOption = OptionName;
            ShortCutBind();
            _CurrActionControl = Crud;
            CrudCall();
            chkAccount.IsChecked = true;
            cboSegment.SelectedIndex = 0;
            dtpDate.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            #region set default combo
            // The two POA options lock the segment combo at index 3. Every other option removes
            // item 3 instead, so that choice cannot be picked there.
            if (tcOption == "brAsianCERCF2545" || tcOption == "brOmnesys2732")
            {
                cboSegment.SelectedIndex = 3;
                cboSegment.IsEnabled = false;
            }
            else
            {
                lblExchange.Visibility = System.Windows.Visibility.Visible;
                lblEntireCompanies.Visibility = System.Windows.Visibility.Visible;
                // SelectedIndex is already 0, so removing item 3 leaves the current selection
                // unchanged.
                cboSegment.Items.RemoveAt(3);
                IsLoading = true;
                objService = ServiceFactory.CreateQuanevoDataClient();
                // The date is read back through year4Dig from the display text, the same way
                // OkClick reads it.
                DateTime ldtFromDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtpDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                objService.GetExchangeDetailsCompleted += new EventHandler<GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
                // IsLoading stays true until the completion handler clears it.
                objService.GetExchangeDetailsAsync(ldtFromDate, string.Empty);// to get exchange details 
            }

            #endregion
        }
        #endregion

        #region Button

        private void CrudCall()
        {
            // Both delegates run their handler and then report true unconditionally.
            Crud.OkFunc = new Func<bool>(() => { OkClick(); return true; });
            Crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        private void OkClick()
        {
            tcMainstring = string.Empty;
            if (txtClientCode.Text != "")
            {
                tcCliectCode = txtClientCode.Text.ToString();
            }
            else
            {
                tcCliectCode = string.Empty;
            }
            // "All Segment" sends an empty segment name with flag 1; any other text, for example
            // "X", is sent as "X" with flag 0.
            if (cboSegment.Text == "All Segment")
            {
                tcSegment = string.Empty;
                lnSegment = 1;
            }
            else
            {
                tcSegment = cboSegment.Text;
                lnSegment = 0;
            }
            // Each checkbox becomes 0 or 1; an unchecked or indeterminate (null) box gives 0.
            int lnClearBal = 0; int lnForthCmg = 0;
            if (chkExportClearBal.IsChecked == true)
            {
                lnClearBal = 1;
            }
            if (chkAddForthcomingDr.IsChecked == true)
            {
                lnForthCmg = 1;
            }
            // Only option brAsianCERCF1611 builds an exchange filter. Text "A;B" becomes "
            // (Ledger.Exchange='A' Or Ledger.Exchange='B') ". Apostrophes are doubled before the
            // split so the quotes stay paired. Blank text leaves tcMainstring empty.
            if (tcOption == "brAsianCERCF1611")
            {
                lcExchString = ccboExchange.Text;
                if (!string.IsNullOrWhiteSpace(lcExchString))
                {
                    tcMainstring = " (Ledger.Exchange='" + lcExchString.Replace("'", "''").Replace(";", "' Or Ledger.Exchange='") + "') ";
                }
            }

            tdDate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtpDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            IsLoading = true;

            lcFilename = string.Empty;
            // A new client and a new subscription are made on every click; the completion handler
            // removes the subscription.
            loEffLedger = ServiceFactory.CreateAddonServiceClient();
            loEffLedger.EffectiveLedgerBalSCCompleted += new EventHandler<EffectiveLedgerBalSCCompletedEventArgs>(loEffLedger_EffectiveLedgerBalSCCompleted);
            // The last argument is 1 only when the entire-companies box is checked.
            loEffLedger.EffectiveLedgerBalSCAsync(tcCliectCode, lnSegment, tcSegment, tdDate, lnClearBal, lnForthCmg, tcOption, tcMainstring, chkEntirecompanies.IsChecked == true ? 1 : 0);
        }

        public void loEffLedger_EffectiveLedgerBalSCCompleted(object sender, EffectiveLedgerBalSCCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // Removing the handler here pairs with the subscription made in OkClick.
                loEffLedger.EffectiveLedgerBalSCCompleted -= new EventHandler<EffectiveLedgerBalSCCompletedEventArgs>(loEffLedger_EffectiveLedgerBalSCCompleted);
                if (e.Error == null)
                {
                    // The success message appears for any response without an error, before the
                    // user decides whether to download.
                    ErrorWindow.Result lResult = MessageHelper.Show("Data successfully exported\nWould you Wish To Download DAT files?", "Confirmation", MsgBoxBtnType.YesNo);
                    if (lResult == ErrorWindow.Result.Yes)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "All files (*.Zip)|*.Zip";
                        objSFD.DefaultFileName = e.Result.ZipName;
                        objSFD.FilterIndex = 1;
                        // Cancelling the dialog skips writing, so nothing is saved.
                        if (objSFD.ShowDialog() == true)
                        {
                            // The zip bytes are written as-is to the chosen file; Close flushes
                            // the data and closes the file stream.
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();

                            ErrorWindow.Result loErrorWindow = MessageHelper.Show("File Saved Successfully", "File Saved", MsgBoxBtnType.Ok);
                            // The archive opens only after the user presses Ok on the saved
                            // message.
                            if (loErrorWindow == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message, "Error");
                }
            }
            catch (Exception exc)
            {
                MessageHelper.Show(exc.Message, "Error");
            }
        }

        public void objService_GetExchangeDetailsCompleted(object sender, GetExchangeDetailsCompletedEventArgs e)
        {
            objService.GetExchangeDetailsCompleted -= new EventHandler<GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
            IsLoading = false;
            mContainer = new List<ListContainer>();
            // ErrorHandle runs first and short-circuits on an error. Only when decompression
            // succeeds is the first container's ListItem decoded into exchanges, so at least one
            // container is expected.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
            {
                List<ExchangeMaster> ObjList = DeCompressor.Execute<List<ExchangeMaster>>(mContainer[0].ListItem);
                ccboExchange.ItemsSource = ObjList;
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                // Every exchange starts selected; OkClick later reads the combo's text to build
                // its filter.
                ccboExchange.SelectAllItems();
            }
        }
        #endregion

        #region InfoGrid
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Fills the shortcut grid with a single row, for the Ok action.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "AsianCERCPoaLedgerBal" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region Event
        /// <summary>
        /// Space toggles the popup of whichever ComboBoxEdit raised the event.
        /// </summary>
        private void ComboKeyDownClicked(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cboEdit = (ComboBoxEdit)sender;
                if (!cboEdit.IsPopupOpen)
                    cboEdit.IsPopupOpen = true;
                else
                    cboEdit.IsPopupOpen = false;
            }
        }
        #endregion

        #region Default Method
        public String GetTitle()
        {
            String lcTitle = string.Empty;
            // Uses the same option test as the constructor, so the title matches the segment
            // layout.
            if (tcOption == "brAsianCERCF2545" || tcOption == "brOmnesys2732")
            {
                lcTitle = "POA Ledger Balance";
            }
            else
            {
                lcTitle = "Effective Ledger Balance";
            }
            return lcTitle;
        }

        public new Control DefaultFocusableControl
        {
            // Hides the base member and supplies no control to focus.
            get { return null; }
        }
        #endregion

        #region Misc
        public void Dispose()
        {
            if (loEffLedger != null)
            {
                // Abort stops a pending export before its handler is detached, so no completion
                // reaches the released controls.
                loEffLedger.Abort();
                loEffLedger.EffectiveLedgerBalSCCompleted -= new EventHandler<EffectiveLedgerBalSCCompletedEventArgs>(loEffLedger_EffectiveLedgerBalSCCompleted);
                loEffLedger = null;
            }
            ccboExchange.ItemsSource = null;
            cboSegment.ItemsSource = null;
            mContainer = null;
            lstShortcutInfo = null;
            // These handlers are removed while the controls still exist; nulling the controls
            // first would make these lines throw.
            chkAccount.Checked -= chkAccount_Checked;
            dtpDate.LostFocus -= dtpDate_LostFocus;
            ccboExchange.KeyDown -= ccboExchange_KeyDown;
            tcLienfile = null;
            tcCliectCode = null;
            tcSegment = null;
            tcOption = null;
            lcExchString = null;
            tcMainstring = null;
            lcFilename = null;
            _EffectiveLedgerBal = null;
            objSFD = null;
            lcMainEffLedger = null;
            lgMain = null;
            lgClients = null;
            chkAccount = null;
            txtClientCode = null;
            lgSegment = null;
            lblEntireCompanies = null;
            lblExportClearBal = null;
            chkExportClearBal = null;
            dtpDate = null;
            lblExchange = null;
            ccboExchange = null;
            lblAddForthcomingDr = null;
            chkAddForthcomingDr = null;
            lblSegmentSelection = null;
            cboSegment = null;
            Crud = null;
            _CurrActionControl = null;
            Content = null;
            DataContext = null;
        }

        /// <summary>
        /// A checked box clears and disables the client code, so OkClick sends an empty code.
        /// Unchecking enables the box again, and a null state changes nothing.
        /// </summary>
        private void chkAccount_Checked(object sender, RoutedEventArgs e)
        {
            if (chkAccount.IsChecked == true)
            {
                txtClientCode.Text = string.Empty;
                txtClientCode.IsEnabled = false;
            }
            else if (chkAccount.IsChecked == false)
                txtClientCode.IsEnabled = true;
        }

        private void dtpDate_LostFocus(object sender, RoutedEventArgs e)
        {
            DateEdit _isDate = sender as DateEdit;
            // An empty date is replaced with the current time, so OkClick still has display text
            // to parse.
            if (_isDate.EditValue == null)
                _isDate.DateTime = DateTime.Now;
        }

        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the exchange popup but does not close it.
            if (e.Key == Key.Space)
            {
                ccboExchange.ShowPopup();
            }
        }
        #endregion
    }
}
