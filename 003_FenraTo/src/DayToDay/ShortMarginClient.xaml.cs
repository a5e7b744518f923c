/*
 * Shows short-margin client records for a chosen date range in a grid, with toolbar actions for
 * refresh, shortcut info and Excel export. The constructor wires the toolbar delegates, fills the
 * shortcut guide, sets both dates to today and starts an async role check whose reply enables or
 * disables Export. Refresh parses the two dates and calls the day-to-day service asynchronously,
 * and its completion handler detaches itself, unpacks the reply through DeCompressor and binds the
 * list to the grid. Dispose detaches the handlers, aborts both service clients and drops the
 * control's references.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using Model;
using System.Globalization;
using System.ServiceModel;

namespace FenraTo.DayToDay
{
    public partial class ShortMarginClient : BaseControl, IBaseControl 
    { 
        /// <summary>
        /// Supplies Current_Url, the endpoint address given to the role-check client.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Created in CheckRole and replaced by a new client on each export, so Dispose aborts
        /// whichever was created last.
        /// </summary>
        AddonServiceClient _proxyaddon = null;
        DayToDayServiceClient mClient = null; 
        /// <summary>
        /// Holds the last unpacked result, which is also the grid's ItemsSource.
        /// </summary>
        List<ShortMarginClientSC> lstClient = null;

        public ShortMarginClient()
        {
            InitializeComponent();
            _CurrActionControl = ActControl;
            ShortCutBind();
            ActionFunction();
            // The editors are given formatted strings here, but Refresh reads them back through
            // their DateTime property.
            deStartDate.EditValue = DateTime.Today.ToString("dd/MMM/yyyy");
            deEndDate.EditValue = DateTime.Today.ToString("dd/MMM/yyyy");

            CheckRole();
        }

        private void CheckRole()
        {
            if (_proxyaddon == null)
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress clientendpadd = new EndpointAddress(app.Current_Url);
                _proxyaddon.Endpoint.Address = clientendpadd;
            }

            _proxyaddon.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            // The screen key matches the STr4 value on the Refresh entry in ShortCutBind.
            _proxyaddon.GetRolesDetailsAsync("SHORTMARGINCLIENT", "", "");
        }


        void _proxyaddon_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Delegates compare equal by target and method, so this new delegate removes the one
            // added in CheckRole and the handler runs once per request.
            _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                // The first entry of the role list, converted to bool, switches the Export button
                // on or off; an empty list leaves the button as it was.
                if (e.Result != null && e.Result.Count > 0)
                    ActControl.EnableButton(AppControls.ButtonType.Export, Convert.ToBoolean(e.Result[0]));
            }
        }

        public void ActionFunction()
        {
            ActControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
            ActControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
        }      

        bool Excel_Click()
        {
            if (grConShortMarginClient.ItemsSource != null)
            {
                // A fresh client from the factory, without the Current_Url endpoint that CheckRole
                // assigns.
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                // Records the export action without waiting for the reply.
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Short Margin Client - Excel Click", 2386);

                // The sheet heading joins the financial year and both dates in dd/MM/yyyy form.
                string FromTODate = String.Format("Short Margin Client for the Financial Year " + CurrentCompany.FinancialYear + " " + "|For Date Range" + " " + "From" + " " + ":" +" "
                   + deStartDate.DateTime.ToString("dd/MM/yyyy") + " " + "  " + "To" + " " + ":" + " " + deEndDate.DateTime.ToString("dd/MM/yyyy") + "");

                string error = ExportToExcel.ExportDataGrid(grConShortMarginClient, "Short_Margin_Client", "Short_Margin_Client", FromTODate, CurrentCompany.Telnofen, "", "Cyan", AppResources.XLVersion);

                // Any non-blank text returned by the exporter is shown to the user under the title
                // "Export done".
                if (!string.IsNullOrWhiteSpace(error))
                    MessageHelper.Show(error, "Export done");
            }
            else
            {
                MessageHelper.Show("No data Exists", "", grConShortMarginClient);
            }

            // Reached on both paths, so the loading state is cleared whether or not anything was
            // exported.
            IsLoading = false;
            return true;
        }

        bool Refresh_Click()
        {
            IsLoading = false;
            // Parsing succeeds only when the current culture's default DateTime string begins with
            // a dd/MM/yyyy date; otherwise ParseExact throws a FormatException. The cut to 10
            // characters drops the time part.
            DateTime frmDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime toDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Each refresh uses a new client; the field keeps only the latest one for Dispose.
            mClient = ServiceFactory.CreateDayToDayClient();
            mClient.getShortMarginCliCompleted += new EventHandler<getShortMarginCliCompletedEventArgs>(mClient_getShortMarginCliCompleted);   
              
            mClient.getShortMarginCliAsync(frmDate, toDate);
           
            return true;
        }

        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            List<AppControls.tbllds> lstKeyGuide = new List<AppControls.tbllds>();
            lstKeyGuide.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "SHORTMARGINCLIENT" });
            lstKeyGuide.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" }); 
            ShortcutKeyInfo.FillGrid(lstKeyGuide, true);
            lstKeyGuide = null;
        }

        void mClient_getShortMarginCliCompleted(object sender, getShortMarginCliCompletedEventArgs e)
        {
            // Casting sender detaches the handler from the client that actually replied, even if a
            // later refresh has already replaced mClient.
            IsLoading = false;
            ((DayToDayServiceClient)sender).getShortMarginCliCompleted -= new EventHandler<getShortMarginCliCompletedEventArgs>(mClient_getShortMarginCliCompleted);
            lstClient = new List<ShortMarginClientSC>();
            // Rows are bound only when ErrorHandle returns true and Execute then unpacks e.Result
            // into lstClient.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (DeCompressor.Execute<List<ShortMarginClientSC>>(e.Result, out lstClient, true, "", ""))
                {
                    // An empty result keeps the rows already shown and reports the message against
                    // the start date editor.
                    if (lstClient.Count > 0)
                    {
                        grConShortMarginClient.ItemsSource = null;
                        grConShortMarginClient.ItemsSource = lstClient;
                    }
                    else
                        MessageHelper.Show("No Details Exists For This Criteria", "", deStartDate);
                }
            }
        }

        #region IBaseControl
        public string GetTitle()
        {
            return "Short Margin Client";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return deStartDate;
            }
        }

        /// <summary>
        /// After this runs, the fields and named controls are null, so no other member of this
        /// control may be called.
        /// </summary>
        public void Dispose()
        {
            if (_proxyaddon != null)
            {
                _proxyaddon.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_proxyaddon_GetRolesDetailsCompleted);
                _proxyaddon.Abort();
                _proxyaddon = null;
            }

            if (mClient != null)
            {
                mClient.getShortMarginCliCompleted -= new EventHandler<getShortMarginCliCompletedEventArgs>(mClient_getShortMarginCliCompleted);
                mClient.Abort();
                mClient = null;
            }

            if (lstClient != null)
            {
                lstClient.Clear();
                lstClient = null;
            }

            // Nulling the named controls and the content releases the visual tree this control
            // holds.
            deStartDate = deEndDate = null;
            ActControl = null;
            grConShortMarginClient.Columns.Clear();
            grConShortMarginClient.ItemsSource = null;
            grConShortMarginClient = null;

            gcDate = gcClientCode = gcFinAmt = gcSchemeType = null;
            grVwShortMarginCli = null;
            MainLayout.DataContext = null;
            MainLayout = null;
            this.DataContext = this.Content = null;
        }
        #endregion
    }  
 
} 
