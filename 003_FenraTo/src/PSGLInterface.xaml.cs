/*
 * Loads PSGL interface rows for a chosen transaction or accounting date, shows them in a grid, and
 * lets the user import, export, schedule a daily server job or save the grid as an Excel XML or
 * CSV file. Each toolbar action runs through a navCrud lambda that starts one asynchronous service
 * call and sets lRefreshedClicked. The matching Completed handler then detaches itself, clears
 * that flag, unlocks the inputs and resets the buttons. The radio buttons choose the date mode,
 * which is sent as "Y" with the transaction date or "N" with the accounting date, and the same
 * choice decides which date box is parsed and toggled. Service replies are judged by their leading
 * characters, with "99" taking the success branch, and the Excel writer relies on fixed column
 * positions for its date, amount and total cells.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Xml.Linq;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using System.Text;
using System.Windows.Controls;
using Model;

namespace FenraTo
{
    public partial class PSGLInterface : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Row type filled from the XML that loWebSrv_LD_DataTableCompleted unpacks; each property
        /// only wraps its backing field. Its member order matters to ExportDataGrid: counted from
        /// zero, Accounting_date and Date_created fall at indices 1 and 3, and Entered_dr and
        /// Entered_cr at 14 and 15, the positions the Excel writer treats as dates and amounts.
        /// </summary>
        public class tblPSGL
        {
            string mcStatus;
            public string Status
            {
                get { return mcStatus; }
                set { mcStatus = value; }
            }

            /// <summary>
            /// Set with Convert.ToDateTime on the element text, so a missing ACCOUNTING_DATE
            /// element throws instead of taking a default value.
            /// </summary>
            DateTime mcAccountingDate;
            public DateTime Accounting_date
            {
                get { return mcAccountingDate; }
                set { mcAccountingDate = value; }
            }

            string mcCurrencyCode;
            public string Currency_code
            {
                get { return mcCurrencyCode; }
                set { mcCurrencyCode = value; }
            }

            DateTime mcDateCreated;
            public DateTime Date_created
            {
                get { return mcDateCreated; }
                set { mcDateCreated = value; }
            }

            string mcCreatedBy;
            public string Created_by
            {
                get { return mcCreatedBy; }
                set { mcCreatedBy = value; }
            }

            string mcActualFlags;
            public string Actual_flag
            {
                get { return mcActualFlags; }
                set { mcActualFlags = value; }
            }

            string mcUserJECategoryName;
            public string User_je_category_name
            {
                get { return mcUserJECategoryName; }
                set { mcUserJECategoryName = value; }
            }

            string mcUserJESourceName;
            public string User_je_source_name
            {
                get { return mcUserJESourceName; }
                set { mcUserJESourceName = value; }
            }

            string mcSegment1;
            public string Segment1
            {
                get { return mcSegment1; }
                set { mcSegment1 = value; }
            }

            string mcSegment2;
            public string Segment2
            {
                get { return mcSegment2; }
                set { mcSegment2 = value; }
            }

            string mcSegment3;
            public string Segment3
            {
                get { return mcSegment3; }
                set { mcSegment3 = value; }
            }

            string mcSegment4;
            public string Segment4
            {
                get { return mcSegment4; }
                set { mcSegment4 = value; }
            }

            string mcSegment5;
            public string Segment5
            {
                get { return mcSegment5; }
                set { mcSegment5 = value; }
            }

            string mcSegment6;
            public string Segment6
            {
                get { return mcSegment6; }
                set { mcSegment6 = value; }
            }

            double mcEnteredDr;
            public double Entered_dr
            {
                get { return mcEnteredDr; }
                set { mcEnteredDr = value; }
            }

            double mcEnteredCr;
            public double Entered_cr
            {
                get { return mcEnteredCr; }
                set { mcEnteredCr = value; }
            }

            string mcReference1;
            public string Reference1
            {
                get { return mcReference1; }
                set { mcReference1 = value; }
            }

            string mcReference4;
            public string Reference4
            {
                get { return mcReference4; }
                set { mcReference4 = value; }
            }

            string mcReference5;
            public string Reference5
            {
                get { return mcReference5; }
                set { mcReference5 = value; }
            }

            string mcReference6;
            public string Reference6
            {
                get { return mcReference6; }
                set { mcReference6 = value; }
            }

            string mcReference10;
            public string Reference10
            {
                get { return mcReference10; }
                set { mcReference10 = value; }
            }

            string mcAttribute1;
            public string Attribute1
            {
                get { return mcAttribute1; }
                set { mcAttribute1 = value; }
            }

            string mcAttribute5;
            public string Attribute5
            {
                get { return mcAttribute5; }
                set { mcAttribute5 = value; }
            }

            string mcAttribute9;
            public string Attribute9
            {
                get { return mcAttribute9; }
                set { mcAttribute9 = value; }
            }

            string mcAttribute12;
            public string Attribute12
            {
                get { return mcAttribute12; }
                set { mcAttribute12 = value; }
            }

            string mcAttribute20;
            public string Attribute20
            {
                get { return mcAttribute20; }
                set { mcAttribute20 = value; }
            }
        }

        /// <summary>
        /// Rows parsed from the XML reply of the LD_Datatable path; bound to the grid and released
        /// in Dispose.
        /// </summary>
        List<tblPSGL> pics;
        /// <summary>
        /// Source of the session values that every request is built from, such as gcUserid,
        /// gcFirmnumber, gcFinancialYear, gcDataString and Current_Url.
        /// </summary>
        App app = (App)Application.Current;

        /// <summary>
        /// Passed unchanged as the error argument of LD_PSGLInterfaceAsync; only Dispose assigns it
        /// after construction.
        /// </summary>
        string p_error = string.Empty;
        /// <summary>
        /// Rows returned by getPSGLInterface and bound to the grid when a refresh succeeds.
        /// </summary>
        List<PSGLEntity> loPSGL = null;
        /// <summary>
        /// Replaced by a new client on each Import, Export and Set_Job; the completion handlers
        /// detach themselves from whichever client this field holds when they run.
        /// </summary>
        FenraTo.ServiceReference1.Service1Client loWebSrv = null;
        /// <summary>
        /// Client for the refresh query, created anew on each RefreshClick.
        /// </summary>
        FenraTo.ServiceProxy.ServiceAddonClient loAddonSrv = null;
        /// <summary>
        /// First created by CheckRole with the endpoint taken from app.Current_Url, later replaced
        /// by Set_Job and ExcelClick for their option-history calls.
        /// </summary>
        AddonProxy.AddonServiceClient loWebSrvPayReq = null;
        /// <summary>
        /// Busy flag: true while a service request is in flight and cleared by each completion
        /// handler. The navCrud lambdas skip Refresh, Import, Export and Excel while it is true, so
        /// a second request cannot start before the first reply arrives.
        /// </summary>
        bool lRefreshedClicked = false;

        public PSGLInterface()
        {
            try
            {
                AllowMultipleInstance = false;
                // Creates the named XAML elements, so every following line that touches navCrud,
                // the date boxes or the radio buttons must run after it.
                InitializeComponent();
                ShortCutBind();
                // navCrud becomes the current action control; ButtonFuncCall below attaches the
                // actions behind its buttons.
                _CurrActionControl = navCrud;
                // Both dates default to today; the selected radio button decides which one is
                // read.
                dtxtAccountingDt.EditValue = DateTime.Today;
                dtxtTransactionDt.EditValue = DateTime.Today;
                // Only Checked is handled; each handler sets the enabled state of both date boxes,
                // so selecting a mode alone switches which box is editable.
                radioButton1.Checked += new RoutedEventHandler(radioButton1_Checked);
                radioButton2.Checked += new RoutedEventHandler(radioButton2_Checked);
                // Seeds the schedule time that Set_Job parses back with "HH:mm:ss tt" under en-GB;
                // the text is written with the current culture, so its AM/PM designator has to be
                // one en-GB accepts.
                ctxtTime.Text = DateTime.Now.ToString("HH:mm:ss tt");
                ButtonFuncCall();
                // Excel stays disabled until a refresh has bound rows to the grid.
                navCrud.EnableButton(AppControls.ButtonType.Excel, false);
                // The role lookup is asynchronous; until it answers, Import and Export keep
                // whatever state navCrud gave them.
                CheckRole();

            }
            catch (Exception ex)
            {
                // Failures during setup are only logged, so the control is still created, possibly
                // without its handlers or role check.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Init
        /// <summary>
        /// Transaction-date mode: the transaction box becomes editable and the accounting box is
        /// locked, matching the box that RefreshClick, ExportClick and Set_Job read in this mode.
        /// </summary>
        void radioButton1_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (radioButton1.IsChecked == true)
                {
                    dtxtTransactionDt.IsEnabled = true;
                    dtxtAccountingDt.IsEnabled = false;
                }
                else
                {
                    dtxtTransactionDt.IsEnabled = false;
                    dtxtAccountingDt.IsEnabled = true;
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Accounting-date mode: the reverse of radioButton1_Checked, unlocking the accounting box
        /// and locking the transaction box.
        /// </summary>
        void radioButton2_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (radioButton2.IsChecked == true)
                {
                    dtxtTransactionDt.IsEnabled = false;
                    dtxtAccountingDt.IsEnabled = true;
                }
                else
                {
                    dtxtTransactionDt.IsEnabled = true;
                    dtxtAccountingDt.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the add-on client only when none exists, points it at app.Current_Url, then asks
        /// for the role details of "PSGLINTERFACE"; loWebSrvPayReq_GetRolesDetailsCompleted uses
        /// the reply to switch Import and Export.
        /// </summary>
        void CheckRole()
        {
            if (this.loWebSrvPayReq == null)
            {
                this.loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress ad = new System.ServiceModel.EndpointAddress(this.app.Current_Url);
                this.loWebSrvPayReq.Endpoint.Address = ad;
            }

            // The handler removes this subscription when it runs, so each CheckRole call adds
            // exactly one handler for its own reply.
            this.loWebSrvPayReq.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loWebSrvPayReq_GetRolesDetailsCompleted);
            this.loWebSrvPayReq.GetRolesDetailsAsync("PSGLINTERFACE", "", "");
        }
        #endregion

        #region Private Function Section
        /// <summary>
        /// Starts the getPSGLInterface query for the selected mode and date. The flag is cleared
        /// first and set only after the date parses, so a bad date throws into the catch with the
        /// flag still false and the user can simply retry. The reply arrives in
        /// loAddonSrv_getPSGLInterfaceCompleted, which binds the rows and unlocks the screen.
        /// </summary>
        void RefreshClick()
        {
            try
            {
                string lcAccountingorTransaction = string.Empty;
                DateTime date = System.DateTime.Today;
                this.lRefreshedClicked = false;

                if (radioButton1.IsChecked == true)
                {
                    // "Y" pairs with the transaction date box, "N" below with the accounting date
                    // box.
                    lcAccountingorTransaction = "Y";
                    // The display text, after Helper.year4Dig, must read as dd/MM/yyyy:
                    // "05/03/2024" parses as 5 March 2024, while any other shape throws
                    // FormatException and is logged by the catch.
                    date = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                }
                else
                {
                    lcAccountingorTransaction = "N";
                    date = DateTime.ParseExact(Helper.year4Dig(dtxtAccountingDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                }

                this.lRefreshedClicked = true;

                // The event-based async call returns at once and its Completed event is raised
                // later through the UI thread's synchronization context, so the grid clearing and
                // locking below always happen before the handler runs.
                this.loAddonSrv = ServiceFactory.CreateAddonClient();
                this.loAddonSrv.getPSGLInterfaceCompleted += new EventHandler<ServiceProxy.getPSGLInterfaceCompletedEventArgs>(loAddonSrv_getPSGLInterfaceCompleted);
                this.loAddonSrv.getPSGLInterfaceAsync(lcAccountingorTransaction, date);

                // Old rows are removed so the grid never shows results for another date while the
                // query runs.
                this.grdPSGL.ItemsSource = null;

                this.IsLoading = true;
                this.EnableDisable(false);
                // All five buttons go off; the completion handler turns on every one except Excel,
                // which it enables only when rows arrive.
                this.BtnEnableDisable(false, false, false, false, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks the main service to produce the export files for the selected mode and date. The
        /// request is a single pipe-separated string, sent with the financial year and the user
        /// state "Export", which steers loWebSrv_LD_PSGLInterfaceCompleted into its download
        /// branch.
        /// </summary>
        void ExportClick()
        {
            try
            {
                // Runs only when no request is pending; otherwise the message below is shown and
                // nothing is sent.
                if (!this.lRefreshedClicked)
                {
                    // The wait cursor is set and restored within this method, so it covers
                    // building and sending the request, not the wait for the reply.
                    this.Cursor = Cursors.Wait;

                    string lcInfc_number = string.Empty;
                    string lcFinancialyear = app.gcFinancialYear;
                    // Fills the fifth request field; ImportClick sends "N" in the same position.
                    string lcCreateExcelFile = "Y";
                    string lcAppid = null;
                    string lcTransid = null;
                    string lcAccountid = null;
                    string lcAccOrTransoption = null;
                    DateTime ldtAccOrTranscDate = default(DateTime);


                    // These three ids fill fields six to eight of the request, and the completion
                    // handler uses the same three strings, in the same order, as the default names
                    // of the files saved from list[0], list[1] and list[2].
                    lcAppid = "LDS_FINETL_TRNARC_IC";
                    lcTransid = "LDS_FINETL_BEBAL_IC";
                    lcAccountid = "LDS_FINETL_ACCOUNT_IC";

                    if (this.radioButton1.IsChecked == true)
                    {
                        lcAccOrTransoption = "Y";
                        ldtAccOrTranscDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    else
                    {
                        lcAccOrTransoption = "N";
                        ldtAccOrTranscDate = DateTime.ParseExact(Helper.year4Dig(dtxtAccountingDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }

                    // Set before sending, so further toolbar clicks are ignored until the reply
                    // clears it.
                    this.lRefreshedClicked = true;
                    this.IsLoading = true;
                    this.EnableDisable(false);

                    // Ten values joined by "|": gcUserid, gcUserPass, gcDataString, gcFirmnumber,
                    // the "Y" flag, the three ids, the mode letter and the date as dd/MM/yyyy.
                    // ImportClick keeps the same ten positions with the last five left empty.
                    lcInfc_number = lcInfc_number + this.app.gcUserid + "|" + this.app.gcUserPass + "|" + app.gcDataString + "|" + this.app.gcFirmnumber + "|" + lcCreateExcelFile +
                                  "|" + lcAppid + "|" + lcTransid + "|" + lcAccountid + "|" + lcAccOrTransoption + "|" + ldtAccOrTranscDate.ToString("dd/MM/yyyy");
                    this.loWebSrv = ServiceFactory.CreateService1Client();
                    this.loWebSrv.LD_PSGLInterfaceCompleted += new EventHandler<FenraTo.ServiceReference1.LD_PSGLInterfaceCompletedEventArgs>(loWebSrv_LD_PSGLInterfaceCompleted);
                    // The fourth argument comes back as e.UserState in the completion handler and
                    // selects its Export branch.
                    this.loWebSrv.LD_PSGLInterfaceAsync(lcInfc_number, lcFinancialyear, this.p_error, "Export");


                    // Buttons stay off until loWebSrv_LD_PSGLInterfaceCompleted resets them.
                    BtnEnableDisable(false, false, false, false, false);
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    AppControls.MessageHelper.Show("You are not refresh the data");
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks the main service to import PSGL data, then leaves it to the completion handler to
        /// refresh the grid. Unlike ExportClick it reads the financial year from
        /// CurrentCompany.FinancialYear and does not test the busy flag itself; the navCrud Import
        /// lambda does that before calling.
        /// </summary>
        void ImportClick()
        {
            try
            {
                string lcInfc_number = string.Empty;
                string lcFinancialyear = CurrentCompany.FinancialYear;

                // Inputs and buttons are locked before the request so nothing else can start until
                // the reply arrives.
                this.lRefreshedClicked = true;
                this.IsLoading = true;
                this.EnableDisable(false);
                this.BtnEnableDisable(false, false, false, false, false);

                // Same first four fields as ExportClick, then "N" and five empty fields;
                // "a|b|c|d|N|||||" splits into ten fields.
                lcInfc_number = lcInfc_number + this.app.gcUserid + "|" + this.app.gcUserPass + "|" + app.gcDataString + "|" + this.app.gcFirmnumber + "|N|||||";
                this.loWebSrv = ServiceFactory.CreateService1Client();
                this.loWebSrv.LD_PSGLInterfaceCompleted += new EventHandler<FenraTo.ServiceReference1.LD_PSGLInterfaceCompletedEventArgs>(loWebSrv_LD_PSGLInterfaceCompleted);
                // User state "Import" sends the reply to the handler's import branch.
                this.loWebSrv.LD_PSGLInterfaceAsync(lcInfc_number, lcFinancialyear, this.p_error, "Import");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Locks or unlocks the inputs around a request. Only the date box of the selected mode is
        /// touched, so unlocking never enables the box the radio handlers turned off; in
        /// accounting-date mode EnableDisable(true) enables dtxtAccountingDt and leaves
        /// dtxtTransactionDt disabled.
        /// </summary>
        void EnableDisable(bool p_Opt)
        {
            try
            {
                if (radioButton1.IsChecked == true)
                {
                    dtxtTransactionDt.IsEnabled = p_Opt;

                }
                else
                {
                    dtxtAccountingDt.IsEnabled = p_Opt;
                }

                // The path and time boxes feed Set_Job, so they are locked with the dates.
                ctxtPath.IsEnabled = p_Opt;
                ctxtTime.IsEnabled = p_Opt;

                // The radio buttons are locked as well, so the mode cannot change while a request
                // built from it is pending.
                radioButton1.IsEnabled = p_Opt;
                radioButton2.IsEnabled = p_Opt;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Event Section

        /// <summary>
        /// Attaches the toolbar actions. Every lambda returns true whatever it does; Refresh,
        /// Excel, Import and Export do nothing while lRefreshedClicked is set, while Ok and Info
        /// run regardless of it.
        /// </summary>
        private void ButtonFuncCall()
        {
            this.navCrud.RefreshFunc = () =>
                                        {
                                            if (!this.lRefreshedClicked)
                                            {
                                                this.RefreshClick();
                                            }
                                            return true;
                                        };
            this.navCrud.ExportToExcelFunc = () =>
            {
                if (!this.lRefreshedClicked)
                {
                    // Excel needs at least one visible row; ExcelClick tests both conditions again
                    // before exporting.
                    if (this.grdPSGL.VisibleRowCount > 0)
                    {
                        ExcelClick();
                    }
                }
                return true;
            };
            this.navCrud.ImportFunc = () =>
             {
                 if (!this.lRefreshedClicked)
                 {
                     this.ImportClick();
                 }
                 return true;
             };
            this.navCrud.ExportFunc = () =>
             {
                 if (!this.lRefreshedClicked)
                 {
                     this.ExportClick();
                 }
                 return true;
             };
            this.navCrud.OkFunc = () =>
            {
                // Set_Job is called without checking the busy flag, so scheduling can be started
                // while another request is pending.
                this.Set_Job();
                return true;
            };
            this.navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Fills the shortcut help table shown by InfoClick with the keys of the five toolbar
        /// actions; STr4 carries "PSGLINTERFACE" only for Export and Import, the same name
        /// CheckRole sends to GetRolesDetailsAsync.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> lstInfo = new List<AppControls.tbllds>();
            lstInfo.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstInfo.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstInfo.Add(new AppControls.tbllds { STr1 = "Export ", STr2 = "Alt + T", STr3 = "Export to Database", STr4 = "PSGLINTERFACE" });
            lstInfo.Add(new AppControls.tbllds { STr1 = "Import ", STr2 = "Alt + I", STr3 = "Import to Database", STr4 = "PSGLINTERFACE" });
            lstInfo.Add(new AppControls.tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Set Auto Schedular" });

            ShortcutKeyInfo.FillGrid(lstInfo, true);
        }

        /// <summary>
        /// Shows the shortcut table that ShortCutBind filled.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Sets all five toolbar buttons in one call, in the argument order Refresh, Excel, Ok,
        /// Import, Export; the completion handlers pass (true, false, true, true, true), leaving
        /// Excel to the code that binds rows.
        /// </summary>
        void BtnEnableDisable(bool Refresh, bool Excel, bool Ok, bool Import, bool Export)
        {
            try
            {
                this.navCrud.EnableButton(AppControls.ButtonType.Refersh, Refresh);
                this.navCrud.EnableButton(AppControls.ButtonType.Excel, Excel);
                this.navCrud.EnableButton(AppControls.ButtonType.Ok, Ok);
                this.navCrud.EnableButton(AppControls.ButtonType.Import, Import);
                this.navCrud.EnableButton(AppControls.ButtonType.Export, Export);
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Registers a daily server job that runs the PSGL interface for the firm at the time in
        /// ctxtTime. It logs an option-history entry, then sends the job name, run URL, date, hour
        /// and minute with session values to LD_SetJobAsync; loWebSrv_LD_SetJobCompleted reports
        /// the result and unlocks the inputs.
        /// </summary>
        public void Set_Job()
        {

            try
            {

                // Inputs are locked before any parsing; the catch unlocks them again if a parse
                // throws, because no completion handler will run in that case.
                this.IsLoading = true;
                this.EnableDisable(false);
                string lcSchAccOrTrans = string.Empty;
                string lcSchPath = string.Empty;
                // This first parse of the transaction date is overwritten in both branches below,
                // but it still throws when the transaction box does not hold a dd/MM/yyyy date, so
                // that box must be valid even in accounting-date mode.
                DateTime ld_Date = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                if (radioButton1.IsChecked == true)
                {
                    lcSchAccOrTrans = "Y";
                    ld_Date = DateTime.ParseExact(Helper.year4Dig(dtxtTransactionDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
                else
                {
                    lcSchAccOrTrans = "N";
                    ld_Date = DateTime.ParseExact(Helper.year4Dig(dtxtAccountingDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }

                // The path text is placed into the job URL as typed.
                lcSchPath = ctxtPath.Text;

                // Must match "HH:mm:ss tt" under en-GB; only hour and minute are used, so a parsed
                // time of 14:05 gives lc_Hour "14" and lc_Minute "05".
                DateTime ld_Time = DateTime.ParseExact(ctxtTime.DisplayText, "HH:mm:ss tt", new CultureInfo("en-GB"));
                string lc_Name = "LD_AD_";
                string lc_Date = ld_Date.ToString("yyyy-MM-dd");
                string lc_Hour = ld_Time.ToString("HH");
                // Every "0" is removed, not only leading ones: "0102" becomes "12" and "0100"
                // becomes "1". The result is used only in the job name.
                string lc_FirmNo = app.gcFirmnumber.Replace("0", "");
                string lc_Minute = ld_Time.ToString("mm");

                // With firm number "0102" the job name is "LD_AD_PSGLINTERFACE_12".
                lc_Name = lc_Name + "PSGLINTERFACE_" + lc_FirmNo;
                // The run URL is the service URL with "service1.svc" replaced by
                // "ExecutePSGLJob.aspx?srvSendVal="; Replace is case-sensitive, so a URL spelled
                // differently stays unchanged. The value appended below is firm number, mode
                // letter, path and financial year joined by "|".
                string lcSrvSend = "" + app.Current_Url.Replace("service1.svc", "ExecutePSGLJob.aspx?srvSendVal=");
                lcSrvSend = lcSrvSend + app.gcFirmnumber + "|" + lcSchAccOrTrans + "|" + lcSchPath + "|" + app.gcFinancialYear;

                // A fresh add-on client replaces the one CheckRole made; it serves only this
                // history call, whose completion is not handled.
                this.loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
                this.loWebSrvPayReq.OptionHistoryAsync("Personal Addon I", " Interface - PSGL Interface Report - OK Click", 2208);

                this.loWebSrv = ServiceFactory.CreateService1Client();
                this.loWebSrv.LD_SetJobCompleted += new EventHandler<FenraTo.ServiceReference1.LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                // Date, hour and minute are sent as separate strings built above; "DAILY" and 0
                // are fixed arguments.
                this.loWebSrv.LD_SetJobAsync(lc_Name, lcSrvSend, lc_Date, lc_Hour, lc_Minute, this.app.gcUserid, this.app.gcUserPass, app.gcDataString, "DAILY", 0);

            }

            catch (Exception ex)
            {
                // Unlocks the inputs on failure, since no completion handler will do it.
                this.IsLoading = false;
                this.EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Service Events

        /// <summary>
        /// Detaches itself first so repeated CheckRole calls do not stack handlers. An error is
        /// shown as it is; otherwise the first result entry alone sets both Import and Export, and
        /// a null or empty result leaves the two buttons as they were.
        /// </summary>
        void loWebSrvPayReq_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            this.loWebSrvPayReq.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loWebSrvPayReq_GetRolesDetailsCompleted);

            if (e.Error != null)
                AppControls.MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                this.navCrud.EnableButton(AppControls.ButtonType.Import, Convert.ToBoolean(e.Result[0]));
                this.navCrud.EnableButton(AppControls.ButtonType.Export, Convert.ToBoolean(e.Result[0]));
            }
        }

        /// <summary>
        /// Handles an LD_Datatable reply: resets the busy state, unzips the XML payload and, for
        /// user state "PSGLDetails", maps each Ldtbl element to a tblPSGL row bound to the grid. A
        /// zip name beginning "01~" is shown as a message in place of data.
        /// </summary>
        void loWebSrv_LD_DataTableCompleted(object sender, FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs e)
        {
            try
            {
                this.loWebSrv.LD_DatatableCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
                this.lRefreshedClicked = false;
                this.IsLoading = false;
                this.EnableDisable(true);
                // Same button state as the other completion handlers; Excel is enabled further
                // down only if rows are bound.
                this.BtnEnableDisable(true, false, true, true, true);

                // Substring(0, 2) throws for a p_Error shorter than two characters; the catch then
                // logs it and unlocks the inputs.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    string lcZipName = e.Result.ZipName;
                    if (lcZipName.Substring(0, 3) == "01~")
                    {
                        AppControls.MessageHelper.Show(lcZipName);
                        return;
                    }


                    // The zip is unpacked to its .xml entry and read from memory; XDocument.Load
                    // below consumes the reader.
                    MemoryStream loImageStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                    StreamReader loImageStrmReader = new StreamReader(loImageStream);

                    #region PSGLDetails Report
                    if (e.UserState.Equals("PSGLDetails"))
                    {
                        // Only a p_Error of exactly "99" maps rows; "99" followed by more text
                        // falls to the else branch and its no-data message.
                        if (e.p_Error == "99")
                        {
                            pics = (
                            from xmldata in XDocument.Load(loImageStrmReader).Root.Descendants("Ldtbl")
                            select new tblPSGL
                            {
                                // The (string) cast yields null for a missing element, so each
                                // absent text field becomes two spaces; dates and amounts read
                                // .Value directly and throw on a missing element, which abandons
                                // the whole list.
                                Status = (string)xmldata.Element("STATUS") ?? "  ",
                                Accounting_date = System.Convert.ToDateTime(xmldata.Element("ACCOUNTING_DATE").Value),
                                Currency_code = (string)xmldata.Element("CURRENCY_CODE") ?? "  ",
                                Date_created = Convert.ToDateTime(xmldata.Element("DATE_CREATED").Value),
                                Created_by = (string)xmldata.Element("CREATED_BY") ?? "  ",
                                Actual_flag = (string)xmldata.Element("ACTUAL_FLAG") ?? "  ",
                                User_je_category_name = (string)xmldata.Element("USER_JE_CATEGORY_NAME") ?? "  ",
                                User_je_source_name = (string)xmldata.Element("USER_JE_SOURCE_NAME") ?? "  ",
                                Segment1 = (string)xmldata.Element("SEGMENT1") ?? "  ",
                                Segment2 = (string)xmldata.Element("SEGMENT2") ?? "  ",
                                Segment3 = (string)xmldata.Element("SEGMENT3") ?? "  ",
                                Segment4 = (string)xmldata.Element("SEGMENT4") ?? "  ",
                                Segment5 = (string)xmldata.Element("SEGMENT5") ?? "  ",
                                Segment6 = (string)xmldata.Element("SEGMENT6") ?? "  ",
                                Entered_dr = Convert.ToDouble(xmldata.Element("ENTERED_DR").Value),
                                Entered_cr = Convert.ToDouble(xmldata.Element("ENTERED_CR").Value),
                                Reference1 = (string)xmldata.Element("REFERENCE1") ?? "  ",
                                Reference4 = (string)xmldata.Element("REFERENCE4") ?? "  ",
                                Reference5 = (string)xmldata.Element("REFERENCE5") ?? "  ",
                                Reference6 = (string)xmldata.Element("REFERENCE6") ?? "  ",
                                Reference10 = (string)xmldata.Element("REFERENCE10") ?? "  ",
                                Attribute1 = (string)xmldata.Element("ATTRIBUTE1") ?? "  ",
                                Attribute5 = (string)xmldata.Element("ATTRIBUTE5") ?? "  ",
                                Attribute9 = (string)xmldata.Element("ATTRIBUTE9") ?? "  ",
                                Attribute12 = (string)xmldata.Element("ATTRIBUTE12") ?? "  ",
                                Attribute20 = (string)xmldata.Element("ATTRIBUTE20") ?? "  "

                            }).ToList();

                            // The parsed list becomes the grid source, and Excel is enabled
                            // because rows now exist.
                            this.grdPSGL.ItemsSource = pics;
                            navCrud.EnableButton(AppControls.ButtonType.Excel, true);
                        }
                        else
                        {
                            this.navCrud.EnableButton(AppControls.ButtonType.Excel, false);
                            this.IsLoading = false;
                            this.EnableDisable(true);
                            AppControls.MessageHelper.Show("Data does not Exist for Criteria Specified");
                            return;
                        }
                    }
                    #endregion
                }
                else
                {
                    // Any reply not starting with "99" is shown in full.
                    AppControls.MessageHelper.Show(e.p_Error);
                    this.IsLoading = false;
                    this.EnableDisable(true);
                }

            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                this.EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles both Export and Import replies of LD_PSGLInterface. The handler is detached
        /// outside the try so it is removed even if later steps throw. The Export branch runs only
        /// when DeCompressor.ErrorHandle accepts e.Error and the user state is "Export"; every
        /// other reply, including an Export reply that ErrorHandle rejects, goes to the Import
        /// branch, which reads e.p_Error.
        /// </summary>
        void loWebSrv_LD_PSGLInterfaceCompleted(object sender, FenraTo.ServiceReference1.LD_PSGLInterfaceCompletedEventArgs e)
        {

            this.loWebSrv.LD_PSGLInterfaceCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_PSGLInterfaceCompletedEventArgs>(loWebSrv_LD_PSGLInterfaceCompleted);
            try
            {

                this.lRefreshedClicked = false;
                this.IsLoading = false;
                this.EnableDisable(true);
                // Excel stays off here; only a refresh that binds rows turns it back on.
                this.BtnEnableDisable(true, false, true, true, true);

                #region Export
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.UserState.Equals("Export"))
                {
                    // A reply starting with "99" carries the files; any other is shown from its
                    // fourth character on.
                    if (e.p_Error.Substring(0, 2) == "99")
                    {
                        string lcZipName = e.Result.ZipName;
                        // A zip name starting "01~" is a message from the service, shown instead
                        // of downloading anything.
                        if (lcZipName.Substring(0, 3) == "01~")
                        {
                            AppControls.MessageHelper.Show(lcZipName);
                            return;
                        }

                        string lcAppId = "LDS_FINETL_TRNARC_IC";
                        string lcTransId = "LDS_FINETL_BEBAL_IC";
                        string lcAccountId = "LDS_FINETL_ACCOUNT_IC";

                        // The payload unzips to a serialized List<ListContainer>; the three
                        // prompts below read entries 0, 1 and 2, so the list needs at least three
                        // items.
                        MemoryStream loImageStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        List<ListContainer> list = (List<ListContainer>)ServerSerialization.Client.Deserialize(loImageStream.ToArray());

                        // Each of the three files gets its own yes/no prompt, save dialog and
                        // confirmation; declining one skips only that file and moves on to the
                        // next.
                        AppControls.ErrorWindow.Result loStatus = AppControls.MessageHelper.Show("Do You like to Download the PSGL Interface " + lcAppId + " Files ?", "Import", AppControls.MsgBoxBtnType.YESNO);
                        SaveFileDialog saveFileDialog;
                        BinaryWriter loBinaryWriter;
                        if (loStatus == AppControls.ErrorWindow.Result.Yes)
                        {
                            saveFileDialog = new SaveFileDialog();
                            saveFileDialog.DefaultFileName = lcAppId;
                            if (saveFileDialog.ShowDialog() == true)
                            {
                                // Closing the BinaryWriter also closes the stream returned by
                                // OpenFile, so the file is complete before the confirmation
                                // appears.
                                loBinaryWriter = new BinaryWriter(saveFileDialog.OpenFile());
                                loBinaryWriter.Write(list[0].ListItem);
                                loBinaryWriter.Close();

                                AppControls.ErrorWindow.Result l_status = AppControls.MessageHelper.Show("PSGL Interface " + lcAppId + " file Downloaded Successfully", "Export", AppControls.MsgBoxBtnType.OK);
                                // An Open answer to the confirmation hands the saved file to
                                // DeCompressor.UnZipFileOpen.
                                if (l_status == AppControls.ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                            }
                        }

                        AppControls.ErrorWindow.Result loStatus1 = AppControls.MessageHelper.Show("Do You like to Download the PSGL Interface " + lcTransId + " Files ?", "Import", AppControls.MsgBoxBtnType.YESNO);
                        if (loStatus1 == AppControls.ErrorWindow.Result.Yes)
                        {
                            saveFileDialog = new SaveFileDialog();
                            saveFileDialog.DefaultFileName = lcTransId;
                            if (saveFileDialog.ShowDialog() == true)
                            {
                                loBinaryWriter = new BinaryWriter(saveFileDialog.OpenFile());
                                loBinaryWriter.Write(list[1].ListItem);
                                loBinaryWriter.Close();

                                AppControls.ErrorWindow.Result l_status = AppControls.MessageHelper.Show("PSGL Interface " + lcTransId + " file Downloaded Successfully", "Export", AppControls.MsgBoxBtnType.OK);
                                if (l_status == AppControls.ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                            }
                        }

                        AppControls.ErrorWindow.Result loStatus2 = AppControls.MessageHelper.Show("Do You like to Download the PSGL Interface " + lcAccountId + " Files ?", "Import", AppControls.MsgBoxBtnType.YESNO);
                        if (loStatus2 == AppControls.ErrorWindow.Result.Yes)
                        {
                            saveFileDialog = new SaveFileDialog();
                            saveFileDialog.DefaultFileName = lcAccountId;
                            if (saveFileDialog.ShowDialog() == true)
                            {
                                loBinaryWriter = new BinaryWriter(saveFileDialog.OpenFile());
                                loBinaryWriter.Write(list[2].ListItem);
                                loBinaryWriter.Close();

                                AppControls.ErrorWindow.Result l_status = AppControls.MessageHelper.Show("PSGL Interface " + lcAccountId + " file Downloaded Successfully", "Export", AppControls.MsgBoxBtnType.OK);
                                if (l_status == AppControls.ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                            }
                        }

                    }
                    else
                        AppControls.MessageHelper.Show(e.p_Error.Substring(3));
                }
                #endregion
                else
                {
                    #region Import
                    // Import replies starting with "99" clear the grid and then decide on a
                    // follow-up.
                    if (e.p_Error.Substring(0, 2) == "99")
                    {
                        this.grdPSGL.ItemsSource = null;

                        // The fourth character of p_Error decides what happens next: anything but
                        // "0" runs RefreshClick to show fresh data, so a reply whose fourth
                        // character is "5" refreshes, while "0" shows the no-data message.
                        if (e.p_Error.Substring(3, 1) != "0")
                        {
                            // The busy flag was cleared above, so RefreshClick goes ahead and sets
                            // it again for the new query.
                            RefreshClick();
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Data does not exist for Criteria Speicified");
                            return;
                        }
                    }
                    else
                    {
                        // The grid is cleared before the failure text, shown from its fourth
                        // character on, so that "ab:xyz" shows "xyz".
                        this.grdPSGL.ItemsSource = null;
                        AppControls.MessageHelper.Show(e.p_Error.Substring(3));
                    }
                    #endregion
                }




            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Unlocks the inputs and reports the job result: a result starting with "99" shows "This
        /// Option " followed by the text from its fourth character, any other result is shown
        /// whole. Buttons are not touched, as Set_Job never disabled them.
        /// </summary>
        void loWebSrv_LD_SetJobCompleted(object sender, FenraTo.ServiceReference1.LD_SetJobCompletedEventArgs e)
        {
            try
            {
                this.loWebSrv.LD_SetJobCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                this.IsLoading = false;
                this.EnableDisable(true);
                // A null result or one shorter than two characters throws here and is logged by
                // the catch; the inputs are already unlocked by then.
                if (e.Result.Substring(0, 2) == "99")
                {
                    AppControls.MessageHelper.Show("This Option " + e.Result.Substring(3), "Set Job", "Successful");
                }

                else
                {
                    AppControls.MessageHelper.Show(e.Result);
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        #endregion

        #region Service New Events

        /// <summary>
        /// Ends a refresh: clears loading, detaches, resets the flag and buttons, then unpacks the
        /// reply into loPSGL through DeCompressor.Execute. Rows are bound and Excel enabled only
        /// when ErrorHandle and Execute both succeed and the list is non-empty; a service error, an
        /// unpack failure and an empty list all end in the same no-data message.
        /// </summary>
        void loAddonSrv_getPSGLInterfaceCompleted(object sender, ServiceProxy.getPSGLInterfaceCompletedEventArgs e)
        {
            this.IsLoading = false;

            this.loAddonSrv.getPSGLInterfaceCompleted -= new EventHandler<ServiceProxy.getPSGLInterfaceCompletedEventArgs>(loAddonSrv_getPSGLInterfaceCompleted);

            this.lRefreshedClicked = false;
            this.EnableDisable(true);
            this.BtnEnableDisable(true, false, true, true, true);

            // Execute's out argument replaces this list; the fresh empty list remains only when
            // ErrorHandle fails and Execute is skipped by the short-circuit &&.
            this.loPSGL = new List<PSGLEntity>();

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<PSGLEntity>>(e.Result, out loPSGL))
            {
                if (loPSGL != null && loPSGL.Count != 0)
                {
                    this.grdPSGL.ItemsSource = loPSGL;
                    navCrud.EnableButton(AppControls.ButtonType.Excel, true);
                }
                else
                {
                    AppControls.MessageHelper.Show("Data does not exist for criteria specified", "No Data");
                    navCrud.EnableButton(AppControls.ButtonType.Excel, false);
                }
            }
            else
            {
                AppControls.MessageHelper.Show("Data does not exist for criteria specified", "No Data");
                navCrud.EnableButton(AppControls.ButtonType.Excel, false);
            }
        }


        #endregion

        #region Common

        private void ExportToExcel()
        {
            PrintableControlLink plink = new PrintableControlLink(grdPSGL.View as IPrintableControl);

            MemoryStream stream = new MemoryStream();
            PdfExportOptions opts = new PdfExportOptions();
            plink.ExportToPdf(stream, opts);
            stream.Close();
        }
        #endregion

        #region Excel
        /// <summary>
        /// Writes the grid to a file the user picks, building every row in a StringBuilder before
        /// the file is opened. For an .xml name the rows are wrapped in a SpreadsheetML workbook
        /// with styles, title rows and a total row; for .csv only quoted comma-separated rows are
        /// written. The returned lcFileName stays empty on every path.
        /// </summary>
        public string ExportDataGrid(GridControl dGrid)
        {
            int lnFlag = 0;
            //Save File Dialog
            SaveFileDialog oFileDialog = new SaveFileDialog();
            oFileDialog.DefaultExt = "*.xls";
            oFileDialog.Filter = "Excel Xml (*.xml)|*.xml|All files (*.*)|*.*";
            oFileDialog.DefaultFileName = "PSGLInterface.xml";
            oFileDialog.FilterIndex = 1;

            string lcFileName = string.Empty;
            string lcformat;
            if (oFileDialog.ShowDialog() == true)
            {
                // The format is taken from the chosen file name's extension. For example, "a.b.xml"
                // gives "XML"; an extension that is neither XML nor CSV leaves out rows and the
                // workbook wrapper.
                lcformat = System.IO.Path.GetExtension(oFileDialog.SafeFileName).TrimStart('.').ToUpper();
                StringBuilder sb = new StringBuilder();
                // Checked after the dialog closes but before the file is opened, so a grid with no
                // source creates no file.
                if (dGrid.ItemsSource == null)
                {
                    return String.Empty;
                }

                List<String> lstFields = new List<string>();
                // Captions use HeaderStyle; in CSV the style argument has no effect.
                foreach (var col in dGrid.Columns)
                {
                    lstFields.Add(FormatField(col.HeaderCaption.ToString(), lcformat, "HeaderStyle"));
                }

                // For XML the header call also writes the column widths and three title rows ahead
                // of the caption row.
                BuildStringOfRow(sb, lstFields, lcformat, "HeaderStyle");

                // Rows are read by visible index, so the grid's current sorting and filtering
                // carry into the file.
                for (int i = 0; i <= dGrid.VisibleRowCount - 1; ++i)
                {
                    lstFields.Clear();
                    for (int j = 0; j <= dGrid.Columns.Count - 1; j++)
                    {
                        // The cell text comes from ToString, so dates are written in the current
                        // culture's format.
                        string lcItems = dGrid.GetCellValue(i, dGrid.Columns[j]).ToString();
                        // Indices 1 and 3 are treated as dates and cut to their first ten
                        // characters, so "05/03/2024 00:00:00" becomes "05/03/2024"; a value
                        // shorter than ten characters throws. The non-short-circuit | gives the
                        // same result as || here.
                        if (j == 1 | j == 3)
                        {
                            // lnFlag alternates per row: rows 0, 2 and 4 use the white ItemStyle
                            // and NumberItemStyle, rows 1, 3 and 5 the grey s73 and
                            // Number2ItemStyle, which gives banded rows.
                            if (lnFlag == 0)
                            {
                                lstFields.Add(FormatField(lcItems.Substring(0, 10), lcformat, "ItemStyle"));
                            }
                            else
                            {
                                lstFields.Add(FormatField(lcItems.Substring(0, 10), lcformat, "s73"));
                            }
                        }
                        else if (j == 14 | j == 15)
                        {
                            // Amount columns 14 and 15: a value of "0" becomes an empty text cell,
                            // any other becomes a Number cell with two decimals, so 1234.5 is
                            // written as 1234.50.
                            if (lnFlag == 0)
                            {
                                if (lcItems.Trim() == "0")
                                {
                                    lstFields.Add(FormatField("", lcformat, "ItemStyle"));
                                }
                                else
                                {
                                    // The value is formatted to two decimals through a double
                                    // conversion, which keeps about 15 significant digits.
                                    lstFields.Add(NumberFormatField(string.Format("{0:0.00}", Convert.ToDouble(lcItems)), lcformat, "NumberItemStyle"));
                                }
                            }
                            else
                            {
                                if (lcItems.Trim() == "0")
                                {
                                    lstFields.Add(FormatField("", lcformat, "s73"));
                                }
                                else
                                {
                                    lstFields.Add(NumberFormatField(string.Format("{0:0.00}", Convert.ToDouble(lcItems)), lcformat, "Number2ItemStyle"));
                                }
                            }
                        }
                        else
                        {
                            if (lnFlag == 0)
                            {
                                lstFields.Add(FormatField(lcItems, lcformat, "ItemStyle"));
                            }
                            else
                            {
                                lstFields.Add(FormatField(lcItems, lcformat, "s73"));
                            }
                        }
                    }

                    // Data rows pass an empty style, which BuildStringOfRow turns into an XML row
                    // opened with the s156 style.
                    BuildStringOfRow(sb, lstFields, lcformat, "");
                    if (lnFlag == 0)
                    {
                        // Toggled after each row, so the banding restarts at white for every
                        // export.
                        lnFlag = 1;
                    }
                    else
                    {
                        lnFlag = 0;
                    }
                }
                // The file is opened only now, after every row has been built in memory.
                StreamWriter sw = new StreamWriter(oFileDialog.OpenFile());

                // XML only: the declaration, the mso-application instruction that lets Excel
                // recognise the file as a workbook, document properties and the style table come
                // before the rows.
                if (lcformat == "XML")
                {

                    sw.WriteLine("<?xml version=\"1.0\" encoding=\"utf-8\"?>");
                    sw.WriteLine("<?mso-application progid=\"Excel.Sheet\"?>");
                    sw.WriteLine("<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<DocumentProperties xmlns=\"urn:schemas-microsoft-com:office:office\">");
                    // app.gcTelnofen goes into Author and Company unescaped.
                    sw.WriteLine("<Author>" + app.gcTelnofen + "</Author>");
                    // Created and LastSaved both hold today's long date string.
                    sw.WriteLine("<Created>" + System.DateTime.Now.ToLocalTime().ToLongDateString() + "</Created>");
                    sw.WriteLine("<LastSaved>" + System.DateTime.Now.ToLocalTime().ToLongDateString() + "</LastSaved>");
                    sw.WriteLine("<Company>" + app.gcTelnofen + "</Company>");
                    sw.WriteLine("<Version>12.00</Version>");
                    sw.WriteLine("</DocumentProperties>");
                    sw.WriteLine("<Styles>");
                    sw.WriteLine("<Style ss:ID=\"Default\" ss:Name=\"Normal\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" />");
                    sw.WriteLine("<Borders />");
                    sw.WriteLine("<Font ss:FontName=\"Arial\" ss:Size=\"10\" ss:Color=\"#000000\" />");
                    sw.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    sw.WriteLine("<NumberFormat />");
                    sw.WriteLine("<Protection />");
                    sw.WriteLine("</Style>");
                    // s73 is the grey banded text style of odd data rows.
                    sw.WriteLine("<Style ss:ID=\"s73\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    sw.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("<NumberFormat/>");
                    sw.WriteLine("<Protection/>");
                    sw.WriteLine("</Style>");
                    // s156 is the row style BuildStringOfRow puts on every data row.
                    sw.WriteLine("<Style ss:ID=\"s156\">");
                    sw.WriteLine("<Interior ss:Color=\"#DCE6F1\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("<Style ss:ID=\"s65\" >");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    sw.WriteLine("<Interior ss:Color=\"#66FFFF\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("<NumberFormat/>");
                    sw.WriteLine("<Protection/>");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("<Style ss:ID=\"s66\" >");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\"/>");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\"/>");
                    sw.WriteLine("<Interior ss:Color=\"#FFFF00\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("<NumberFormat/>");
                    sw.WriteLine("<Protection/>");
                    sw.WriteLine("</Style>");
                    // s70 is used by the three title rows.
                    sw.WriteLine("<Style ss:ID=\"s70\">");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Color=\"#000000\"/>");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("<Style ss:ID=\"s62\">");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    sw.WriteLine("</Style>");
                    // s79 is the bold, right-aligned, bordered number style of the two total
                    // cells.
                    sw.WriteLine("<Style ss:ID=\"s79\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\"/>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\"/>");
                    sw.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\"/>");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("</Style>");
                    // HeaderStyle is used for the captions and the "Total" label.
                    sw.WriteLine("<Style ss:ID=\"HeaderStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Center\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" ss:Bold=\"1\" />");
                    sw.WriteLine("<Interior ss:Color=\"#BFBFBF\" ss:Pattern=\"Solid\" />");
                    sw.WriteLine("<NumberFormat />");
                    sw.WriteLine("<Protection />");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("<Style ss:ID=\"ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Left\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    sw.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    sw.WriteLine("<NumberFormat />");
                    sw.WriteLine("<Protection />");
                    sw.WriteLine("</Style>");
                    // NumberItemStyle serves amounts on even rows; Number2ItemStyle below is the
                    // same format with the grey fill for odd rows.
                    sw.WriteLine("<Style ss:ID=\"NumberItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    sw.WriteLine("<Interior ss:Color=\"#FFFFFF\" ss:Pattern=\"Solid\" />");
                    sw.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    sw.WriteLine("<Protection />");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("<Style ss:ID=\"Number2ItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    sw.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("<NumberFormat ss:Format=\"##,###,###,##0.00\"/>");
                    sw.WriteLine("<Protection />");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("<Style ss:ID=\"IntegerItemStyle\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Alignment ss:Horizontal=\"Right\" ss:Vertical=\"Center\" ss:WrapText=\"1\" />");
                    sw.WriteLine("<Borders>");
                    sw.WriteLine("<Border ss:Position=\"Bottom\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Left\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Right\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("<Border ss:Position=\"Top\" ss:LineStyle=\"Continuous\" ss:Weight=\"1\" />");
                    sw.WriteLine("</Borders>");
                    sw.WriteLine("<Font ss:FontName=\"Book Antiqua\" ss:Size=\"8\" ss:Color=\"#000000\" />");
                    sw.WriteLine("<Interior ss:Color=\"#D9D9D9\" ss:Pattern=\"Solid\"/>");
                    sw.WriteLine("<Protection />");
                    sw.WriteLine("</Style>");
                    sw.WriteLine("</Styles>");
                    // The ss prefix is declared on the Workbook, and again on the Worksheet and some
                    // Styles. The Styles declared without it, such as s73, s65 and s79, take it
                    // from the Workbook element.
                    sw.WriteLine("<Worksheet ss:Name=\"PSGL\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">");
                    sw.WriteLine("<Table>");
                }
                // Column widths, title rows, captions and data rows built earlier go here, between
                // the table opening and the total row; for CSV this is the whole file.
                sw.Write(sb.ToString());
                if (lcformat == "XML")
                {
                    // Total row of 26 cells, with the two SUM cells at zero-based positions 14 and
                    // 15, the same indices as the amount columns.
                    sw.WriteLine("<Row ss:Height=\"18\">");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='HeaderStyle'><Data ss:Type=\"String\">Total</Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    // Relative R1C1 formula summing from VisibleRowCount rows up to the row just
                    // above, in this column; with 3 data rows it is =SUM(R[-3]C:R[-1]C), which
                    // covers exactly the data rows. Zero amounts were written as empty text cells,
                    // which SUM skips.
                    sw.WriteLine("<Cell ss:StyleID='s79' ss:Formula=\"=SUM(R[-" + Convert.ToString(dGrid.VisibleRowCount) + "]C:R[-1]C)\"><Data ss:Type=\"Number\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='s79' ss:Formula=\"=SUM(R[-" + Convert.ToString(dGrid.VisibleRowCount) + "]C:R[-1]C)\"><Data ss:Type=\"Number\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("<Cell ss:StyleID='ItemStyle'><Data ss:Type=\"String\"></Data></Cell>");
                    sw.WriteLine("</Row>");
                    sw.WriteLine("</Table>");
                    sw.WriteLine("</Worksheet>");
                    sw.WriteLine("</Workbook>");
                }
                // Closing the writer flushes the buffered text and closes the file stream.
                sw.Close();

                AppControls.MessageHelper.Show("Excel File Generated Successfully", "Excel", "Successful");
            }

            // Excel is re-enabled whether or not the user accepted the dialog.
            navCrud.EnableButton(AppControls.ButtonType.Excel, true);
            return lcFileName;
        }

        /// <summary>
        /// Wraps one text value for the chosen format: an XML Data cell of type String with the
        /// given style id, a double-quoted CSV field, or the raw value for any other format.
        /// </summary>
        static string FormatField(string data, string format, string lcStyle)
        {
            string lcFormat = format;

            switch (lcFormat)
            {
                case "XML":
                    // Data is XML-escaped so the workbook stays well-formed.
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"String\">{0}</Data></Cell>", System.Security.SecurityElement.Escape(data));
                case "CSV":
                    // Quotes are doubled and line breaks removed, so He said "hi" becomes "He said
                    // ""hi""".
                    return string.Format("\"{0}\"", data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));
                default:
                    return data;
            }
        }

        /// <summary>
        /// Same shape as FormatField, but XML cells are typed Number and the value is not escaped;
        /// the only callers pass a two-decimal numeric string.
        /// </summary>
        static string NumberFormatField(string data, string format, string lcStyle)
        {
            string lcFormat = format;

            switch (lcFormat)
            {
                case "XML":
                    return string.Format("<Cell ss:StyleID='" + lcStyle + "'><Data ss:Type=\"Number\">{0}</Data></Cell>", data);
                case "CSV":
                    return string.Format("\"{0}\"", data.Replace("\"", "\"\"").Replace("\n", "").Replace("\r", ""));
                default:
                    return data;
            }
        }

        /// <summary>
        /// Appends one finished row to the builder. For XML, the header call first writes 25 Column
        /// width elements and three title rows, then opens a taller caption row; data rows open
        /// with the s156 style. Fields are joined with CRLF inside the Row element, CSV fields with
        /// commas, and any other format appends nothing.
        /// </summary>
        private void BuildStringOfRow(StringBuilder strBuilder, List<string> lstFields, string strFormat, string lcStyle)
        {
            string lcFormat = strFormat;
            switch (lcFormat)
            {
                case "XML":
                    if (lcStyle == "HeaderStyle")
                    {
                        strBuilder.AppendLine("<Column ss:Width=\"40\"/>");//1
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//2
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//3
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//4
                        strBuilder.AppendLine("<Column ss:Width=\"40\"/>");//5
                        strBuilder.AppendLine("<Column ss:Width=\"40\"/>");//6
                        strBuilder.AppendLine("<Column ss:Width=\"80\"/>");//7
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//8
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//9
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//10
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//11
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//12
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//13
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//14
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//15
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//16
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//17
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//18
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//19
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//20

                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//21
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//22
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//23
                        strBuilder.AppendLine("<Column ss:Width=\"50\"/>");//24
                        strBuilder.AppendLine("<Column ss:Width=\"90\"/>");//25

                        // The title uses EditValue rather than the display text, converted to
                        // local time and printed as a short date in the current culture.
                        string lcPeriodRange = string.Empty;

                        if (radioButton1.IsChecked == true)
                        {
                            lcPeriodRange = "Transaction Date : " + Convert.ToDateTime(dtxtTransactionDt.EditValue).ToLocalTime().ToShortDateString();
                        }
                        else
                        {
                            lcPeriodRange = "Accounting Date : " + Convert.ToDateTime(dtxtAccountingDt.EditValue).ToLocalTime().ToShortDateString();
                        }

                        // Three title rows in s70: gcTelnofen upper-cased, the financial-year line
                        // and the period line, written unescaped.
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + app.gcTelnofen.ToUpper() + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">PSGL Interface for the Financial Year " + app.gcFinancialYear + "</Data></Cell></Row>");
                        strBuilder.AppendLine("<Row ss:Height=\"18\"><Cell ss:StyleID='s70'><Data ss:Type=\"String\">" + lcPeriodRange + "</Data></Cell></Row>");

                        // The caption row is taller (34) than the 18 used by the title and data
                        // rows, leaving room for the wrapped HeaderStyle text.
                        strBuilder.AppendLine("<Row ss:Height=\"34\">");
                    }
                    else
                    {
                        strBuilder.AppendLine("<Row ss:Height=\"18\" ss:StyleID=\"s156\">");
                    }
                    strBuilder.AppendLine(string.Join("\r\n", lstFields.ToArray()));
                    strBuilder.AppendLine("</Row>");
                    break;
                case "CSV":
                    strBuilder.AppendLine(string.Join(",", lstFields.ToArray()));
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Logs an option-history entry, then exports the grid if no request is pending and rows
        /// are visible. ExportDataGrid runs synchronously, so the wait cursor spans the save dialog
        /// and the file writing.
        /// </summary>
        private void ExcelClick()
        {
            this.loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
            this.loWebSrvPayReq.OptionHistoryAsync("Personal Addon I", "PSGL Interface - Multiple Payment Request - Excel Click", 2208);

            if (!this.lRefreshedClicked)
            {
                if (grdPSGL.VisibleRowCount > 0)
                {
                    this.Cursor = Cursors.Wait;
                    // The returned string is not used.
                    string lcoutput = ExportDataGrid(grdPSGL);
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    AppControls.MessageHelper.Show("Data does not Exist");
                }
            }
        }
        #endregion

        #region IBasecontrol implementation

        /// <summary>
        /// Title reported through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "PSGL Interface Report";
        }

        /// <summary>
        /// The transaction date box gets first focus whichever mode is selected.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.dtxtTransactionDt; }
        }

        #endregion

        /// <summary>
        /// Tears the control down: detaches every service handler so no reply reaches controls that
        /// are about to be nulled, aborts the clients, unhooks the radio handlers and clears the
        /// field, grid and layout references. After it the control cannot be used again, since
        /// members reached through the nulled fields would throw.
        /// </summary>
        public void Dispose()
        {
            if (this.loWebSrvPayReq != null)
            {
                // Aborted before its role handler is detached; both happen on the UI thread, so a
                // pending reply cannot run between them.
                this.loWebSrvPayReq.Abort();
                this.loWebSrvPayReq.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(loWebSrvPayReq_GetRolesDetailsCompleted);
                this.loWebSrvPayReq = null;
            }

            if (this.loWebSrv != null)
            {
                this.loWebSrv.LD_DatatableCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_DatatableCompletedEventArgs>(loWebSrv_LD_DataTableCompleted);
                this.loWebSrv.LD_PSGLInterfaceCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_PSGLInterfaceCompletedEventArgs>(loWebSrv_LD_PSGLInterfaceCompleted);
                this.loWebSrv.LD_SetJobCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                this.loWebSrv.Abort();
                this.loWebSrv = null;
            }

            if (this.loAddonSrv != null)
            {
                this.loAddonSrv.getPSGLInterfaceCompleted -= new EventHandler<ServiceProxy.getPSGLInterfaceCompletedEventArgs>(loAddonSrv_getPSGLInterfaceCompleted);
                this.loAddonSrv.Abort();
                this.loAddonSrv = null;
            }

            // The refresh rows are cleared and released together with the grid's other data.
            if (this.loPSGL != null)
            {
                this.loPSGL.Clear();
                this.loPSGL = null;
            }

            // Radio handlers are detached before the buttons are released, while the references
            // are still valid.
            this.radioButton1.Checked -= new RoutedEventHandler(radioButton1_Checked);
            this.radioButton1 = null;
            this.radioButton2.Checked -= new RoutedEventHandler(radioButton2_Checked);
            this.radioButton2 = null;
            this.app = null;

            this.Col1 = this.Col2 = this.Col3 = this.Col4 = this.Col5 = this.Col6 = this.Col7 = this.Col8 = this.Col9 = this.Col10 = this.Col11 = this.Col12 =
                this.Col13 = this.Col14 = this.Col15 = this.Col16 = this.Col17 = this.Col18 = this.Col19 = this.Col20 = this.Col21 = this.Col22 = this.Col23 = this.Col24 = null;

            this.ctxtPath = this.ctxtTime = null;
            this.dtxtAccountingDt = this.dtxtTransactionDt = null;

            // Columns are cleared and the source dropped before the grid reference itself is
            // released.
            this.grdPSGL.Columns.Clear();
            this.grdPSGL.ItemsSource = null;

            this.grdPSGL = null;
            this.grvwPSGL = null;
            this.p_error = null;

            this.pics = null;
            this.lblAccountingDate = this.lblPath = this.lblTime = this.lblTransactionDate = null;
            this.layouttop = this.lyoutGrid = null;
            this.navCrud = null;
            this.Layoutroot.DataContext = null;
            this.Layoutroot = null;
            this.DataContext = null;
            this.Content = null;


        }
    }
}
