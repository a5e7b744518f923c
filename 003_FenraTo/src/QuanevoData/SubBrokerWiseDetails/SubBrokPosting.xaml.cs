/*
 * Runs a sub-brokerage posting screen in three steps: OK loads exchange, book and settlement rows
 * together with series, narration and client lookup lists, and the user then edits series, JV
 * number, JV date, narration and four sub-broker code levels, with prompts to copy a value down to
 * later rows. Refresh compresses the filled rows into an upload, asks the report-progress service
 * to compute sub-brokerage into the lower grid, and updates each row's status from duplex progress
 * notifications. Save uploads the computed detail and posts both uploaded files through
 * UpdateSubBrokPosting. Save depends on the file name that Refresh stored, and the flags lSeries,
 * lJvDate, lNarrate and lSubBrok together with _ErrorWindow control when the copy-down prompts
 * appear.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using DevExpress.Xpf.Editors.Settings;
using Model;
using FenraTo.QueryDataProxy;
using AppControls;
using FenraTo.ReportProgressDuplexProxy;
using System.ServiceModel;
using TalteTra;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Charts.Native;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Charts;
using FenraTo.AddonProxy;
using System.ComponentModel;
using Result = AppControls.ErrorWindow.Result;

namespace FenraTo.QuanevoData.SubBrokerWiseDetails
{
    public partial class SubBrokPosting : BaseControl, IBaseControl
    {
        /// <summary>
        /// Query data client. OkClick and the Save upload callback each create a new one in this
        /// field, and Dispose aborts whichever instance the field holds last.
        /// </summary>
        QuanevoDataServiceClient loWebsrv = null;
        /// <summary>
        /// Duplex client that each completed Refresh upload creates to start the sub-brokerage
        /// computation.
        /// </summary>
        ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        /// <summary>
        /// Client that ExcelClick uses to record the export action; its completion handler only
        /// detaches itself.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Master data client for the account search window. Each radio button click creates a new
        /// one.
        /// </summary>
        MasterServiceClient mClient = null;

        /// <summary>
        /// Rows loaded by OK. The upper grid is bound to this same list object. RefreshClick looks
        /// up DTRANDATE in it, and the copy-down loops for sub-broker codes and narration clearing
        /// stop at its Count.
        /// </summary>
        List<Model.tblExchBookDtl> _getExchBookDtl = null;
        /// <summary>
        /// Series list used as the series combo source, with a blank entry appended after each
        /// load.
        /// </summary>
        List<Model.getSeriesmaster> _getSeriesmaster = null;
        List<Model.NarrationEntity> _getNarratMaster = null;
        List<Model.ClientLstEntity> _getClientList = null;
        /// <summary>
        /// Rows that RefreshClick builds from the grid for upload. It is recreated on every
        /// Refresh.
        /// </summary>
        List<Model.tblExchBookDtl> _tblExchBookSave = null;
        /// <summary>
        /// Computed sub-brokerage detail shown in grdStockBrok and compressed by SaveClick. It
        /// starts as an empty list, so Save pressed before any Refresh reports that there is
        /// nothing to save.
        /// </summary>
        List<Model.tblSubBrokDtl> CommonSubBrokDtl = new List<Model.tblSubBrokDtl>();
        List<AppControls.tbllds> lstShortcutInfo = null;
        List<ListContainer> mContainer = null;

        /// <summary>
        /// Series list read back from the combo when a series cell changes. The clearing branch
        /// reuses whatever was stored here last.
        /// </summary>
        List<Model.getSeriesmaster> lstcboSeriesSelect=null;

        /// <summary>
        /// Account search window, created once and reused each time the search is opened.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Editor settings created once and reconfigured on every successful load, so repeated OK
        /// clicks do not build new editors.
        /// </summary>
        ComboBoxEditSettings ExchCombo = new ComboBoxEditSettings();
        LookUpEditSettings leNarration = new LookUpEditSettings();
        LookUpEditSettings leSubBrok1 = new LookUpEditSettings();
        LookUpEditSettings leSubBrok2 = new LookUpEditSettings();
        LookUpEditSettings leSubBrok3 = new LookUpEditSettings();
        LookUpEditSettings leSubBrok4 = new LookUpEditSettings();

        /// <summary>
        /// List that the progress handler takes from the grid and updates in place.
        /// </summary>
        List<Model.tblExchBookDtl> _tblExchBookDtl = null;
        List<Model.tblExchBookDtl> _Exch=null;
        List<Model.ReportStatus> _ReportStatus=null;
        /// <summary>
        /// Out target for decompressed detail rows. It is reset to null before each decode.
        /// </summary>
        List<Model.tblSubBrokDtl> FillSubBrokDtl = null;
        List<Model.tblExchBookDtl> tblUpdatedDtls = null;
        List<Model.tblExchBookDtl> _tblExchGrid = null;

        Uploader objUploader = null;
        SearchBox grdColumnGenerate = null;

        /// <summary>
        /// Re-entry guards. Each is checked before a copy-down prompt and set while the handler
        /// writes cells itself, so a change raised by those writes does not prompt again.
        /// </summary>
        bool lNarrate = false;
        bool lSeries = false;
        bool lSubBrok = false;
        bool lJvDate = false;
        /// <summary>
        /// Whether the user's role allows Save. It stays false until the OK response supplies it,
        /// and every call to BtnEnableDisable passes it as the Save state.
        /// </summary>
        bool lIsSaveEnabled = false;
        /// <summary>
        /// Whole-branch flag and branch code sent to both service calls. Only Dispose changes them.
        /// </summary>
        int tnEntirebranch = 1;
        string tcBranchcode = string.Empty;
        /// <summary>
        /// Server-side name of the Refresh upload. Save sends it along with its own file, so Save
        /// relies on a Refresh upload having completed first.
        /// </summary>
        string tcSubBrokDtlsFile = string.Empty;
        /// <summary>
        /// Server-side name of the Save upload.
        /// </summary>
        string tcBrokPostingFile = string.Empty;
        /// <summary>
        /// Reset to 0 on each upload and sent to the update call. lnloop counts replies and is
        /// compared against it.
        /// </summary>
        int Counter = 0;
        int lnloop = 0;

        //For GridColumnGenerator
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        /// <summary>
        /// Scratch values for one grid row in RefreshClick. After the loop they still hold the last
        /// qualifying row's values, and the sub-broker level check reads them then.
        /// </summary>
        string tcExchange = string.Empty;
        string tcGroupname = string.Empty;
        string tcGroupcode = string.Empty;
        string tcJVSeries = string.Empty;
        string tcJVNumber = string.Empty;
        string tcSubAccountLevel1 = string.Empty;
        string tcSubAccountLevel2 = string.Empty;
        string tcSubAccountLevel3 = string.Empty;
        string tcSubAccountLevel4 = string.Empty;
        string tcNarration1 = string.Empty;
        string tcNarration2 = string.Empty;
        string tcNarration3 = string.Empty;
        string tcNarration4 = string.Empty;

        string sRepHdr = string.Empty, lcStr = string.Empty;
        string lcNarrat1 = string.Empty, lcNarrat2 = string.Empty, lcNarrat3 = string.Empty, lcNarrat4 = string.Empty, lcNarratCode = string.Empty;
        string fileName = string.Empty;
        string lcDefaultSeries = string.Empty;
        string lcSeriesCode = string.Empty, lcSeriesType = string.Empty, lcClientCode = string.Empty;
        string tcSubstring = string.Empty, UserStatus = string.Empty;
        string mResult = string.Empty;
        
        /// <summary>
        /// Last answer to a Yes/No/All sub-broker prompt. Once it is All, later sub-broker edits
        /// neither prompt nor copy until ClearClick resets it to Cancel.
        /// </summary>
        Result _ErrorWindow = Result.Cancel;

        /// <summary>
        /// Control creation must come before anything touches controls. The date editors and the
        /// button states are set up before the grid editor hook is attached.
        /// </summary>
        public SubBrokPosting()
        {
            InitializeComponent();
            ShortCutBind();

            _CurrActionControl = navCrud;

            // Company start and end dates are stored as dd/MM/yyyy text. ParseExact throws if they
            // have any other format, and the constructor has no catch.
            dtxtStartDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtxtEndDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            ButtonFuncCall();
            // Only OK and Clear start enabled. Save follows lIsSaveEnabled, which is false at this
            // point.
            BtnEnableDisable(true, false, lIsSaveEnabled, false, true);

            // Builds the lower result grid's columns once. The generator it stores is reused later
            // for the search window.
            GridColumnGenerator();

            // Hooked in code so that Dispose can detach it.
            grvwSelectionCriteria.ShowingEditor += grvwSelectionCriteria_ShowingEditor;
        }

        /// <summary>
        /// The six pipe-separated strings line up by position, so entry i of each one describes the
        /// same column. For example, the fourth entries give the header "Remisser Code", the field
        /// CSUBBROKERCODE, a width of 100, type C, visible, and no summary. Adding or removing a
        /// column means editing all six strings at the same position.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Stored in a field because SearchColumnGenerator calls Generate on this same
                // instance for the account search grid.
                grdColumnGenerate = new SearchBox();

                lcFieldHeader = "Exchange|Booktype|Settlement|Remisser Code|Remisser Name|Normal|Delivery|Futures|Option|Brokerage|Sub-Brok";
                lnColumnWidth = "70|110|100|100|210|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|N|N2|N2|N2|N2|N2";
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CSUBBROKERCODE|CCLIENTNAME|NNORMALBROKERAGE|NDELIVERYBROKERAGE|NFUTURESBROKERAGE|NOPTIONSBROKERAGE|NBROKERAGE|NSUBROKERAGE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdStockBrok, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ButtonFuncCall()
        {
            // Each navigation callback runs its handler and returns true whatever the handler did.
            // The handlers report their own errors.
            navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.SaveFunc = () => { SaveClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.ClearDataFunc = () => { ClearClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            //Shortcutkey
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Rows shown in the shortcut help grid: name, key combination and description. The Save
        /// row carries an extra fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            //Shortcutkey
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "SUBBROKERAGEUPDATE" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// After confirmation, returns the screen to its pre-load state. It re-enables editing of
        /// Col9 to Col12, shows Narration1 to Narration3 again and keeps Narration4 hidden, which
        /// undoes the locking done when a posting update completes.
        /// </summary>
        private void ClearClick()
        {
            Result result = AppControls.MessageHelper.Show("Do you want to Clear Form ?", "Clear", MsgBoxBtnType.YesNo);

            if (result == Result.Yes)
            {
                grdSelectionCriteria.ItemsSource = string.Empty;

                Col9.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                Col10.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                Col11.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                Col12.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                //For Narration Columns
                grdSelectionCriteria.Columns["Narration1"].Visible = true;
                grdSelectionCriteria.Columns["Narration2"].Visible = true;
                grdSelectionCriteria.Columns["Narration3"].Visible = true;
                grdSelectionCriteria.Columns["Narration4"].Visible = false;

                grdStockBrok.ItemsSource = string.Empty;

                // Only OK is enabled after clearing. Clear itself is disabled, and Save keeps its
                // role-based value.
                BtnEnableDisable(true, false, lIsSaveEnabled, false, false);

                // Resetting this lets the sub-broker copy-down prompts appear again after an
                // earlier All answer.
                _ErrorWindow = Result.Cancel;
            }
        }

        /// <summary>
        /// Arguments are in the order Ok, Refresh, Save, Excel, Clear. For example, (false, true,
        /// role, false, true) after a load leaves only Refresh and Clear enabled, plus Save if the
        /// role allows it.
        /// </summary>
        private void BtnEnableDisable(bool Ok, bool Refresh,bool Save, bool Excel, bool Clear)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Ok, Ok);
                navCrud.EnableButton(ButtonType.Refresh, Refresh);
                navCrud.EnableButton(ButtonType.Save, Save);
                navCrud.EnableButton(ButtonType.ExportToExcel, Excel);
                navCrud.EnableButton(ButtonType.ClearData, Clear);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Save sends the computed detail rows, not the upper grid. They are compressed and
        /// uploaded as a GUID-named file, and the actual posting starts in
        /// objUploader_FileUploadCompleted2 once the upload finishes.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                Result rsltSave = AppControls.MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                if (rsltSave == Result.Yes)
                {
                    if (CommonSubBrokDtl.Count > 0)
                    {                       
                        byte[] finalcontent1 = DeCompressor.ExecuteCompressInByte(CommonSubBrokDtl);
                        // The GUID keeps each upload name unique. The SubbrokSave_ prefix
                        // separates it from the Refresh upload, which uses Subbrok_.
                        fileName = "SubbrokSave_" + Guid.NewGuid().ToString() + ".txt";
                        objUploader = new Uploader(fileName, finalcontent1);
                        // The error handler only shows the message. The completion handler passes
                        // the server-side file name on to the posting call.
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);   
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted2);
                        objUploader.StartUpload();
                    }
                    else
                    {
                        base.IsLoading = false;
                        AppControls.MessageHelper.Show("Brokerage information does not exist to Save");
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts the load by clearing both grids, checking the date range and calling
        /// getExchBookDetails. Everything after that happens in
        /// loWebsrv_getExchBookDetailsCompleted.
        /// </summary>
        private void OkClick()
        {
            try
            {
                //Clearing the content of grid
                grdSelectionCriteria.ItemsSource = null;
                grdStockBrok.ItemsSource = null;

                // The displayed text goes through Helper.year4Dig before the dd/MM/yyyy parse, and
                // the parsed dates have no time part.
                var ldtFDate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                var ldtTDate = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // Both dates are at midnight, so any end date before the start date gives a
                // negative day count. Equal dates pass.
                if ((ldtTDate - ldtFDate).Days < 0)
                {
                    MessageHelper.Show("Start Date can not be greater than End Date");
                    return;
                }

                base.IsLoading = true;
                // All buttons except the role-based Save are disabled until the response arrives.
                BtnEnableDisable(false, false, lIsSaveEnabled, false, false);

                loWebsrv = ServiceFactory.CreateQuanevoDataClient();
                loWebsrv.getExchBookDetailsCompleted += new EventHandler<getExchBookDetailsCompletedEventArgs>(loWebsrv_getExchBookDetailsCompleted);
                // The reply arrives on loWebsrv_getExchBookDetailsCompleted, which detaches this
                // handler.
                loWebsrv.getExchBookDetailsAsync(ldtFDate, ldtTDate, null);
             
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                // If the call cannot be started, OK and Clear are enabled again so the user can
                // retry.
                BtnEnableDisable(true, false, lIsSaveEnabled, false, true);
            }
        }

        /// <summary>
        /// Builds the upload from the grid. Every visible row that has a series and a sub-broker
        /// code becomes a Pending tblExchBookDtl carrying its grid index. The compressed list is
        /// uploaded, and the upload completion asks the service to compute sub-brokerage.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // Starts the busy animation here. Each later exit path (no rows, upload callback
                // failure, computation reply or completed progress) stops it.
                myFlipper.StartTimer();
                // Commits a cell that is still being edited, so its value is included in the
                // upload.
                grvwSelectionCriteria.CommitEditing();
                tcExchange = string.Empty;
                tcGroupname = string.Empty;
                tcGroupcode = string.Empty;
                tcJVSeries = string.Empty;
                tcJVNumber = string.Empty;
                tcSubAccountLevel1 = string.Empty;
                tcSubAccountLevel2 = string.Empty;
                tcSubAccountLevel3 = string.Empty;
                tcSubAccountLevel4 = string.Empty;
                tcNarration1 = string.Empty;
                tcNarration2 = string.Empty;
                tcNarration3 = string.Empty;
                tcNarration4 = string.Empty;
                int tnSettlement = 0;
                var ldtAccDt = DateTime.Now;

                _tblExchBookSave = new List<tblExchBookDtl>();
                // A fresh empty list means that a Save after a Refresh that produced no result
                // finds nothing to post.
                CommonSubBrokDtl = new List<tblSubBrokDtl>();
                grdStockBrok.ItemsSource = null;

                // The loop index is used as the row handle, from 0 to VisibleRowCount - 1, so
                // hidden or filtered-out rows are not read.
                for (int lnCounter = 0; lnCounter <= grdSelectionCriteria.VisibleRowCount - 1; lnCounter++)
                {
                    tcJVSeries = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["SERIESCODE"]).ToString();
                    tcJVNumber = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["JVNUMBER"]).ToString();

                    // Rows without a series are skipped completely: they are not uploaded and
                    // their status is left unchanged.
                    if (tcJVSeries != string.Empty && tcJVSeries != null)
                    {
                        tcExchange = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["CEXCHCODE"]).ToString();
                        tcGroupname = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["CGROUPNAME"]).ToString();
                        tcGroupcode = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["CGROUPCODE"]).ToString();
                        tnSettlement = Convert.ToInt32(grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["NSETTLEMENT"]));
                        ldtAccDt = Convert.ToDateTime(grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["DJVDATE"]));

                        // An AccountCode that is null or a single space means no sub-broker was
                        // chosen, so the row is skipped.
                        if ((string)grdSelectionCriteria.GetCellValue(lnCounter, "AccountCode") != null && (string)grdSelectionCriteria.GetCellValue(lnCounter, "AccountCode") != " ")
                        {
                            tcSubAccountLevel1 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["AccountCode"]).ToString();
                            tcSubAccountLevel2 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["CSUBBROKCODE2"]).ToString();
                            tcSubAccountLevel3 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["CSUBBROKCODE3"]).ToString();
                            tcSubAccountLevel4 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["CSUBBROKCODE4"]).ToString();

                            // If Narration1 is filled, all four lines are taken from the grid.
                            // Otherwise a default is built. For example, exchange "X", book "Y"
                            // and settlement 12 give "Being Journal Entry…", "X and Booktype=Y",
                            // "and Settlement=12", and 45 spaces as the fourth line.
                            if ((string)grdSelectionCriteria.GetCellValue(lnCounter, "Narration1") != null && (string)grdSelectionCriteria.GetCellValue(lnCounter, "Narration1") != " ")
                            {
                                tcNarration1 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["Narration1"]).ToString();
                                tcNarration2 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["Narration2"]).ToString();
                                tcNarration3 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["Narration3"]).ToString();
                                tcNarration4 = grdSelectionCriteria.GetCellValue(lnCounter, grdSelectionCriteria.Columns["Narration4"]).ToString();
                            }
                            else
                            {
                                tcNarration1 = "Being Journal Entry for Sub Brok. for Exch";
                                tcNarration2 = tcExchange + " and Booktype=" + tcGroupname.Trim();
                                tcNarration3 = "and Settlement=" + Convert.ToString(tnSettlement).Trim();
                                // Forty-five characters matches the length cap that
                                // ConvertNarration applies to narration lines.
                                tcNarration4 = string.Empty.PadLeft(45);
                            }

                            // The row is marked Pending both in the grid and in the uploaded copy.
                            // The progress handler waits until no grid row is Pending before it
                            // finishes.
                            grdSelectionCriteria.SetCellValue(lnCounter, grdSelectionCriteria.Columns["CSTATUS"], "Pending");

                            //ADDED TO COMPARE WITH ACCOUNT DATE
                            var ldtAccDates = ldtAccDt;
                            // DTRANDATE comes from the first loaded row with the same exchange,
                            // group code and settlement. If there is no such row, it falls back to
                            // the JV date. OU, TE and DL rows had DTRANDATE set to the start date
                            // when they were loaded.
                            var item = _getExchBookDtl.Where(x => (x.CEXCHCODE == tcExchange && x.CGROUPCODE == tcGroupcode && x.NSETTLEMENT == tnSettlement)).ToList();
                            if (item != null && item.Count > 0) ldtAccDates = item[0].DTRANDATE;

                            _tblExchBookSave.Add(new tblExchBookDtl()
                            {
                                CEXCHCODE = tcExchange,
                                CGROUPCODE = tcGroupcode,
                                CGROUPNAME = tcGroupname,
                                NSETTLEMENT = tnSettlement,
                                SERIESCODE = tcJVSeries,
                                JVNUMBER = tcJVNumber,
                                DJVDATE = ldtAccDt,
                                DTRANDATE = ldtAccDates,
                                DENDDATE = dtxtEndDate.DateTime,
                                AccountCode = tcSubAccountLevel1,
                                CSUBBROKCODE2 = tcSubAccountLevel2,
                                CSUBBROKCODE3 = tcSubAccountLevel3,
                                CSUBBROKCODE4 = tcSubAccountLevel4,
                                Narration1 = tcNarration1,
                                Narration2 = tcNarration2,
                                Narration3 = tcNarration3,
                                Narration4 = tcNarration4,
                                NCOUNTER = lnCounter,
                                CSTATUS = "Pending"
                            });
                        }
                    }
                }

                // Upload only happens when at least one row qualified.
                if (_tblExchBookSave.Count > 0)
                {
                    // This check reads the values left by the last row added in the loop. A level
                    // holding a single space stops the upload and asks the user to fill every
                    // level.
                    if (tcSubAccountLevel1 == " " || tcSubAccountLevel2 == " " || tcSubAccountLevel3 == " " || tcSubAccountLevel4 == " ")
                    {
                        base.IsLoading = false;
                        MessageHelper.Show("Please fill all Sub Broker Code Level.");
                        return;
                    }

                    // Compressed with the same DeCompressor helper that decodes the service
                    // replies. The GUID name keeps each Refresh upload distinct.
                    byte[] finalcontent = DeCompressor.ExecuteCompressInByte(_tblExchBookSave);
                    fileName = "Subbrok_" + Guid.NewGuid().ToString() + ".txt";

                    objUploader = new Uploader(fileName, finalcontent);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);   
                    // Completion goes to objUploader_FileUploadCompleted1, which records the file
                    // name and calls getSubBrokerage.
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted1);
                    objUploader.StartUpload();
                }
                else
                {
                    base.IsLoading = false;
                    // The animation started at the top is stopped because no upload will follow.
                    myFlipper.StopTimer();
                    MessageHelper.Show("Please select atleast Record to Save");
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }

        /// <summary>
        /// Exports the lower result grid, and only when it has a data source. It also records the
        /// export action through the option history call.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                if (grdStockBrok.ItemsSource != null)
                {
                    base.IsLoading = true;
                    // Removing the filter makes the export contain every result row, not just the
                    // ones currently shown.
                    grdStockBrok.FilterString = null;

                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // Fire-and-forget logging. The completion handler only detaches itself.
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Sub Broker Wise Details - Sub Brokerage Posting - Excel Click", 433, null);

                    // Report header built from the financial year and the displayed date range.
                    sRepHdr = "SUB BROKERAGE POSTING FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "| Date From : " + dtxtStartDate.DisplayText + " To : " + dtxtEndDate.DisplayText;

                    // "CBOOKTYPE|CCLIENTNAME" and "Cyan|Yellow" pair up by position and are passed
                    // as-is to the exporter. A non-blank return string is shown to the user.
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdStockBrok, "SubBrokPost", "SubBrokPost", sRepHdr, CurrentCompany.Telnofen, "CBOOKTYPE|CCLIENTNAME", "Cyan|Yellow", AppResources.XLVersion, 0);

                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                        AppControls.MessageHelper.Show(lcStr, "Export Done", "");
                    }

                    base.IsLoading = false;
                }
                else
                {
                    AppControls.MessageHelper.Show("Data does not exist to Export");
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches only itself and shows the upload error text. The completion handler attached
        /// with it stays attached.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            AppControls.MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Stops series and JV date cells from being edited on a row with a non-blank
        /// DEFAULTSERIESCODE. That row is taken from the grid's SelectedItem. An editor over an
        /// empty cell (null value) is not checked and always opens.
        /// </summary>
        private void grvwSelectionCriteria_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Column.FieldName == "SERIESCODE" || e.Column.FieldName == "DJVDATE")
            {
                if (e.Value != null)
                {
                    // Also writes the shared lcDefaultSeries field. The loops in the change
                    // handler use a local variable with the same name instead.
                    lcDefaultSeries = (grdSelectionCriteria.SelectedItem as tblExchBookDtl).DEFAULTSERIESCODE;

                    if (!string.IsNullOrWhiteSpace(lcDefaultSeries))
                        e.Cancel = true;
                }
            }
        }
        /// <summary>
        /// Handles edits in the upper grid. A non-empty value is offered for copy to the following
        /// rows; an empty value is offered for clearing the following rows. Each column has its own
        /// prompt and guard flag, and writes made through SetCellValue are guarded so they do not
        /// prompt again.
        /// </summary>
        private void grvwSelectionCriteria_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                // Convert.ToString turns null into "", so both null and empty values go to the
                // clearing branch at the bottom.
                if (!string.IsNullOrEmpty(Convert.ToString(e.Value)))
                {
                    if (e.Column.FieldName == "SERIESCODE")
                    {
                        lcSeriesCode = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["SERIESCODE"]).ToString();

                        // The combo's source is the same _getSeriesmaster list, so the index j
                        // reaches the same entry in both lists.
                        lstcboSeriesSelect = (List<Model.getSeriesmaster>)ExchCombo.ItemsSource;

                        for (int j = 0; j <= _getSeriesmaster.Count - 1; j++)
                        {
                            if (lstcboSeriesSelect[j].SERIESCODE.ToString() == lcSeriesCode)
                            {
                                // The next JV number is the series' LASTSERIESNO plus 1. For
                                // example, 41 becomes the double 42, written as "42".
                                var loWsrvLdsJvno = Convert.ToDouble(lstcboSeriesSelect[j].LASTSERIESNO) + 1;

                                if ((lSeries == false))
                                {
                                    Result result = AppControls.MessageHelper.Show("Make same Series to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNo);

                                    if (result == Result.Yes)
                                    {
                                        // Copies from the focused row handle to the last visible
                                        // row. Rows that have a default series keep their own.
                                        // Every copied row gets the same JV number.
                                        for (int lRow = grdSelectionCriteria.View.FocusedRowHandle; lRow <= grdSelectionCriteria.VisibleRowCount - 1; lRow++)
                                        {
                                            string lcDefaultSeries = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["DEFAULTSERIESCODE"]).ToString();

                                            if (string.IsNullOrWhiteSpace(lcDefaultSeries))
                                            {
                                                lSeries = true;
                                                grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["SERIESCODE"], Convert.ToString(lcSeriesCode));

                                                if (!string.IsNullOrWhiteSpace(lcSeriesCode))
                                                {
                                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["JVNUMBER"], Convert.ToString(loWsrvLdsJvno));
                                                }
                                            }

                                            // The guard is cleared after each row, so it only
                                            // covers the SetCellValue writes for that row.
                                            lSeries = false;
                                        }
                                        AppControls.MessageHelper.Show("Changes done for all Series", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["DJVDATE"]);
                                    }
                                    else if (grdSelectionCriteria.View.FocusedRowHandle >= 0 && grdSelectionCriteria.Columns["JVNUMBER"] != null)
                                    {
                                        grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["JVNUMBER"], Convert.ToString(loWsrvLdsJvno));
                                    }
                                }
                            }
                        }
                    }
                    else if (e.Column.FieldName == "DJVDATE")
                    {
                        lcSeriesType = null;

                        // The new date is read back from the focused row. The copy loop below
                        // writes this same value to the other rows.
                        var ldtJVDate = Convert.ToDateTime(grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["DJVDATE"]));

                        if ((lJvDate == false))
                        {
                            Result result = AppControls.MessageHelper.Show("Make same Date to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNo);

                            if (result == Result.Yes)
                            {
                                // Rows with a default series are skipped. Dates are written only
                                // when a series has been chosen earlier in this session
                                // (lcSeriesCode), so if no series was picked, the copy writes
                                // nothing.
                                for (int lRow = grdSelectionCriteria.View.FocusedRowHandle; lRow <= grdSelectionCriteria.VisibleRowCount - 1; lRow++)
                                {
                                    string lcDefaultSeries = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["DEFAULTSERIESCODE"]).ToString();

                                    if (string.IsNullOrWhiteSpace(lcDefaultSeries))
                                    {
                                        lJvDate = true;

                                        if (!string.IsNullOrWhiteSpace(lcSeriesCode))
                                        {
                                            grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["DJVDATE"], Convert.ToDateTime(ldtJVDate));
                                        }
                                    }

                                    lJvDate = false;
                                }
                                AppControls.MessageHelper.Show("Changes done for all Date", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["DJVDATE"]);
                            }
                            else
                            {
                                // Answering No sets the guard and writes the date back to the
                                // focused row only.
                                lJvDate = true;
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["DJVDATE"], Convert.ToDateTime(ldtJVDate));
                            }
                        }

                    }
                    else if (e.Column.FieldName == "NarrationCode")
                    {
                        // Cleared first, so a code missing from the narration master produces
                        // blank narration lines.
                        lcNarrat1 = string.Empty;
                        lcNarrat2 = string.Empty;
                        lcNarrat3 = string.Empty;
                        lcNarrat4 = string.Empty;

                        lcNarratCode = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["NarrationCode"]).ToString();

                        // Takes the four template lines of the first narration entry with a
                        // matching code.
                        var lstNarrat = _getNarratMaster.Where((j) => j.NarrationCode == lcNarratCode).ToList();
                        if (lstNarrat.Count > 0)
                        {
                            lcNarrat1 = lstNarrat.FirstOrDefault().Narration1;
                            lcNarrat2 = lstNarrat.FirstOrDefault().Narration2;
                            lcNarrat3 = lstNarrat.FirstOrDefault().Narration3;
                            lcNarrat4 = lstNarrat.FirstOrDefault().Narration4;
                        }
                        if ((lNarrate == false))
                        {
                            Result result = AppControls.MessageHelper.Show("Make same narration to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNo);

                            if (result == Result.Yes)
                            {
                                // Each row gets the same code, but its four lines are filled from
                                // that row's own exchange, book type, settlement and opening date.
                                // The same template therefore yields different text on each row.
                                for (int lRow = grdSelectionCriteria.View.FocusedRowHandle; lRow <= grdSelectionCriteria.VisibleRowCount - 1; lRow++)
                                {
                                    lNarrate = true;

                                    string lcExchange = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["CEXCHCODE"]).ToString();
                                    string lcBookType = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["CGROUPNAME"]).ToString();
                                    string lcSettlement = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["NSETTLEMENT"]).ToString();
                                    string lcOpeningDt = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["DOPENINGDATE"]).ToString();

                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["NarrationCode"], Convert.ToString(lcNarratCode));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration1"], Convert.ToString(ConvertNarration(lcNarrat1, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration2"], Convert.ToString(ConvertNarration(lcNarrat2, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration3"], Convert.ToString(ConvertNarration(lcNarrat3, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration4"], Convert.ToString(ConvertNarration(lcNarrat4, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                }
                                lNarrate = false;
                                AppControls.MessageHelper.Show("Changes done for all Narration", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["AccountCode"]);
                            }
                            else
                            {
                                string lcExchange = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["CEXCHCODE"]).ToString();
                                string lcBookType = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["CGROUPNAME"]).ToString();
                                string lcSettlement = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["NSETTLEMENT"]).ToString();
                                string lcOpeningDt = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["DOPENINGDATE"]).ToString();

                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration1"], Convert.ToString(ConvertNarration(lcNarrat1, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration2"], Convert.ToString(ConvertNarration(lcNarrat2, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration3"], Convert.ToString(ConvertNarration(lcNarrat3, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration4"], Convert.ToString(ConvertNarration(lcNarrat4, lcExchange, lcBookType, lcSettlement, lcOpeningDt)));
                            }
                        }
                    }
                    else if (e.Column.FieldName == "AccountCode")
                    {
                        // Chosen as the level-1 code, the account also becomes levels 2 to 4.
                        lcClientCode = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["AccountCode"]).ToString();
                        tcSubstring = " and Ldfibs.Oowncode= '" + lcClientCode.Replace("'", "''") + "' ";

                        if ((lSubBrok == false))
                        {
                            // With All remembered, nothing further happens. Yes writes the code
                            // into all four levels of every row from the focused handle onward. No
                            // writes the four levels of the focused row only.
                            if (_ErrorWindow != Result.All)
                            {
                                Result result = AppControls.MessageHelper.Show("Make same Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                                _ErrorWindow = result;
                                // Writes go directly to the bound list objects, not through
                                // SetCellValue.
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;

                                if (result == Result.Yes)
                                {
                                    // i runs from the focused row handle to the end of the loaded
                                    // list and is used as a list index.
                                    for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                    {
                                        lSubBrok = true;

                                        _Exch[i].AccountCode = lcClientCode;
                                        _Exch[i].CSUBBROKCODE2 = lcClientCode;
                                        _Exch[i].CSUBBROKCODE3 = lcClientCode;
                                        _Exch[i].CSUBBROKCODE4 = lcClientCode;
                                    }
                                    lSubBrok = false;
                                    AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE4"]);
                                }
                                else if (result == Result.No)
                                {
                                    lSubBrok = true;
                                    // GetListIndexByRowHandle turns the focused handle into a list
                                    // index, so the correct object is changed even when the grid
                                    // is sorted.
                                    tblExchBookDtl loFocused = _Exch[grdSelectionCriteria.GetListIndexByRowHandle(grdSelectionCriteria.View.FocusedRowHandle)];
                                    loFocused.AccountCode = lcClientCode;
                                    loFocused.CSUBBROKCODE2 = lcClientCode;
                                    loFocused.CSUBBROKCODE3 = lcClientCode;
                                    loFocused.CSUBBROKCODE4 = lcClientCode;

                                    lSubBrok = false;
                                }
                            }
                        }
                    }
                    else if (e.Column.FieldName == "CSUBBROKCODE2")
                    {
                        // Level 2 to level 4 edits only ask about copying that one level. Yes
                        // copies it from the focused handle onward; No or All leave the other rows
                        // as they are.
                        lcClientCode = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["CSUBBROKCODE2"]).ToString();
                        tcSubstring = " and Ldfibs.Oowncode= '" + lcClientCode.Replace("'", "''") + "' ";

                        if (_ErrorWindow != Result.All)
                        {
                            // The answer is stored whatever it is, so an All here also stops
                            // prompts for the other levels and for AccountCode.
                            Result result = AppControls.MessageHelper.Show("Make same Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                            _ErrorWindow = result;

                            if (result == Result.Yes)
                            {
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                {
                                    lSubBrok = true;

                                    _Exch[i].CSUBBROKCODE2 = lcClientCode;
                                }
                                lSubBrok = false;
                                AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE3"]);
                            }
                        }
                    }
                    else if (e.Column.FieldName == "CSUBBROKCODE3")
                    {
                        lcClientCode = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["CSUBBROKCODE3"]).ToString();
                        tcSubstring = " and Ldfibs.Oowncode= '" + lcClientCode.Replace("'", "''") + "' ";

                        if (_ErrorWindow != Result.All)
                        {
                            Result result = AppControls.MessageHelper.Show("Make same Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                            _ErrorWindow = result;

                            if (result == Result.Yes)
                            {
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                {
                                    lSubBrok = true;

                                    _Exch[i].CSUBBROKCODE3 = lcClientCode;
                                }
                                lSubBrok = false;
                                AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE4"]);
                            }
                        }
                    }
                    else if (e.Column.FieldName == "CSUBBROKCODE4")
                    {
                        lcClientCode = grdSelectionCriteria.GetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["CSUBBROKCODE4"]).ToString();
                        tcSubstring = " and Ldfibs.Oowncode= '" + lcClientCode.Replace("'", "''") + "' ";

                        if (_ErrorWindow != Result.All)
                        {

                            Result result = AppControls.MessageHelper.Show("Make same Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                            _ErrorWindow = result;

                            if (result == Result.Yes)
                            {
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                {
                                    lSubBrok = true;

                                    _Exch[i].CSUBBROKCODE4 = lcClientCode;
                                }
                                lSubBrok = false;
                                AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE4"]);
                            }
                        }
                    }
                }
                else
                {
                    // Clearing a narration code offers to blank the code and all four lines for
                    // the following rows. Answering No blanks the focused row's four lines only.
                    if (e.Column.FieldName == "NarrationCode")
                    {
                        if ((lNarrate == false))
                        {
                            Result result = AppControls.MessageHelper.Show("Clear narration to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNo);

                            if (result == Result.Yes)
                            {
                                // Empties the cells through SetCellValue. The guard stops each
                                // resulting empty-value change from prompting again.
                                for (int lRow = grdSelectionCriteria.View.FocusedRowHandle; lRow <= _getExchBookDtl.Count - 1; lRow++)
                                {
                                    lNarrate = true;

                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["NarrationCode"], Convert.ToString(string.Empty));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration1"], Convert.ToString(string.Empty));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration2"], Convert.ToString(string.Empty));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration3"], Convert.ToString(string.Empty));
                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["Narration4"], Convert.ToString(string.Empty));

                                }
                                lNarrate = false;
                                AppControls.MessageHelper.Show("Changes done for all Narration", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["AccountCode"]);
                            }
                            else
                            {
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration1"], Convert.ToString(string.Empty));
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration2"], Convert.ToString(string.Empty));
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration3"], Convert.ToString(string.Empty));
                                grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["Narration4"], Convert.ToString(string.Empty));
                            }
                        }
                    }
                    else if (e.Column.FieldName == "AccountCode")
                    {
                        if ((lSubBrok == false))
                        {
                            if (_ErrorWindow != Result.All)
                            {
                                Result result = AppControls.MessageHelper.Show("Clear Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                                _ErrorWindow = result;
                                if (result == Result.Yes)
                                {
                                    _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                    for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                    {
                                        lSubBrok = true;

                                        _Exch[i].AccountCode = string.Empty;
                                        _Exch[i].CSUBBROKCODE2 = string.Empty;
                                        _Exch[i].CSUBBROKCODE3 = string.Empty;
                                        _Exch[i].CSUBBROKCODE4 = string.Empty;
                                    }
                                    lSubBrok = false;
                                    AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE4"]);
                                }
                            }
                        }
                    }
                    else if (e.Column.FieldName == "CSUBBROKCODE2")
                    {
                        // Clearing a single level with Yes empties that level only, from the
                        // focused handle onward.
                        if (_ErrorWindow != Result.All)
                        {
                            Result result = AppControls.MessageHelper.Show("Clear Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                            _ErrorWindow = result;

                            if (result == Result.Yes)
                            {
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                {
                                    lSubBrok = true;

                                    _Exch[i].CSUBBROKCODE2 = string.Empty;
                                }
                                lSubBrok = false;
                                AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE3"]);
                            }
                        }
                    }
                    else if (e.Column.FieldName == "CSUBBROKCODE3")
                    {
                        if (_ErrorWindow != Result.All)
                        {
                            Result result = AppControls.MessageHelper.Show("Clear Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                            _ErrorWindow = result;

                            if (result == Result.Yes)
                            {
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                {
                                    lSubBrok = true;

                                    _Exch[i].CSUBBROKCODE3 = string.Empty;
                                }
                                lSubBrok = false;
                                AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE4"]);
                            }
                        }
                    }
                    else if (e.Column.FieldName == "CSUBBROKCODE4")
                    {
                        if (_ErrorWindow != Result.All)
                        {

                            Result result = AppControls.MessageHelper.Show("Clear Sub Brokerage Code to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNoAll);
                            _ErrorWindow = result;

                            if (result == Result.Yes)
                            {
                                _Exch = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;
                                for (int i = grdSelectionCriteria.View.FocusedRowHandle; i <= _getExchBookDtl.Count - 1; i++)
                                {
                                    lSubBrok = true;

                                    _Exch[i].CSUBBROKCODE4 = string.Empty;
                                }
                                lSubBrok = false;
                                AppControls.MessageHelper.Show("Changes done for all Sub Brokerage Code", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["CSUBBROKCODE4"]);
                            }
                        }
                    }
                    else if (e.Column.FieldName == "SERIESCODE")
                    {
                        if (!string.IsNullOrWhiteSpace(lcSeriesCode) && e.Value != null)
                        {
                            for (int j = 0; j <= _getSeriesmaster.Count - 1; j++)
                            {
                                if (lstcboSeriesSelect[j].SERIESCODE.ToString() == lcSeriesCode)
                                {

                                    if ((lSeries == false))
                                    {
                                        Result result = AppControls.MessageHelper.Show("Clear Series to all ?", "Sub Brokerage Posting", MsgBoxBtnType.YesNo);

                                        if (result == Result.Yes)
                                        {
                                            for (int lRow = grdSelectionCriteria.View.FocusedRowHandle; lRow <= grdSelectionCriteria.VisibleRowCount - 1; lRow++)
                                            {
                                                string lcDefaultSeries = grdSelectionCriteria.GetCellValue(lRow, grdSelectionCriteria.Columns["DEFAULTSERIESCODE"]).ToString();

                                                if (string.IsNullOrWhiteSpace(lcDefaultSeries))
                                                {
                                                    lSeries = true;
                                                    grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["SERIESCODE"], Convert.ToString(string.Empty));

                                                    if (!string.IsNullOrWhiteSpace(lcSeriesCode))
                                                    {
                                                        grdSelectionCriteria.SetCellValue(lRow, grdSelectionCriteria.Columns["JVNUMBER"], Convert.ToString(string.Empty));
                                                    }
                                                }

                                                lSeries = false;
                                            }
                                            AppControls.MessageHelper.Show("Changes done for all Series", "Sub Brokerage Posting", true, grdSelectionCriteria, grdSelectionCriteria.Columns["DJVDATE"]);
                                        }
                                        else
                                        {
                                            grdSelectionCriteria.SetCellValue(grdSelectionCriteria.View.FocusedRowHandle, grdSelectionCriteria.Columns["JVNUMBER"], Convert.ToString(string.Empty));
                                        }
                                    }

                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure in the edit handling is logged and the edit stays as it is.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the account search grid with five columns. The columns are cleared first, so the
        /// repeated calls from the radio button handler and its reply do not duplicate them.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string lcFieldHeader = "Account Code|Account Name|Account Type|Terminal Code|Branch Code";
                string lcFieldName = "OOWNCODE|FIBSACCT|ACCTTYPE|TERMINALCODE|BRANCHCODE";
                string lcColumnVisible = "Y|Y|Y|Y|Y";
                string lnColumnWidth = "100|250|150|120|100";
                string lcDataType = "C|C|C|C|C";
                string lcColumnSummary = "N|N|N|N|N";

                // Relies on grdColumnGenerate, which the constructor creates, so this must not run
                // before GridColumnGenerator.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "", false, "","");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Opens the account search as a dialog. The three handlers attached here are detached by
        /// UdsSearch_Closed.
        /// </summary>
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// When the search completes with a selection, the chosen account code goes into ctxtTDS,
        /// the TDS account that the Save upload callback sends. The window is hidden and the radio
        /// handler detached in either case.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {

                if (completedWork)
                {
                    var ldr = mSearchBox.GridControl.CurrentItem as Model.GetSetupAccountsSearch;
                    if (ldr != null)
                    {
                        ctxtTDS.Text = ldr.OOWNCODE;
                    }
                }

                mSearchBox.Hide();
                completedWork = false;
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        /// <summary>
        /// Detaches all three handlers on close and then attaches SearchDone again, so SearchDone
        /// stays subscribed after the window closes.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
        }

        /// <summary>
        /// The clicked button's text chooses the account filter. "Refresh" and "Confirm" do
        /// nothing, "All" only orders by name, and "0-9" keeps names whose first character has an
        /// ASCII code outside 65 to 90, meaning outside upper-case A to Z. Any other text is used
        /// as a name prefix.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string lcWhere = string.Empty;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mSearchBox.Title = "Account Search";
            SearchColumnGenerator();

            string lcInput = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
            
            if (lcInput != "Refresh" && lcInput != "Confirm")
            {
                // For example, a button labelled B produces "and Fibsacct like 'B%'" followed by
                // the ordering. Single quotes in the label are doubled first.
                if (lcInput == "All")
                    lcWhere = "  Order by Ldfibs.Fibsacct ";
                else if (lcInput == "0-9")
                    lcWhere = "and (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90) Order by Ldfibs.Fibsacct ";
                else
                    lcWhere = "and Fibsacct like '" + lcInput.Replace("'", "''") + "%'  Order by Ldfibs.Fibsacct ";

                // A fresh client and reply handler are created for each click. The reply hides the
                // loading panel, rebuilds the columns and binds the decoded accounts.
                mClient.SearchSetupAccountMasterCompleted += (src, eE) =>
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    List<ListContainer> mContainer1 = null;

                    if (DeCompressor.ErrorHandle(eE.Error, ""))
                        if (DeCompressor.Execute(eE.Result, out mContainer1))
                        {
                            var mstrAcc = DeCompressor.Execute<List<Model.GetSetupAccountsSearch>>(mContainer1[0].ListItem);
                            mSearchBox.Columns.Clear();

                            mSearchBox.Title = "Account Search";
                            SearchColumnGenerator();

                            // An empty result shows a message but is still bound, which clears the
                            // grid.
                            if (mstrAcc.Count == 0)
                                MessageHelper.Show("No Data Found", "Data");

                            mSearchBox.ItemsSource = mstrAcc;
                        }
                };

                // Searches with an empty first argument, the built where-clause and the "Button"
                // mode.
                mClient.SearchSetupAccountMasterAsync(string.Empty, lcWhere, "Button");
            }
        }

        //to replace %1-%4 to corresponding narration columns
        private string ConvertNarration(string tcNarration, string tcExchange, string tcBookType, string tcSettlement, string tcDate)
        {
            // Placeholders are replaced in order %1 to %4. For example, with exchange "ABC" and
            // settlement "12", the template "Exch %1 Set %3" becomes "Exch ABC Set 12". A
            // replacement value that itself contains a later placeholder is replaced again by the
            // later step.
            if (tcNarration.Contains("%1"))
            {
                tcNarration = tcNarration.Replace("%1", tcExchange);
            }
            if (tcNarration.Contains("%2"))
            {
                tcNarration = tcNarration.Replace("%2", tcBookType);
            }
            if (tcNarration.Contains("%3"))
            {
                tcNarration = tcNarration.Replace("%3", tcSettlement);
            }
            if (tcNarration.Contains("%4"))
            {
                tcNarration = tcNarration.Replace("%4", tcDate);
            }

            // Removes the midnight time text that a DateTime's ToString leaves after the opening
            // date. The space before it stays.
            tcNarration = tcNarration.Replace("00:00:00","");

            // Lines are capped at 45 characters. A 60-character result keeps its first 45.
            if (!string.IsNullOrEmpty(tcNarration) && tcNarration.Length > 45)
                tcNarration = tcNarration.Substring(0, 45);

            return tcNarration;
        }

        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Handles the OK response. It sets Save from the role, binds the rows to the grid and
        /// builds the series, narration and four sub-broker editors from the lookup lists. On an
        /// error, only OK is enabled again.
        /// </summary>
        private void loWebsrv_getExchBookDetailsCompleted(object sender, FenraTo.QueryDataProxy.getExchBookDetailsCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                //Enabling save button if atleast role is given in transaction
                if(e.Error == null)
                {
                    // The first RoleButton entry, converted to bool, enables Save. On an error,
                    // the previous value is kept.
                    lIsSaveEnabled = Convert.ToBoolean(e.RoleButton[0]);
                }

                // After a load, OK stays disabled until Clear, and Refresh and Clear are enabled.
                BtnEnableDisable(false, true, lIsSaveEnabled, false, true);

                mContainer = new List<ListContainer>();

                // Detached here because OkClick attaches a new handler on its new client each
                // time.
                loWebsrv.getExchBookDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getExchBookDetailsCompletedEventArgs>(loWebsrv_getExchBookDetailsCompleted);
                // Both the error check and the decode must succeed. The container order is fixed:
                // 0 is exchange rows, 1 is series, 2 is narrations and 3 is clients.
                if (DeCompressor.ErrorHandle(e.Error, "") &&
                    DeCompressor.Execute(e.Result,e.Error, out mContainer))
                {
                    _getExchBookDtl = DeCompressor.Execute<List<tblExchBookDtl>>(mContainer[0].ListItem);
                    // Rows with group code OU, TE or DL get the start date as DTRANDATE.
                    // RefreshClick later copies that into the upload.
                    foreach (var item in _getExchBookDtl.Where(x => x.CGROUPCODE == "OU" || x.CGROUPCODE == "TE" || x.CGROUPCODE == "DL"))
                    {
                        item.DTRANDATE = dtxtStartDate.DateTime;
                    }
                    // The grid is bound to this same list object, so writes through _Exch and the
                    // progress handler change the rows it shows.
                    grdSelectionCriteria.ItemsSource = _getExchBookDtl;
                    _getSeriesmaster = DeCompressor.Execute<List<Model.getSeriesmaster>>(mContainer[1].ListItem);
                    _getNarratMaster = DeCompressor.Execute<List<Model.NarrationEntity>>(mContainer[2].ListItem);
                    _getClientList = DeCompressor.Execute<List<Model.ClientLstEntity>>(mContainer[3].ListItem);

                    //INSERTED BLANK ROW IN EXCHANGE COMBO
                    _getSeriesmaster.Add(new Model.getSeriesmaster() { SERIESCODE = " " });
                    _getSeriesmaster.OrderBy(x => x.SERIESCODE);

                    // Display and value are both SERIESCODE, so the cell holds the code that the
                    // change handler compares with the series list.
                    ExchCombo.DisplayMember = "SERIESCODE";
                    ExchCombo.ValueMember = "SERIESCODE";
                    ExchCombo.ItemsSource = _getSeriesmaster;
                    ExchCombo.AutoComplete = true;
                    ExchCombo.ImmediatePopup = true;
                    ExchCombo.AllowNullInput = true;
                    ExchCombo.NullValueButtonPlacement = DevExpress.Xpf.Editors.EditorPlacement.Popup;
                    Col5.EditSettings = ExchCombo;
                    Col5.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // Col5 gets the series combo. Col7 is made editable as well.
                    Col7.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    //NARRATIONCODE COMBOEDIT
                    leNarration.DisplayMember = "NarrationCode";
                    leNarration.ValueMember = "NarrationCode";
                    leNarration.ItemsSource = _getNarratMaster;
                    leNarration.PopupWidth = 680;
                    leNarration.AllowNullInput = true;
                    leNarration.NullValueButtonPlacement = DevExpress.Xpf.Editors.EditorPlacement.Popup;
                    leNarration.ImmediatePopup = true;
                    // Narration codes come from the narration master, and selecting one triggers
                    // the template fill in the change handler.
                    Col8.EditSettings = leNarration;
                    Col8.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // These four columns are locked again once a posting update completes, and
                    // ClearClick unlocks them.
                    Col9.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    Col10.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    Col11.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    Col12.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // All four level editors share one client list and store its AccountCode,
                    // which is the value the change handler copies across levels.
                    leSubBrok1.DisplayMember = "AccountCode";
                    leSubBrok1.ValueMember = "AccountCode";
                    leSubBrok1.ItemsSource = _getClientList;
                    leSubBrok1.ImmediatePopup = true;
                    leSubBrok1.PopupWidth = 700;
                    leSubBrok1.AllowNullInput = true;
                    leSubBrok1.NullValueButtonPlacement = DevExpress.Xpf.Editors.EditorPlacement.Popup;
                    Col13.EditSettings = leSubBrok1;
                    Col13.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    leSubBrok2.DisplayMember = "AccountCode";
                    leSubBrok2.ValueMember = "AccountCode";
                    leSubBrok2.ItemsSource = _getClientList;
                    leSubBrok2.ImmediatePopup = true;
                    leSubBrok2.PopupWidth = 700;
                    leSubBrok2.AllowNullInput = true;
                    leSubBrok2.NullValueButtonPlacement = DevExpress.Xpf.Editors.EditorPlacement.Popup;
                    Col14.EditSettings = leSubBrok2;
                    Col14.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    leSubBrok3.DisplayMember = "AccountCode";
                    leSubBrok3.ValueMember = "AccountCode";
                    leSubBrok3.ItemsSource = _getClientList;
                    leSubBrok3.ImmediatePopup = true;
                    leSubBrok3.PopupWidth = 700;
                    leSubBrok3.AllowNullInput = true;
                    leSubBrok3.NullValueButtonPlacement = DevExpress.Xpf.Editors.EditorPlacement.Popup;
                    Col15.EditSettings = leSubBrok3;
                    Col15.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    leSubBrok4.DisplayMember = "AccountCode";
                    leSubBrok4.ValueMember = "AccountCode";
                    leSubBrok4.ItemsSource = _getClientList;
                    leSubBrok4.ImmediatePopup = true;
                    leSubBrok4.PopupWidth = 700;
                    leSubBrok4.AllowNullInput = true;
                    leSubBrok4.NullValueButtonPlacement = DevExpress.Xpf.Editors.EditorPlacement.Popup;
                    Col16.EditSettings = leSubBrok4;
                    Col16.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else
                {
                    // On a failed load, OK and Save-by-role remain enabled, and Refresh and Clear
                    // are disabled.
                    BtnEnableDisable(true, false, lIsSaveEnabled, false, false);
                }
            }
            catch (Exception ex)
            {
                // An exception while binding still enables Refresh and Clear.
                BtnEnableDisable(false, true, lIsSaveEnabled, false, true);
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs after the Refresh upload. It stores the server file name, converts the
        /// registered-sub-brokers checkbox to 1 or 0 and starts getSubBrokerage. The result lands
        /// in _ReportProgressDuplexProxy_getSubBrokerageCompleted, and per-row progress arrives
        /// through the PdfGeneratedCountReceived subscription.
        /// </summary>
        private void objUploader_FileUploadCompleted1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted1);

                Counter = 0;

                // The server-side name is kept for Save, which sends it again to
                // UpdateSubBrokPosting.
                tcSubBrokDtlsFile = e.ItemInfo.Name;
                int lfBrokCode = 0;

                // Unchecked or indeterminate both send 0. Only a checked box sends 1.
                if (nchkRegisteredsubbrokers.IsChecked == true)
                {
                    lfBrokCode = 1;
                }

                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();

                _ReportProgressDuplexProxy.getSubBrokerageCompleted += new EventHandler<ReportProgressDuplexProxy.getSubBrokerageCompletedEventArgs>(_ReportProgressDuplexProxy_getSubBrokerageCompleted);
                _ReportProgressDuplexProxy.getSubBrokerageAsync(e.ItemInfo.Name, tnEntirebranch, tcBranchcode, lfBrokCode);
                // The progress subscription is added after the call starts and removed once no row
                // is "Pending". It is detached first, so a new refresh does not add it twice,
                // and Dispose detaches it too.
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                ServiceFactory.PdfGeneratedCountReceived += _ReportProgressDuplexProxy_PdfGeneratedCountReceived;

            }
            catch (Exception ex)
            {
                BtnEnableDisable(false, true, lIsSaveEnabled, false, true);
                base.IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies a progress batch. Each ClientID is split on "-" into exchange, group code and
        /// settlement, and every grid row matching all three takes the reported status. For
        /// example, "X-OU-12" updates rows with exchange X, group OU and settlement 12.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            Model.ReportStatusByre arl = e.ReportStatusn;
            _ReportStatus = (List<ReportStatus>)Serialization.Server.Deserialize(arl.ClientDetails);
            _tblExchBookDtl = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;

            foreach (ReportStatus item in _ReportStatus)
            {
                string[] lcArr = item.ClientID.Split(new[] { "-" }, StringSplitOptions.None);
                // The settlement part is compared as a double, so "12" matches an NSETTLEMENT of
                // 12.
                _tblExchBookDtl.Where(x => x.CEXCHCODE == lcArr[0] && x.CGROUPCODE == lcArr[1] && x.NSETTLEMENT == Convert.ToDouble(lcArr[2])).ToList().ForEach(y => y.CSTATUS = item.Status);
            }

            // Rebinds the same list so the grid shows the new statuses.
            grdSelectionCriteria.ItemsSource = _tblExchBookDtl;
            // Counts rows still Pending. When none remain, the subscription is removed and the
            // busy animation stops.
            var lfcount = _tblExchBookDtl.Where(x => x.CSTATUS == "Pending").Count();

            if (lfcount == 0)
            {
                //Unsubscribing pdfcount event
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                myFlipper.StopTimer();
                MessageHelper.Show("Sub Brokerage posting completed please check the Status");
            }
        }

        /// <summary>
        /// Replaces the computed detail with the service result and shows it in the lower grid.
        /// Excel and Clear become available, and Save follows the role. If the result cannot be
        /// decoded, the lower grid stays empty because Refresh cleared it.
        /// </summary>
        private void _ReportProgressDuplexProxy_getSubBrokerageCompleted(object sender, ReportProgressDuplexProxy.getSubBrokerageCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                myFlipper.StopTimer();
                BtnEnableDisable(false, false, lIsSaveEnabled, true, true);

                FillSubBrokDtl = null;

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out FillSubBrokDtl))
                {
                    // A new list rather than an append, so repeated Refreshes do not add up their
                    // results.
                    CommonSubBrokDtl = new List<tblSubBrokDtl>();
                    CommonSubBrokDtl.AddRange(FillSubBrokDtl);
                    grdStockBrok.ItemsSource = CommonSubBrokDtl;
                }
            }
            catch (Exception ex)
            {
                BtnEnableDisable(false, false, lIsSaveEnabled, true, true);
                base.IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs after the Save upload. It builds the checkbox flags and the TDS inputs, then calls
        /// UpdateSubBrokPosting with both uploaded file names. The reply arrives on
        /// loWebsrv_UpdateSubBrokPostingCompleted.
        /// </summary>
        private void objUploader_FileUploadCompleted2(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted2);
                // Only Clear remains enabled, plus Save if the role allows it, while the posting
                // runs.
                BtnEnableDisable(false, false, lIsSaveEnabled, false, true);
                loWebsrv = ServiceFactory.CreateQuanevoDataClient();
                loWebsrv.UpdateSubBrokPostingCompleted += new EventHandler<UpdateSubBrokPostingCompletedEventArgs>(loWebsrv_UpdateSubBrokPostingCompleted);

                Counter = 0;
                int lfBrokCode = 0, lfUseSeries = 0;
                if (nchkRegisteredsubbrokers.IsChecked == true)
                {
                    lfBrokCode = 1;
                }
                // Use-selected-series is sent as 1 only when that checkbox is checked.
                if (nchkUseSelectedSeries.IsChecked == true)
                {
                    lfUseSeries = 1;
                }

                base.IsLoading = true;
                myFlipper.StartTimer();
                
                UserStatus = string.Empty;

                tcBrokPostingFile = e.ItemInfo.Name;

                mResult = string.Empty;

                // Text that does not parse leaves the TDS percentage at 0, so no TDS account is
                // needed. A value such as 2.5 with an empty account stops before the call.
                double lfTDSPer = 0;
                double.TryParse(ntxtTDSPer.Text, out lfTDSPer);
                var llTDSAc = ctxtTDS.Text;
                if (lfTDSPer > 0 && string.IsNullOrWhiteSpace(llTDSAc))
                {
                    base.IsLoading = false;
                    myFlipper.StopTimer();
                    MessageHelper.Show("TDS Account cannot be left empty");
                    return;
                }

                // The posting uses the Refresh file from this session plus the file just uploaded,
                // together with the branch settings and the date range.
                loWebsrv.UpdateSubBrokPostingAsync(tcSubBrokDtlsFile, tcBrokPostingFile, tnEntirebranch, tcBranchcode, lfBrokCode, Counter, lfUseSeries, lfTDSPer, llTDSAc, dtxtStartDate.DateTime, dtxtEndDate.DateTime, UserStatus);
            }
            catch (Exception ex)
            {
                BtnEnableDisable(false, false, lIsSaveEnabled, true, true);
                base.IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles one getSubBrokerage reply. The fourth "_"-separated part of the user state is
        /// the grid row to update. The result appends to the detail grid, and status text "99~" is
        /// shown as Successful while any other text is shown as-is. When the reply count reaches
        /// Counter, the busy state ends.
        /// </summary>
        private void loWebsrv_getSubBrokerageCompleted(object sender, FenraTo.QueryDataProxy.getSubBrokerageCompletedEventArgs e)
        {
            try
            {
                BtnEnableDisable(false, false, lIsSaveEnabled, true, true);

                lnloop = lnloop + 1;
                // lnloop counts replies. It resets to 0 when it reaches Counter.
                if (lnloop == Counter)
                {
                    base.IsLoading = false;
                    myFlipper.StopTimer();
                    lnloop = 0;
                    AppControls.MessageHelper.Show("Refresh Done, Please check Status");
                }

                string[] lcArr = e.UserState.ToString().Split(new[] { "_" }, StringSplitOptions.None);
                int counters = Convert.ToInt32(lcArr[3]);

                FillSubBrokDtl = null;

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out FillSubBrokDtl))
                {
                    CommonSubBrokDtl.AddRange(FillSubBrokDtl);
                    grdStockBrok.ItemsSource = CommonSubBrokDtl;
                }
                else
                {
                    // A reply that cannot be decoded marks its row "Data does not exist". The
                    // status text check below still runs and overwrites this.
                    grdSelectionCriteria.SetCellValue(counters, grdSelectionCriteria.Columns["CSTATUS"], "Data does not exist");
                }

                if (e.mResult != "99~")
                {
                    grdSelectionCriteria.SetCellValue(counters, grdSelectionCriteria.Columns["CSTATUS"], e.mResult);
                }
                else
                {
                    grdSelectionCriteria.SetCellValue(counters, grdSelectionCriteria.Columns["CSTATUS"], "Successful");
                }

                // Commits the SetCellValue writes so the grid shows them.
                grvwSelectionCriteria.CommitEditing();
            }
            catch (Exception ex)
            {
                BtnEnableDisable(false, false, lIsSaveEnabled, true, true);
                base.IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finishes a posting. It locks Col9 to Col12, hides all four narration columns, and copies
        /// the returned status onto each grid row with the same exchange, group code and
        /// settlement. The completion message appears only when the result decodes.
        /// </summary>
        private void loWebsrv_UpdateSubBrokPostingCompleted(object sender, UpdateSubBrokPostingCompletedEventArgs e)
        {
            try
            {
                loWebsrv.UpdateSubBrokPostingCompleted -= new EventHandler<UpdateSubBrokPostingCompletedEventArgs>(loWebsrv_UpdateSubBrokPostingCompleted);
                base.IsLoading = false;
                myFlipper.StopTimer();
                BtnEnableDisable(false, false, lIsSaveEnabled, true, true);

                Col9.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                Col10.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                Col11.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                Col12.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                //For Narration Columns
                grdSelectionCriteria.Columns["Narration1"].Visible = false;
                grdSelectionCriteria.Columns["Narration2"].Visible = false;
                grdSelectionCriteria.Columns["Narration3"].Visible = false;
                grdSelectionCriteria.Columns["Narration4"].Visible = false;

                tblUpdatedDtls = null;

                _tblExchGrid = grdSelectionCriteria.ItemsSource as List<tblExchBookDtl>;

                #region ChangingDisplayValue
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out tblUpdatedDtls))
                {
                    foreach (var item in _tblExchGrid)
                    {
                        foreach (tblExchBookDtl x in tblUpdatedDtls)
                        {
                            if (x.CEXCHCODE == item.CEXCHCODE && x.CGROUPCODE == item.CGROUPCODE && x.NSETTLEMENT == item.NSETTLEMENT)
                            {
                                // Any status containing the locked-ledger phrase is shown as that
                                // phrase alone, without the extra text around it.
                                if(x.CSTATUS.Contains("Ledger Posting Details are locked"))
                                {
                                    item.CSTATUS = "Ledger Posting Details are locked";
                                }
                                else
                                {
                                    item.CSTATUS = x.CSTATUS;
                                }
                            }
                        }
                    }

                    AppControls.MessageHelper.Show("Sub Brokerage details updated to Finance please check the Status", "Details Updated", dtxtStartDate);
                    return;
                }
                #endregion
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                myFlipper.StopTimer();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        public string GetTitle()
        {
            // Title shown for this screen.
            return "Sub Brokerage Posting";
        }

        public Control DefaultFocusableControl
        {
            // The start date editor is the control that receives focus first.
            get { return dtxtStartDate; }
        }

        /// <summary>
        /// Aborts each open service client before detaching its handlers, drops the progress
        /// subscription and editor hooks, then nulls the data lists, editors, state fields and
        /// named controls. The screen cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            if (loWebsrv != null)
            {
                loWebsrv.Abort();
                loWebsrv.getExchBookDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getExchBookDetailsCompletedEventArgs>(loWebsrv_getExchBookDetailsCompleted);
                loWebsrv.getSubBrokerageCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSubBrokerageCompletedEventArgs>(loWebsrv_getSubBrokerageCompleted);
                loWebsrv.UpdateSubBrokPostingCompleted -= new EventHandler<FenraTo.QueryDataProxy.UpdateSubBrokPostingCompletedEventArgs>(loWebsrv_UpdateSubBrokPostingCompleted);
                loWebsrv = null;
            }

            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.getSubBrokerageCompleted -= new EventHandler<ReportProgressDuplexProxy.getSubBrokerageCompletedEventArgs>(_ReportProgressDuplexProxy_getSubBrokerageCompleted);
                _ReportProgressDuplexProxy = null;
            }
            // Runs even when no Refresh took place, because removing a handler that was never
            // added has no effect.
            ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressDuplexProxy_PdfGeneratedCountReceived;

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // Detaching the grid hooks stops edits from reaching the handlers while the fields
            // below are being nulled.
            grvwSelectionCriteria.ShowingEditor -= grvwSelectionCriteria_ShowingEditor;
            grvwSelectionCriteria.CellValueChanged -= grvwSelectionCriteria_CellValueChanged;

            _getExchBookDtl = null;
            _getSeriesmaster = null;
            _getNarratMaster = null;
            _getClientList = null;
            _tblExchBookSave = null;
            CommonSubBrokDtl = null;

            ExchCombo.ItemsSource = null;
            ExchCombo = null;

            leNarration.ItemsSource = null;
            leNarration = null;

            leSubBrok1.ItemsSource = null;
            leSubBrok1 = null;

            leSubBrok2.ItemsSource = null;
            leSubBrok2 = null;

            leSubBrok3.ItemsSource = null;
            leSubBrok3 = null;

            leSubBrok4.ItemsSource = null;
            leSubBrok4 = null;

            lNarrate = false;
            lSeries = false;
            lSubBrok = false;

            // Both upload completion handlers are removed because either one may still be
            // attached, depending on whether the last upload was a Refresh or a Save.
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted1);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted2);
                objUploader = null;
            }

            tcBranchcode = null;
            tcSubBrokDtlsFile = null;
            tcBrokPostingFile = null;
            tnEntirebranch = 0;

            Counter = 0;
            lnloop = 0;

            //For GridColumnGenerator
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;

            tcExchange = null;
            tcGroupname = null;
            tcGroupcode = null;
            tcJVSeries = null;
            tcJVNumber = null;
            tcSubAccountLevel1 = null;
            tcSubAccountLevel2 = null;
            tcSubAccountLevel3 = null;
            tcSubAccountLevel4 = null;
            tcNarration1 = null;
            tcNarration2 = null;
            tcNarration3 = null;
            tcNarration4 = null;

            sRepHdr = null;
            lcStr = null;
            lcNarrat1 = null;
            lcNarrat2 = null;
            lcNarrat3 = null;
            lcNarrat4 = null;
            lcNarratCode = null;

            grdColumnGenerate = null;

            lstShortcutInfo = null;
            grdSelectionCriteria.ItemsSource = null;
            grdStockBrok.ItemsSource = null;
            mContainer = null;
            Layoutroot = null;
            lyoutTop = null;
            lblStartDate = null;
            dtxtStartDate = null;
            lblEndDate = null;
            dtxtEndDate = null;
            lblRegSubBrokOnly = null;
            nchkRegisteredsubbrokers = null;
            lblUseSelectedSeries = null;
            nchkUseSelectedSeries = null;
            navCrud = null;
            layoutFlip = null;
            myFlipper = null;
            lyoutGrid = null;
            tbIntroducerMISRpt = null;
            tbSelectionCriteria = null;
            grdSelectionCriteria = null;
            Col1 = null;
            Col2 = null;
            Col3 = null;
            Col4 = null;
            Col5 = null;
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;
            Col13 = null;
            Col14 = null;
            Col15 = null;
            Col16 = null;
            Col17 = null;
            grvwSelectionCriteria = null;
            tbBrokerage = null;
            grdStockBrok = null;
            grvwStockBrok = null;

            fileName = null;
            lcDefaultSeries = null;
            lcSeriesCode = null;
            lcSeriesType = null;
            lcClientCode = null;
            tcSubstring = null;
            UserStatus = null;
            mResult = null;

            lstcboSeriesSelect = null;
            _Exch = null;
            _ReportStatus = null;
            _tblExchBookDtl = null;
            FillSubBrokDtl = null;
            tblUpdatedDtls = null;
            _tblExchGrid = null;
        }
    }
}
