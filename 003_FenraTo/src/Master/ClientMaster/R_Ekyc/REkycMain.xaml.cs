/*
 * Lists e-KYC requests in a grid and opens a detail window for the selected row. On construction
 * it lays out the empty grid columns, loads the firm list asynchronously into the company combo
 * while preselecting the current firm, and wires the navigation refresh. Refresh sends the
 * entire-date flag, date range, company, request type and upper-cased client code to the master
 * service. Its completion handler decodes the first returned container into rows and rebuilds the
 * grid with a trailing button column. Dispose detaches the firm handler, aborts that client and
 * releases the list and layout controls.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;
using FenraTo.DayToDayProxy;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using MasterProxy = FenraTo.MasterProxy;
#endregion

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    public partial class REkycMain : BaseControl     
    {

        /// <summary>
        /// Firm rows from the day-to-day service, reset to null before each decode and bound as the
        /// company combo's source.
        /// </summary>
        List<Model.GetFirmMaster> mFirmdetails = null;
        DayToDayServiceClient _proxyday = null;
        MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Container and window from the latest row click; each click replaces both.
        /// </summary>
        REkycContainer _EkycContainer = null;
        DevExpress.Xpf.Core.DXWindow dxEkycContainer = null;
        /// <summary>
        /// Rows bound to the grid, replaced by each refresh result and cleared then nulled in
        /// Dispose.
        /// </summary>
        List<Model.REkycSC> _listEkycMain = new
            List<Model.REkycSC>();
        /// <summary>
        /// Set only when the check box raises Loaded; RefreshClick reads it.
        /// </summary>
        CheckEdit nchkEntireDate = null;
        /// <summary>
        /// Initial checked state applied once at load; the shown code never changes it.
        /// </summary>
        bool lbnchkEntireDate = true;

      
        public REkycMain()
        {
            InitializeComponent();

            this._CurrActionControl = navCrud;
            FillFirm();
            ButtonFuncCall();
          
        }
        public void FillFirm()
        {
            // Passing null builds the headers only, with no items source and no button column,
            // until data arrives.
            GridColumnGenerator(null);
            _proxyday = ServiceFactory.CreateDayToDayClient();
            _proxyday.GetFirmMasterCompleted += new EventHandler<GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
            // The reply is handled later in _proxyday_GetFirmMasterCompleted; no user state is
            // passed.
            _proxyday.GetFirmMasterAsync(null);
        }
        void ButtonFuncCall()
        {
            // The lambda always returns true, because rows arrive later through
            // _MasterProxy_getEkycMainDetailsCompleted rather than through this result.
            navCrud.RefreshFunc = new Func<bool>(() => { RefreshClick(); return true; });
        }
        public void RefreshClick()
        {
            IsLoading = true;
            // Collapses the nullable IsChecked so unchecked and indeterminate both send false.
            bool chkEntireDate = nchkEntireDate.IsChecked == true ? true : false;
                    // Each refresh creates a new master client and attaches the completion handler
                    // to it.
                    _MasterProxy= ServiceFactory.CreateMasterClient();
                    _MasterProxy.getEkycMainDetailsCompleted += new EventHandler<MasterProxy.getEkycMainDetailsCompletedEventArgs>(_MasterProxy_getEkycMainDetailsCompleted);
                    // The two status arguments are fixed literals; the date pickers are sent even
                    // when entire-date mode has disabled them.
                    _MasterProxy.getEkycMainDetailsAsync(chkEntireDate,dtstart.DateTime, dtEnd.DateTime, this.cboCompanies.Text, CboRequestType.Text, txtCliencode.Text.ToUpper(),  "PENDING", "SIGNED", null);

        }

        void GridColumnGenerator(List<Model.REkycSC> mContainer)
        {
            // Clearing first keeps repeated calls from stacking duplicate columns or showing stale
            // rows.
            gridEkycmain.Columns.Clear();
            gridEkycmain.ItemsSource = null;
            GridColumn dgh = new GridColumn();
            string strHeader = string.Empty, strBindings = string.Empty, strWidth = string.Empty,
                    strDataType = string.Empty, strAllowEditing = string.Empty, strEditTemplate = string.Empty, strVisibility = string.Empty;
            SearchBox _SearchContainer = new SearchBox();
            // Each string below is a pipe-delimited list in which the n-th entry describes the
            // n-th column, so all lists must stay in the same order.
            strHeader = "Client COde|Client Name|PAN Number|Mobile Number|Email ID|Request Type|EKYC Doc ID";
            strBindings = "CCLIENTCODE|FIBSACCT|CPANNUMBER|CMOBILENUMBER|CEMAILADDRESS|CREQUESTTYPE|NEKYCDOUCMENTNO";
            strWidth = "90|220|100|100|120|200|80|50";
            strDataType = "C|C|C|C|C|C|N";
            strAllowEditing = "Y|Y|Y|Y|Y|Y|Y";
            strEditTemplate = "N|N|N|N|N|N|N";
            _SearchContainer.Generate(strHeader, strBindings, strAllowEditing, strWidth, strDataType, strEditTemplate, gridEkycmain, "", false, "", "");
            if (mContainer != null)
            {
                if (mContainer.Count > 0)
                {
                    // Binds the _listEkycMain field rather than the argument; the only shown
                    // caller passes that same list.
                    gridEkycmain.ItemsSource = _listEkycMain;
                    // Adds a header-less column drawn with the "button" resource template, only
                    // when at least one row came back.
                    dgh = new GridColumn();
                    dgh.DisplayTemplate = (ControlTemplate)FindResource("button");
                    gridEkycmain.Columns.Add(dgh);
                }
            }
        }

      
        public string GetTitle()
        {
            return "R-Ekyc";
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return txtCliencode; }
        }
        public void Dispose()
        {

            if (_proxyday != null)
            {
                // Delegate removal matches on target and method, so this new instance removes the
                // handler added in FillFirm, or does nothing if the completion handler already
                // removed it.
                _proxyday.GetFirmMasterCompleted -= new EventHandler<GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
                _proxyday.Abort();
                _proxyday = null;
            }
            if (_listEkycMain != null)
                _listEkycMain.Clear();
            _listEkycMain = null;
            if (cboCompanies != null)
            {
                cboCompanies.DataContext = null;
                cboCompanies.ItemsSource = null;
                cboCompanies.DisplayMember = null;
                cboCompanies.ValueMember = null;
            }
            cboCompanies = null;
            if (CboRequestType != null)
            {
                CboRequestType.DataContext = null;
                CboRequestType.ItemsSource = null;
                CboRequestType.DisplayMember = null;
                CboRequestType.ValueMember = null;
            }
            CboRequestType = null;
            dtEnd = null;
            dtstart = null;
            if (gridEkycmain != null)
            {
                gridEkycmain.DataContext = null;
                gridEkycmain.TotalSummary.Clear();
                gridEkycmain.GroupSummary.Clear();
                gridEkycmain.ItemsSource = null;
                gridEkycmain.Columns.Clear();
            }
            dgvEkycmain = null;
            gridEkycmain = null;
            // From here on, members are dereferenced without null checks, so a second Dispose call
            // would throw a NullReferenceException.
            laygrpEntireDate.Children.Clear();
            laygrpEntireDate.Header = null;
            laygrpEntireDate = null;
            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;
            lytGrp2.Children.Clear();
            lytGrp2.Header = null;
            lytGrp2 = null;
            lytGrp3.Children.Clear();
            lytGrp3.Header = null;
            lytGrp3 = null;
            lytGrp4.Children.Clear();
            lytGrp4.Header = null;
            lytGrp4 = null;
            layoutItem1.Label = null;
            layoutItem1.Content = null;
            layoutItem1 = null;
            layoutItem2.Label = null;
            layoutItem2.Content = null;
            layoutItem2 = null;
            layoutItem10.Label = null;
            layoutItem10.Content = null;
            layoutItem10 = null;
            lyClientCode.Label = null;
            lyClientCode.Content = null;
            lyClientCode = null;

            lyRequestpendings.Label = null;
            lyRequestpendings.Content = null;
            lyRequestpendings = null;
            lyRequestType.Label = null;
            lyRequestType.Content = null;
            lyRequestType = null;


        }

        private void nchkDate_Loaded(object sender, RoutedEventArgs e)
        {
            // Takes the editor from the sender, applies the stored initial state, and unhooks
            // itself so a later Loaded does not reset the user's choice.
            nchkEntireDate = (CheckEdit)sender;
            nchkEntireDate.IsChecked = lbnchkEntireDate;
            nchkEntireDate.Loaded -= new RoutedEventHandler(nchkDate_Loaded);
        }
        private void nchkDate_Checked(object sender, RoutedEventArgs e)
        {
            nchkEntireDate.IsChecked = true;
            // Entire-date mode disables the range pickers; RefreshClick still reads their values.
            dtstart.IsEnabled = false;
            dtEnd.IsEnabled = false;
        }
        private void nchkDate_Unchecked(object sender, RoutedEventArgs e)
        {
            nchkEntireDate.IsChecked = false;
            dtstart.IsEnabled = true;
            dtEnd.IsEnabled = true;
        }
        #region Proxy Events

        void _proxyday_GetFirmMasterCompleted(object sender, FenraTo.DayToDayProxy.GetFirmMasterCompletedEventArgs e)
        {
            // Unsubscribing first makes the handler one-shot, even when the reply is an error.
            _proxyday.GetFirmMasterCompleted -= new EventHandler<GetFirmMasterCompletedEventArgs>(_proxyday_GetFirmMasterCompleted);
            mFirmdetails = null;
            // The combo is filled only if both the error check and the decode into mFirmdetails
            // succeed; otherwise it stays unchanged.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.GetFirmMaster>>(e.Result, out mFirmdetails, true, "", ""))
            {
                cboCompanies.ItemsSource = mFirmdetails;
                cboCompanies.ValueMember = "CUSERFIRMCODE";
                cboCompanies.DisplayMember = "CUSERFIRMCODE";
                // The loop continues after a match, so the last matching firm wins; with codes
                // "01" and "02" and current firm "02", index 1 is selected.
                for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                {
                    if ((mFirmdetails[i].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber))
                        cboCompanies.SelectedIndex = i;
                       
                }

            }
        }
        #region Proxy Events
        void _MasterProxy_getEkycMainDetailsCompleted(object sender, FenraTo.MasterProxy.getEkycMainDetailsCompletedEventArgs e)
        {
            List<Model.ListContainer> mTemp = null;
            // Loading is cleared before the error check, so the busy state also ends on failure.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mTemp, false, "", ""))
            {
                // Only the first container is read, and its ListItem is decoded into REkycSC rows.
                _listEkycMain = DeCompressor.Execute<List<Model.REkycSC>>(mTemp[0].ListItem, "");
                   

                GridColumnGenerator(_listEkycMain);
            }
        }
        #endregion

        #endregion
        private void btnEkycClick_Click(object sender, EventArgs e)
        {
            // The cast runs without a check, so with no selection null is passed to
            // REkycContainer.
            Model.REkycSC _eKYCSC = (Model.REkycSC)gridEkycmain.SelectedItem;
            _EkycContainer = new REkycContainer(_eKYCSC);
            dxEkycContainer = new DevExpress.Xpf.Core.DXWindow();
            dxEkycContainer.HorizontalAlignment = HorizontalAlignment.Center;
            dxEkycContainer.VerticalAlignment = VerticalAlignment.Top;
            dxEkycContainer.Title = "R-Ekyc";
            dxEkycContainer.Content = _EkycContainer;
            // Show is modeless, so several windows can stay open while the fields keep only the
            // latest.
            dxEkycContainer.Show();



        }

       
    }
}
