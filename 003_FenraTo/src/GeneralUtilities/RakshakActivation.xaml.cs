/*
 * Loads per-firm activation rows from a utility service into a grid, sends the whole edited list
 * back on Save, and exports the grid to an Excel file. The constructor wires the toolbar callbacks
 * and fills the shortcut list. It then starts the row load and the role lookup, whose replies may
 * arrive in either order. The role reply stores its flag in lOptionEnable, and the load reply
 * applies that stored flag to the Modify button, so Modify follows the role reply whichever reply
 * comes first. Dispose aborts both service clients, detaches their handlers and drops every
 * control reference.
 */
using TalteTra;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.UtilityServiceProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows.Controls;
using DevExpress.Data;
using System.Windows.Threading;

namespace FenraTo.GeneralUtilities
{
    public partial class RakshakActivation : BaseControl, IBaseControl
    {
        App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Replaced by a new client on each load and each save, so Dispose only aborts and detaches
        /// the most recent one.
        /// </summary>
        UtilityServiceClient loutility = null;
        /// <summary>
        /// Created once in CheckRole with the app's current URL, and replaced on every Excel
        /// export; Dispose acts on whichever instance is current.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        List<RakshakActSC> lstmain = new List<RakshakActSC>();
        /// <summary>
        /// Receives the decoded reply of both the load and the save handler, and becomes the grid's
        /// ItemsSource when it has rows.
        /// </summary>
        List<RakshakActSC> _listobj = new List<RakshakActSC>();
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Holds the role result so the load reply can apply it to Modify even when the role reply
        /// arrived first; it stays false if that reply is empty or fails.
        /// </summary>
        bool lOptionEnable = false;
        DevExpress.Xpf.Grid.GridControl dGrid = null;
        string sRepHdr = string.Empty;
        string lcExcelFilename = string.Empty;
        string lcSheetName = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        public RakshakActivation()
        {
            InitializeComponent();
            // PageLoad runs before CheckRole and switches Modify and Save off, so a role reply can
            // only turn Modify back on after that.
            this._CurrActionControl = crud;
            ActionCall();
            ShortCutBind();
            PageLoad();
            CheckRole();
        }

        private void CheckRole()
        {
            if (mOptionHistory == null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = endpoint;
            }
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // The screen key here matches the STr4 value on the Save shortcut row; only the first
            // element of the reply is read.
            mOptionHistory.GetRolesDetailsAsync("RAKSHAKACTIVATION", "", "");
        }

        private void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // A new delegate built on the same target and method removes the attached one, so this
            // handler runs once per request.
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null)
            {
                // An empty reply leaves lOptionEnable false and Modify as PageLoad set it.
                if (e.Result.Count > 0)
                {
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    crud.EnableButton(ButtonType.Modify, Convert.ToBoolean(e.Result[0]));
                }
            }
        }
        private void ActionCall()
        {
            crud.SaveFunc = () => SaveClick();
            crud.ExportToExcelFunc = () => ExcelClick();
            crud.InfoFunc = () => { InfoClick(); return true; };

        }
        private void PageLoad()
        {
            IsLoading = true;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            loutility.getFirmDetailsCompleted += new EventHandler<getFirmDetailsCompletedEventArgs>(loutility_getFirmDetailsCompleted);
            loutility.getFirmDetailsAsync();
            // Both buttons stay off until the load reply brings at least one row.
            crud.EnableButton(ButtonType.Modify, false);
            crud.EnableButton(ButtonType.Save, false);
        }
        private bool SaveClick()
        {
            IsLoading = true;
            lstmain = null;
            // The grid is only ever bound to lists decoded from a service reply, so this is the
            // same list instance the last reply produced; any other source type gives null.
            lstmain = grdRakshakAct.ItemsSource as List<RakshakActSC>;
            loutility = ServiceFactory.CreateUtilityServiceClient();
            loutility.SaveRakshakDetailsCompleted += new EventHandler<SaveRakshakDetailsCompletedEventArgs>(loutility_SaveRakshakDetailsCompleted);
            loutility.SaveRakshakDetailsAsync(lstmain);
            // Returns as soon as the request is queued; the grid is refreshed later in the save
            // reply handler.
            return true;
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "RAKSHAKACTIVATION" });
            // Only the Save row carries the screen key in STr4.
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        private bool ExcelClick()
        {
            try
            {
                IsLoading = true;
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                // Records the Excel click with the addon service; its completion handler only
                // detaches itself, and the export below does not wait for it.
                mOptionHistory.OptionHistoryAsync("GeneralUtility", "General Utilities - Rakshak Activation - Excel Click", 1800);
                dGrid = grdRakshakAct;
                sRepHdr = "Rakshak Master Details For Financial Year : " + CurrentCompany.FinancialYear;
                lcExcelFilename = @"RakshakActivation.xml";
                lcSheetName = "Rakshak Activation";
                lcFieldname = "ACCTNAME";
                lcColorStyle = "Cyan";
                // With no rows loaded, ItemsSource is still null, so the user gets a message
                // instead of an empty file.
                if (grdRakshakAct.ItemsSource != null)
                {
                    string error = TalteTra.ExportToExcel.ExportDataGrid(dGrid, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, grdRakshakAct);
                    if (!string.IsNullOrWhiteSpace(error))
                    {
                        // Replaces the operating system's file-lock message with a shorter one,
                        // for example when the workbook is still open in Excel.
                        if (error.Contains("The process cannot access the file"))
                            error = "File Already Open Cannot Save the File";
                        MessageHelper.Show(error, "Excel", grdRakshakAct);
                        Dispatcher.BeginInvoke(() => { grdRakshakAct.Focus(); });
                    }
                    // Returns focus to the grid after the export, whether or not an error message
                    // was shown.
                    this.DelayedExecute(() => { grdRakshakAct.Focus(); });
                }
                else
                    MessageHelper.Show("No records found for Export to Excel");
                // The busy flag clears here even though the option-history call may still be
                // pending.
                IsLoading = false;
                return true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                // False tells the toolbar that the export failed after the exception was logged.
                return false;
            }
        }
        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        void loutility_SaveRakshakDetailsCompleted(object sender, SaveRakshakDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            // The grid keeps the rows that were sent until a good reply replaces them, so a
            // failed or empty save reply leaves the user's edits in place for the next save.
            try
            {

                // Continues only when the reply carried no error; the decoded list is then written
                // into _listobj.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<RakshakActSC>>(e.Result, out _listobj))
                    {
                        // An empty result keeps the rows that were sent on screen.
                        if (_listobj.Count > 0 && _listobj != null)
                        {
                            // Clearing the source first makes the grid drop the old rows before it
                            // binds the returned list.
                            grdRakshakAct.ItemsSource = null;
                            grdRakshakAct.ItemsSource = _listobj;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        void loutility_getFirmDetailsCompleted(object sender, getFirmDetailsCompletedEventArgs e)
        {
            // Cleared before the reply is read, so a failed or empty load still ends the busy
            // state.
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<RakshakActSC>>(e.Result, out _listobj))
                    {
                        if (_listobj.Count > 0 && _listobj != null)
                        {
                            grdRakshakAct.ItemsSource = _listobj;
                            // Applies the stored role flag; it is still false at this point if the
                            // role reply has not arrived yet.
                            crud.EnableButton(ButtonType.Modify, lOptionEnable);
                            crud.EnableButton(ButtonType.Save, true);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        public string GetTitle()
        {
            return "Rakshak Activation";
        }

        /// <summary>
        /// The grid is the control that receives focus when the screen opens.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return grdRakshakAct; }
        }

        /// <summary>
        /// Aborting first and then detaching the handlers keeps a late reply from reaching controls
        /// that are set to null below.
        /// </summary>
        public void Dispose()
        {
            if (loutility != null)
            {
                loutility.Abort();
                loutility.getFirmDetailsCompleted -= new EventHandler<getFirmDetailsCompletedEventArgs>(loutility_getFirmDetailsCompleted);
                loutility.SaveRakshakDetailsCompleted -= new EventHandler<SaveRakshakDetailsCompletedEventArgs>(loutility_SaveRakshakDetailsCompleted);
                loutility = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }

            // Releases the row lists, the export settings and every named control so the screen
            // holds no references after it closes.
            _listobj = null;
            lstmain = null;
            sRepHdr = null;
            lcExcelFilename = null;
            lcSheetName = null;
            lcFieldname = null;
            lcColorStyle = null;
            dGrid = null;
            layoutroot = null;
            lyActControl = null;
            crud = null;
            grdRakshakAct = null;
            ColFirmCode = null;
            ColCompName = null;
            ColFinYear = null;
            ColIgrRiskTd = null;
            chkIgrRiskTd = null;
            ColIgrRiskFin = null;
            chkIgrRiskFin = null;
            ColIgrRiskBen = null;
            chkIgrRiskBen = null;
            ColIgrMastPickup = null;
            chkIgrMastPick = null;
            ColIgrTermPickup = null;
            chkIgrTerPick = null;
            ColRemark = null;
            grVwRakshakAct = null;
        }
    }
}
