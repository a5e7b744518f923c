/*
 * Collects output options for a stock limit violation report: output type, file name, number of
 * copies, sort order and a turnover percentage. The constructor fills defaults and the two combo
 * lists and hooks the OK action of btnBasic to btnOk_Click. Changing the output type switches
 * which inputs are editable and updates tnOutputfileIndex. On OK, the inputs are validated, the
 * controls are locked, the busy indicator is shown and OkClickEvent is raised so a subscriber can
 * produce the report. Dispose detaches the combo handlers.
 */
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using System.ServiceModel;
using DevExpress.Xpf.Editors;
using AppControls;

namespace FenraTo.QueryData.SettlementwiseDetails
    {
    /// <summary>
    /// Interaction logic for StockLimitViolationFile.xaml
    /// </summary>
    public partial class StockLimitViolationFile : UserControl
        {

        /// <summary>
        /// Raised by btnOk_Click only after validation passes, with this control as the sender.
        /// </summary>
        public event EventHandler OkClickEvent;
        /// <summary>
        /// Holds the Order By combo's display text, first read in Fillcombo and read again on every
        /// OK.
        /// </summary>
        String lcOrderby = String.Empty;

        /// <summary>
        /// One-based copy of the output combo index, set on each selection change, for example
        /// Window Preview at index 2 gives 3; it stays 0 until the first change.
        /// </summary>
        public int tnOutputfileIndex = 0;

        #region       ** Construntor & FormLoad **

        /// <summary>
        /// InitializeComponent must run first so the named controls exist before the defaults,
        /// lists and button action are applied to them.
        /// </summary>
        public StockLimitViolationFile()
            {
            this.InitializeComponent();
            SetRecord();
            Fillcombo();
            Actionfunction();
            }

        /// <summary>
        /// Starting values: ascending order ticked, turnover percentage "0.00", and the output,
        /// order and sort inputs editable.
        /// </summary>
        private void SetRecord()
            {
            chkAscendingorder.IsChecked = true;
            cboOutPut.IsReadOnly = false;
            ntxtTurnoverper.Text = "0.00";
            cbOrderby.IsReadOnly = false;
            chkAscendingorder.IsReadOnly = false;
            }

        /// <summary>
        /// The delegate returns true even when btnOk_Click stops early on a validation message.
        /// </summary>
        private void Actionfunction()
            {
            btnBasic.OkFunc = delegate
            {
                btnOk_Click(); ;
                return true;
            };
            btnBasic.EnableButton(ButtonType.OK, true);
            }

        /// <summary>
        /// Passing true makes all six inputs read-only, as btnOk_Click does while the report runs;
        /// false makes them editable again.
        /// </summary>
        void Enabledisablecontrol(bool lbbool)
            {
            cboOutPut.IsReadOnly = lbbool;
            ctxtFilename.IsReadOnly = lbbool;
            nspnCopies.IsReadOnly = lbbool;
            cbOrderby.IsReadOnly = lbbool;
            ntxtTurnoverper.IsReadOnly = lbbool;
            chkAscendingorder.IsReadOnly = lbbool;
            }

        #endregion

        #region     ** Fillcombo() **
        /// <summary>
        /// Fill Combobox
        /// </summary>
        private void Fillcombo()
            {
            // Output choices in index order: 0 Print, 1 File, 2 Window Preview, 3 Dos Preview;
            // btnOk_Click and cboOutPut_SelectedIndexChanged test these positions, so reordering
            // the list changes their behaviour.
            List<tblld> lcBasedOnsource = new List<tblld>();
            lcBasedOnsource.Add(new tblld() { Str1 = "Print" });
            lcBasedOnsource.Add(new tblld() { Str1 = "File" });
            lcBasedOnsource.Add(new tblld() { Str1 = "Window Preview" });
            lcBasedOnsource.Add(new tblld() { Str1 = "Dos Preview" });

            cboOutPut.ValueMember = "Str1";
            cboOutPut.DisplayMember = "Str1";

            cboOutPut.SelectedIndex = 0;
            cboOutPut.ItemsSource = lcBasedOnsource;


            List<tblld> lcordersrc = new List<tblld>();


            lcordersrc.Add(new tblld() { Str1 = "Code Wise" });
            lcordersrc.Add(new tblld() { Str1 = "Scrip Name" });

            cbOrderby.ValueMember = "Str1";
            cbOrderby.DisplayMember = "Str1";
            cbOrderby.SelectedIndex = 0;
            cbOrderby.ItemsSource = lcordersrc;
            // Captures the text shown after the order list is bound.
            lcOrderby = cbOrderby.Text;
            }
        #endregion

        #region   **btnOK_Click()**
        /// <summary>
        /// Validation ends with a message and no event; for example File with a blank name stops at
        /// the name check, and Window Preview with zero copies stops at the copies check.
        /// </summary>
        private void btnOk_Click()
            {
            try
                {

                if (string.IsNullOrWhiteSpace(cboOutPut.Text))
                    {
                    MessageHelper.Show("Enter Output type");

                    return;
                    }
                // Index 0 is Print. Every other output needs at least one copy before the report
                // starts, and File (index 1) also needs a file name.
                if (cboOutPut.SelectedIndex != 0)
                    {
                    if (cboOutPut.SelectedIndex == 1 && string.IsNullOrWhiteSpace(ctxtFilename.Text))
                        {
                        MessageHelper.Show("Enter Output File name");

                        return;
                        }
                    // Only a value of exactly zero is turned away here.
                    if (Convert.ToInt32(nspnCopies.Value) == 0)
                        {
                        MessageHelper.Show("01~" + "Error Description : No. of Copies can not be 0" + "Method : " +System.Reflection.MethodBase.GetCurrentMethod().Name);
                        return;
                        }
                    }
                // Refreshes the order text so any change made after loading is picked up.
                lcOrderby = cbOrderby.Text;
                // Locks the inputs and shows the busy indicator before the event is raised.
                Enabledisablecontrol(true);
                biStocklimitprint.IsBusy = true;

                PrintOptionsSC loOption = new PrintOptionsSC();
                loOption.OutputIndex = cboOutPut.SelectedIndex;
                loOption.cFileName = ctxtFilename.Text;
                loOption.NoofCopies = (int)nspnCopies.Value;
                OkClickEvent(this, new EventArgs());

                }
            catch (Exception ex)
                {
                // Failures are logged and the busy indicator cleared instead of being rethrown to
                // the caller.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                biStocklimitprint.IsBusy = false;
                }

            }

        #endregion

        #region ** cboOutPut_KeyDown() **

        /// <summary>
        /// Space opens the drop-down only while the combo is editable; Dispose shows this same
        /// handler is also attached to the Order By combo.
        /// </summary>
        private void cboOutPut_KeyDown(object sender, KeyEventArgs e)
            {
            try
                {
                if (e.Key == Key.Space && !((ComboBoxEdit)sender).IsReadOnly)
                    {
                    ((ComboBoxEdit)sender).ShowPopup();
                    }
                }
            catch (Exception ex)
                {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        /// <summary>
        /// Closes any popup that opens while the combo is read-only, so locked combos cannot be
        /// changed through the mouse.
        /// </summary>
        private void Popup_Opened(object sender, OpenPopupEventArgs e)
            {
            if (((ComboBoxEdit)sender).IsReadOnly)
                ((ComboBoxEdit)sender).IsPopupOpen = false;
            }


        #endregion

        #region **  cboOutPut_SelectedIndexChanged **
        private void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
            {
            try
                {
                // Each new output choice re-enables the OK button.
                btnBasic.EnableButton(ButtonType.OK, true);
                tnOutputfileIndex = cboOutPut.SelectedIndex + 1;
                // Print locks the file name and copies; File unlocks both; the two previews unlock
                // copies and lock the file name.
                if (cboOutPut.SelectedIndex == 0)
                    {
                    cbOrderby.IsReadOnly = false;
                    ntxtTurnoverper.IsReadOnly = false;
                    ctxtFilename.IsReadOnly = true;
                    nspnCopies.IsReadOnly = true;
                    }
                else if (cboOutPut.SelectedIndex == 1)
                    {
                    ctxtFilename.IsReadOnly = false;
                    chkAscendingorder.IsReadOnly = false;
                    ntxtTurnoverper.IsReadOnly = false;
                    nspnCopies.IsReadOnly = false;
                    }
                else if (cboOutPut.SelectedIndex == 2 || cboOutPut.SelectedIndex == 3)
                    {
                    nspnCopies.IsReadOnly = false;
                    chkAscendingorder.IsReadOnly = false;
                    cbOrderby.IsReadOnly = false;
                    ntxtTurnoverper.IsReadOnly = false;
                    ctxtFilename.IsReadOnly = true;

                    }
                }
            catch (Exception ex)
                {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        #endregion

        #region ** Form Methods **
        public string GetTitle()
            {
            return "Scrip Wise Exposure";
            }

        /// <summary>
        /// Gives the output combo as the control that should take focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
            {
            get
                {
                return cboOutPut;
                }
            }

        /// <summary>
        /// Detaches the output combo's selection and key handlers and the Order By key handler,
        /// then clears the stored order text.
        /// </summary>
        public void Dispose()
            {
            cboOutPut.SelectedIndexChanged -= cboOutPut_SelectedIndexChanged;
            cboOutPut.KeyDown -= new KeyEventHandler(cboOutPut_KeyDown);
            cbOrderby.KeyDown -= new KeyEventHandler(cboOutPut_KeyDown);
            lcOrderby = null;
            }
        #endregion

        }

    }
