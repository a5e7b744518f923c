/*
 * Collects print options for an opening balances printout and hands them to the host through
 * OkClickEvent. The constructor fills the output device combo with four fixed choices, then asks
 * the master service for branch and exchange lists; the completion handler unpacks them into two
 * combos. "Entire" check boxes for exchange and branch set integer flags and enable or disable the
 * matching combo. OK runs fnRefresh, which checks the file name against the chosen output index
 * and then raises the event. Dispose detaches the check box and combo handlers and drops the lists
 * and client. A converter maps "Debit" and "Credit" text to blue and red brushes.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;
using FenraTo.MasterProxy;
using System.Windows.Markup;
using FenraTo.LDErrorWriter;

namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Being a MarkupExtension, the converter can be written inline in a XAML binding; ProvideValue
    /// hands back this same instance.
    /// </summary>
    public class OpBalGridStatusConverter : MarkupExtension, IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        /// <summary>
        /// The match is exact and case-sensitive: "Debit" gives blue, "Credit" red, and null or any
        /// other string gives a transparent brush. A non-null value that is not a string fails the
        /// cast and throws InvalidCastException.
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            if (value != null)
            {
                if ((string)value == "Debit")
                    return new SolidColorBrush(Colors.Blue);
                else if ((string)value == "Credit")
                    return new SolidColorBrush(Colors.Red);
            }
            return new SolidColorBrush(Colors.Transparent);
        }

        /// <summary>
        /// The converter is one-way only.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

    public partial class OpeningBalancesReport : BaseControl
    {
        /// <summary>
        /// Captured from the sender in the Loaded handlers so that Dispose can detach
        /// EditValueChanged from the same instances.
        /// </summary>
        CheckEdit chkentireExch = null;
        CheckEdit chkentireBranch = null;

        public event EventHandler OkClickEvent;

        /// <summary>
        /// 1 means the "entire" box is checked, 0 unchecked. Both start at 1, so "entire" holds
        /// until an Unchecked event arrives.
        /// </summary>
        int nchkentExch = 1;
        int nchkentBranch = 1;

        /// <summary>
        /// Item order fixes the indexes used elsewhere: 0 Print, 1 File, 2 Window Preview, 3 Dos
        /// Preview.
        /// </summary>
        List<Outputype> OutTypes = new List<Outputype>();
        List<GetBranchMaster> _Branch = new List<GetBranchMaster>();
        List<getExchangemaster> _Exchange = new List<getExchangemaster>();

        MasterServiceClient mClient = null;

        #region Constructor

        /// <summary>
        /// InitializeComponent must run before the named controls are touched below.
        /// </summary>
        public OpeningBalancesReport()
        {
            AllowMultipleInstance = false;
            InitializeComponent();

            _CurrActionControl = BasicButtons;
            ButtonNavigation();

            ccboOutputdevice.Clear();
            OutTypes.Add(new Outputype { oTypes = "Print" });
            OutTypes.Add(new Outputype { oTypes = "File" });
            OutTypes.Add(new Outputype { oTypes = "Window Preview" });
            OutTypes.Add(new Outputype { oTypes = "Dos Preview" });
            ccboOutputdevice.ItemsSource = OutTypes;
            ccboOutputdevice.DisplayMember = "oTypes";
            ccboOutputdevice.SelectedIndex = 0;

            mClient = ServiceFactory.CreateMasterClient();
            // The handler is attached before the async call so the completion cannot be missed;
            // IsLoading then stays true until the handler resets it.
            mClient.getOpeningBalDetailsCompleted += new EventHandler<getOpeningBalDetailsCompletedEventArgs>(mClient_getOpeningBalDetailsCompleted);
            mClient.getOpeningBalDetailsAsync(null);
            IsLoading = true;
        }

        void ButtonNavigation()
        {
            // The function returns true even when fnRefresh only shows a validation message and
            // raises no event.
            BasicButtons.OkFunc = new Func<bool>(() =>
            {
                BasicButtons_OkClick();
                return true;
            });
        }

        #endregion

        #region Events

        void mClient_getOpeningBalDetailsCompleted(object sender, getOpeningBalDetailsCompletedEventArgs e)
        {
            try
            {

                // Detaching here makes the handler run once per control.
                mClient.getOpeningBalDetailsCompleted -= new EventHandler<getOpeningBalDetailsCompletedEventArgs>(mClient_getOpeningBalDetailsCompleted);
                IsLoading = false;

                List<ListContainer> containList = null;

                // Both the error check and the unpacking must succeed. Index 0 is read as the
                // branch list and index 1 as the exchange list, so the result must hold at least
                // two containers in that order.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out containList, true, "", ""))
                {
                    _Branch = DeCompressor.Execute<List<GetBranchMaster>>(containList[0].ListItem, "");
                    _Exchange = DeCompressor.Execute<List<getExchangemaster>>(containList[1].ListItem, "");
                    // The combos start disabled to match the "entire" boxes' checked state;
                    // clearing a box enables its combo.
                    ccboBranch.IsEnabled = false;
                    ccboExch.IsEnabled = false;

                    ccboBranch.Focus();
                    // Both lists must be non-empty before either combo is filled; if one is empty,
                    // neither combo gets the loaded items.
                    if ((_Branch != null && _Branch.Count > 0) && (_Exchange != null && _Exchange.Count>0 ))
                    {
                       ccboBranch.ItemsSource = _Branch;
                       // The branch combo shows and returns BRANCHCODE, and its Text later becomes
                       // AlphaSelTo.
                       ccboBranch.DisplayMember = "BRANCHCODE";
                       ccboBranch.ValueMember = "BRANCHCODE";
                       ccboBranch.SelectedIndex = 0;

                       ccboExch.ItemsSource = _Exchange;
                       ccboExch.SelectedIndex = 0;
                    }
                    else
                    {
                        ccboBranch.ItemsSource = string.Empty;
                        ccboExch.ItemsSource = string.Empty;
                    }
                }

            }
            catch (Exception exp)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }



        #endregion

        #region control events

        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            // BeginInvoke queues the focus call on the dispatcher, so it runs after the current
            // Loaded processing.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                ccboOutputdevice.Focus();
            }));
        }

        private void chkExch_Loaded(object sender, RoutedEventArgs e)
        {
            // The Loaded handler detaches itself, so EditValueChanged is attached only once even
            // if the check box loads again.
            chkentireExch = (CheckEdit)sender;
            chkentireExch.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireExch_EditValueChanged);
            chkentireExch.Loaded -= new RoutedEventHandler(chkExch_Loaded);
        }

        void chkentireExch_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // The test is true when the new value is false: clearing the box enables the exchange
            // combo and checking it disables the combo. A null NewValue would fail the bool cast.
            if (!((bool)e.NewValue) == true)
            {
                ccboExch.IsEnabled = true;

            }
            else
            {
                ccboExch.IsEnabled = false;
            }
        }

        private void chkExch_Checked(object sender, RoutedEventArgs e)
        {
            // The flag is kept by Checked and Unchecked, apart from the enable logic in
            // EditValueChanged; fnRefresh reads it as IsAlphabeticalSelected.
            nchkentExch = 1;
        }

        private void chkExch_Unchecked(object sender, RoutedEventArgs e)
        {
            // Focus moves to the exchange combo, which EditValueChanged has enabled for picking a
            // single exchange.
            nchkentExch = 0;
            ccboExch.Focus();
        }

        private void chkBranch_Loaded(object sender, RoutedEventArgs e)
        {
            // Same one-time hookup as for the exchange box.
            chkentireBranch = (CheckEdit)sender;
            chkentireBranch.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireBranch_EditValueChanged);
            chkentireBranch.Loaded -= new RoutedEventHandler(chkBranch_Loaded);
        }

        void chkentireBranch_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            // Unchecked enables the branch combo and checked disables it.
            if (!((bool)e.NewValue) == true)
            {
                ccboBranch.IsEnabled = true;
            }
            else
            {
                ccboBranch.IsEnabled = false;
            }
        }

        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            // Read by fnRefresh as IsClientEntire.
            nchkentBranch = 1;
        }

        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkentBranch = 0;
            ccboBranch.Focus();
        }

        private void ccboOutputdevice_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Example: choosing File (index 1) enables both the file name and the copies spinner;
            // Print enables copies only; either preview disables both.
            if (ccboOutputdevice.SelectedIndex == 0)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = true;

            }
            if (ccboOutputdevice.SelectedIndex == 1)
            {
                ctxtFilename.IsEnabled = true;
                nspnTotcopies.IsEnabled = true;
            }
            if (ccboOutputdevice.SelectedIndex == 2)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }

            if (ccboOutputdevice.SelectedIndex == 3)
            {
                ctxtFilename.IsEnabled = false;
                nspnTotcopies.IsEnabled = false;
            }
        }

        /// <summary>
        /// Reached through BasicButtons.OkFunc.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            fnRefresh();
        }

        #endregion

        #region privt functions

        void fnRefresh()
        {
            // A blank or whitespace file name is rejected for index 1, and a name that is
            // exactly "." is rejected for indexes 0 and 1. The previews skip both checks.
            if (ccboOutputdevice.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
                MessageHelper.Show("Insert file name", "Empty File Name", ctxtFilename);
            else if ((ccboOutputdevice.SelectedIndex == 0 || ccboOutputdevice.SelectedIndex == 1) && ctxtFilename.Text == ".")
                MessageHelper.Show(". and extension should not be given", "File Name Problem", ctxtFilename);
            else
            {
                // Print and File take the spinner's value as the copy count; both previews always
                // send 1.
                int nNoofcopies = ((ccboOutputdevice.SelectedIndex == 0) || (ccboOutputdevice.SelectedIndex == 1)) ? Convert.ToInt32(nspnTotcopies.Value) : 1;
                // PrintOption is a single space. AlphaSelFrom carries the selected exchange's
                // CODE, or an empty string when no exchange is selected, and AlphaSelTo carries
                // the branch combo's text.
                PrintOptionsSC PrintParameter = new PrintOptionsSC()
                                                    {
                                                        PrintOption = " ",
                                                        OutputIndex = ccboOutputdevice.SelectedIndex,
                                                        cFileName = ctxtFilename.Text,
                                                        NoofCopies = nNoofcopies,
                                                        AlphaSelFrom = ccboExch.SelectedItem != null ? ((getExchangemaster)ccboExch.SelectedItem).CODE : string.Empty,
                                                        AlphaSelTo = ccboBranch.Text,
                                                        IsAlphabeticalSelected = (nchkentExch == 1 ? true : false),
                                                        IsClientEntire = (nchkentBranch == 1 ? true : false),
                                                    };
              
                // The options object itself is passed as the sender, so handlers read the options
                // from that argument.
                OkClickEvent(PrintParameter, new EventArgs());
            }
        }
        #endregion

        #region help lookup

        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space toggles the popup of the ComboBoxEdit created here.
                ComboBoxEdit Combo = new ComboBoxEdit();
                if (Combo.IsPopupOpen == true)
                {
                    Combo.ClosePopup();
                }
                else
                {
                    Combo.ShowPopup();
                }
            }
        }

        private void AllCombOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space opens the output device popup when it is closed and closes it when it is
                // open.
                if (ccboOutputdevice.IsPopupOpen == true)
                {
                    ccboOutputdevice.ClosePopup();
                }
                else
                {
                    ccboOutputdevice.ShowPopup();
                }
            }
        }

        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space toggles the popup of the MyLookUp created here.
                MyLookUp BaseCurr = new MyLookUp();
                if (BaseCurr.IsPopupOpen == true)
                {
                    BaseCurr.ClosePopup();
                }
                else
                {
                    BaseCurr.ShowPopup();
                }
            }
        }
        #endregion
        /// <summary>
        /// Fixed caption for this report window.
        /// </summary>
        public string GetTitle()
        {
            return "Opening Balances Printout";
        }

        /// <summary>
        /// Focus goes to the output device combo, the same control UserControl_Loaded focuses.
        /// </summary>
        public Control DefaultFocusableControl { get { return ccboOutputdevice; } }

        /// <summary>
        /// Detaches the combo handler and the two EditValueChanged handlers, then drops the lists
        /// and the client reference. The check box fields are set only in the Loaded handlers.
        /// </summary>
        public void Dispose()
        {
            this.ccboOutputdevice.SelectedIndexChanged -= new RoutedEventHandler(ccboOutputdevice_SelectedIndexChanged);
            this.chkentireBranch.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireBranch_EditValueChanged);
            this.chkentireExch.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkentireExch_EditValueChanged);

            OutTypes = null;
            _Branch = null;
            _Exchange = null;
            mClient = null;
        }

        /// <summary>
        /// Wraps one display string per output choice; the combo shows the oTypes property as its
        /// DisplayMember.
        /// </summary>
        public class Outputype
        {
            string _oTypes;

            public string oTypes
            {
                get { return _oTypes; }
                set { _oTypes = value; }
            }
        }
    }
}
