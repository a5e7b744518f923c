/*
 * Loads and saves a daily scheduled database job for one company's PSGL interface export. On
 * construction it asynchronously queries Dba_Scheduler_Jobs for the job named LD_AD_PSGLINTERFACE_
 * plus the firm number owned by the current user, and its completion handler fills the form from
 * the stored job. It also asks the addon service whether the PSGLINTERFACE role may use the OK
 * button. OK runs Set_Job, which packs the form into a pipe-separated query string for
 * ExecutePSGLJob.aspx and sends it to LD_SetJobAsync with a DAILY interval. Each completion
 * handler detaches itself, and Dispose detaches the remaining handlers, aborts both clients and
 * clears the field references.
 */
using AppControls;
using DevExpress.Xpf.Core;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.ServiceReference1;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Xml.Linq;
using System.Globalization;

namespace FenraTo.MISReports
{
    public partial class AutoPSGLInterface : AppControls.BaseControl ,IBaseControl
    {
        /// <summary>
        /// InitializeComponent must run before any named control is touched, so it comes first
        /// after the instance flag.
        /// </summary>
        public AutoPSGLInterface()
        {
            try
            {
                AllowMultipleInstance = false;
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = navCrud;
                // A marquee style shows a moving bar with no percentage, since the service calls
                // report no progress.
                prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
                dtxtJobStartDate.EditValue = DateTime.Today;
                loWebSrv = ServiceFactory.CreateService1Client();
                string srvOption = "LD_AD_";
                // Every "0" is removed, not just leading ones, so a firm number "0012" gives "12"
                // and the job name LD_AD_PSGLINTERFACE_12, built the same way in Set_Job.
                string StrCompnum = CurrentCompany.Firmnumber.Replace("0", "");
                srvOption = srvOption + "PSGLINTERFACE_" + StrCompnum;   
                string loSql = "";
                loSql += " Select Dba_Scheduler_Jobs.Job_Action as Job_Action, ";
                loSql += " Dba_Scheduler_Jobs.Start_Date as Start_Date, ";
                loSql += " Dba_Scheduler_Jobs.Repeat_Interval as Repeat_Interval ";
                loSql += " from Dba_Scheduler_Jobs Dba_Scheduler_Jobs ";
                // Single quotes are doubled so the value stays inside the SQL string literal; a
                // null user id becomes an empty owner name.
                loSql = loSql + " Where Dba_Scheduler_Jobs.Owner = '" + (app.gcUserid ?? string.Empty).Replace("'", "''") + "'";
                loSql = loSql + " and Dba_Scheduler_Jobs.Job_Name = '" + srvOption.Replace("'", "''") + "'";
                // The handler is attached before the call so the completion is not missed; the
                // handler removes itself when it runs.
                loWebSrv.LD_DatatableCompleted += new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                // The SQL goes out as UTF-16 bytes, and the user state "JobDetails" is what the
                // handler checks before parsing rows.
                loWebSrv.LD_DatatableAsync(System.Text.UnicodeEncoding.Unicode.GetBytes(loSql), p_Error, "JobDetails");
                // This "HH:mm:ss tt" format must match the ParseExact pattern in Set_Job, or OK
                // fails with a FormatException.
                ctxtJobStartTime.Text = DateTime.Now.ToString("HH:mm:ss tt");
                CheckRole();
                ButtonFuncCall();
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Declaration Part
        /// <summary>
        /// Replaced by a fresh client in each Set_Job call, so the lookup and the save may use
        /// different client instances.
        /// </summary>
        ServiceReference1.Service1Client loWebSrv = null;
        AddonServiceClient loWebSrvPayReq = null;
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Stays null until a lookup reply whose error text starts with "99" carries a result.
        /// </summary>
        string p_Error;        
        string Job_Action = string.Empty;
        string Start_Date = string.Empty;
        string Repeat_Interval = string.Empty;
        #endregion
        private void ButtonFuncCall()
        {
            // OK always reports success to the navigator; Set_Job shows its own messages and logs
            // its own exceptions.
            navCrud.OkFunc = () => { Set_Job(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Row shape for the Ldtbl elements of the unzipped lookup XML, one per matching scheduler
        /// job.
        /// </summary>
        public class tblJobDetails
        {
            private string mcJob_Action;
            public string Job_Action
            {
                get { return mcJob_Action; }
                set { mcJob_Action = value; }
            }
            private string mcStart_Date;
            public string Start_Date
            {
                get { return mcStart_Date; }
                set { mcStart_Date = value; }
            }
            private string mcRepeat_Interval;
            public string Repeat_Interval
            {
                get { return mcRepeat_Interval; }
                set { mcRepeat_Interval = value; }
            } 
        }
        private void ShortCutBind()
        {
            List<tbllds> loQryData = new List<tbllds>();
            loQryData.Add(new tbllds { STr1 = "Ok ", STr2 = "Alt + O", STr3 = "Ok" });
            // The second row carries the role name PSGLINTERFACE, the same key CheckRole sends to
            // GetRolesDetailsAsync.
            loQryData.Add(new tbllds { STr3 = "Role", STr4 = "PSGLINTERFACE" });
            ShortcutKeyInfo.FillGrid(loQryData, false);
        }
        /// <summary>
        /// Locks or unlocks the date, time, location and e-mail inputs while a save is pending; the
        /// two radio buttons stay enabled.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            try
            {
                dtxtJobStartDate.IsEnabled = p_Opt;
                ctxtJobStartTime.IsEnabled = p_Opt;
                nchkLocation.IsEnabled = p_Opt;
                ctxtSpecifyLocation.IsEnabled = p_Opt;
                ctxtEmailFrom.IsEnabled = p_Opt;
                ctxtEmailTo.IsEnabled = p_Opt;
                ctxtEmailCc.IsEnabled = p_Opt;
                ctxtEmailBcc.IsEnabled = p_Opt;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        public void Set_Job()
        {
            try
            {
                string PSGLFinalReport = "";
                string Directory = "";
                string ExportLocation = "";
                // The displayed date is first passed through Helper.year4Dig and must then read
                // exactly dd/MM/yyyy in en-GB form, otherwise ParseExact throws and the catch
                // below logs it.
                DateTime Date = DateTime.ParseExact(Helper.year4Dig((this.dtxtJobStartDate as DevExpress.Xpf.Editors.DateEdit).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // radioButton1 gives the final-report flag "Y" and anything else gives "N";
                // Directory holds the date text in both branches.
                if (radioButton1.IsChecked == true)
                {
                    PSGLFinalReport = "Y";
                    Directory = (this.dtxtJobStartDate as DevExpress.Xpf.Editors.DateEdit).Text;
                }
                else
                {
                    PSGLFinalReport = "N";
                    Directory = (this.dtxtJobStartDate as DevExpress.Xpf.Editors.DateEdit).Text;
                }
                // A location is required only when the checkbox is ticked; otherwise whatever is
                // in the text box, even empty, is sent.
                if (nchkLocation.IsChecked == true)
                {
                    if (ctxtSpecifyLocation.Text == "")
                    {
                        MessageHelper.Show("Directory Location can not be Left Empty");
                        return;
                    }
                }
                ExportLocation = ctxtSpecifyLocation.Text;
                DateTime Time = DateTime.ParseExact(ctxtJobStartTime.DisplayText, "HH:mm:ss tt", new System.Globalization.CultureInfo("en-GB"));
                String Timedata = Time.ToString("HH:mm:ss");
                string srvOption = "LD_AD_";
                // The scheduler call gets the start date as yyyy-MM-dd and the hour and minute as
                // separate two-digit strings, for example 14 and 05.
                string StrDate = Date.ToString("yyyy-MM-dd");
                string StrHour = Time.ToString("HH");
                string StrCompnum = app.gcFirmnumber.Replace("0", "");
                string StrMin = Time.ToString("mm");
                srvOption = srvOption + "PSGLINTERFACE_" + StrCompnum;
                // The job URL is derived from the service address by swapping "service1.svc" for
                // the page name, a case-sensitive replacement.
                string loYear = this.app.Current_Url.Replace("service1.svc", "ExecutePSGLJob.aspx?srvSendVal=");
                // Field order is location, financial year, firm number, flag, time, user id,
                // password, data string; the lookup handler reads index 0 as the location and
                // index 3 as the flag, so the order must stay. Time is appended with DateTime's
                // default ToString, not Timedata.
                loYear = loYear + ExportLocation + "|" + CurrentCompany.FinancialYear + "|" + CurrentCompany.Firmnumber + "|" + PSGLFinalReport + "|" + Time+ "|" + app.gcUserid + "|" + app.gcUserPass + "|" + app.gcDataString;
                loYear = loYear + "&srvOption=PSGLAutoJob";
                // Inputs stay disabled and the bar visible until loWebSrv_LD_SetJobCompleted runs.
                EnableDisable(false);
                loWebSrv = ServiceFactory.CreateService1Client();
                prgrBar.Visibility = Visibility.Visible;
                loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
                // Records the OK click in the addon option history, with the numeric option code
                // 2209 as passed.
                loWebSrvPayReq.OptionHistoryAsync("Personal Addon I", " Interface - PSGL Interface Report - OK Click", 2209, null);
                // Attached to the client created just above, before the call, so the reply reaches
                // this form.
                loWebSrv.LD_SetJobCompleted += new EventHandler<LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                loWebSrv.LD_SetJobAsync(srvOption, loYear, StrDate, StrHour, StrMin, app.gcUserid, app.gcUserPass, app.gcDataString, "DAILY",0);
            }
            catch (Exception ex)
            {
                // Undoes the EnableDisable(false) above when building or sending the request
                // throws; the progress bar is not hidden here.
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void CheckRole()
        {
            // Creates the addon client only if none exists yet; Set_Job later replaces it with a
            // new one.
            if (loWebSrvPayReq == null) loWebSrvPayReq = ServiceFactory.CreateAddonServiceClient();
            loWebSrvPayReq.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebSrvPayReq_GetRolesDetailsCompleted);
            loWebSrvPayReq.GetRolesDetailsAsync("PSGLINTERFACE", "", "", null);
        }
        private void loWebSrv_LD_SetJobCompleted(object sender, LD_SetJobCompletedEventArgs e)
        {
            try
            {
                loWebSrv.LD_SetJobCompleted -= new EventHandler<LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                EnableDisable(true);
                prgrBar.Visibility = Visibility.Hidden;
                // A reply starting with "99" shows "This Option " plus the text from index 3, so
                // "99~Created" becomes "This Option Created"; a reply under two characters throws
                // and is logged.
                if (e.Result.Substring(0, 2) == "99")
                {
                    MessageHelper.Show("This Option " + e.Result.Substring(3), "Set Job");
                }
                else
                {
                    MessageHelper.Show(e.Result);
                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        void loWebSrv_LD_DatatableCompleted(object sender, LD_DatatableCompletedEventArgs e)
        {
            try
            {
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                // The service marks success with "99" at the start of p_Error; any other prefix is
                // shown to the user as an error.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    if (e.Result != null)
                    {
                        p_Error = e.p_Error;
                        string zipName = e.Result.ZipName;
                        // A zip name starting with "01~" carries a server message rather than
                        // data, so it is shown and nothing is parsed.
                        if (zipName.Substring(0, 3) == "01~")
                        {
                            MessageHelper.Show(zipName);
                            return;
                        }
                        // The reply is unzipped to XML bytes and read through a stream for
                        // XDocument.
                        MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.Result, true, ".xml", "", false));
                        StreamReader reader = new StreamReader(memoryStream);
                        if (e.UserState.Equals("JobDetails"))
                        {
                            List<tblJobDetails> tblJobDetails = null;
                            // A missing JOB_ACTION, START_DATE or REPEAT_INTERVAL element makes
                            // .Value throw, which the catch logs; only the first row is used
                            // below.
                            tblJobDetails = (from xmldata in XDocument.Load(reader).Root.Descendants("Ldtbl") select new tblJobDetails { Job_Action = xmldata.Element("JOB_ACTION").Value, Start_Date = xmldata.Element("START_DATE").Value, Repeat_Interval = xmldata.Element("REPEAT_INTERVAL").Value }).ToList();
                            if (tblJobDetails != null && tblJobDetails.Count > 0)
                            {
                                string GetJob_Action = tblJobDetails[0].Job_Action;
                                if (GetJob_Action != "" && GetJob_Action != null)
                                {
                                    // Splits the stored action in the layout Set_Job builds, so
                                    // element 0 is the URL part ending in srvSendVal= followed by
                                    // the location.
                                    string[] GetJob_ActionList = GetJob_Action.Split(new string[] { "|" }, StringSplitOptions.None);
                                    string chk_pstate = GetJob_ActionList[3];
                                    if (chk_pstate == "Y")
                                    {
                                        radioButton1.IsChecked = true;
                                    }
                                    else
                                    {
                                        radioButton2.IsChecked = true;
                                    }
                                    string GetJob_ActionDirectory = GetJob_ActionList[0];
                                    int index = GetJob_ActionDirectory.LastIndexOf('=');
                                    // Text after the last '=' is the location, for example
                                    // "...aspx?srvSendVal=D:\Out" gives "D:\Out"; a non-empty
                                    // value ticks the location box.
                                    GetJob_ActionDirectory = GetJob_ActionDirectory.Substring(index + 1);
                                    if (GetJob_ActionDirectory != "" && GetJob_ActionDirectory != null)
                                    {
                                        nchkLocation.IsChecked = true;
                                        ctxtSpecifyLocation.Text = GetJob_ActionDirectory;
                                    }
                                }
                                string GetStart_Date = tblJobDetails[0].Start_Date;
                                // Convert.ToDateTime parses START_DATE using the current culture.
                                dtxtJobStartDate.EditValue = Convert.ToDateTime(GetStart_Date);
                                string GetRepeat_Interval = tblJobDetails[0].Repeat_Interval;
                                if (GetRepeat_Interval != "" && GetRepeat_Interval != null)
                                {
                                    string[] GetRepeat_IntervalDate = GetRepeat_Interval.Split(new string[] { ";" }, StringSplitOptions.None);
                                    string GetRepeat_Dates = GetRepeat_IntervalDate[1];
                                    string GetRepeat_Hour = GetRepeat_IntervalDate[2];
                                }                                
                            }
                        }                        
                    }
                    else
                    {
                        MessageHelper.Show(e.p_Error);
                    }
                }
                else
                {
                    MessageHelper.Show(e.p_Error);
                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaches itself first so a later role request does not run this handler twice.
        /// </summary>
        void loWebSrvPayReq_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            loWebSrvPayReq.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebSrvPayReq_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
        }
        public string GetTitle()
        {
            // Title the host shows for this control.
            return "Auto PSGL Report";
        }
        /// <summary>
        /// The host focuses the first radio button by default.
        /// </summary>
        public Control DefaultFocusableControl { get { return radioButton1; } }
        /// <summary>
        /// Detaches every handler before aborting, so a reply still in flight cannot reach the
        /// cleared controls; after this call the instance cannot be reused.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrvPayReq != null)
            {
                loWebSrvPayReq.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(loWebSrvPayReq_GetRolesDetailsCompleted);
                // Abort closes the channel at once without waiting for pending calls.
                loWebSrvPayReq.Abort();
                loWebSrvPayReq = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.LD_SetJobCompleted -= new EventHandler<LD_SetJobCompletedEventArgs>(loWebSrv_LD_SetJobCompleted);
                loWebSrv.LD_DatatableCompleted -= new EventHandler<LD_DatatableCompletedEventArgs>(loWebSrv_LD_DatatableCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            // Clears references to the named controls, the layout and the data context once the
            // clients are gone.
            navCrud = null;
            nchkLocation = null;
            radioButton1 = null; radioButton2 = null;
            ctxtSpecifyLocation = null; ctxtJobStartTime = null; ctxtEmailTo = null; ctxtEmailFrom = null; ctxtEmailCc = null; ctxtEmailBcc = null;
            prgrBar = null;
            layouttop = null; layoutmiddle = null; layoutdown = null;
            lblDateCriteria = null; lblTransactionDate = null; lblSpecifyLocation = null; lblLocation = null; lblJobStartTime = null; lblJobStartDate = null; lblEmailTo = null; lblEmailFrom = null; lblEmailCc = null; lblEmailBcc = null; lblAccountingDate = null;
            dtxtJobStartDate = null;
            p_Error = null;
            Job_Action = null; Start_Date = null; Repeat_Interval = null;
            this.app = null;
            this.Layoutroot.DataContext = null;
            this.Layoutroot = null;
            this.DataContext = null;
            this.Content = null;
        }
    }
}
