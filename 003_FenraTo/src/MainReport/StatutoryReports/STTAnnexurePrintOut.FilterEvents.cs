/*
 * Event handlers for a print-out screen's filter panel: exchange, book type, zone, region and
 * branch pickers, plus the output and account-range controls. Picking a segment starts an
 * asynchronous service call that fills the exchange list and the book types, and selects every
 * entry in both. The full book-type list is then kept in _BookType, which the exchange handler
 * needs before it does anything. "Entire" check boxes record a 1/0 flag and enable or disable
 * their matching picker. DisableAll(true) saves the current enabled state before locking the
 * panel, and DisableAll(false) restores from that saved state.
 */
#region Namespaces

using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using System.Windows.Automation;
using System.Windows.Input;
using Xceed.Wpf.Toolkit;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using FenraTo.QueryDataProxy;
using Model;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Ribbon;
using System.Windows.Documents;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Grid.Native;

#endregion

namespace FenraTo.MainReport.StatutoryReports
{
    /// <summary>
    /// Interaction logic for SttAnnexurePrintOut.xaml
    /// </summary>
    public partial class STTAnnexurePrintOut : BaseControl, IBaseControl
    {
        #region Combobox Events

        /// <summary>
        /// Runs only after a segment load has set _BookType, so changing exchanges before that is
        /// ignored. It lets the shared helper rebuild the book-type choices for the chosen
        /// exchanges, then makes the book-type text editable again, undoing the lock set by
        /// cbcBookType_KeyDown.
        /// </summary>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_BookType != null)
                {
                    DataSelection.cbcExchangeSelectedValue(ccboExchange, cbcBookType, _BookType);
                    cbcBookType.IsTextEditable = true;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion
        #region KeyDown
        /// <summary>
        /// Shared Space-key handler: the sender is cast to a plain Control first, then checked
        /// against each editor type it knows. Any other key is ignored.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            System.Windows.Controls.Control lle = (System.Windows.Controls.Control)sender;
            if (e.Key == Key.Space)
            {

                if (lle is ComboBoxEdit)
                {
                    ComboBoxEdit txt = (ComboBoxEdit)lle;
                    if (txt.IsPopupOpen)
                        txt.ClosePopup();
                    else
                        txt.ShowPopup();
                }
                if (lle is LookUpEditBase)
                {

                    LookUpEditBase txt = (LookUpEditBase)lle;
                    if (txt.IsPopupOpen)
                        txt.ShowPopup();
                    else
                        txt.ClosePopup();
                }

            }
        }
        /// <summary>
        /// Space either opens the book-type popup or closes it and locks its text. It closes when
        /// the popup is open while read-only, or when every exchange is selected. Example: 3
        /// exchanges loaded and 3 selected gives 3 == 3, so it closes; with 2 of 3 selected it
        /// opens.
        /// </summary>
        private void cbcBookType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // ItemsSource is cast to a list of exchange masters. Nothing happens until the
                // exchange list has been loaded.
                if (ccboExchange.ItemsSource == null)
                    return;
                // The count of loaded exchanges is compared with the selected count to tell
                // whether the selection covers all of them.
                int itemsCount = ((IList<getExchangemaster>)ccboExchange.ItemsSource).Count;

                if ((cbcBookType.IsPopupOpen && cbcBookType.IsReadOnly)
                || ((itemsCount) == ccboExchange.SelectedItems.Count))
                {
                    cbcBookType.ClosePopup();
                    cbcBookType.IsTextEditable = false;
                }
                else
                {
                    cbcBookType.ShowPopup();
                }
            }
        }

        /// <summary>
        /// Same all-exchanges test as the key handler, applied when the popup opens: with every
        /// exchange selected, the popup shuts as soon as it appears.
        /// </summary>
        private void cbcBookType_PopupOpened(object sender, RoutedEventArgs e)
        {
            int itemsCount = ((IList<getExchangemaster>)ccboExchange.ItemsSource).Count;

            if (itemsCount == ccboExchange.SelectedItems.Count)
            {
                cbcBookType.ClosePopup();
            }
            else
            {
                cbcBookType.ShowPopup();
            }
        }
        #endregion
        #region DisableAll and EnableAll

        /// <summary>
        /// With true, saves each control's current enabled state into fields, then disables them
        /// all. With false, puts back what was saved. A false call made before any true call
        /// restores whatever the fields held at startup.
        /// </summary>
        private void DisableAll(bool lDisableAll)
        {
            if (lDisableAll)
            {
                lSendOuputTo = ccboSendOutput.IsEnabled == true ? true : false;
                lFileName = ctxtFileName.IsEnabled == true ? true : false;
                lNoOfCopies = ntxtNoOfCopies.IsEnabled == true ? true : false;
                lPageSkip = chkPageSkip.IsEnabled == true ? true : false;
                lEntireAccounts = chkEntireAc.IsEnabled == true ? true : false;
                lAlphabeticalSelection = chkAlphSlctn.IsEnabled == true ? true : false;
                lAccountFrom = txtFrom.IsEnabled == true ? true : false;
                lAccountTo = txtTo.IsEnabled == true ? true : false;
                // The Range/UDS choice is saved as one of two strings so the false branch can
                // select it again.
                lcRangeUDS = chkRangeUDS.SelectedItem == "UDS" ? "UDS" : "Range";
                lFromName = txtFromName.IsEnabled == true ? true : false;
                lToName = txtToName.IsEnabled == true ? true : false;
                lUdsSelection = txtUdsSelection.IsEnabled == true ? true : false;

                ccboSendOutput.IsEnabled = ctxtFileName.IsEnabled = ntxtNoOfCopies.IsEnabled = chkPageSkip.IsEnabled
               = chkEntireAc.IsEnabled = chkAlphSlctn.IsEnabled = txtFrom.IsEnabled = txtTo.IsEnabled
                = false;
                chkRangeUDS.SelectedItem = lcRangeUDS == "UDS" ? "UDS" : "Range";
                txtFromName.IsEnabled = txtToName.IsEnabled = txtUdsSelection.IsEnabled = false;
            }
            else
            {
                ccboSendOutput.IsEnabled = lSendOuputTo;
                ctxtFileName.IsEnabled = lFileName;
                ntxtNoOfCopies.IsEnabled = lNoOfCopies;
                chkPageSkip.IsEnabled = lPageSkip;
                chkEntireAc.IsEnabled = lEntireAccounts;
                chkAlphSlctn.IsEnabled = lAlphabeticalSelection;
                txtFrom.IsEnabled = lAccountFrom;
                txtTo.IsEnabled = lAccountTo;
                chkRangeUDS.SelectedItem = lcRangeUDS;
                txtFromName.IsEnabled = lFromName;
                txtToName.IsEnabled = lToName;
                txtUdsSelection.IsEnabled = lUdsSelection;
            }
        }
        /// <summary>
        /// Turns the main output controls back on, whatever state was saved earlier. The account
        /// From/To boxes and the Range/UDS picker follow the entire-accounts box. IsChecked is a
        /// nullable bool, so false gives !false == true and enables them, true disables them, and
        /// null gives null == true, which is false and also disables them.
        /// </summary>
        private void EnableAll()
        {
            ccboSendOutput.IsEnabled = ctxtFileName.IsEnabled = ntxtNoOfCopies.IsEnabled
                = chkPageSkip.IsEnabled = chkEntireAc.IsEnabled = true;
            chkAlphSlctn.IsEnabled = false;
            txtFrom.IsEnabled = !chkEntireAc.IsChecked == true ? true : false;
            txtTo.IsEnabled = !chkEntireAc.IsChecked == true ? true : false;
            chkRangeUDS.IsEnabled = !chkEntireAc.IsChecked == true ? true : false;
            txtFromName.IsEnabled = txtToName.IsEnabled = false;
            txtUdsSelection.IsEnabled = true;
        }
        #endregion
        /// <summary>
        /// Fills the shortcut help grid with a single row for the Alt + O key.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstTool = new List<tbllds>();
            lstTool.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok To Proceed" });

            ShortcutKeyInfo.FillGrid(lstTool, false);
            lstTool = null;
        }

        #region Common Events

        /// <summary>
        /// Keeps the check box in the field and hooks its value-change handler. It then unhooks
        /// itself, so a later Loaded event does not attach the handler a second time.
        /// </summary>
        void chkEntireBranch_Loaded(object sender, RoutedEventArgs e)
        {
            chkEntireBranch = (CheckEdit)sender;
            chkEntireBranch.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireBranch_EditValueChanged);
            chkEntireBranch.Loaded -= new RoutedEventHandler(chkEntireBranch_Loaded);
        }

        /// <summary>
        /// A checked "entire branch" box disables the branch picker; unchecking it enables the
        /// picker again.
        /// </summary>
        private void chkEntireBranch_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                ccboBranch.IsEnabled = true;
            else
                ccboBranch.IsEnabled = false;
        }

        /// <summary>
        /// Sets the flag to 1 and shows the first branch code, marking that branch as selected. The
        /// unchecked handler does the same but sets the flag to 0.
        /// </summary>
        void chkEntireBranch_Checked(object sender, RoutedEventArgs e)
        {
            nchkBranch = 1;
            ccboBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
            _Branchcode.FirstOrDefault().NSelect = true;
        }

        void chkEntireBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkBranch = 0;
            ccboBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
            _Branchcode.FirstOrDefault().NSelect = true;
        }


        void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                LookUpEdit leditorsRow = new LookUpEdit();
                if (leditorsRow.IsPopupOpen)
                    leditorsRow.ClosePopup();
                else
                    leditorsRow.ShowPopup();


                MyLookUp ldRow = new MyLookUp();
                if (ldRow.IsPopupOpen)
                    ldRow.ClosePopup();
                else
                    ldRow.ShowPopup();


            }
        }

        #region Zone
        void chkentireZone_Loaded(object sender, RoutedEventArgs e)
        {
            chkentirezone = (CheckEdit)sender;
            chkentirezone.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentirezone_EditValueChanged);
            chkentirezone.Loaded -= new RoutedEventHandler(chkentireZone_Loaded);
        }

        /// <summary>
        /// Space toggles the zone popup open or closed.
        /// </summary>
        private void ccboZone_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {

                if (ccboZone.IsPopupOpen)
                    ccboZone.ClosePopup();
                else
                    ccboZone.ShowPopup();
            }
        }

        /// <summary>
        /// An empty zone also clears the branch text and puts focus back on the zone picker.
        /// Otherwise the shared helper handles the chosen zone.
        /// </summary>
        private void ccboZone_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (ccboZone.Text == string.Empty)
            {
                ccboZone.Text = ccboBranch.Text = string.Empty;
                ccboZone.Focus();

            }
            else
                DataSelection.cbcZone_PopupClosed(sender, e, lcRegion, ccboBranch, ccboZone);
        }

        /// <summary>
        /// Walks every region in the region picker's list and clears its selection mark. Each
        /// region adds the branches whose region code or cross code matches its code. Because
        /// lstbranch is never reset inside the loop, the branch picker ends up listing the branches
        /// of all regions, with the first one's code shown.
        /// </summary>
        void chkentireRegion_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 1;


            var leRegionSelectedItem = lcRegion.ItemsSource;
            if (!string.IsNullOrWhiteSpace(leRegionSelectedItem.ToString()))
            {
                List<GetBranchMaster> lstbranch = new List<GetBranchMaster>();
                foreach (GetRegionMaster lcRegionLookUpdetails in leRegionSelectedItem as IEnumerable<GetRegionMaster>)
                {
                    lcRegionLookUpdetails.NSelect = false;

                    lstbranch.AddRange(_Branchcode.Where(c => (c.REGIONCODE == lcRegionLookUpdetails.CROCODE || c.CROSSEXCODE == lcRegionLookUpdetails.CROCODE)).ToList());

                    if (lstbranch != null && lstbranch.Count > 0)
                    {
                        ccboBranch.ItemsSource = lstbranch;
                        ccboBranch.Text = lstbranch.Count > 0 ? lstbranch.First().BRANCHCODE : _Regioncode.FirstOrDefault().CROCODE;
                    }
                }
            }
        }

        void chkentireRegion_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntRegion = 0;
        }

        /// <summary>
        /// Flag goes to 1 and every zone is selected. The unchecked handler only resets the flag
        /// and leaves the selection as it is.
        /// </summary>
        void chkentireZone_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 1;
            ccboZone.SelectAllItems();
        }

        /// <summary>
        /// Same pattern as the branch box: a checked "entire zone" disables the zone picker.
        /// </summary>
        private void chkentirezone_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                ccboZone.IsEnabled = true;
            else
                ccboZone.IsEnabled = false;
        }

        void chkentireZone_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntZon = 0;
        }
        #endregion
        #region Branch
        /// <summary>
        /// Hands the branch list, the branch picker and the region picker to the shared helper when
        /// the branch popup closes.
        /// </summary>
        private void leBranch_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leBranchPopupClosed(ccboBranch, lcRegion, _Branchcode);
        }
        #endregion
        #region Region

        /// <summary>
        /// The region version also passes the full region list, so the helper can rebuild the
        /// branches from the chosen regions.
        /// </summary>
        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            DataSelection.leRegionPopupClosed(ccboBranch, lcRegion, _Branchcode, _Regioncode);
        }

        /// <summary>
        /// Same hook-once pattern as the branch and zone boxes: hook the value-change handler, then
        /// remove the Loaded handler.
        /// </summary>
        private void chkentireRegion_Loaded(object sender, RoutedEventArgs e)
        {
            chkentireRegion = (CheckEdit)sender;
            chkentireRegion.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
            chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
        }

        private void chkentireRegion_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (!(bool)e.NewValue)
                lcRegion.IsEnabled = true;
            else
                lcRegion.IsEnabled = false;
        }
        #endregion
        /// <summary>
        /// Space only ever opens this popup; it never closes it.
        /// </summary>
        private void ccboNamingConvention_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit ldpfromdate = (ComboBoxEdit)sender;
                ldpfromdate.ShowPopup();
            }
        }

        /// <summary>
        /// A read-only combo box gets its popup forced shut as soon as it opens; an editable one
        /// stays open.
        /// </summary>
        private void ccboBox_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsReadOnly)
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsPopupOpen = false;
            else
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsPopupOpen = true;
        }
        #endregion

        /// <summary>
        /// Maps the option code to the screen title. Any other value, null included, falls through
        /// to "Form 10 DB".
        /// </summary>
        public string GetTitle()
        {
            if (OptionType == "ConsentNot1206")
                return "STT Client Breakup";
            else if (OptionType == "ConsentNot1245")
                return "STT Summary";
            else if (OptionType == "BrokerageD2664")
                return "Invoice Printing";
            else
                return "Form 10 DB";
        }
        #region IBaseControl Members

        /// <summary>
        /// The send-output combo box is the control that gets focus by default.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return ccboSendOutput;
            }
        }

        #endregion

        /// <summary>
        /// Does nothing when the option code is "ConsentNot1261". The try block only covers
        /// creating the client and starting the call; the callback runs later, outside it. The call
        /// is keyed by the trimmed segment text.
        /// </summary>
        private void ccboSegment_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            System.EventHandler<FenraTo.QueryDataProxy.getCashSegmentCumulCompletedEventArgs> h = null;
            try
            {
                if (OptionType != "ConsentNot1261")
                {
                    IsLoading = true;

                    mClient = ServiceFactory.CreateQuanevoDataClient();
                    if (h == null) h = delegate (object src,FenraTo.QueryDataProxy.getCashSegmentCumulCompletedEventArgs eX) {
                       List<Model.ListContainer> lstOut = null;

                        IsLoading = false;

                        // The reply is a list of containers: item 0 holds exchanges and item 1
                        // holds book types, each needing its own decompression.
                        if (DeCompressor.ErrorHandle(eX.Error) && DeCompressor.Execute<List<ListContainer>>(eX.Result, eX.Error, out lstOut))
                        {
                            ccboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(lstOut[0].ListItem);
                            ccboExchange.DisplayMember = "CODE";
                            ccboExchange.ValueMember = "CODE";
                            ccboExchange.SelectAllItems();

                            List<Model.Booktype> ltBookType = new List<Booktype>();

                            // Keeps only the book types whose exchange code and CTCL code match a
                            // selected exchange. Since every exchange was just selected, this
                            // takes the book types of all loaded exchanges.
                            foreach (var lcExchSelectedItem in ccboExchange.SelectedItems)
                            {
                                ltBookType.AddRange(DeCompressor.Execute<List<Booktype>>(lstOut[1].ListItem).Where(x => x.EXCODE == ((getExchangemaster)lcExchSelectedItem).CODE
                                && x.CTCLCD == ((getExchangemaster)lcExchSelectedItem).CTCLCD).ToList().Distinct());
                            }
                            // Removes duplicate book types, keeping the first of each, and sorts
                            // them by name. Example: exchanges A and B both offering "N" give a
                            // single "N" entry.
                            var ltBksBookType = ltBookType.GroupBy(p => p.BookType).Select(g => g.First()).OrderBy(s => s.BookType).ToList();

                            cbcBookType.ItemsSource = ltBksBookType;
                            cbcBookType.DisplayMember = "BookType";
                            cbcBookType.ValueMember = "BookType";
                            cbcBookType.SelectAllItems();

                            // The unfiltered book-type list is stored here; setting it is what
                            // allows the exchange handler to run.
                            _BookType = DeCompressor.Execute<List<Booktype>>(lstOut[1].ListItem);
                           

                            IsLoading = false;
                        }
                    };
                    // The completion handler is attached before the async call starts, so the
                    // reply cannot arrive without it.
                    mClient.getCashSegmentCumulCompleted += h;
                    mClient.getCashSegmentCumulAsync(ccboSegment.Text.Trim(), null);
                }

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
    }
}
