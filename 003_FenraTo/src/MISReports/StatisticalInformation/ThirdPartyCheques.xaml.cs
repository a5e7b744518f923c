/*
 * Shows third-party cheque details for a chosen date range in a grid, with Excel export and
 * print-output options. The constructor binds the action-bar callbacks, fills the shortcut help,
 * and sets both date editors from the current company's financial year. Refresh checks the range
 * and starts an asynchronous service call. The completion handler unpacks the result into the grid
 * and sets the report header. Excel export first starts a usage-history call, then exports the
 * grid. Dispose aborts any open service clients, detaches their handlers and clears fields and
 * controls.
 */
#region -------- NameSpace Reffrences ----------
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using SolvoRa;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using Model;
using TalteTra;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;
using DevExpress.Mvvm.DataAnnotations;
using DevExpress.Mvvm;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
#endregion

namespace FenraTo.MISReports.StatisticalInformation
{
    #region -------- Class Declaration ----------
    public partial class ThirdPartyCheques : AppControls.BaseControl, AppControls.IBaseControl
    #endregion
    {
        #region -------- Constructor ----------
        public ThirdPartyCheques()
            {
                InitializeComponent();
                // Hands this screen's action bar to the base control before ActionFunction
                // attaches the handlers to it.
                _CurrActionControl = ActionControl;
                ActionFunction();
                ShortCutBind();
                 
                lstDetails = new List<LienFundSC>();  

                // Reads only the first ten characters of the financial-year strings as dd/MM/yyyy,
                // so any trailing time part is dropped. A string that does not start in that form
                // throws FormatException here.
                this.deStartDate.EditValue = System.DateTime.ParseExact(CurrentCompany.FinStartdate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                this.deEndDate.EditValue = System.DateTime.ParseExact(CurrentCompany.FinEnddate.Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            
            }
#endregion
        #region -------- WCF Declaration ----------
        /// <summary>
        /// Refresh creates a new client each time and stores it here. The completion handler
        /// compares its sender with this field to discard replies from earlier refreshes.
        /// </summary>
        MISReportsServiceClient mClient = null;
        /// <summary>
        /// Client for the usage-history call made on each Excel export. It is released in Dispose.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
#endregion
        #region -------- List Declaration ----------
        /// <summary>
        /// Holds the most recent result. The completion handler overwrites it through
        /// DeCompressor.Execute's out parameter.
        /// </summary>
        List<LienFundSC> lstDetails = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Used only briefly while the print window loads, then set back to null.
        /// </summary>
        List<tblld> _MainList = null;
        #endregion
        #region -------- String Declaration ----------
        /// <summary>
        /// Export scratch values. Excel_Click sets them and clears them again within the same call.
        /// </summary>
        string lcFileName = string.Empty;
            string lcHeader = string.Empty;
            string rslt = string.Empty;
#endregion
        #region --------  Action Bar  ----------
        /// <summary>
        /// Every action-bar callback returns true, whether or not it did any work.
        /// </summary>
        void ActionFunction()
            {
                ActionControl.ExportToExcelFunc = Excel_Click;
                ActionControl.RefreshFunc = Refresh_Click;
                ActionControl.InfoFunc = Info_Click;
            }
#endregion
        #region -------- Refresh ----------
        /// <summary>
        /// Clears the grid first, so an invalid range or an empty result leaves nothing on screen
        /// from the last query.
        /// </summary>
        bool Refresh_Click()
            {
                this.grConThirdPartyChq.ItemsSource = null;
        
                IsLoading = true;
        
                // Converting the DateTime to a string and cutting ten characters drops the time
                // part. This relies on the current culture writing the date as dd/MM/yyyy at the
                // start of the string.
                DateTime lcStartDate = System.DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0,10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime lcEndDate = System.DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Equal start and end dates are allowed. Only a start date after the end date
                // stops the call, and the loading flag is reset so the busy state does not stay
                // on.
                if (lcStartDate > lcEndDate)
                    {
                        IsLoading = false;
                MessageHelper.Show("Start Date cannot be greater than End Date", "Transacrtin Date Problem", deStartDate);
                    }
                    
                else
                    { 
                    
                // The handler is attached before the async call starts, so the completion cannot
                // be missed.
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.getThirdPartychequedetailsCompleted += new EventHandler<getThirdPartychequedetailsCompletedEventArgs>(mClient_getThirdPartychequedetailsCompleted);
                // Convert.ToInt16 turns the nullable checkbox value into 1 when checked and 0 when
                // unchecked or null.
                mClient.getThirdPartychequedetailsAsync(lcStartDate, lcEndDate, Convert.ToInt16(chkThirdPartyRev.IsChecked));
                    }
                return true;
            }
#endregion
        #region -------- Excel ----------
        bool Excel_Click()
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Records the Excel click for history. The completion handler only detaches itself
                // and does not wait for or use the result.
                mOptionHistory.OptionHistoryAsync("MISReports", "Client Statistical Information - Third Party Cheques - Excel Click", 1194);

                DateTime lcStartDate = System.DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime lcEndDate = System.DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Today's date is written as yyyyddMM, so the day comes before the month in the
                // file name.
                lcFileName = "ThirdPartyChq" + DateTime.Today.ToString("yyyyddMM");
                lcHeader = string.Empty;
                // Uses the same header text as the grid's report header set in the completion
                // handler, with the parsed dates.
                lcHeader = "Third Party Cheque Details for the F.Y. " + CurrentCompany.FinancialYear + "|Start Date : " + lcStartDate.ToString("dd/MM/yyyy") + " End Date " + lcEndDate.ToString("dd/MM/yyyy");
                rslt = ExportToExcel.ExportDataGrid(grConThirdPartyChq, lcFileName, "ThirdPartyChq", lcHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                lcFileName = null;
                lcHeader = null;

                // The success message appears only when the export returns a non-empty string.
                if (!string.IsNullOrEmpty(rslt))
                    MessageHelper.Show("Export Done", "Success", deStartDate);

                rslt = null;
                return true;
            }
        #endregion
        #region -------- Shortcut Key ----------
        /// <summary>
        /// Lists three shortcut entries: Excel, Refresh and Print. The list is released once the
        /// shortcut grid has been filled.
        /// </summary>
        void ShortCutBind()
            {
                lstShortcutInfo = new List<tbllds>();
                lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
                ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
                lstShortcutInfo = null;
            }

            /// <summary>
            /// Only turns on the shortcut help panel that ShortCutBind filled.
            /// </summary>
            bool Info_Click()
            {
                ShowShortcutKeyInfo = true;
                return true;
            }
        #endregion
        #region -------- Completed ----------
        void mClient_getThirdPartychequedetailsCompleted(object sender, getThirdPartychequedetailsCompletedEventArgs e)
            {
                ((MISReportsServiceClient)sender).getThirdPartychequedetailsCompleted -= new EventHandler<getThirdPartychequedetailsCompletedEventArgs>(mClient_getThirdPartychequedetailsCompleted);
                // The handler has already detached from this sender. A reply from a client that a
                // newer refresh replaced is then dropped, so only the latest query reaches the
                // grid.
                if (!ReferenceEquals(sender, mClient)) return;
                IsLoading = false ;
            // The grid is filled only when both DeCompressor calls return true. Otherwise the
            // final else shows the no-data message.
            if (DeCompressor.ErrorHandle(e.Error, "Error", deStartDate) && DeCompressor.Execute<List<LienFundSC>>(e.Result, out lstDetails))
                {
                    if (lstDetails != null)
                    {
                        // A null list and an empty list both show the same no-data message, and
                        // the grid stays empty as Refresh left it.
                        if (lstDetails.Count > 0)
                        {
                            this.grConThirdPartyChq.ItemsSource = null;
                            this.grConThirdPartyChq.ItemsSource = lstDetails;

                            // Builds the print header from the editors' current dates, not the
                            // values parsed in Refresh.
                            grVwThirdPartyChq.CustomReportHeader = "Third Party Cheque Details for the F.Y. " + CurrentCompany.FinancialYear + "|Start Date : " + this.deStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date " + this.deEndDate.DateTime.ToString("dd/MM/yyyy");
 
                        }
                        #region "no data"
                        else
                        {
                            MessageHelper.Show("No Details Exist for this Criteria", "No Data", deStartDate);
                        }
                        #endregion
                    }
                    #region "no Data"
                else
                    {
                        // Reached when unpacking succeeded but gave no list.
                        MessageHelper.Show("No Details Exist for this Criteria", "No Data", deStartDate);
                    }  
                    #endregion
                }
                #region "no Data"
            else
                {
                    // Shown when either DeCompressor call returns false.
                    MessageHelper.Show("No Details Exist for this Criteria", "No Data", deStartDate);
                }  
                #endregion
            }

            /// <summary>
            /// Only detaches itself, so each export's history client handles a single completion.
            /// </summary>
            void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
            {
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            }
        #endregion

            /// <summary>
            /// Sets up the output controls for the chosen target. Printer makes the copy count
            /// editable and the file name disabled and read-only. The two previews force one copy
            /// and make both copies and file name read-only. File enables an editable file name.
            /// Any other selection changes nothing. `|` evaluates both preview checks, which gives
            /// the same result as `||` here.
            /// </summary>
            private void wndPrintOption_LostFocus ( object sender, RoutedEventArgs e )
                {
                    if ( cboSlctOtput.SelectedItem.Equals ( "Printer" ).Equals ( true ) )
                        {
                            spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.IsEnableFileName = false;
                            cboSlctOtput.ReadOnlyTextFile = true;
                            spnNosCopy.IsTabStop = false;
                        }

                    else if ( cboSlctOtput.SelectedItem.Equals ( "Dos Preview" ).Equals ( true ) | cboSlctOtput.SelectedItem.Equals ( "Window Preview" ).Equals ( true ) )
                        {
                            cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                            cboSlctOtput.IsEnableFileName = false;
                            spnNosCopy.spnNoCpy.Text = "1";
                            spnNosCopy.IsTabStop = true;
                        }

                    else if ( cboSlctOtput.SelectedItem.Equals ( "File" ).Equals ( true ) )
                        {
                            cboSlctOtput.IsEnableFileName = true;
                            spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
                            spnNosCopy.IsTabStop = false;
                        }
                }

                // Load Event
            private void wndPrintOption_Loaded ( object sender, RoutedEventArgs e )
                {
                    // Removes the "Screen" entry from the output choices when the list is not
                    // empty. The cast requires the items source to be a List<tblld>.
                    if ( ( ( ( LookUpEditBase ) cboSlctOtput.cboSelectOutput ).ItemsSource as IList ).Count > 0 )
                        {
                            _MainList = new List<tblld> ( );
                            _MainList = ( List<tblld> ) ( ( LookUpEditBase ) cboSlctOtput.cboSelectOutput ).ItemsSource;
                            _MainList = _MainList.Where ( obj => obj.Str1 != "Screen" ).ToList ( );
                            ( ( LookUpEditBase ) cboSlctOtput.cboSelectOutput ).ItemsSource = _MainList;
                            _MainList = null;
                        }
                }

            /// <summary>
            /// Applies the same rules per output as wndPrintOption_LostFocus, but leaves the copies
            /// control's tab stop unchanged.
            /// </summary>
            private void spnNosCopy_LostFocus ( object sender, RoutedEventArgs e )
                {
                    if ( cboSlctOtput.SelectedItem.Equals ( "Printer" ) )
                        {
                            spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.IsEnableFileName = false;
                            cboSlctOtput.ReadOnlyTextFile = true;
                        }

                    else if ( cboSlctOtput.SelectedItem.Equals ( "Dos Preview" ) || cboSlctOtput.SelectedItem.Equals ( "Window Preview" ) )
                        {
                            cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                            cboSlctOtput.IsEnableFileName = false;
                            spnNosCopy.spnNoCpy.Text = "1";
                        }

                    else if ( cboSlctOtput.SelectedItem.Equals ( "File" ) )
                        {
                            cboSlctOtput.IsEnableFileName = true;
                            spnNosCopy.ReadOnlySpinNOCopies = cboSlctOtput.ReadOnlyTextFile = false;
                        }
                }


            #region --------  IBaseControl  ----------
            public string GetTitle()
                {
                    return "Third Party Cheques";
                }
            /// <summary>
            /// The start date editor gets focus first when the screen opens.
            /// </summary>
            public Control DefaultFocusableControl
            {
                get { return deStartDate; }
            }
            /// <summary>
            /// Each client is aborted before its handler is detached, so a pending call cannot
            /// update the grid after disposal. All fields, including named controls and the
            /// DataContext, are then set to null, so nothing on this instance can be used
            /// afterwards.
            /// </summary>
            public void Dispose()
            {
                if (mClient != null)
                    {
                        mClient.Abort();

                        mClient.getThirdPartychequedetailsCompleted -= new EventHandler<getThirdPartychequedetailsCompletedEventArgs>(mClient_getThirdPartychequedetailsCompleted);

                        mClient = null;
                    }
                if ( mOptionHistory != null
                    )
                    {
                        mOptionHistory.Abort ( );
                        mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                        mOptionHistory = null;
                    }

                lstDetails = null;
                lstShortcutInfo = null;
                _MainList = null;

                lcFileName = null;
                lcHeader = null;
                rslt = null;
                MainLayout = null;
                deStartDate = null;
                deEndDate = null;
                chkThirdPartyRev = null;
                ActionControl = null;

                grConThirdPartyChq = null;

                gcTrDate = null;
                gcClientCode = null;
                gcClientName = null;
                gcBankName = null;
                gcaccNo = null;
                gcReqAmt = null;
                gcFamily = null;
                gcSubFamily = null;
                gcTeamLeader = null;
                gcIntro = null;
                gcRelationship = null;
                gcDealer = null;
                gcSubCode = null;

                grVwThirdPartyChq = null;
                wndPrintOption = null;

                _CurrActionControl = null;
                Content = null;
                crud = null;
                lytNosCopy = null;
                lytRepSlctn = null;
                spnNosCopy = null;
                DataContext = null;
                biPrintPropertiesView = null;
                cboSlctOtput = null;
            }
            #endregion --------  IBaseControl  ----------
        }
    }
