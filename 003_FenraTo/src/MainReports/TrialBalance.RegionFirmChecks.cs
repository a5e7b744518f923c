using AppControls;
using DevExpress.Xpf.Editors;
using System;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        private void chkRegion_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                // Checking "All" locks the region lookup; chkRegionFlag false marks that no single
                // region filter applies.
                leRegion.IsEnabled = false;
                leRegion.IsReadOnly = true;
                // Counts the regions still ticked so the selection and the lookup text are cleared
                // only when something was picked.
                var chkRegionSelect = _Regioncode.Where(x => x.NSelect == true).ToList().Count();
                if (chkRegionSelect > 0)
                {
                    // string.Join forces the lazy Select to run, and the assignment inside it
                    // clears NSelect on every selected region; without the Join the flags would
                    // stay set.
                    string.Join(" ", _Regioncode.Where(x => x.NSelect == true).Select(y => y.NSelect = false));
                    leRegion.Text = string.Empty;
                }
                chkRegionFlag = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void chkRegion_Unchecked(object sender, RoutedEventArgs e)
        {

            leRegion.IsEnabled = true;
            leRegion.IsReadOnly = false;
            chkRegionFlag = true;
        }



        #region Common combobox event fnction
        /// <summary>
        /// ComboBox PopupOpened Event.
        /// It keeps the Popup open unless the ComboBox is read-only.
        /// </summary>
        /// <param name="sender">Event sender => ComboBox object</param>
        /// <param name="e">Event arguments</param>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit cbo = (ComboBoxEdit)sender;
            // A read-only combo is closed at once so its list cannot be used; otherwise the popup
            // stays open.
            if (cbo.IsReadOnly) cbo.IsPopupOpen = false; else cbo.IsPopupOpen = true;
        }

        /// <summary>
        /// ComboBox Key down Event fires when the selected key pressed.
        /// I sets the Popup to optn after when press space key.
        /// </summary>
        /// <param name="sender">Event sender => ComboBox object</param>
        /// <param name="e">Key event arguments</param>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control cb = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (cb is ComboBoxEdit)
                {
                    ComboBoxEdit combo = (ComboBoxEdit)cb;
                    if (combo.IsPopupOpen) combo.ClosePopup();
                    else combo.ShowPopup();
                }
                if (cb is LookUpEditBase)
                {
                    LookUpEditBase combo1 = (LookUpEditBase)cb;
                    // For lookup editors an open popup is shown again and a closed one is closed,
                    // so Space never opens a closed lookup.
                    if (combo1.IsPopupOpen) combo1.ShowPopup();
                    else combo1.ClosePopup();
                }
            }
        }
        #endregion

        #region for Get Checkbox yes/no value for exchange

        /// <summary>
        /// to check radio button not checked multiple times
        /// </summary>
        /// <param name="ln1stExch">1 Para</param>
        /// <param name="ln2stExch">2 Para</param>
        /// <param name="ln3stExch">3 Para</param>
        /// <param name="ln4stExch">4 Para</param>
        /// <param name="ln5stExch">5 Para</param>
        /// <param name="ln6stExch">6 Para</param>
        /// <returns>"True" when the first value equals any other value, otherwise "false"</returns>
        public string checkExchange(string ln1stExch = "", string ln2stExch = "", string ln3stExch = "", string ln4stExch = "", string ln5stExch = "", string ln6stExch = "")
        {
            // Only the first value is compared with the rest; a repeat among the second to sixth
            // values is not detected, and two omitted arguments both default to "" and count as
            // equal.
            if (ln1stExch == ln2stExch || ln1stExch == ln3stExch || ln1stExch == ln4stExch || ln1stExch == ln5stExch || ln1stExch == ln6stExch)
            {
                // Returns text, not a bool, with "True" and "false" spelled in different case, so
                // callers must compare in the same spelling.
                return "True";
            }
            return "false";
        }
        #endregion
        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = false;
            // With "All" ticked every firm is selected and the editor locked, so the report covers
            // all firms.
            cbcFirm.SelectAllItems();
            chkFirmFlag = false;
        }

        private void chkFirm_Unchecked(object sender, RoutedEventArgs e)
        {

            cbcFirm.IsEnabled = true;
            // Unticking falls back to the first firm rather than an empty selection.
            cbcFirm.SelectedIndex = 0;
            chkFirmFlag = true;
        }
    }
}
