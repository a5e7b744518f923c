/*
 * A search window for instrument templates that calls the add-on service asynchronously. Picking a
 * segment clears the filter fields. For any segment other than Equity, it then requests expiry
 * dates and option types to fill two combo boxes; for Equity, those filters are hidden instead.
 * The Search button creates a new service client for each request, sends every filter plus the
 * strike range and DateChange flag, and binds the returned rows to the grid. Each completion
 * handler detaches itself and clears the busy indicators that were set before the call.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using AppControls;
using Model;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using System.Windows.Media.Animation;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.Parameters;


namespace FenraTo.DraleVik
{
    public partial class InstrumentTemplateSearch : BaseDXWindowControl
    {
        private DateTime currentdate;
        /// <summary>
        /// Replaced with a fresh client on every expiry load and every search; each handler is
        /// attached to that new instance.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient _mClient = null;
        /// <summary>
        /// Passed as the final argument of each search request.
        /// </summary>
        bool DateChange = false;
        public InstrumentTemplateSearch()
        {
            InitializeComponent();
            // Uses the segment text as it stands right after InitializeComponent, so a window
            // whose initial segment is not Equity loads expiry dates as soon as it is built.
            if (cmbSegment.Text != "Equity")
            {
                _mClient = ServiceFactory.CreateAddonServiceClient();
                _mClient.LoadExpiryDateCompleted += new EventHandler<LoadExpiryDateCompletedEventArgs>(_mClient_LoadExpiryDateCompleted);
                _mClient.LoadExpiryDateAsync(cmbSegment.Text, null);
            }
        }
        #region Header Checkbox
        /// <summary>
        /// Clicking the isSelected column header copies row 0's current value to every visible row
        /// rather than inverting it: if row 0 is ticked, all rows become ticked, and if it is
        /// clear, all become clear.
        /// </summary>
        private void gvCTCL_ColumnHeaderClick(object sender, DevExpress.Xpf.Grid.ColumnHeaderClickEventArgs e)
        {
            String fieldName = e.Column.FieldName;
            if (fieldName.Equals("isSelected") && grCtcl.VisibleRowCount > 0)
            {
                bool check = (bool)grCtcl.GetCellValue(0, fieldName);
                for (int rowIndex = 0; rowIndex < grCtcl.VisibleRowCount; rowIndex++)
                {
                    grCtcl.SetCellValue(rowIndex, fieldName, check);
                }
            }
        }
        #endregion
        public string GetTitle()
        {
            return null;
        }
        /// <summary>
        /// Expects the result to unpack into at least two lists, the first holding expiry dates and
        /// the second option types. The handler detaches from the client that raised it, so it runs
        /// once per request.
        /// </summary>
        void _mClient_LoadExpiryDateCompleted(object sender, LoadExpiryDateCompletedEventArgs e)
        {
            biPrintPropertiesView.IsBusy = false;
            ((AddonServiceClient)sender).LoadExpiryDateCompleted -= new EventHandler<LoadExpiryDateCompletedEventArgs>(_mClient_LoadExpiryDateCompleted);
            List<ListContainer> L = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out L))
            {
                List<getCTCLTemplateMaster> M = DeCompressor.Execute<List<getCTCLTemplateMaster>>(L[0].ListItem);
                // Inserting at M.Count appends a blank entry after the real dates, which gives the
                // combo an empty choice at the end.
                M.Insert(M.Count, new getCTCLTemplateMaster());
                cmbExpiryDate.ItemsSource = M;
                cmbExpiryDate.DisplayMember = "Expirydate";
                cmbExpiryDate.ValueMember = "Expirydate";
                List<getCTCLTemplateMaster> N = DeCompressor.Execute<List<getCTCLTemplateMaster>>(L[1].ListItem);

                cmbOptionType.ItemsSource = N;
                cmbOptionType.ValueMember = "OptionType";
                cmbOptionType.DisplayMember = "OptionType";
            }
        }

        /// <summary>
        /// On any error or unreadable result, the grid is left empty rather than showing rows from
        /// an earlier search.
        /// </summary>
        void _mClient_LoadEquateDataCompleted(object sender, LoadEquateDataCompletedEventArgs e)
        {
            biPrintPropertiesView.IsBusy = false;
            grCtcl.ShowLoadingPanel = false;
            _mClient.LoadEquateDataCompleted -= new EventHandler<LoadEquateDataCompletedEventArgs>(_mClient_LoadEquateDataCompleted);
            List<getCTCLTemplateMaster> L = new List<getCTCLTemplateMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getCTCLTemplateMaster>>(e.Result, out L))
            {
                grCtcl.ItemsSource = L;
            }
            else
                grCtcl.ItemsSource = null;

        }
        private void btnSearch_Click(object sender, RoutedEventArgs e)
        {
            // Both busy flags are cleared in _mClient_LoadEquateDataCompleted, on success and on
            // failure alike, or below when a strike field cannot be read.
            biPrintPropertiesView.IsBusy = true;
            grCtcl.ShowLoadingPanel = true;
            grCtcl.ItemsSource = null;
            _mClient = ServiceFactory.CreateAddonServiceClient();
            _mClient.LoadEquateDataCompleted += new EventHandler<LoadEquateDataCompletedEventArgs>(_mClient_LoadEquateDataCompleted);
            try
            {
                // Empty strike fields become 0. Text such as "abc", a lone space, or a number
                // above Int32.MaxValue throws before the request is sent, and the catch blocks
                // then undo the setup above.
                _mClient.LoadEquateDataAsync(cmbSegment.Text, cmbCode.Text, cmbSymbol.Text, ctxtSeries.Text, ctxtName.Text, cmbExpiryDate.Text, cmbOptionType.Text, string.IsNullOrEmpty(ctxtFrom.Text) ? 0 :Convert.ToInt32(ctxtFrom.Text), string.IsNullOrEmpty(ctxtTo.Text) ? 0 : Convert.ToInt32(ctxtTo.Text), DateChange);
            }
            catch (FormatException)
            {
                ResetSearchBusy();
            }
            catch (OverflowException)
            {
                ResetSearchBusy();
            }
        }

        /// <summary>
        /// Undoes btnSearch_Click's setup when no request was started, because no completion will
        /// arrive to detach the handler or clear the busy state.
        /// </summary>
        private void ResetSearchBusy()
        {
            _mClient.LoadEquateDataCompleted -= new EventHandler<LoadEquateDataCompletedEventArgs>(_mClient_LoadEquateDataCompleted);
            biPrintPropertiesView.IsBusy = false;
            grCtcl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Every filter field is cleared and the option type is reset to index 0 before the
        /// segment's layout is chosen. Busy is cleared here for Equity; for other segments it stays
        /// set until the expiry load completes.
        /// </summary>
        private void cmbSegment_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            biPrintPropertiesView.IsBusy = true;
            cmbCode.Text = cmbSymbol.Text = ctxtSeries.Text = ctxtName.Text = ctxtFrom.Text = ctxtTo.Text = cmbExpiryDate.Text = string.Empty;
            cmbOptionType.SelectedIndex = 0;
            if (cmbSegment.Text.Equals("Equity"))
            {
                LayExpiryDate.Visibility = LayOptionType.Visibility = LayStrikePrice.Visibility = Visibility.Collapsed;
                biPrintPropertiesView.IsBusy = false;
            }
            else
                LayExpiryDate.Visibility = LayOptionType.Visibility = LayStrikePrice.Visibility = Visibility.Visible;
            if (cmbSegment.Text != "Equity")
            {
                _mClient = ServiceFactory.CreateAddonServiceClient();
                _mClient.LoadExpiryDateCompleted += new EventHandler<LoadExpiryDateCompletedEventArgs>(_mClient_LoadExpiryDateCompleted);
                _mClient.LoadExpiryDateAsync(cmbSegment.Text, null);
            }
        }
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            for (int rowIndex = 0; rowIndex <= (grCtcl.VisibleRowCount - 1); rowIndex++)
            {
                bool check = (bool)grCtcl.GetCellValue(rowIndex, grCtcl.Columns["isSelected"]);
            }
            gvCTCL.CommitEditing();
        }

        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {

        }
        #region Dispose
        /// <summary>
        /// Sets the service client and each named layout item, editor, grid and column field to
        /// null.
        /// </summary>
        public void Dispose()
        {
            _mClient = null;
            biPrintPropertiesView = null;
            LayInstruement = null;
            LaySegment = null;
            cmbSegment = null;
            LayCode = null;
            cmbCode = null;
            LaySymbol = null;
            cmbSymbol = null;
            LaySeries = null;
            ctxtSeries = null;
            LayName = null;
            ctxtName = null;
            LayExpiryDate = null;
            cmbExpiryDate = null;
            LayOptionType = null;
            cmbOptionType = null;
            LayStrikePrice = null;
            ctxtFrom = null;
            ctxtTo = null;
            btnSearch = null;
            grCtcl = null;
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col4 = null;
            Col11 = null;
            Col2347 = null;
            Col7 = null;
            Col13 = null;
            Col12 = null;
            Col13453 = null;
            Col153 = null;
            Col15443 = null;
            gvCTCL = null;
            prgrBarSvGrdLyt = null;
        }
        #endregion

        #region DefaultFocusableControl
        /// <summary>
        /// Returns null, so no control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        #endregion

        private void dtExpiryDate_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {

        }


    }
}
