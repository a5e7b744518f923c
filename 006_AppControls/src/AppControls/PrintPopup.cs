/*
 * A print-options dialog collects an output destination, an exchange, a file name and a copy
 * count, checks them, and then raises PrintOKClick for the host. The constructor hands
 * OK_Button_Click to ActionControl1 through OkFunc, so the OK check runs from that control. Each
 * check box handler clears the account range text and then rebuilds which controls are enabled
 * from the current output, overwrite and entire-accounts choices. VisibleControls collapses layout
 * items by walking the main layout control, looking one level into its groups. The name and UDS
 * buttons forward their clicks to the host through events.
 */
using DevExpress.Xpf.LayoutControl;
using FenraTo.Common;
using AppControls;
using System;
using System.CodeDom.Compiler;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media.Animation;

namespace AppControls
{
    public partial class PrintPopup : BaseDXWindow, IComponentConnector
    {
        #region "Event"

        /// <summary>
        /// Raised only after the file name is non-empty and, when a single exchange is required, an
        /// exchange is chosen; it is null-checked before the call.
        /// </summary>
        public event ButtonHandler PrintOKClick;
        /// <summary>
        /// FromBtnClick, ToBtnClick and UDSClick are invoked by the button handlers with no null
        /// check, so the host must subscribe before those buttons can be clicked.
        /// </summary>
        public event SearchButtonHandler FromBtnClick;
        public event SearchButtonHandler ToBtnClick;
        public event SearchButtonHandler UDSClick;

        #endregion

        #region "Properties"

        /// <summary>
        /// Backing fields that OK_Button_Click fills from the controls; _FileName is also read on
        /// Loaded to prefill the text box.
        /// </summary>
        private string _SendOutputTo;
        private string _Exchange;
        private string _FileName;
        private int _NoOfCopies;
        /// <summary>
        /// Holds the last argument passed to VisibleControls.
        /// </summary>
        private bool IsActionControlShown = false;

        public string SendOutputTo
        {
            get { return this._SendOutputTo; }
            set { this._SendOutputTo = value; }
        }
        public string Exchange
        {
            get { return this._Exchange; }
            set { this._Exchange = value; }
        }
        public string FileName
        {
            get { return this._FileName; }
            set { this._FileName = value; }
        }
        public int NoOfCopies
        {
            get { return this._NoOfCopies; }
            set { this._NoOfCopies = value; }
        }
        /// <summary>
        /// Feeds the exchange combo directly, so the host supplies its items through this property.
        /// </summary>
        public IEnumerable ItemsSource
        {
            get { return (IEnumerable)cboExchange.ItemsSource; }
            set { cboExchange.ItemsSource = value; }
        }
        public IEnumerable OutputItemsSource
        {
            get { return (IEnumerable)cboSendOutputTo.ItemsSource; }
            set { cboSendOutputTo.ItemsSource = value; }
        }

        #endregion

        #region "Methods"

        /// <summary>
        /// Constructor of the class
        /// </summary>
        public PrintPopup()
        {
            InitializeComponent();

            this.SetControlsProperty();

            this._CurrActionControl = this.ActionControl1;
        }

        /// <summary>
        /// Sets the controls default properties
        /// </summary>
        private void SetControlsProperty()
        {
            this.cboExchange.SelectedIndex = 0;
            // Index 1 is also the fallback that cboSendOutputto_SelectedIndexChanged uses when the
            // text is blank.
            this.cboSendOutputTo.SelectedIndex = 1;
            // Hands the validation routine to the action control, so its OK press calls
            // OK_Button_Click and receives the bool result.
            ActionControl1.OkFunc = OK_Button_Click;
        }

        #endregion

        #region "Event Methods"

        /// <summary>
        /// Fires on OK Button Click events
        /// It implement all the required controls validation before OK Button events call
        /// If control validation succeed, event is fired, otherwise an error message is shown
        /// </summary>
        private bool OK_Button_Click()
        {
            this.SendOutputTo = this.cboSendOutputTo.Text;

            // Convert.ToInt32 turns a null EditValue into 0, so an empty copies box yields zero
            // copies.
            this.NoOfCopies = Convert.ToInt32(this.txtNoOfCopies.EditValue);

            // Trimming makes a name of only spaces count as empty; for example, "  " becomes ""
            // and takes the error branch.
            this.FileName = Convert.ToString(this.txtFileName.Text).Trim();

            if (this.FileName != string.Empty)
            {
                // Only an explicit false demands a single exchange; true, or an indeterminate
                // null, sets Exchange to empty instead.
                if (chkAllExchanges.IsChecked != null && chkAllExchanges.IsChecked == false)
                {
                    if (this.cboExchange.Text != string.Empty)
                    {
                        this.Exchange = this.cboExchange.Text;
                    }
                    else
                    {
                        MessageHelper.Show(LibraryMessages.IDS_EXCHANGE_REQUIRED, LibraryMessages.IDS_LEDGERLINK,
                                           MsgBoxBtnType.Ok);
                        // Every path returns true, so the result does not tell the caller whether
                        // the check passed; problems are reported only through the message box.
                        return true;
                    }
                }
                else
                    this.Exchange = string.Empty;

                if (this.PrintOKClick != null)
                    this.PrintOKClick();
            }
            else
            {
                // With no file name the message is shown and PrintOKClick is not raised.
                ErrorWindow.Result currMessageBoxResult = MessageHelper.Show(
                    LibraryMessages.IDS_FILENAME_REQUIRED_TO_PRINT);
            }



            return true;
        }

        /// <summary>
        /// The checked and unchecked handlers do the same work, because the layout is rebuilt from
        /// the controls' current values rather than from which way the box changed.
        /// </summary>
        private void chkEntireAccounts_Checked(object sender, RoutedEventArgs e)
        {
            ClearFromAndToAccounts();
            CommonChkBoxCheckedUnchecked();
        }

        private void ClearFromAndToAccounts()
        {
            this.txtFromAccount.Text = string.Empty;
            this.txtToAccount.Text = string.Empty;
            this.btnFromName.Text = string.Empty;
            this.btnToName.Text = string.Empty;
            this.btnUDS.Text = string.Empty;
        }

        /// <summary>
        /// The rules cascade. Choosing Screen forces overwrite on, and overwrite on forces entire
        /// accounts on, which makes the From and To boxes read-only and disables the range and UDS
        /// buttons. For example, with output set to Screen, every range control ends up disabled.
        /// </summary>
        private void CommonChkBoxCheckedUnchecked()
        {
            if (this.cboSendOutputTo.Text == LibraryMessages.IDS_SCREEN)
            {
                this.txtNoOfCopies.IsEnabled = false;
                this.cboOverwriteExisting.IsEnabled = false;
                this.chkOverwriteExisting.IsChecked = true;
                this.chkOverwriteExisting.IsEnabled = false;
            }
            else
            {
                this.txtNoOfCopies.IsEnabled = true;
                this.cboOverwriteExisting.IsEnabled = true;
                this.chkOverwriteExisting.IsEnabled = true;
                this.chkOverwriteExisting.IsEnabled = true;
            }

            if (chkOverwriteExisting.IsChecked == true)
            {
                this.chkEntireAccounts.IsChecked = true;
                this.chkEntireAccounts.IsEnabled = false;
                this.CheckBoxRangeUDS1.IsEnabledRangeUDS = false;
            }
            else
            {
                this.chkEntireAccounts.IsEnabled = true;
                this.CheckBoxRangeUDS1.IsEnabledRangeUDS = true;
            }

            // The inner overwrite test repeats the rule above, so an enabled range needs entire
            // accounts checked and overwrite unchecked.
            if (this.chkEntireAccounts.IsChecked == true)
            {
                this.txtFromAccount.IsReadOnly = true;
                this.txtToAccount.IsReadOnly = true;

                if (chkOverwriteExisting.IsChecked == true)
                    this.CheckBoxRangeUDS1.IsEnabledRangeUDS = false;

                else
                    this.CheckBoxRangeUDS1.IsEnabledRangeUDS = true;
            }
            else
            {
                this.txtFromAccount.IsReadOnly = false;
                this.txtToAccount.IsReadOnly = false;
                // Unchecking entire accounts opens the From and To boxes for typing but turns off
                // the range choice.
                CheckBoxRangeUDS1.IsEnabledRangeUDS = false;
            }

            // The lookup buttons follow IsEnabledRangeUDS. When it is on, a UDS selection enables
            // only btnUDS; any other selection enables only the From and To name buttons.
            if (!this.CheckBoxRangeUDS1.IsEnabledRangeUDS)
            {
                this.btnUDS.IsEnabled = false;
                this.btnFromName.IsEnabled = false;
                this.btnToName.IsEnabled = false;
            }
            else
            {
                if (this.CheckBoxRangeUDS1.SelectedItem == LibraryMessages.IDS_UDS)
                {
                    this.btnUDS.IsEnabled = true;
                    this.btnFromName.IsEnabled = false;
                    this.btnToName.IsEnabled = false;
                }
                else
                {
                    this.btnUDS.IsEnabled = false;
                    this.btnFromName.IsEnabled = true;
                    this.btnToName.IsEnabled = true;
                }
            }
        }

        private void chkEntireAccounts_Unchecked(object sender, RoutedEventArgs e)
        {
            ClearFromAndToAccounts();
            CommonChkBoxCheckedUnchecked();
        }


        /// <summary>
        /// Alpha selection uses the same clear-then-rebuild sequence as entire accounts.
        /// </summary>
        private void chkAlphaSelection_Checked(object sender, RoutedEventArgs e)
        {
            ClearFromAndToAccounts();
            CommonChkBoxCheckedUnchecked();
        }

        private void chkAlphaSelection_Unchecked(object sender, RoutedEventArgs e)
        {
            ClearFromAndToAccounts();
            CommonChkBoxCheckedUnchecked();
        }

        /// <summary>
        /// Fires on ToName button Click event
        /// </summary>
        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            // Passes the original sender and arguments through, so the host can tell which button
            // raised the event.
            ToBtnClick(sender, e);
        }

        /// <summary>
        /// Fires on FromName button Click event
        /// </summary>
        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            FromBtnClick(sender, e);
        }

        /// <summary>
        /// Fires on Get Range from UDS button Click event
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            UDSClick(sender, e);
        }

        /// <summary>
        /// With isShow true, every item except the output, file name, copies, all-exchanges and
        /// exchange items is collapsed. With false, only the two exchange items are collapsed, and
        /// that happens on each call whatever lItem is.
        /// </summary>
        private void controlVisibleHide(LayoutItem lItem, bool isShow)
        {
            if (isShow)
            {
                if (lItem != lblayoutItemSendOutputTo && lItem != lblayoutItemFileName &&
                    lItem != lblayoutItemNoOfCopies && lItem != lblayoutItemAllExchanges &&
                    lItem != lblayoutExchange)
                {
                    lItem.Visibility = Visibility.Collapsed;
                }
            }
            else
            {
                lblayoutItemAllExchanges.Visibility = Visibility.Collapsed;
                lblayoutExchange.Visibility = Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Visits the main layout's direct items and the items inside its direct groups; deeper
        /// nesting is not visited, and nothing collapsed here is made visible again.
        /// </summary>
        public void VisibleControls(bool IsExchangeShow)
        {
            IsActionControlShown = IsExchangeShow;
            for (int i = 0; i < this.lytCntrlMain.Children.Count; i++)
            {
                if (this.lytCntrlMain.Children[i] is LayoutItem)
                {
                    controlVisibleHide(((LayoutItem)this.lytCntrlMain.Children[i]), IsExchangeShow);
                }
                else if (this.lytCntrlMain.Children[i] is LayoutGroup)
                {
                    LayoutGroup lygrp = ((LayoutGroup)this.lytCntrlMain.Children[i]);

                    for (int k = 0; k < lygrp.Children.Count; k++)
                    {
                        if (lygrp.Children[k] is LayoutItem)
                        {
                            controlVisibleHide(((LayoutItem)lygrp.Children[k]), IsExchangeShow);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Checking all exchanges resets the combo to its first entry and locks it. Unchecking only
        /// unlocks it and does not restore the earlier choice.
        /// </summary>
        private void chkallExchnages_Checked(object sender, RoutedEventArgs e)
        {
            this.cboExchange.SelectedItem = null;
            this.cboExchange.SelectedIndex = 0;
            this.cboExchange.IsEnabled = false;
        }

        private void chkallExchnages_Unchecked(object sender, RoutedEventArgs e)
        {
            this.cboExchange.IsEnabled = true;
        }

        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A blank selection falls back to index 1 with the text "Screen", so the comparison
            // below always has text to test.
            if (string.IsNullOrWhiteSpace(cboSendOutputTo.Text))
            {
                cboSendOutputTo.SelectedIndex = 1;
                cboSendOutputTo.Text = "Screen";
            }
            // The comparison ignores case, while CommonChkBoxCheckedUnchecked compares the text to
            // LibraryMessages.IDS_SCREEN exactly. File name and copies stay editable only for
            // Screen.
            if (cboSendOutputTo.Text.ToUpperInvariant() == "SCREEN")
            {
                this.txtFileName.IsReadOnly = false;
                this.txtNoOfCopies.IsReadOnly = false;
            }
            else
            {
                this.txtFileName.IsReadOnly = true;
                this.txtNoOfCopies.IsReadOnly = true;
            }
        }

        private void DXWindow_Loaded(object sender, RoutedEventArgs e)
        {
            // The host sets FileName before showing the window, so this copies the preset name
            // into the box once the window has loaded.
            this.txtFileName.Text = this.FileName;
        }

        private void cboSendOutputto_KeyDown(object sender, KeyEventArgs e)
        {
            // The space key toggles the drop-down, opening it if closed and closing it if open.
            if (e.Key == Key.Space)
            {
                if (cboSendOutputTo.IsPopupOpen)
                    cboSendOutputTo.ClosePopup();
                else
                    cboSendOutputTo.ShowPopup();
            }
        }

        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (cboExchange.IsPopupOpen)
                    cboExchange.ClosePopup();
                else
                    cboExchange.ShowPopup();
            }
        }

        private void layoutControl1_Loaded(object sender, RoutedEventArgs e)
        {
            // Focus on cboSendOutputTo is requested through the dispatcher helper both here and
            // when the window opens.
            MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => cboSendOutputTo.Focus()));
        }

        private void DXWindow_Opened(object sender, EventArgs e)
        {
            MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => cboSendOutputTo.Focus()));
        }

        #endregion

        /// <summary>
        /// Delegate types for the events above; ButtonHandler takes no arguments, while the lookup
        /// events carry the click's sender and arguments.
        /// </summary>
        public delegate void ButtonHandler();
        public delegate void SearchButtonHandler(object sender, RoutedEventArgs e);
    }
}
