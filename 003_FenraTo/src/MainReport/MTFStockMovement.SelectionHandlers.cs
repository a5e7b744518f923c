/*
 * Handles the stock movement report screen's events and helpers. When the exchange master call
 * completes, its data fills the exchange combo. The import checkbox switches input between a file
 * and the client/DP selection, and picking a DP stores its details and rebuilds the grid columns.
 * The firm-list and role requests attach their completion handlers before starting. A
 * DispatcherTimer set from the spin editor re-runs the refresh on each tick.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using FenraTo.UtilityServiceProxy;
using Model;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for MTFStockMovement.xaml
    /// </summary>
    public partial class MTFStockMovement : BaseControl, IBaseControl
    {
        #region Exchange Type
        /// <summary>
        /// Detaches itself so it runs once per request, and clears the loading state before the
        /// error check so the indicator also stops on failure; the list is bound only when both
        /// ErrorHandle and Execute succeed.
        /// </summary>
        void _master_getExchangeMasterCompleted(object sender, MasterProxy.getExchangeMasterCompletedEventArgs e)
        {
            IsLoading = false;
            _master.getExchangeMasterCompleted -= _master_getExchangeMasterCompleted;
            List<Model.getExchangeMast> loParam;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loParam, false))
            {
                cboExchange.ItemsSource = loParam;
                cboExchange.SelectedIndex = 0;
            }
        }
        #endregion Exchange Type 
        private void chkPoatoNonpoa_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // IsChecked is nullable, so only an explicit true turns on file import; false or null
            // take the else branch, which also clears the file name.
            if (chkPoatoNonpoa.IsChecked == true)
            {
                lbFileImport = true;
                btnPath.IsEnabled = txtFileName.IsEnabled = true;
                ctxtClientCode.IsEnabled = btnSearch.IsEnabled = 
                    txtClName.IsEnabled = lePledgeedpid.IsEnabled = txtdpcode.IsEnabled =false;
            }
            else
            {
                lbFileImport=false;
                txtFileName.Text = string.Empty;
                ctxtClientCode.IsEnabled = btnSearch.IsEnabled =
                    txtClName.IsEnabled = lePledgeedpid.IsEnabled = txtdpcode.IsEnabled = true;
            }
        }
        private string GenerateReportHeader()
        {
            string ReportHeader = string.Empty;
            try
            {
                // A '|' separates the financial-year part from the date-range part, each date
                // taken from the editor's display text.
                ReportHeader += "Register Of Securities Details for the Financial Year :" + CurrentCompany.FinancialYear + "|"
                    + "From Date :" + dtStart.DisplayText + "  To :" + dtEnd.DisplayText;

                viewmtfstockmovre.CustomReportHeader = ReportHeader;
            }
            catch (Exception ex)
            {
                // On failure the message is shown and whatever text was built so far is returned,
                // empty if the failure came before the concatenation finished.
                MessageHelper.Show(ex.Message);
            }

            return ReportHeader;
           
        }

        #region Fill Firm
        void FillFirm()
        {
            // Each call creates a new client and subscribes the handler on that new instance only.
            lodata = ServiceFactory.CreateUtilityServiceClient();
            lodata.GetFirmListForMaxPosCompleted += new EventHandler<UtilityServiceProxy.GetFirmListForMaxPosCompletedEventArgs>(lodata_GetFirmListForMaxPosCompleted);
            lodata.GetFirmListForMaxPosAsync(null);
        }
        #endregion
        private void lePledgeedpid_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A negative index means nothing is selected, so the stored DP fields stay unchanged.
            if (lePledgeedpid.SelectedIndex < 0) return;
            DPDetailsSC loData = lePledgeedpid.SelectedItem as DPDetailsSC;
            if (loData != null)
            {
                lePledgeedpid.Text = loData.Cdpid;
                txtdpcode.Text = loData.Cdpcode;
				// The POA flag is stored and the columns are then rebuilt for the newly chosen DP.
				tcpoaflag = loData.Cpoagiven;
                GridColumnGenerator(string.Empty);
            }

        }
        private void spintimer_LostFocus(object sender, RoutedEventArgs e)
        {
            if (spintimer.Value > 0)
            {
                ErrorWindow.Result lvalue = MessageHelper.Show("Would you like to Enable Auto Refresh for every " + spintimer.Value + " Minutes ", "Auto Refresh", MsgBoxBtnType.YesNo);
                if (lvalue == ErrorWindow.Result.Yes)
                {
                    // Any earlier timer is stopped before a new one replaces the field.
                    if (_Timer != null)
                        _Timer.Stop();
                    _Timer = new DispatcherTimer();
                    // Convert.ToInt16 rounds the decimal value to the nearest whole minute, ties
                    // to even: 2.5 gives 2 and 3.5 gives 4.
                    _Timer.Interval = TimeSpan.FromMinutes(Convert.ToInt16(spintimer.Value));
                    _Timer.Tick += (src, e1) => { BtnBasic_RefreshClick(); };
                    _Timer.Start();
                    // Refreshes at once instead of waiting one full interval for the first tick.
                    BtnBasic_RefreshClick();
                    // The loading indicator is shown only while the grid has no data yet.
                    if (gridCanaraclient.ItemsSource == null)
                        IsLoading = true;
                }
                else
                {
                    // Declining resets the value to 0, so losing focus again does not prompt, and
                    // any running timer stops.
                    spintimer.Value = 0;
                    if (_Timer != null)
                        _Timer.Stop();
                }
            }
        }
        void CheckRole()
        {
            loaddonpro = ServiceFactory.CreateAddonServiceClient();
            loaddonpro.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loaddonpro_GetRolesDetailsCompleted);
            // Two option names map to their own role keys; any other name falls back to
            // "IPOAPPLICATON".
            loaddonpro.GetRolesDetailsAsync(tcoptionname == "brPersonalAd2850" ? "CHQNUMBERUPDATE" : tcoptionname == "brperadd22984" ? "UPDATEPOANONPOA" : "IPOAPPLICATON", string.Empty, string.Empty);
        }
     
        private void ShowSearch(bool RangeSelected)
        {
            
            // The range flag is set and the columns rebuilt before the search dialog opens.
            IsRangeFromSelected = RangeSelected;
            GridColumnGenerator(string.Empty);
            search.RadioButtonChecked += new EventHandler(search_RadioButtonChecked);
            search.ShowDialog();
            
        }
       

    }
}
