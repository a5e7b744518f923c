/*
 * Shows print and report output options and hands the user's choices to the host through two
 * events. Check boxes, radio buttons and text boxes for client and company selection switch one
 * another on and off, and fnAlphaSelection is the shared switch for alphabetical versus range
 * input. The search buttons raise UDSClickEvent with a string tag as sender, and the host uses
 * that tag to tell which box a lookup is for. The OK and WhatsApp buttons both run OkClick, which
 * checks the file name, collects the range and list text through fnSortnValidateData and raises
 * OkClickEvent with a Model.PrintOptionsSC as sender. Dispose unhooks the handlers and clears the
 * named parts, so it must be the last call on an instance.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;

namespace FenraTo
{
    public partial class BillPrintOption :UserControl, IDisposable
    {
        /// <summary>
        /// Static, so every instance shares it and the most recently constructed control sets its
        /// value.
        /// </summary>
        public static string loOptionType { get; set; }
        /// <summary>
        /// Tag sent as the sender of UDSClickEvent by the list search buttons: "UDS" for client or
        /// "CompUDS" for company, set by the range radio clicks or the guarded branches of the
        /// select handlers.
        /// </summary>
        private string CalledFor = string.Empty;
        /// <summary>
        /// Public copy of the last tag set inside a guarded search branch, so the host can read
        /// which box to fill; it is not reset when a guard fails.
        /// </summary>
        public string CommonCalledOption = string.Empty;
        /// <summary>
        /// Tags for the "from" and "to" search buttons ("ClientFrom"/"CompFrom" and
        /// "ClientTo"/"CompTo"), sent as the sender of UDSClickEvent.
        /// </summary>
        private string CalledFormClient = string.Empty;
        private string CalledToClient = string.Empty;
        /// <summary>
        /// Filled by fnSortnValidateData from the selection boxes just before OkClick copies them
        /// into the print options.
        /// </summary>
        private string udslist = string.Empty;
        private string FromList = string.Empty;
        private string ToList = string.Empty;
        public event EventHandler OkClickEvent;
        public event EventHandler UDSClickEvent;
        public string OptionType=string.Empty;
        /// <summary>
        /// True when the WhatsApp button started OkClick and false for the plain OK button, so
        /// OkClickEvent subscribers can choose how to send the output.
        /// </summary>
        public bool CallWhatsup=false;
        /// <summary>
        /// InitializeComponent must run before ButtonNavigation, because navPrintOk and the layout
        /// items it and the option checks touch are created by it. The default argument is a single
        /// space, not an empty string.
        /// </summary>
        public BillPrintOption(string vOptionType=" ")
        {
            loOptionType = vOptionType;
            OptionType = vOptionType;
            this.InitializeComponent();
            ButtonNavigation();
            if (OptionType == "brVyajBadlaS2680")
            {
                lytEconf.Visibility = lytPrtBound.Visibility = lytPrtFail.Visibility = Visibility.Visible;
            }
            if (OptionType == "brFirmsProfi299")
                this.Loaded += BillPrintOption_Loaded;
        }
        /// <summary>
        /// Runs once: it unhooks itself first. Focus is queued through the Dispatcher so it is
        /// applied after loading finishes instead of being overridden during layout.
        /// </summary>
        void BillPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            this.Loaded -= BillPrintOption_Loaded;
            if (OptionType == "brFirmsProfi299")
                this.Dispatcher.BeginInvoke(() =>
                {
                    this.ccboOutput.Focus();
                });
        }

        #region -- Event Methods --
        /// <summary>
        /// Indexes 0 and 1 keep copies enabled, and only 1 enables the file name. Indexes 2 to 4
        /// disable both. Any other index, including -1 for no selection, leaves both boxes as they
        /// were.
        /// </summary>
        private void ccboOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ccboOutput.SelectedIndex == 0)
            {
                ctxtFilename.IsEnabled = false;
                ntxtCopies.IsEnabled = true;
            }
            if (ccboOutput.SelectedIndex == 1)
            {
                ctxtFilename.IsEnabled = true;
                ntxtCopies.IsEnabled = true;
            }
            if (ccboOutput.SelectedIndex == 2)
            {
                ctxtFilename.IsEnabled = false;
                ntxtCopies.IsEnabled = false;
            }
            if (ccboOutput.SelectedIndex == 3)
            {
                ctxtFilename.IsEnabled = false;
                ntxtCopies.IsEnabled = false;
            }
            if (ccboOutput.SelectedIndex == 4)
            {
                ctxtFilename.IsEnabled = false;
                ntxtCopies.IsEnabled = false;
            }
        }

        /// <summary>
        /// The handler for value changes is attached here, when the check box loads, rather than in
        /// XAML, so chkEntAcc_EditValueChanged fires only after the control is loaded.
        /// </summary>
        private void chkEntAcc_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkEntAcc = (CheckEdit)sender;
            this.chkEntAcc.EditValueChanged += chkEntAcc_EditValueChanged;
        }

        /// <summary>
        /// Also turns on the company range radio once the company check box exists.
        /// </summary>
        private void chkEntComp_Loaded(object sender, RoutedEventArgs e)
        {
            this.chkEntComp = (CheckEdit)sender;
            this.chkEntComp.EditValueChanged += chkEntComp_EditValueChanged;
            rdCompRange.IsEnabled = true;
        }

        private void chkAlphaSel_Checked(object sender, RoutedEventArgs e)
        {
            fnAlphaSelection(true);
        }

        private void chkAlphaSel_Unchecked(object sender, RoutedEventArgs e)
        {
            fnAlphaSelection(false);
        }

        /// <summary>
        /// Each click resets the tags to the client ones and clears all three client boxes, even
        /// when nothing is enabled afterwards. When chkEntComp is unchecked, the new state of
        /// rdRange picks between range boxes and the list box. When chkEntComp is checked, rdUds
        /// decides instead. Every branch needs chkEntAcc unchecked, so with the entire-account
        /// option on, the boxes stay disabled.
        /// </summary>
        private void rdRange_Click(object sender, RoutedEventArgs e)
        {
            CalledFor = "UDS";
            CalledFormClient = "ClientFrom";
            CalledToClient = "ClientTo";
            ctxtUdsSel.Text = string.Empty;
            ctxtClientFrom.Text = string.Empty;
            ctxtClientTo.Text = string.Empty;
            if (chkEntComp.IsChecked.Equals(false))
            {
                if (chkEntAcc.IsChecked.Equals(false) && rdRange.IsChecked.Equals(true))
                {
                    ctxtUdsSel.IsEnabled = false;
                    ctxtClientFrom.IsEnabled = true;
                    ctxtClientTo.IsEnabled = true;
                    rdUds.IsChecked = false;
                    ctxtClientFrom.Focus();
                }
                else if (chkEntAcc.IsChecked.Equals(false) && rdRange.IsChecked.Equals(false))
                {
                    ctxtUdsSel.IsEnabled = true;
                    ctxtClientFrom.IsEnabled = false;
                    ctxtClientTo.IsEnabled = false;
                    rdRange.IsChecked = false;
                    ctxtUdsSel.Focus();
                }
            }
            else
            {
                if (chkEntAcc.IsChecked.Equals(false) && rdUds.IsChecked.Equals(true))
                {
                    ctxtUdsSel.IsEnabled = true;
                    ctxtClientFrom.IsEnabled = false;
                    ctxtClientTo.IsEnabled = false;
                    rdRange.IsChecked = false;
                    ctxtUdsSel.Focus();
                }
                else if (chkEntAcc.IsChecked.Equals(false) && rdUds.IsChecked.Equals(false))
                {
                    ctxtUdsSel.IsEnabled = false;
                    ctxtClientFrom.IsEnabled = true;
                    ctxtClientTo.IsEnabled = true;
                    rdRange.IsChecked = true;
                    ctxtClientFrom.Focus();
                }
            }
        }

        /// <summary>
        /// Company counterpart of rdRange_Click. It acts only while chkEntComp is unchecked, and
        /// rdRange's new state chooses between the from/to name boxes and the list box.
        /// </summary>
        private void rdCompRange_Click(object sender, RoutedEventArgs e)
        {
            CalledFor = "CompUDS";
            CalledFormClient = "CompFrom";
            CalledToClient = "CompTo";
            ctxtCompUdsSel.Text = string.Empty;
            ctxtCompNamFrom.Text = string.Empty;
            ctxtCompNamTo.Text = string.Empty;
            if (chkEntComp.IsChecked.Equals(false) && rdCompRange.IsChecked.Equals(true))
            {
                ctxtCompUdsSel.IsEnabled = false;
                ctxtCompNamFrom.IsEnabled = true;
                ctxtCompNamTo.IsEnabled = true;
                ctxtCompNamFrom.Focus();
            }
            else if (chkEntComp.IsChecked.Equals(false) && rdCompRange.IsChecked.Equals(false))
            {
                ctxtCompUdsSel.IsEnabled = true;
                ctxtCompNamFrom.IsEnabled = false;
                ctxtCompNamTo.IsEnabled = false;
                ctxtCompUdsSel.Focus();
            }
        }

        /// <summary>
        /// By De Morgan the guard holds only when chkEntAcc is exactly false and chkAlphaSel and
        /// rdUds are exactly true; a null IsChecked fails it. The event is raised either way, with
        /// whatever tag CalledFor last held.
        /// </summary>
        private void udsSelect_click(object sender, RoutedEventArgs e)
        {
            if (!(chkEntAcc.IsChecked != false || chkAlphaSel.IsChecked != true || rdUds.IsChecked != true)) 
            {
                CommonCalledOption = CalledFor = "UDS";
                ctxtUdsSel.Focus();
            }
           UDSClickEvent(CalledFor, new EventArgs());
        }

        /// <summary>
        /// The guard holds only when chkEntComp is exactly false and rdCompUds exactly true. The
        /// event still fires when it fails, carrying the previous CalledFor value.
        /// </summary>
        private void udsCompSelect_click(object sender, RoutedEventArgs e)
        {
            if (!(chkEntComp.IsChecked != false || rdCompUds.IsChecked != true))
            {
               CommonCalledOption= CalledFor = "CompUDS";
                ctxtCompUdsSel.Focus();
            }
          UDSClickEvent(CalledFor, new EventArgs());
        }

        /// <summary>
        /// The unbraced if covers only the assignment, so the event always fires. The guard holds
        /// in range mode: entire account off, alphabetical on and rdUds not checked. Until a guard
        /// passes or a radio is clicked, the sender may be an empty string.
        /// </summary>
        private void UdsSearchClBtn_Click(object sender, RoutedEventArgs e)
        {
           
            if (!(chkEntAcc.IsChecked != false || chkAlphaSel.IsChecked != true || rdUds.IsChecked != false))
            CommonCalledOption= CalledFormClient = "ClientFrom";
             UDSClickEvent(CalledFormClient, new EventArgs());
        }

        /// <summary>
        /// Same shape as the client "from" search: only the tag assignment is guarded (entire
        /// company off, list radio off), and the event is always raised.
        /// </summary>
        private void UdsSearchCompBtn_Click(object sender, RoutedEventArgs e)
        {
            if (!(chkEntComp.IsChecked != false || rdCompUds.IsChecked != false))
            CommonCalledOption= CalledFormClient = "CompFrom";
            UDSClickEvent(CalledFormClient, new EventArgs());
        }

        /// <summary>
        /// Client "to" counterpart of UdsSearchClBtn_Click, with the same guard and an
        /// unconditional event.
        /// </summary>
        private void ctxtClientClTo_Click(object sender, RoutedEventArgs e)
        {
            if (!(chkEntAcc.IsChecked != false || chkAlphaSel.IsChecked != true || rdUds.IsChecked != false))
            CommonCalledOption= CalledToClient = "ClientTo";
           UDSClickEvent(CalledToClient, new EventArgs());
        }

        private void ctxtClientCompTo_Click(object sender, RoutedEventArgs e)
        {
            if (!(chkEntComp.IsChecked != false || rdCompUds.IsChecked != false))
            CommonCalledOption= CalledToClient = "CompTo";
            UDSClickEvent(CalledToClient, new EventArgs());
        }

        /// <summary>
        /// The cast assumes NewValue is a bool; a null value would throw. Unchecking restores the
        /// range/list radios and re-enables whichever input set rdUds points to. Checking forces
        /// alphabetical selection on and read-only, then clears and disables every client box.
        /// Setting chkAlphaSel.IsChecked may run fnAlphaSelection(true), which enables the client
        /// range boxes, so the disabling lines after it must stay after it.
        /// </summary>
        private void chkEntAcc_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                // The brokerage combos are reset only when their layout item is visible; a hidden
                // pair keeps its text and enabled state.
                if (Convert.ToBoolean(lytitmBrokageA.Visibility == Visibility.Visible))
                {
                    cboBrokA.Text = string.Empty;
                    cboBrokB.Text = string.Empty;
                    cboBrokA.IsEnabled = true;
                    cboBrokB.IsEnabled = true;
                }

                chkAlphaSel.IsReadOnly = false;
                rdRange.IsEnabled = true;
                rdUds.IsEnabled = true;
                if(rdUds.IsChecked==true)
                    ctxtUdsSel.IsEnabled = true;
                else
                {
                    ctxtClientFrom.IsEnabled = true;
                    ctxtClientTo.IsEnabled = true;
                }
            }
            else
            {
                if (Convert.ToBoolean(lytitmBrokageA.Visibility == Visibility.Visible))
                {
                    cboBrokA.Text = string.Empty;
                    cboBrokB.Text = string.Empty;
                    cboBrokA.IsEnabled = false;
                    cboBrokB.IsEnabled = false;
                }

                chkAlphaSel.IsReadOnly = true;
                chkAlphaSel.IsChecked = true;
                rdRange.IsEnabled = false;
                rdUds.IsEnabled = false;
                ctxtAlphaSelFrom.Text = string.Empty;
                ctxtAlphaSelTo.Text = string.Empty;
                ctxtClientFrom.Text = string.Empty;
                ctxtClientTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
                ctxtUdsSel.IsEnabled = false;
                ctxtClientFrom.IsEnabled = false;
                ctxtClientTo.IsEnabled = false;
            }
        }

        /// <summary>
        /// Unchecking re-enables the company radios and the input set rdCompUds selects. The second
        /// rdCompUds test clears the list box in both cases and disables it in range mode. Checking
        /// disables and clears every company box, and also clears and disables the client list box.
        /// </summary>
        private void chkEntComp_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue == false)
            {
                rdCompRange.IsEnabled = true;
                rdCompUds.IsEnabled = true;
                if (rdCompUds.IsChecked == true)
                    ctxtCompUdsSel.IsEnabled = true;
                else
                {
                    ctxtCompNamFrom.IsEnabled = true;
                    ctxtCompNamTo.IsEnabled = true;
                }
                if (rdCompUds.IsChecked == true)
                {
                    ctxtCompUdsSel.IsEnabled = true;
                    ctxtCompUdsSel.Text = string.Empty;
                }
                else
                {
                    ctxtCompUdsSel.IsEnabled = false;
                    ctxtCompUdsSel.Text = string.Empty;
                }
            }
            else
            {
                ctxtCompUdsSel.IsEnabled = false;
                ctxtCompUdsSel.Text = string.Empty;
                rdCompRange.IsEnabled = false;
                rdCompUds.IsEnabled = false;
                ctxtCompNamFrom.IsEnabled = false;
                ctxtCompNamTo.IsEnabled = false;
                ctxtCompNamFrom.Text = string.Empty;
                ctxtCompNamTo.Text = string.Empty;
                ctxtUdsSel.Text = string.Empty;
                ctxtUdsSel.IsEnabled = false;
            }
        }

        /// <summary>
        /// Stores the chosen text only once the combo has a data source; with no items bound,
        /// FromList keeps its previous value.
        /// </summary>
        private void cboBrokA_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.cboBrokA.ItemsSource != null)
            {
                FromList = this.cboBrokA.Text;
            }
        }

        private void cboBrokB_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.cboBrokB.ItemsSource != null)
            {
                ToList = this.cboBrokB.Text;
            }
        }

        /// <summary>
        /// Choosing clients forces the entire-account option on, which through
        /// chkEntAcc_EditValueChanged locks the client inputs. It then disables that item so the
        /// user cannot turn it off while this is checked.
        /// </summary>
        private void chkSelectClient_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
            {
                chkEntAcc.IsChecked = true;
                lytItemEntAcc.IsEnabled = false;
            }
            else
                lytItemEntAcc.IsEnabled = true;
        }

        /// <summary>
        /// Matching uses the upper-cased display text, so "File" and "file" both enable the file
        /// name. Only the two preview choices disable the copy count.
        /// </summary>
        private void cboSendOutputto_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboSendOutputto.Text.ToUpperInvariant() == "FILE")
                ctxtFilename.IsEnabled = true;
            else
                ctxtFilename.IsEnabled = false;

            if (cboSendOutputto.Text.ToUpperInvariant() == "DOS PREVIEW" || cboSendOutputto.Text.ToUpperInvariant() == "WINDOW PREVIEW")
                ntxtCopies.IsEnabled = false;
            else
                ntxtCopies.IsEnabled = true;
        }

        /// <summary>
        /// Space toggles the drop-down open or closed. No other key is handled here, so the combo's
        /// normal key handling still applies.
        /// </summary>
        private void cboSendOutputto_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (!cboSendOutputto.IsPopupOpen)
                    cboSendOutputto.IsPopupOpen = true;
                else
                    cboSendOutputto.IsPopupOpen = false;
        }
        #endregion -- Event Methods --

        #region User Define Functions
        /// <summary>
        /// With true, the client range boxes become the input: texts are cleared, range is checked
        /// and the alphabetical and list boxes are disabled. With false, the alphabetical from/to
        /// boxes take over and the client boxes and radios are disabled. Focus is queued through
        /// the Dispatcher so it lands after the enable changes take effect.
        /// </summary>
        private void fnAlphaSelection(bool AlphaSelect)
        {
            if (AlphaSelect)
            {
                ctxtAlphaSelFrom.Text = string.Empty;
                ctxtAlphaSelTo.Text = string.Empty;
                ctxtClientFrom.Text = string.Empty;
                ctxtClientTo.Text = string.Empty;
                ctxtClientFrom.IsEnabled = true;
                ctxtClientTo.IsEnabled = true;
                rdRange.IsEnabled = true;
                rdUds.IsEnabled = true;
                rdRange.IsChecked = true;

                ctxtAlphaSelFrom.IsEnabled = false;
                ctxtAlphaSelTo.IsEnabled = false;
                ctxtUdsSel.IsEnabled = false;
                this.Dispatcher.BeginInvoke(() =>
                {
                    rdRange.Focus();
                });
            }
            else
            {
                ctxtAlphaSelFrom.IsEnabled = true;
                ctxtAlphaSelTo.IsEnabled = true;
                ctxtClientFrom.IsEnabled = false;
                ctxtClientTo.IsEnabled = false;
                rdRange.IsEnabled = false;
                rdUds.IsEnabled = false;
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtAlphaSelFrom.Focus();
                });
                // Clears the client texts only if at least one of them holds something; when all
                // three are already empty, it skips the writes.
                if (!(string.IsNullOrEmpty(ctxtClientFrom.Text) && string.IsNullOrEmpty(ctxtClientTo.Text) && string.IsNullOrEmpty(ctxtUdsSel.Text)))
                {
                    ctxtClientFrom.Text = string.Empty;
                    ctxtClientTo.Text = string.Empty;
                    ctxtUdsSel.Text = string.Empty;
                }
                ctxtUdsSel.IsEnabled = false;
            }
        }

        /// <summary>
        /// Picks one source for each value by priority. For from/to, the company name box wins when
        /// its trimmed text is non-empty, then the alphabetical box, then the client box. For
        /// example, a company box of "  " counts as empty, so an alphabetical "A" becomes FromList.
        /// The alphabetical test does not trim, so a lone space there still beats the client box.
        /// For the list, the company box wins, then the client box, else an empty string.
        /// </summary>
        private void fnSortnValidateData()
        {
            if (ctxtCompNamFrom.Text.Trim() != string.Empty)
            {
                FromList = ctxtCompNamFrom.Text;
            }
            else
            {
                if (ctxtAlphaSelFrom.Text != string.Empty)
                {
                    FromList = ctxtAlphaSelFrom.Text;
                }
                else
                {
                    FromList = ctxtClientFrom.Text;
                }
            }

            if (ctxtCompNamTo.Text.Trim() != string.Empty)
            {
                ToList = ctxtCompNamTo.Text;
            }
            else
            {
                if (ctxtAlphaSelTo.Text != string.Empty)
                {
                    ToList = ctxtAlphaSelTo.Text;
                }
                else
                {
                    ToList = ctxtClientTo.Text;
                }
            }

            if (ctxtCompUdsSel.Text.Trim() != string.Empty)
            {
                udslist = ctxtCompUdsSel.Text;
            }
            else
            {
                if (ctxtUdsSel.Text != string.Empty)
                {
                    udslist = ctxtUdsSel.Text;
                }
                else
                {
                    udslist = string.Empty;
                }
            }
        }
        #endregion User Define Functions

        /// <summary>
        /// Both navigation buttons go through OkClick and differ only in CallWhatsup, which is set
        /// before the call so subscribers see it. Each delegate returns true whether or not
        /// validation passed.
        /// </summary>
        private void ButtonNavigation()
        {
            this.navPrintOk.OkFunc = () =>
            {
                CallWhatsup = false;
                OkClick();
                return true;
            };
            this.navPrintOk.WhatsAppFunc = () =>
            {
                CallWhatsup = true;
                OkClick();
                return true;
            };
        }

        public void OkClick()
        {
            // A file name is required for output index 1 (File) only; index 0 (Printer) turns the
            // file name box off. A lone "." is rejected for indexes 0 and 1 so the user does not
            // supply an extension. Focus then moves to the output combo rather than the file name.
            if (this.ccboOutput.SelectedIndex == 1 && string.IsNullOrWhiteSpace(this.ctxtFilename.Text))
            {
                MessageHelper.Show("Insert file name", "Empty File Name");
                this.ctxtFilename.Focus();
            }
            else if ((this.ccboOutput.SelectedIndex == 0 || this.ccboOutput.SelectedIndex == 1) && this.ctxtFilename.Text == ".")
            {
                MessageHelper.Show(". and extension should not be given", "File Name Problem");
                this.ccboOutput.Focus();
            }
            else
            {
                // Must run before the options object is built, because FromList, ToList and
                // udslist are read from the fields it fills.
                fnSortnValidateData();
                // Entire client is true if either chkEntAcc or chkExchFormat is checked, and
                // entire company if either chkEntComp or chkPDFZipAll is. Each flag compares with
                // true, so a null IsChecked counts as false.
                var AllPDFPrint = new Model.PrintOptionsSC
                {
                    OutputIndex = this.ccboOutput.SelectedIndex,
                    cFileName = this.ctxtFilename.Text,
                    NoofCopies = (int)this.ntxtCopies.Value,
                    IsReportOrderAlpha = rdAlpha.IsChecked == true,
                    IsClientEntire = chkEntAcc.IsChecked == true || chkExchFormat.IsChecked == true,
                    IsCompanyEntire = chkEntComp.IsChecked == true || chkPDFZipAll.IsChecked == true,
                    IsRangeSelected = rdRange.IsChecked == true,
                    IsAlphabeticalSelected = chkAlphaSel.IsChecked == true,
                    AlphaSelFrom = FromList,
                    AlphaSelTo = ToList,
                    UdsSelTxt = udslist
                };
                // The options object travels as the event sender rather than in the EventArgs, so
                // subscribers must cast sender to read it.
                OkClickEvent(AllPDFPrint, new EventArgs());
            }
        }
        #region IForm Members
        /// <summary>
        /// Host-facing members: the title is fixed, default focus goes to the output combo, and the
        /// remaining members are empty or return null.
        /// </summary>
        public string GetTitle()
        {
            return "Print";
        }
        public Control DefaultFocusableControl
        {
            get
            {
                return ccboOutput;
            }
        }
        public AppControls.MyBackStage GetBackStageControl() { return null; }
        public void IntializeCRUD() { }
        public object GetExcelParameters() { return null; }
        #endregion

        #region Unhook Event Handlers
        /// <summary>
        /// Clearing both events first drops the references to subscribers. Handlers are removed
        /// before the fields are set to null, because removal needs the live controls. After this,
        /// most named controls are null, so no handler or OkClick should run on the instance.
        /// </summary>
        public void Dispose()
        {
            OkClickEvent = null;
            UDSClickEvent = null;

            this.chkEntAcc.EditValueChanged -= chkEntAcc_EditValueChanged;
            this.chkEntComp.EditValueChanged -= chkEntComp_EditValueChanged;
            this.ccboOutput.SelectedIndexChanged -= ccboOutput_SelectedIndexChanged;
            this.chkEntAcc.Loaded -= chkEntAcc_Loaded;
            this.chkEntComp.Loaded -= chkEntComp_Loaded;
            this.chkAlphaSel.Checked -= chkAlphaSel_Checked;
            this.chkAlphaSel.Unchecked -= chkAlphaSel_Unchecked;
            this.rdRange.Click -= rdRange_Click;
            this.rdCompRange.Click -= rdCompRange_Click;
            this.UdsSearchClBtn.Click -= UdsSearchClBtn_Click;
            this.UdsSearchCompBtn.Click -= UdsSearchCompBtn_Click;
            this.cboBrokA.SelectedIndexChanged -= cboBrokA_SelectedIndexChanged;
            this.cboBrokB.SelectedIndexChanged -= cboBrokB_SelectedIndexChanged;
            this.chkSelectClient.EditValueChanged -= chkSelectClient_EditValueChanged;

            // Only the output combo and the three combos further down are checked for null before
            // use; the other controls are used directly and must still exist.
            if (this.ccboOutput != null)
            {
                this.ccboOutput.ItemsSource = null;
                this.ccboOutput.DisplayMember = null;
                this.ccboOutput.ValueMember = null;
                this.ccboOutput.DataContext = null;
                this.ccboOutput = null;
            }
            this.ctxtFilename.DataContext = null;
            this.ctxtFilename.Text = null;
            this.ctxtFilename.Mask = null;
            this.ctxtFilename = null;
            this.ntxtCopies.DataContext = null;
            this.ntxtCopies = null;
            #region CheckEdit
            this.chkSelectClient.DataContext = null;
            this.chkPageSkip.DataContext = null;
            this.chkAscending.DataContext = null;
            this.chkEntAcc.DataContext = null;
            this.chkAlphaSel.DataContext = null;
            this.chkEComfirm.DataContext = null;
            this.chkConfStatem.DataContext = null;
            this.chkEntComp.DataContext = null;
            this.chkPDFZipAll.DataContext = null;
            this.chkExchFormat.DataContext = null;

            this.chkExchFormat = this.chkPDFZipAll = this.chkEntComp = this.chkConfStatem = this.chkEComfirm = this.chkAlphaSel = this.chkEntAcc = this.chkAscending = this.chkPageSkip = this.chkSelectClient = null;
            #endregion
            #region RadioButton
            this.rdCodewise.DataContext = null;
            this.rdAlpha.DataContext = null;
            this.rdCodewise = this.rdAlpha = this.rdRange = this.rdUds = this.rdCompRange = this.rdCompUds = null;
            #endregion
            #region DateEdit
            this.dtpFromDate.DataContext = null;
            this.dtpToDate.DataContext = null;
            this.dtpFromDate = this.dtpToDate = null;
            #endregion
            this.ctxtAlphaSelFrom.DataContext = null;
            this.ctxtAlphaSelFrom.Text = null;
            this.ctxtAlphaSelFrom.Mask = null;
            this.ctxtAlphaSelFrom = null;
            this.ctxtAlphaSelTo.DataContext = null;
            this.ctxtAlphaSelTo.Text = null;
            this.ctxtAlphaSelTo.Mask = null;
            this.ctxtAlphaSelTo = null;
            this.ctxtUdsSel.Mask = null;
            this.ctxtUdsSel = null;
            this.ctxtClientFrom.Mask = null;
            this.ctxtClientFrom = null;
            this.ctxtClientTo.Mask = null;
            this.ctxtClientTo = null;
            this.ctxtCompUdsSel.Mask = null;
            this.ctxtCompUdsSel = null;
            this.ctxtCompNamFrom.Mask = null;
            this.ctxtCompNamFrom = null;
            this.ctxtCompNamTo.Mask = null;
            this.ctxtCompNamTo = null;
            // The combos' grid columns are cleared only when a grid control is present; otherwise
            // the field is left as it is here.
            if (this.cboBrokA != null && this.cboBrokA.GetGridControl() != null)
            {
                this.cboBrokA.ItemsSource = null;
                this.cboBrokA.GetGridControl().Columns.Clear();
                this.cboBrokA = null;
            }
            if (this.cboBrokB != null && this.cboBrokB.GetGridControl() != null)
            {
                this.cboBrokB.ItemsSource = null;
                this.cboBrokB.GetGridControl().Columns.Clear();
                this.cboBrokB = null;
            }

            if (this.cboDematnameconv != null)
            {
                this.cboDematnameconv.ItemsSource = null;
                this.cboDematnameconv.DisplayMember = null;
                this.cboDematnameconv.ValueMember = null;
                this.cboDematnameconv.DataContext = null;
                this.cboDematnameconv = null;
            }

            // Also clears OptionType, so a check against it after disposal matches neither special
            // option.
            this.CalledFor = this.CommonCalledOption =this.CalledFormClient 
                = this.CalledToClient = this.udslist = this.FromList = this.ToList = this.OptionType= null;
            
            // Clearing the data contexts and the layout items' labels and content removes the
            // remaining bindings and visual references before the fields themselves are set to
            // null.
            this.layoutRoot.DataContext = null;
            this.DataContext = null;
            #region --  LayoutItem --
            this.lytNoofCopies.Label = this.lblOutPutOption.Label =this.lblOutPutOption1.Label =this.lblAscend.Label
                = this.lytitmSeleClient.Label = this.lytPageSkip.Label = null;
            this.lytNoofCopies.Content = this.lblOutPutOption.Content = this.lblOutPutOption1.Content = this.lblAscend.Content
                = this.lytitmSeleClient.Content =this.lytPageSkip.Content= null;

            this.lxFromDate.Label = this.lxToDate.Label = null;
            this.lxFromDate.Content = this.lxToDate.Content = null;
            this.lytItemEntAcc.Label = this.lytitmBrokageA.Label = this.lytitmBrokageB.Label = this.lytItemClientAlpha.Label
                = this.lytAlphaFrom.Label = this.lytAlphaTo.Label = this.lytClientRange.Label = this.lytClientUds.Label = this.lytClientUdsSelection.Label
                = this.lytAccountFrom.Label = this.lytAccountTo.Label = this.lytCompSelect.Label = this.lytCompRange.Label
                = this.lytCompuDS.Label = this.lytCompFrom.Label = this.lytCompTo.Label = this.lyitempdfZipAllClient.Label = this.lyitemExchFormat.Label = null;
            this.lytItemEntAcc.Content = this.lytitmBrokageA.Content = this.lytitmBrokageB.Content = this.lytItemClientAlpha.Content
                = this.lytAlphaFrom.Content = this.lytAlphaTo.Content = this.lytClientRange.Content = this.lytClientUds.Content = this.lytClientUdsSelection.Content
                = this.lytAccountFrom.Content = this.lytAccountTo.Content = this.lytCompSelect.Content = this.lytCompRange.Content
                 = this.lytCompuDS.Content = this.lytCompFrom.Content = this.lytCompTo.Content = this.lyitempdfZipAllClient.Content = this.lyitemExchFormat.Content = null;
            this.lytNoofCopies = this.lytPageSkip = this.lytitmSeleClient = null;
            this.lblOutPutOption = this.lblOutPutOption1 = null;
            this.lytGrpSubClient = null;
            this.lxFromDate = this.lxToDate = null;
            this.lytClientUdsSelection = this.lytAlphaFrom = this.lytAlphaTo = this.lytClientRange = this.lytClientUds
                = this.lytItemClientAlpha = null;
            this.cboBrokA = this.cboBrokB = null;
            this.lytItemEntAcc = this.lytitmBrokageA = this.lytitmBrokageB = null;
            this.lytAccountFrom = this.lytAccountTo = null;
            this.lytCompSelect = this.lytCompRange = this.lytCompuDS = this.lytCompUDS = this.lytCompFrom = this.lytCompTo = null;
            this.lyitempdfZipAllClient = this.lyitemExchFormat = null;
            this.lytGrpCompany = this.lytGrpClient = this.lytPDFZIP = this.lytGrpDateSelection = this.lytGrpReportOutput = this.ClientConfOpt = null;
            this.lytCompFrom = this.lytCompTo = null;
            #endregion
            // The navigation control is released last; its OK and WhatsApp delegates, set in
            // ButtonNavigation, still refer to this instance.
            this.UdsCompSearchBtn = this.UdsSearchBtn = this.UdsSearchClBtn = this.UdsSearchClBtnTo = this.UdsSearchCompBtn = this.UdsSearchCompBtnTo = null;
            this.navPrintOk = null;
        }
        #endregion
    }
}
