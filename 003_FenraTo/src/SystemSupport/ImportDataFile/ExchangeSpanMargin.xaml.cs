/*
 * A WPF control that serves several option codes passed to its constructor, and OptionTyp decides
 * the layout and which branch each method takes. Modes "brImpindfile2330", "brImpindfile2537" and
 * "brImpindfile2701" import exchange margin files per exchange row. Mode "brAddonUtili1141"
 * converts odd lot close-out files for selected settlements. Mode "brPersonalAd2587" activates
 * scrip books from uploaded files. In each mode the user first loads rows for a date through
 * DateSearchClick_Click, then picks files that UploadFile sends to a server handler under
 * generated names, then triggers Import, Ok or Save. Every service call hooks its Completed
 * handler just before the async call, and the handler unhooks itself, decompresses ListContainer
 * results into the shared lists and grids, and shows error windows or offers a zip to save.
 */
#region Using Directives
using AppControls;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.XtraPrinting;
using System.Windows.Input;
using DevExpress.Xpf.Core;

using ImportProxy = FenraTo.ImportProxy;
using MainReportProxy = FenraTo.MainReportProxy;
using System.Xml.Serialization;
using System.ServiceModel;
using System.Windows.Interactivity;
using System.Runtime.Remoting.Messaging;
using AddonProxy = FenraTo.AddonProxy;
using SystemSupportProxy = FenraTo.SystemSupportProxy;
#endregion

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ExchangeSpanMargin : BaseControl, IBaseControl
    {
        #region Initialization
        /// <summary>
        /// The application object, read in the constructor for its lcLicVal license value.
        /// </summary>
        private App app = (App)Application.Current;
        /// <summary>
        /// One SystemSupport client field shared by every operation. Each operation replaces it
        /// with a fresh client from ServiceFactory, so the completion handlers and Dispose always
        /// act on the client created most recently.
        /// </summary>
        private SystemSupportProxy.SystemSupportServiceClient mClient = null;
        private ImportProxy.ImportServiceClient loWebSrv = null;
        /// <summary>
        /// Created by CheckTradeRole for the rights lookup, then aborted and unhooked in Dispose.
        /// </summary>
        private AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Exchange rows returned by getTransactiondateDetails. In the import modes they are bound
        /// to grdExchSpanMsrImp and filtered again on import. In odd-lot mode they become the combo
        /// source instead.
        /// </summary>
        private List<ExchSpanMarginSC> _ExchSpanMar = new List<ExchSpanMarginSC>();
        /// <summary>
        /// Receives the local file name that UploadFile returns after each file pick; Dispose sets
        /// it to null.
        /// </summary>
        private string lcSpanInterestOnFile = string.Empty;
        /// <summary>
        /// Collateral rows gathered from the import reply. The list is cleared before each import
        /// and each date search, and is filtered by EXCHCODE into grdCollateralused.
        /// </summary>
        private List<tblCollateralSC> mGrid1 = new List<tblCollateralSC>();
        /// <summary>
        /// Conversion rows appended by the OddLotconversion reply. OkClick replaces the list before
        /// each call, so a reply never mixes with an earlier one; the whole list is compressed and
        /// uploaded for saving.
        /// </summary>
        private List<ModODDLotConv> _ModOddlot = new List<ModODDLotConv>();
        /// <summary>
        /// Rows for the span-to-be-levied grid. Rows whose ErrorFlag is set also feed the error
        /// report window.
        /// </summary>
        private List<tblExspanmarginSC> mGrid2 = new List<tblExspanmarginSC>();
        /// <summary>
        /// One popup grid shared by every result and error window; GridGenerator reconfigures it
        /// before each use.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// The modal result window that is open at the moment; dxWin_Closed releases it.
        /// </summary>
        private DXWindow dxWin = null;
        /// <summary>
        /// The option code from the constructor. Almost every method branches on it, and Dispose
        /// sets it to null.
        /// </summary>
        private string OptionTyp = string.Empty;
        /// <summary>
        /// Treats two rows as equal when their ErrorFlag texts are equal and hashes on ErrorFlag
        /// alone. Distinct therefore keeps one row per error text: three rows flagged "X" and one
        /// flagged "Y" reduce to two rows. The callers drop null and empty flags before calling
        /// Distinct.
        /// </summary>
        public class ListComparer : IEqualityComparer<tblExspanmarginSC>
        {
            public bool Equals(tblExspanmarginSC obj1, tblExspanmarginSC obj2)
            {
                if (obj1.ErrorFlag == obj2.ErrorFlag)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            public int GetHashCode(tblExspanmarginSC obj1)
            {
                return obj1.ErrorFlag.GetHashCode();
            }
        }
        #endregion

        /// <summary>
        /// Stores the mode, parses the default transaction date, binds the button bar callbacks and
        /// shortcut list, and then shows, hides and relabels controls for the mode. A mode matching
        /// none of the branches keeps the XAML layout unchanged.
        /// </summary>
        public ExchangeSpanMargin(string OptTyp)
        {
            OptionTyp = OptTyp;
            // Only odd-lot mode runs as a tab host; these two properties are set before
            // InitializeComponent. Later, after a save with trade upload, the Auto Trade Upload
            // tab is added to it.
            if (OptionTyp == "brAddonUtili1141")
            {
                ActAsTabControl = true;
                TabHeader = "Convert BSE ODD Lot Closeout";
            }

            InitializeComponent();
            _CurrActionControl = btnbasic;
            // CurrentCompany.sysDate must be two-digit day, two-digit month and four-digit year
            // separated by slashes, parsed with the en-GB culture; text in any other shape makes
            // ParseExact throw a FormatException and the control fails to build.
            dtTransaction.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            CrudNavigation();
            ShortCutBind();

            // Odd-lot mode shows the trade-upload layout, hides the margin grid, its tab and the
            // extra file columns, and defaults the second date dtTrans the same way as
            // dtTransaction. Save is hidden because the Import button does the saving here, by
            // uploading the converted rows.
            if (OptionTyp.Equals("brAddonUtili1141"))
            {
                lyTradeUploade.Visibility = Visibility.Visible;
                layoutItem1.Label = "Trans. Date";
                lblExchangeBooktype.Label = "Exch/Book Type";
                FileSelec.Label = "Odd Lot Close Out File";

                dtTransaction.Width = 100;
                lblExchangeBooktype.Width = 250;
                grdExchSpanMsrImp.Visibility = TabExchSpan.Visibility = Visibility.Collapsed;
                gcMargineFile1.Visible = gcSplMargineFile.Visible = false;
                dtTrans.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The rights reply arrives asynchronously, so Import and Retrieve are switched on
                // or off only after _AddonProxy_GetRolesDetailsCompleted runs.
                CheckTradeRole();
                // Toggling the checkbox enables or disables the auto-trade date and book-type
                // fields, see chkTradeUpload_EditValueChanged.
                chkTradeUpload.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkTradeUpload_EditValueChanged);
                btnbasic.ShowSave = false;
            }

            else if (OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537") || OptionTyp.Equals("brImpindfile2701"))
            {
                // The three import modes hide the odd-lot file box and grid and turn off Save and
                // Ok, so Import is their only action.
                FileSelec.Visibility = grdBSEOdd.Visibility = lblExchangeBooktype.Visibility = CheckSelec.Visibility = Visibility.Collapsed;
                btnbasic.ShowSave = btnbasic.ShowOk = false;
                // The MG17 import mode keeps only the main file column and hides the collateral
                // tab. It rebinds the span column to NMTMLOSS under an MTM loss header, and hides
                // the other margin columns and removes them from the column chooser as well.
                if (OptionTyp.Equals("brImpindfile2701"))
                {
                    gcMargineFile.Header = "File Selection";
                    gcMargineFile1.Visible = gcSplMargineFile.Visible = gcExtraSpan.Visible = gcmcxpremium.Visible =
                      gcparentBrokMarg.Visible = gcbenfimargin.Visible = gcScripVarMargin.Visible = gcInclMTMMargin.Visible =
                       gcInclSEBI.Visible = false;
                    TabtblCollateralused.Visibility = Visibility.Collapsed;
                    tabSpantobelevied.IsSelected = true;
                   
                    tabSpantobelevied.Header = "FO Loss to be Levied";
                    grdnSpanmargin.Header = "MTM Loss";
                    grdnSpanmargin.FieldName = "NMTMLOSS";
                    grdnMvmmargin.Visible = grdnPremiummargin.Visible = grdnActualspanmargin.Visible = grdnActualmvmmargin.Visible = false;
                    grdnActualmvmmargin.ShowInColumnChooser = grdnActualspanmargin.ShowInColumnChooser = grdnPremiummargin.ShowInColumnChooser = grdnMvmmargin.ShowInColumnChooser = false;
                }
                else if (OptionTyp.Equals("brImpindfile2330"))
                {
                    // The 2330 mode records each column change on the row and shows the format
                    // checkboxes that BtnBasic_ExportClick copies onto the rows. Double-clicking a
                    // file cell opens that column's file picker.
                    grdExchSpanMsrImp.CurrentColumnChanged += new DevExpress.Xpf.Grid.CurrentColumnChangedEventHandler(grdExchSpanMsrImp_CurrentColumnChanged);
                    lblExchPledStk.Visibility = lblPeak.Visibility = CheckSelec.Visibility = Visibility.Visible;
                    CheckSelec.Label = "New Format";
                    grdDelMar.Visible = grdMtmLoss.Visible = true;
                    // The 50/50 logic checkbox is shown only for the two license values listed
                    // here or when Helper.MyCondition() returns true. Its value becomes
                    // tn5050logic on each imported row.
                    if (app.lcLicVal == "SRS-000001" || app.lcLicVal == "HEMB-00001" || Helper.MyCondition()) lbllogic.Visibility = Visibility.Visible;                 
                    tblExchMarg.RowDoubleClick += new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(tblExchMarg_RowDoubleClick);
                    CheckTradeRole();
                }
            }

            else if (OptionTyp.Equals("brPersonalAd2587"))
            {
                // Scrip book activation shows Save but keeps it disabled until FrrNowVarmargin
                // returns rows. Import is hidden, and the scrip and GSM file pickers and the
                // activation grid are shown.
                btnbasic.ShowSave = true;
                btnbasic.EnableButton(ButtonType.Save, false);
                layoutItem1.Label = "Illiquid Date";
                btnbasic.ShowImport = false;
                FileGSM.Visibility = FileScrip.Visibility = grdExchAct.Visibility = Visibility.Visible;
                lytRefDate.Visibility = lblExchangeBooktype.Visibility = CheckSelec.Visibility = grdExchSpanMsrImp.Visibility = grdBSEOdd.Visibility = TabExchSpan.Visibility = Visibility.Collapsed;
                FileSelec.Label = "BSE Bhav Copy File";
            }
        }

        #region TradeBooking
        /// <summary>
        /// Routes a double-click to the file picker for the focused column's FieldName. Each picker
        /// reads tblExchMarg.DataControl.SelectedItem, so the picker acts on the selected row. A
        /// column has one FieldName, so at most one of the four branches runs.
        /// </summary>
        private void tblExchMarg_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (grdExchSpanMsrImp.GetFocusedRow() != null && grdExchSpanMsrImp.CurrentColumn.FieldName == "TCEXCHMARGINFILE")
            {
                ctxtFileName_DefaultButtonClick(null, null);
            }
            if (grdExchSpanMsrImp.GetFocusedRow() != null && grdExchSpanMsrImp.CurrentColumn.FieldName == "tcExchmarginfile2")
            {
                ctxtFileName_DefaultButtonClick1(null, null);
            }
            if (grdExchSpanMsrImp.GetFocusedRow() != null && grdExchSpanMsrImp.CurrentColumn.FieldName == "tcSpecialfile")
            {
                ctxtFileName_DefaultButtonClick2(null, null);
            }
            if (grdExchSpanMsrImp.GetFocusedRow() != null && grdExchSpanMsrImp.CurrentColumn.FieldName == "tcMg17File")
            {
                ctxtMG17FileName_DefaultButtonClick(null, null);
            }
        }

        /// <summary>
        /// Copies the header text of the newly current column onto the selected row as cCurrentCol.
        /// The handler is hooked only in the 2330 mode.
        /// </summary>
        private void grdExchSpanMsrImp_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (grdExchSpanMsrImp.SelectedItem != null) (grdExchSpanMsrImp.SelectedItem as ExchSpanMarginSC).cCurrentCol = Convert.ToString(grdExchSpanMsrImp.CurrentColumn.Header);
        }
        #endregion

        #region Crud Operation
        private void CrudNavigation()
        {
            // Each callback starts its action and returns true. The Import button is wired to
            // BtnBasic_ExportClick.
            btnbasic.ImportFunc = () => { BtnBasic_ExportClick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.OkFunc = () => { OkClick(); return true; };
            btnbasic.SaveFunc = () => { SaveClick(); return true; };
        }

        /// <summary>
        /// Used in scrip activation mode. The activation rows are compressed and uploaded as one
        /// item, and objUploader_FileUploadCompleted then calls SaveFrrNowVarmargin with the
        /// uploaded name. Nothing happens while grdExchAct has no source.
        /// </summary>
        private void SaveClick()
        {
            if (grdExchAct.ItemsSource != null)
            {
                Byte[] loBytes = DeCompressor.ExecuteCompressInByte(_ModExchAct);
                oUpload = new Uploader(string.Empty, loBytes);
                oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                oUpload.StartUpload();
                IsLoading = true;
            }
        }

        /// <summary>
        /// The active Uploader, replaced on every save or conversion upload.
        /// </summary>
        private Uploader oUpload = null;
        #endregion

        #region User Role Finder
        
        private string strRoleName = string.Empty;

        /// <summary>
        /// Asks the add-on service for rights. In the 2330 mode it sends one role key; in other
        /// modes it sends the trade upload key first and the conversion key second. The completion
        /// handler reads the reply entries by position in that same order.
        /// </summary>
        private void CheckTradeRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            if (OptionTyp == "brImpindfile2330")
                _AddonProxy.GetRolesDetailsAsync("SPANMARGINIMPORT", "", "");
            else
                _AddonProxy.GetRolesDetailsAsync("AUTOTRADEUPLOAD", "CONVBSEODDLOTCLOSEOUT", "");
        }

        /// <summary>
        /// Unhooks itself first, so a later CheckTradeRole call does not run this handler twice.
        /// </summary>
        private void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            // With one role key, Result[0] alone switches Retrieve on or off, and a false value
            // also shows the no-rights message.
            if (OptionTyp == "brImpindfile2330")
            {
                btnbasic.EnableButton(ButtonType.Retrieve, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
            else
            {
                // Result[1], the conversion key, controls Import and Retrieve. Result[0], the
                // trade upload key, controls only whether the trade upload checkbox can be ticked.
                // A user can therefore convert without being able to auto-upload.
                btnbasic.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[1]));
                btnbasic.EnableButton(ButtonType.Retrieve, Convert.ToBoolean(e.Result[1]));

                if (!Convert.ToBoolean(e.Result[0]))
                {
                    chkTradeUpload.IsEnabled = false;
                }
                else
                {
                    chkTradeUpload.IsEnabled = true;
                }

                if (!Convert.ToBoolean(e.Result[1]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }
        #endregion


        #region Ok

        /// <summary>
        /// Checks inputs in order and stops at the first gap: first the exchange combo (scrip mode
        /// skips it), then the main file, then the scrip file for scrip mode. Only after that does
        /// it start the mode's service call and set IsLoading.
        /// </summary>
        private void OkClick()
        {
            if (!OptionTyp.Equals("brPersonalAd2587") && string.IsNullOrEmpty(cboExchangeBooktype.Text))
            {
                MessageHelper.Show("Exchange Cannot be left empty", "Exchange Problem", cboExchangeBooktype);
            }
            else if (string.IsNullOrWhiteSpace(ctxtFile.Text))
            {
                MessageHelper.Show("File Cannot be left empty", "File Empty", ctxtFile);
            }
            else if (OptionTyp.Equals("brPersonalAd2587") && string.IsNullOrWhiteSpace(ctxtFileScrip.Text))
            {
                MessageHelper.Show("File Cannot be left empty", "File Empty", ctxtFileScrip);
            }
            else
            {
       
                    if (OptionTyp.Equals("brPersonalAd2587"))
                    {
                        // Scrip mode sends the date, the uploaded scrip master name and the main
                        // file name joined to the GSM name with "~". For example, names "F1.csv"
                        // and "G1.csv" give "F1.csv~G1.csv"; if no GSM file was picked the text is
                        // "F1.csv~".
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.FrrNowVarmarginCompleted += mClient_FrrNowVarmarginCompleted;
                        mClient.FrrNowVarmarginAsync(dtTransaction.DateTime, tcScripName, tcFileName + "~" + tcGSMName);
                        // The old activation rows are cleared and Save is turned off, so stale
                        // rows cannot be saved while the new request runs.
                        grdExchAct.ItemsSource = null;
                        btnbasic.EnableButton(ButtonType.Save, false);
                    }
                    else
                    {
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        System.DateTime ldtOpDate, ldtClDate;
                        // Odd-lot conversion requires _listSettlementEntity loaded by an earlier
                        // date search. Every settlement row gets the uploaded file name and the
                        // company period bounds, both parsed in the same day-month-year format as
                        // the constructor date.
                        ldtOpDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        ldtClDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        foreach (var x in _listSettlementEntity)
                        {
                            x.MUTFILE = tcFileName;
                            x.OP_DATE = ldtOpDate;
                            x.CL_DATE = ldtClDate;
                        }
                        mClient.OddLotconversionCompleted += new EventHandler<SystemSupportProxy.OddLotconversionCompletedEventArgs>(mClient_OddLotconversionCompleted);
                        // All rows were stamped, but only rows with NSelect true are sent.
                        mClient.OddLotconversionAsync(_listSettlementEntity.Where(x => x.NSelect).ToList());
                        grdBSEOdd.ItemsSource = null;
                        // A fresh list is made here because mClient_OddLotconversionCompleted
                        // appends to _ModOddlot instead of replacing it.
                        _ModOddlot = new List<ModODDLotConv>();
                    }
                this.IsLoading = true;
            }
        }

        /// <summary>
        /// The reply holds two containers: container 0 carries the activation rows and container 1
        /// the bytes of a zip. Rows enable the grid and Save. The zip is offered for saving, and a
        /// null byte array means no records were found.
        /// </summary>
        private void mClient_FrrNowVarmarginCompleted(object sender, SystemSupportProxy.FrrNowVarmarginCompletedEventArgs e)
        {
            IsLoading = false;
            // Removing a fresh delegate works because delegates built from the same target and
            // method compare equal.
            mClient.FrrNowVarmarginCompleted -= new EventHandler<SystemSupportProxy.FrrNowVarmarginCompletedEventArgs>(mClient_FrrNowVarmarginCompleted);
            _ModExchAct = null;
            List<ListContainer> loRsltMsg = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loRsltMsg))
            {
                _ModExchAct = DeCompressor.Execute<List<ModExchActSC>>(loRsltMsg[0].ListItem);

                if (_ModExchAct != null && _ModExchAct.Count > 0)
                {
                    grdExchAct.ItemsSource = _ModExchAct;
                    btnbasic.EnableButton(ButtonType.Save, true);
                }

                Byte[] lobytes = loRsltMsg[1].ListItem;
                if (lobytes != null)
                {
                    var result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                    SaveFileDialog sfd = new SaveFileDialog();
                    sfd.DefaultExt = "*.zip";
                    sfd.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                    // A new Guid in the default name gives each export its own file name.
                    sfd.DefaultFileName = "ScripBookAct" + Guid.NewGuid().ToString() + ".zip";
                    sfd.FilterIndex = 1;
                    if (sfd.ShowDialog() == true)
                    {
                        // The writer wraps the stream opened from the dialog, and Close flushes
                        // the bytes and closes that stream.
                        BinaryWriter writer = new BinaryWriter(sfd.OpenFile());
                        writer.Write(lobytes);
                        writer.Close();
                        var opt = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkCancel);
                        // Cancel on the "saved" prompt, not OK, opens the saved zip through
                        // DeCompressor.UnZipFileOpen.
                        if (opt == ErrorWindow.Result.Cancel)
                            DeCompressor.UnZipFileOpen(sfd.FileName);
                    }
                }
                else
                    MessageHelper.Show("File do not have any record");
            }
        }

        /// <summary>
        /// Container 0 of the reply is itself a compressed list of containers, and each inner
        /// container holds a list of conversion rows. After the rows are shown, rows carrying an
        /// ErrorFlag open a modal result window. In odd-lot mode with trade upload ticked, the rows
        /// are uploaded at once for saving. IsLoading is cleared at the end on every path.
        /// </summary>
        private void mClient_OddLotconversionCompleted(object sender, SystemSupportProxy.OddLotconversionCompletedEventArgs e)
        {
            mClient.OddLotconversionCompleted -= new EventHandler<SystemSupportProxy.OddLotconversionCompletedEventArgs>(mClient_OddLotconversionCompleted);
            List<ListContainer> loRsltMsg = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loRsltMsg))
            {
                List<ListContainer> loZipStream;
                // A reply with two inner containers of 5 and 3 rows leaves 8 rows in _ModOddlot; a
                // null inner list is skipped.
                loZipStream = DeCompressor.Execute<List<ListContainer>>(loRsltMsg[0].ListItem);
                // Rows from every container are appended to _ModOddlot.
                for (int i = 0; i <= loZipStream.Count - 1; i++)
                {
                    var loOddRows = DeCompressor.Execute<List<ModODDLotConv>>(loZipStream[i].ListItem);
                    if (loOddRows != null) _ModOddlot.AddRange(loOddRows);
                }
                if (_ModOddlot.Count != 0 && _ModOddlot != null)
                {
                    // The grid shows only rows with a scrip code. The upload below sends the whole
                    // _ModOddlot, including rows without one.
                    var uiData = _ModOddlot.Where(x => !string.IsNullOrEmpty(x.CSCRIPCODE)).ToList();
                    if (uiData != null && uiData.Count > 0)
                    {
                        grdBSEOdd.ItemsSource = uiData;
                        grdBSEOdd.CurrentColumn = grdBSEOdd.Columns[0];
                        grdBSEOdd.Focus();

                        if (chkTradeUpload.IsChecked == true && OptionTyp.Equals("brAddonUtili1141"))
                        {
                            Byte[] loBytes = DeCompressor.ExecuteCompressInByte(_ModOddlot);
                            oUpload = new Uploader(string.Empty, loBytes);
                            oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            oUpload.StartUpload();
                            IsLoading = true;
                        }
                    }
                    else
                        grdBSEOdd.ItemsSource = null;
                    // If any row carries an error text, the window lists all _ModOddlot rows, not
                    // just the faulty ones, through the single ErrorFlag column set by
                    // GridGenerator.
                    var ai = _ModOddlot.Where(x => !string.IsNullOrEmpty(x.ErrorFlag)).ToList();
                    if (ai != null && ai.Count > 0)
                    {
                        // The window is placed at the top-left corner. ShowDialog blocks until the
                        // user closes it, and dxWin_Closed then empties the shared grid.
                        dxWin = new DXWindow();
                        dxWin.Top = 0;
                        dxWin.Left = 0;
                        dxWin.HorizontalAlignment = HorizontalAlignment.Left;
                        dxWin.VerticalAlignment = VerticalAlignment.Center;
                        dxWin.Title = "Result";
                        GridGenerator();
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        mSearchBox.Open();
                        mSearchBox.GridControl.ItemsSource = _ModOddlot.ToList();
                        dxWin.Content = mSearchBox.GridControl;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        dxWin.Closed += new EventHandler(dxWin_Closed);
                        dxWin.ShowDialog();
                    }
                }
            }
            IsLoading = false;
        }
        #endregion

        /// <summary>
        /// Sets the base class flag that shows the shortcut list built by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the shortcut rows for the mode; STr4 holds the role key each row belongs to. The
        /// 2537 and scrip modes get an empty list.
        /// </summary>
        private void ShortCutBind()
        {
            var ShortcutList = new List<tbllds>();
            if (OptionTyp.Equals("brImpindfile2701"))
                ShortcutList.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data",STr4 = "SPANBREAKDETAIL"  });
            else if (OptionTyp.Equals("brAddonUtili1141"))
            {
                ShortcutList.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "CONVBSEODDLOTCLOSEOUT" });
                ShortcutList.Add(new tbllds { STr1 = "Auto Trade Upload", STr2 = "", STr3 = "", STr4 = "AUTOTRADEUPLOAD" });
                ShortcutList.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            }
            else if (OptionTyp.Equals("brImpindfile2330"))
                ShortcutList.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "SPANMARGINIMPORT" });
            // The second argument is true only for the two modes that also call CheckTradeRole.
            ShortcutKeyInfo.FillGrid(ShortcutList, OptionTyp == "brAddonUtili1141" || OptionTyp == "brImpindfile2330");
        }

        /// <summary>
        /// Handles the Import button. In the import modes it clears the previous results, keeps
        /// only rows with a main file, and refuses to send if any kept row has a negative extra
        /// margin. For example, rows A (file, 2), B (no file) and C (file, -1) keep A and C; C is
        /// negative, so a message is shown and nothing is sent. In odd-lot mode it uploads the
        /// converted rows for saving.
        /// </summary>
        private void BtnBasic_ExportClick()
        {
            if (OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537") || OptionTyp.Equals("brImpindfile2701")) 
            {
                mGrid1.Clear();
                mGrid2.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                grdCollateralused.ItemsSource = null;
                grdSpantobelevied.ItemsSource = null;
                // Commits the cell being edited so the typed value is on the row before the filter
                // below reads it.
                tblExchMarg.CommitEditing();
                if (grdExchSpanMsrImp.ItemsSource != null)
                {
                    var uiData = _ExchSpanMar.Where(row => !string.IsNullOrEmpty(row.TCEXCHMARGINFILE)).ToList();
                    if (uiData != null && uiData.Count > 0)
                    {
                        // Zero passes the check; only values below zero stop the import.
                        var ai = uiData.Where(x => x.TNEXTRAMARGIN < 0).ToList();
                        if (ai.Count > 0)
                        {
                            MessageHelper.Show("Extra SPAN Margin % cannot be less than Zero", "Span Margin %", grdExchSpanMsrImp);
                        }
                        else
                        {
                            if (OptionTyp.Equals("brImpindfile2330"))
                            {
                                uiData.ForEach(x =>
                                {
                                    // Checkbox states become 1 or 0 on every sent row; an
                                    // unchecked or indeterminate box gives 0.
                                    x.tnNewformat = chkSep.IsChecked == true ? 1 : 0;
                                    x.tnPeakformat = chkPeak.IsChecked == true ? 1 : 0;
                                    x.tnExchangepledgestocks = chkExchPledStk.IsChecked == true ? 1 : 0;
                                    x.tn5050logic = chklogic.IsChecked == true ? 1 : 0;
                                });
                            }
                            // A new client for each import; its completion handler fills mGrid1
                            // and mGrid2.
                            mClient = ServiceFactory.CreateSystemSupportClient();
                            mClient.ImportspanexchangemarginCompleted += new EventHandler<SystemSupportProxy.ImportspanexchangemarginCompletedEventArgs>(mClient_ImportspanexchangemarginCompleted);
                            mClient.ImportspanexchangemarginAsync(uiData, dtTransaction.DateTime);
                            IsLoading = true;
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Please Select File", "File Problem", grdExchSpanMsrImp);
                        return;
                    }
                }
                else
                {
                    MessageHelper.Show("No data found for Export", "No Data", dtTransaction);
                    return;
                }
            }
            else if (OptionTyp.Equals("brAddonUtili1141"))
            {
                // Saving needs converted rows in the grid plus a book type and a file. The upload
                // completion then calls SaveOddlotconversion with the uploaded item name.
                if (grdBSEOdd.ItemsSource != null)
                {
                    if (string.IsNullOrEmpty(cboExchangeBooktype.Text))
                    {
                        MessageHelper.Show("Exchange Cannot be left empty", "Exchange Problem", cboExchangeBooktype);
                        return;
                    }
                    else if (string.IsNullOrEmpty(ctxtFile.Text))
                    {
                        MessageHelper.Show("File Cannot be left empty", "File Empty", ctxtFile);
                        return;
                    }
                    Byte[] loBytes = DeCompressor.ExecuteCompressInByte(_ModOddlot);
                    oUpload = new Uploader(string.Empty, loBytes);
                    oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    oUpload.StartUpload();
                    IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("No data found for Export", "No Data", dtTransaction);
                }
            }
        }

        /// <summary>
        /// Continues only when the item state reads "Uploaded". Any other state does nothing here,
        /// so IsLoading stays set.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {

                mClient = ServiceFactory.CreateSystemSupportClient();
                // Scrip mode saves the activation by date and uploaded name. Every other mode
                // saves the odd lot conversion for the selected settlements.
                if (OptionTyp.Equals("brPersonalAd2587"))
                {
                    mClient.SaveFrrNowVarmarginCompleted += new EventHandler<SystemSupportProxy.SaveFrrNowVarmarginCompletedEventArgs>(mClient_SaveFrrNowVarmarginCompleted);
                    mClient.SaveFrrNowVarmarginAsync(dtTransaction.DateTime, e.ItemInfo.Name);
                }
                else
                {
                    mClient.SaveOddlotconversionCompleted += new EventHandler<SystemSupportProxy.SaveOddlotconversionCompletedEventArgs>(mClient_SaveOddlotconversionCompleted);
                    mClient.SaveOddlotconversionAsync(_listSettlementEntity.Where(x => x.NSelect).ToList(), e.ItemInfo.Name);
                }
            }
        }

        /// <summary>
        /// Clears the loading flag, unhooks itself and, when no error came back, shows the text the
        /// service returned.
        /// </summary>
        private void mClient_SaveFrrNowVarmarginCompleted(object sender, SystemSupportProxy.SaveFrrNowVarmarginCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveFrrNowVarmarginCompleted -= new EventHandler<SystemSupportProxy.SaveFrrNowVarmarginCompletedEventArgs>(mClient_SaveFrrNowVarmarginCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Message", dtTransaction);
            }
        }

        /// <summary>
        /// Result entry 1 decompresses to containers: container 0 holds error texts, container 1
        /// holds settlement file rows. Result entry 0 carries the output zip name and bytes. Errors
        /// are shown in a modal window first. Then, unless the zip name reports no data, ticked
        /// trade upload opens an upload tab, and otherwise the zip is offered for saving.
        /// </summary>
        private void mClient_SaveOddlotconversionCompleted(object sender, SystemSupportProxy.SaveOddlotconversionCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveOddlotconversionCompleted -= new EventHandler<SystemSupportProxy.SaveOddlotconversionCompletedEventArgs>(mClient_SaveOddlotconversionCompleted);
            List<clsZipFile> loRsltMsg = null;
            List<ListContainer> loZipStream = new List<ListContainer>();
            // The result is read only when the call did not fail; ErrorHandle gates everything
            // after it.
            if (e.Error == null)
            {
                loRsltMsg = e.Result;
            }
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(loRsltMsg[1], out loZipStream))
            {
                List<string> voErrors;
                // Each error text becomes a row whose only field is ErrorFlag, matching the one
                // column set by GridGenerator.
                voErrors = DeCompressor.Execute<List<string>>(loZipStream[0].ListItem);
                List<ModODDLotConv> loModODDLotConv = new List<ModODDLotConv>();
                if (voErrors != null && voErrors.Count > 0)
                {
                    foreach (string x in voErrors)
                    {
                        loModODDLotConv.Add(new ModODDLotConv
                        {
                            ErrorFlag = x
                        });
                    }
                    dxWin = new DXWindow();
                    dxWin.Top = 0;
                    dxWin.Left = 0;
                    dxWin.HorizontalAlignment = HorizontalAlignment.Left;
                    dxWin.VerticalAlignment = VerticalAlignment.Center;
                    dxWin.Title = "Result";
                    GridGenerator();
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                    mSearchBox.Open();
                    mSearchBox.GridControl.ItemsSource = loModODDLotConv;
                    dxWin.Content = mSearchBox.GridControl;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    dxWin.Closed += new EventHandler(dxWin_Closed);
                    dxWin.ShowDialog();
                }
                loModODDLotConv = null;

                // The check looks for the exact text "No Data Found" in the zip name, and the
                // match is case-sensitive.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    if (chkTradeUpload.IsChecked == true)
                    {
                        List<getSettlementMaster> loSetDet;
                        loSetDet = null;
                        loSetDet = DeCompressor.Execute<List<getSettlementMaster>>(loZipStream[1].ListItem);
                        List<ModSettleExchMast> OddLotCloseFiles = new List<ModSettleExchMast>();
                        // Every file row takes exchange, book type, operation and settlement
                        // number from the first selected auto-trade settlement only. With two
                        // settlements selected and three files returned, all three rows carry the
                        // first selection's values.
                        List<getSettlementMaster> loSelectedbook = _listAutoTrSettlEntity.Where(x => x.NSelect).ToList();

                        if (loSelectedbook == null || loSelectedbook.Count == 0)
                        {
                            MessageHelper.Show("ODD Lot Close out Settlement details has not been selected");
                        }
                        else
                        {
                            for (int i = 0; i < loSetDet.Count; i++)
                            {
                                // NSETTLEMENTNO comes from Convert.ToInt32 on VALLAN, which throws
                                // a FormatException for text that is not an integer.
                                OddLotCloseFiles.Add(new ModSettleExchMast
                                {
                                    CEXCHANGE = loSelectedbook[0].EXCHCODE,
                                    CBOOKTYPE = loSelectedbook[0].GROUPNAME,
                                    CBOOKTYPECODE = loSelectedbook[0].GROUPCODE,
                                    COPERATION = loSelectedbook[0].OPERATION,
                                    NSETTLEMENTNO = Convert.ToInt32(loSelectedbook[0].VALLAN),
                                    CFILETYPE = "Terminal",
                                    CFILENAME = Path.GetFileName(loSetDet[i].REDMFILE),
                                    CNEWFILENAME = Path.GetFileName(loSetDet[i].REDMFILE),
                                    CSEGMENTPERMITTED = loSetDet[i].SEGMENTPERMITTED,
                                    DTRANDATE = dtTrans.DateTime,
                                    OPTIONNAME = "brAddonUtili1141",
                                    NSelect = loSetDet[i].NSelect,
                                });
                            }
                            // Only file rows with NSelect true are passed on. The upload tab is
                            // opened with its own option code and added under the "Auto Trade
                            // Upload" header.
                            objAutoTrade = new TransactionUpload.AutoTransUpload("brImpindfile2328", OddLotCloseFiles.Where(x => x.NSelect).ToList());
                            AddTabItem(objAutoTrade, "Auto Trade Upload");
                            this.TabIndex = 1;                                               
                        }
                    }

                    else
                    {
                        var opt = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                        if (opt == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog sfd = new SaveFileDialog();
                            sfd.DefaultExt = "*.zip";
                            sfd.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                            // The zip is saved under the name the service returned and gets its
                            // bytes from ZipStream.
                            sfd.DefaultFileName = e.Result[0].ZipName;
                            sfd.FilterIndex = 1;
                            if (sfd.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(sfd.OpenFile());
                                writer.Write(e.Result[0].ZipStream);
                                writer.Close();
                                var opt2 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkCancel);
                                if (opt2 == ErrorWindow.Result.Cancel)
                                    DeCompressor.UnZipFileOpen(sfd.FileName);
                                grdBSEOdd.Focus();
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets up the shared popup as a one-column grid titled "Description" bound to ErrorFlag,
        /// 1150 wide inside a 1160 box, with no summary. It also clears any filter left from the
        /// last window. Every result window calls it before opening.
        /// </summary>
        private void GridGenerator()
        {
            this.mSearchBox.GridControl.FilterString = string.Empty;
            this.mSearchBox.Width = 1160;
            mSearchBox.KeepPosition = false;
            this.mSearchBox.SetTitle("Result Window");
            this.mSearchBox.SetFieldHeader("Description");
            this.mSearchBox.SetFieldName("ErrorFlag");
            this.mSearchBox.SetColumnWidth("1150");
            this.mSearchBox.SetDataType("C");
            this.mSearchBox.SetColumnVisible("Y");
            this.mSearchBox.SetColumnSummary("N");
        }


        /// <summary>
        /// Refreshes the display text of each combo that has selected rows. When neither list has a
        /// selection, both combos lose their source and text.
        /// </summary>
        private void FormatComboString()
        {
            // A null settlement list is treated as having no selection.
            List<getSettlementMaster> loSelectedbook = _listSettlementEntity == null ? new List<getSettlementMaster>() :
                      _listSettlementEntity.Where(x => x.NSelect.Equals(true)).ToList();

            List<getSettlementMaster> loFilterbook = new List<getSettlementMaster>();
            if (_listAutoTrSettlEntity != null && _listAutoTrSettlEntity.Count > 0)
                loFilterbook =  _listAutoTrSettlEntity.Where(x => x.NSelect.Equals(true)).ToList();

            if ((loSelectedbook != null && loSelectedbook.Count > 0) || (loFilterbook != null && loFilterbook.Count > 0))
            {
                    string strSetdate = string.Empty;
                    int tc = 0;
                    // The outputs of ExchBookSettle are discarded, and both string outputs go to
                    // the same local.
                    if (loFilterbook.Count > 0)
                    Helper.ExchBookSettle(cboExchBooktype, out strSetdate, out strSetdate, out tc, "");
                    if (loSelectedbook.Count > 0)
                    Helper.ExchBookSettle(cboExchangeBooktype, out strSetdate, out strSetdate, out tc, "");
            }
            else
            {
                cboExchangeBooktype.ItemsSource = cboExchBooktype.ItemsSource = null;
                cboExchangeBooktype.Text = cboExchBooktype.Text = string.Empty;

            }
        }

        /// <summary>
        /// When the focused exchange row changes, the result tabs are filtered to that exchange and
        /// the CALTATRA premium column is locked for the MC operation.
        /// </summary>
        private void grdExchSpanMsrImp_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {

            ExchSpanMarginSC vmObj = e.NewItem as ExchSpanMarginSC;
            if (vmObj == null) return;
            if (vmObj.OPERATION == "MC")
            {
                gcmcxpremium.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                gcmcxpremium.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            // Where never returns null, so a missing exchange yields an empty list and an empty
            // grid, not a null source.
            var ai = mGrid1.Where(p => p.EXCHCODE == Convert.ToString(vmObj.EXCHCODE)).ToList();
            if (ai != null)
            {
                grdCollateralused.ItemsSource = ai.ToList();
            }
            else
            {
                grdCollateralused.ItemsSource = null;
            }
            var ab = mGrid2.Where(p => p.EXCHCODE == Convert.ToString(vmObj.EXCHCODE)).ToList();
            if (ab != null)
            {
                grdSpantobelevied.ItemsSource = ab.ToList();
            }
            else
            {
                grdSpantobelevied.ItemsSource = null;
            }

            // When either grid has rows, the tab headers get the exchange code as a prefix;
            // exchange code "X" gives "X Collateral Used".
            if (ab.Count != 0 || ai.Count != 0)
            {
                TabtblCollateralused.Header = vmObj.EXCHCODE + " " + "Collateral Used";
                tabSpantobelevied.Header = vmObj.EXCHCODE + " " + "Span to be levied";
            }
            else if (ai.Count == 0 && ab.Count == 0)
            {
                TabtblCollateralused.Header = "Collateral Used";
                tabSpantobelevied.Header = "Span to be levied";
            }
        }

        /// <summary>
        /// Loads the exchange rows for the date. The import modes bind them to the grid and upload
        /// again every stored file path that still exists on this machine. Odd-lot mode binds them
        /// to the combo with every row selected.
        /// </summary>
        private void mClient_getTransactiondateDetailsCompleted(object sender, SystemSupportProxy.getTransactiondateDetailsCompletedEventArgs e)
        {
            mClient.getTransactiondateDetailsCompleted -= new EventHandler<SystemSupportProxy.getTransactiondateDetailsCompletedEventArgs>(mClient_getTransactiondateDetailsCompleted);
            IsLoading = false;
            List<ListContainer> loRsltMsg = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loRsltMsg))
            {
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(loRsltMsg[0].ListItem);
                if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                {
                    if (OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537") || OptionTyp.Equals("brImpindfile2701")) 
                    {
                        grdExchSpanMsrImp.ItemsSource = _ExchSpanMar;
                        grdExchSpanMsrImp.CurrentColumn = grdExchSpanMsrImp.Columns[0];
                        // For each row and each of the four file columns, an existing path makes
                        // the row current and selected, because the pickers read SelectedItem. The
                        // picker then skips its dialog and uploads right away. A missing path is
                        // blanked, so the picker will ask the user next time.
                        foreach (ExchSpanMarginSC x in _ExchSpanMar)
                        {
                            if (!string.IsNullOrWhiteSpace(x.TCEXCHMARGINFILE) && File.Exists(x.TCEXCHMARGINFILE))
                            {
                                grdExchSpanMsrImp.CurrentItem = grdExchSpanMsrImp.SelectedItem = x;
                                ctxtFileName_DefaultButtonClick(null, null);
                            }
                            else
                                x.TCEXCHMARGINFILE = "";
                            if (!string.IsNullOrWhiteSpace(x.tcExchmarginfile2) && File.Exists(x.tcExchmarginfile2))
                            {
                                grdExchSpanMsrImp.CurrentItem = grdExchSpanMsrImp.SelectedItem = x;
                                ctxtFileName_DefaultButtonClick1(null, null);
                            }
                            else
                                x.tcExchmarginfile2 = "";
                            if (!string.IsNullOrWhiteSpace(x.tcSpecialfile) && File.Exists(x.tcSpecialfile))
                            {
                                grdExchSpanMsrImp.CurrentItem = grdExchSpanMsrImp.SelectedItem = x;
                                ctxtFileName_DefaultButtonClick2(null, null);
                            }
                            else
                                x.tcSpecialfile = "";
                            if (!string.IsNullOrWhiteSpace(x.tcMg17File) && File.Exists(x.tcMg17File))
                            {
                                grdExchSpanMsrImp.CurrentItem = grdExchSpanMsrImp.SelectedItem = x;
                                ctxtMG17FileName_DefaultButtonClick(null, null);
                            }
                            else
                                x.tcMg17File = "";

                        }
                        grdExchSpanMsrImp.Focus();
                    }
                    else if (OptionTyp.Equals("brAddonUtili1141"))
                    {
                        // All rows start selected, so every exchange is included unless the user
                        // unticks it.
                        cboExchangeBooktype.ItemsSource = _ExchSpanMar;
                        foreach (ExchSpanMarginSC x in _ExchSpanMar) x.Nselect = true;
                    }
                }
                else
                {
                    MessageHelper.Show("No data found", "No Data", dtTransaction);
                    return;
                }
            }
        }
        /// <summary>
        /// The MG17 mode reads only the first inner container of result container 1 into mGrid2.
        /// The other import modes read collateral lists from container 0 and span lists from
        /// container 1. Rows with error texts then open a report window; otherwise the full lists
        /// are bound. Finally both grids are filtered to the focused exchange.
        /// </summary>
        private void mClient_ImportspanexchangemarginCompleted(object sender, SystemSupportProxy.ImportspanexchangemarginCompletedEventArgs e)
        {
            mClient.ImportspanexchangemarginCompleted -= new EventHandler<SystemSupportProxy.ImportspanexchangemarginCompletedEventArgs>(mClient_ImportspanexchangemarginCompleted);
            List<ListContainer> loRsltMsg = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loRsltMsg))
            {

                if (OptionTyp.Equals("brImpindfile2701"))
                {
                    List<ListContainer> loZipStream;
                    // Container 1 holds a compressed list of containers. A null xdata would make
                    // AddRange throw an ArgumentNullException.
                    loZipStream = DeCompressor.Execute<List<ListContainer>>(loRsltMsg[1].ListItem);
                    var xdata = DeCompressor.Execute<List<tblExspanmarginSC>>(loZipStream[0].ListItem);
                    mGrid2.AddRange(xdata);


                    if (mGrid2 == null || mGrid2.Count == 0)
                    {
                        grdSpantobelevied.ItemsSource = null;
                        MessageHelper.Show("Import MG17 File Details Not Found", "No Details");
                    }
                    if (mGrid2.Count != 0 && mGrid2 != null)
                    {
                        IEqualityComparer<tblExspanmarginSC> comparer = new ListComparer();
                        // Each error text is reported once. While errors exist the full list is
                        // not bound here, but the focused-exchange filter below still binds the
                        // matching rows.
                        List<tblExspanmarginSC> tableNames = mGrid2.Where(a => a.ErrorFlag != string.Empty && a.ErrorFlag != null).Distinct(comparer).ToList();
                        if (tableNames != null && tableNames.Count > 0)
                        {
                            dxWin = new DXWindow();
                            dxWin.Top = 0;
                            dxWin.Left = 0;
                            dxWin.HorizontalAlignment = HorizontalAlignment.Left;
                            dxWin.VerticalAlignment = VerticalAlignment.Center;
                            dxWin.Title = "Error Report";
                            GridGenerator();
                            mSearchBox.GridControl.ShowLoadingPanel = true;
                            mSearchBox.Open();
                            mSearchBox.GridControl.ItemsSource = tableNames.ToList();
                            dxWin.Content = mSearchBox.GridControl;
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            // The grid holds the separate copy made by ToList, so clearing
                            // tableNames leaves the window's rows in place.
                            tableNames.Clear();
                            dxWin.Closed += new EventHandler(dxWin_Closed);
                            dxWin.ShowDialog();
                        }
                        else
                        {
                            grdSpantobelevied.ItemsSource = mGrid2;
                            MessageHelper.Show("Import MG17 File Details Added to the Oracle Database", "Import MG17 File Margin", grdExchSpanMsrImp);
                        }
                        // EXCHCODE of the focused row. With no focused row it is null and the grid
                        // and headers stay as set above.
                        var TextSelected = grdExchSpanMsrImp.GetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, grdExchSpanMsrImp.Columns["EXCHCODE"]);
                        if ((TextSelected) != null)
                        {
                            var ab = mGrid2.Where(p => p.EXCHCODE == TextSelected.ToString()).ToList();
                            if (ab != null)
                                grdSpantobelevied.ItemsSource = ab.ToList();
                            else
                                grdSpantobelevied.ItemsSource = null;
                            if (ab.Count > 0)
                                tabSpantobelevied.Header = TextSelected + " " + "Span to be levied";
                            else if (ab.Count == 0)
                                tabSpantobelevied.Header = "Span to be levied";
                        }
                    }
                }
                else
                {
                    List<ListContainer> loZipStream;
                    loZipStream = DeCompressor.Execute<List<ListContainer>>(loRsltMsg[0].ListItem);
                    var loZipStreamcon = DeCompressor.Execute<List<ListContainer>>(loRsltMsg[1].ListItem);
    
                    // Outside the 2537 mode, collateral and span lists are read in pairs by the
                    // same index. That requires container 1 to have at least as many entries as
                    // container 0. The 2537 mode walks each container on its own, so the counts
                    // may differ.
                    if (!OptionTyp.Equals("brImpindfile2537"))
                    {
                        for (int i = 0; i <= loZipStream.Count - 1; i++)
                        {
                            var xdata = DeCompressor.Execute<List<tblCollateralSC>>(loZipStream[i].ListItem);
                            mGrid1.AddRange(xdata);

                            var xdata1 = DeCompressor.Execute<List<tblExspanmarginSC>>(loZipStreamcon[i].ListItem);
                            mGrid2.AddRange(xdata1);
                        }
                    }
                    else
                    {
                        for (int i = 0; i <= loZipStream.Count - 1; i++)
                        {
                            var xdata = DeCompressor.Execute<List<tblCollateralSC>>(loZipStream[i].ListItem);
                            mGrid1.AddRange(xdata);
                        }
                        for (int i1 = 0; i1 <= loZipStreamcon.Count - 1; i1++)
                        {
                            var xdataspan = DeCompressor.Execute<List<tblExspanmarginSC>>(loZipStreamcon[i1].ListItem);
                            mGrid2.AddRange(xdataspan);
                        }
                    }

                    // This message and the block below cover opposite cases, so exactly one of
                    // them runs.
                    if ((mGrid1 == null || mGrid1.Count == 0) && (mGrid2 == null || mGrid2.Count == 0))
                    {
                        grdCollateralused.ItemsSource = null;
                        grdSpantobelevied.ItemsSource = null;
                        MessageHelper.Show("Exchange Span Margin Details Not Found", "No Details");
                    }
                    if (mGrid1.Count != 0 && mGrid1 != null || mGrid2.Count != 0 && mGrid2 != null)
                    {
                        IEqualityComparer<tblExspanmarginSC> comparer = new ListComparer();

                        // Only span rows are checked for errors; collateral rows are never
                        // reported.
                        List<tblExspanmarginSC> tableNames = mGrid2.Where(a => a.ErrorFlag != string.Empty && a.ErrorFlag != null).Distinct(comparer).ToList();
                        if (tableNames != null && tableNames.Count > 0)
                        {
                            dxWin = new DXWindow();
                            dxWin.Top = 0;
                            dxWin.Left = 0;
                            dxWin.HorizontalAlignment = HorizontalAlignment.Left;
                            dxWin.VerticalAlignment = VerticalAlignment.Center;
                            dxWin.Title = "Error Report";
                            GridGenerator();
                            mSearchBox.GridControl.ShowLoadingPanel = true;
                            mSearchBox.Open();
                            mSearchBox.GridControl.ItemsSource = tableNames.ToList();
                            dxWin.Content = mSearchBox.GridControl;
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            tableNames.Clear();
                            dxWin.Closed += new EventHandler(dxWin_Closed);
                            dxWin.ShowDialog();
                        }
                        else
                        {
                            grdCollateralused.ItemsSource = mGrid1;
                            grdSpantobelevied.ItemsSource = mGrid2;
                            MessageHelper.Show("Exchange Span Margin Details Added to the Oracle Database", "Exchange Span Margin", grdExchSpanMsrImp);
                        }
                    }

                    // Repeats the per-exchange filter of grdExchSpanMsrImp_CurrentItemChanged, so
                    // the tabs match the focused row right after an import.
                    var TextSelected = grdExchSpanMsrImp.GetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, grdExchSpanMsrImp.Columns["EXCHCODE"]);
                    if ((TextSelected) != null)
                    {
                        var ai = mGrid1.Where(p => p.EXCHCODE == TextSelected.ToString()).ToList();
                        if (ai != null)
                            grdCollateralused.ItemsSource = ai.ToList();
                        else
                            grdCollateralused.ItemsSource = null;
                        var ab = mGrid2.Where(p => p.EXCHCODE == TextSelected.ToString()).ToList();
                        if (ab != null)
                            grdSpantobelevied.ItemsSource = ab.ToList();
                        else
                            grdSpantobelevied.ItemsSource = null;

                        if (ai.Count > 0 || ab.Count > 0)
                        {

                            TabtblCollateralused.Header = TextSelected + " " + "Collateral Used";
                            tabSpantobelevied.Header = TextSelected + " " + "Span to be levied";
                        }
                        else if (ai.Count == 0 && ab.Count == 0)
                        {
                            TabtblCollateralused.Header = "Collateral Used";
                            tabSpantobelevied.Header = "Span to be levied";
                        }
                    }
                }
            }
            this.IsLoading = false;
        }

        /// <summary>
        /// Opens the local file, queues one upload item named with the server-side name and points
        /// the control at the upload handler. It writes the local file name into the grid cell or
        /// text box chosen by mode and button, starts the upload, and returns the local name. The
        /// loading flag is cleared on completion.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, AppControls.UploadControl UploadProgressBar, string tcButton)
        {
            UploadProgressBar.Items.Clear();
            System.IO.Stream fileToUpload = null;
            fileToUpload = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, fileToUpload, null));
            UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
            // btnPath1 fills the main file cell in all three import modes, btnPath2 and btnPath3
            // fill the second and special file cells in the 2330 and 2537 modes, and btnPath4
            // fills the MG17 cell only in the 2330 mode. Outside the import modes, btnPath1,
            // btnScrip and btnGSM fill their text boxes.
            if ((OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537") || OptionTyp.Equals("brImpindfile2701")) && tcButton == "btnPath1")
                grdExchSpanMsrImp.SetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, grdExchSpanMsrImp.Columns["TCEXCHMARGINFILE"], vFileInfo.Name);
            else if ((OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537")) && tcButton == "btnPath2")
                grdExchSpanMsrImp.SetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, gcMargineFile1, vFileInfo.Name);
            else if ((OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537")) && tcButton == "btnPath3")
                grdExchSpanMsrImp.SetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, gcSplMargineFile, vFileInfo.Name);
            else if (OptionTyp.Equals("brImpindfile2330") && tcButton == "btnPath4")
                grdExchSpanMsrImp.SetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, gccMg17File, vFileInfo.Name);
            else if (tcButton.Equals("btnPath1")) ctxtFile.Text = vFileInfo.Name;
            else if (tcButton.Equals("btnScrip")) ctxtFileScrip.Text = vFileInfo.Name;
            else if (tcButton.Equals("btnGSM")) ctxtFileGSM.Text = vFileInfo.Name;
            // Refreshes the grid so the cell just written shows at once.
            grdExchSpanMsrImp.RefreshData();
            UploadProgressBar.Visibility = Visibility.Visible;
            UploadProgressBar.StartUpload();
            // This handler is hooked after StartUpload, on a new control made for each pick.
            UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
            return vFileInfo.Name;
        }
        void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            this.IsLoading = false;
        }
        /// <summary>
        /// Upload failures only show the message; IsLoading is not cleared here.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Empties and closes the shared popup grid and drops the window, so the next result window
        /// starts from scratch.
        /// </summary>
        private void dxWin_Closed(object sender, System.EventArgs e)
        {
            mSearchBox.GridControl.ItemsSource = null;
            mSearchBox.Close();
            dxWin.Content = null;
            dxWin = null;
        }
        /// <summary>
        /// On trade upload time enabling or dissabling the fields
        /// </summary>
        private void chkTradeUpload_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {

            // The auto-trade date, book type and second layout item are editable only while the
            // box is ticked; unticked or indeterminate disables them.
            if (chkTradeUpload.IsChecked == true)
            {
                lblExchBooktype.IsEnabled = lytRefDate1.IsEnabled = layoutItem2.IsEnabled = true;
            }
            else
            {
                lblExchBooktype.IsEnabled = lytRefDate1.IsEnabled = layoutItem2.IsEnabled = false;
            }
        }

        /// <summary>
        /// MainReports client used only by odd-lot mode to load settlement lists.
        /// </summary>
        MainReportProxy.MainReportsServiceClient mClientMainRpt = null;

        /// <summary>
        /// Checks the entered date against the company period and then loads rows for it. The
        /// import modes load exchange rows. Odd-lot mode loads settlement lists: the list for
        /// dtTrans when the sender is the auto-trade button, else the list for dtTransaction. In
        /// odd-lot mode the sender must be a MyButtonEdit, or the cast throws.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {

            if ((dtTransaction.DisplayText) != null || (dtTrans.DisplayText) != null)
            {
                System.DateTime ldtOpDate;
                System.DateTime lDtTo;
                System.DateTime lDtFrom;
                System.DateTime lDtFrom1;
                // The period bounds use DateTime.Parse with the current culture, while the entered
                // dates use the fixed day-month-year format.
                ldtOpDate = DateTime.Parse(CurrentCompany.FinStartdate);
                lDtTo = DateTime.Parse(CurrentCompany.FinEnddate);
                // An empty date box falls back to today.
                lDtFrom = string.IsNullOrWhiteSpace(dtTransaction.DisplayText) ? DateTime.Today : DateTime.ParseExact(dtTransaction.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                lDtFrom1 = string.IsNullOrWhiteSpace(dtTrans.DisplayText) ? DateTime.Today : DateTime.ParseExact(dtTrans.DisplayText, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Only the auto-trade button checks dtTrans against Startdate and Enddate. The
                // dtTransaction check below still runs for that button as well.
                if (OptionTyp.Equals("brAddonUtili1141") && ((AppControls.MyButtonEdit)sender).Name == "btnAutoTrd")
                {
                    if (lDtFrom1 < Convert.ToDateTime(CurrentCompany.Startdate) || lDtFrom1 > Convert.ToDateTime(CurrentCompany.Enddate))
                    {
                        MessageHelper.Show("Transation Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtTrans);
                        return;
                    }
                }
                // The comparisons are strict, so a date equal to either period bound is accepted.
                if (lDtFrom < ldtOpDate)
                {
                    MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem", dtTransaction);
                }
                else if (lDtFrom > lDtTo)
                {
                    MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem", dtTransaction);
                }
                else
                {
                    if (OptionTyp.Equals("brImpindfile2330") || OptionTyp.Equals("brImpindfile2537") || OptionTyp.Equals("brImpindfile2701")) 
                    {
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.getTransactiondateDetailsCompleted += new EventHandler<SystemSupportProxy.getTransactiondateDetailsCompletedEventArgs>(mClient_getTransactiondateDetailsCompleted);
                        mClient.getTransactiondateDetailsAsync(dtTransaction.DateTime, OptionTyp);
                        IsLoading = true;
                        mGrid1.Clear();
                        mGrid2.Clear();
                        // The old results are cleared right after the request is sent, before the
                        // reply arrives.
                        grdExchSpanMsrImp.ItemsSource = mSearchBox.GridControl.ItemsSource = grdCollateralused.ItemsSource = grdSpantobelevied.ItemsSource = null;
                    }
                    else if (OptionTyp.Equals("brAddonUtili1141"))
                    {
                        mClientMainRpt = ServiceFactory.CreateMainReportsClient();
                        mClientMainRpt.getTransactionDetailsCompleted += new EventHandler<MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClientMainRpt_getTransactionDetailsCompleted);

                        IsLoading = true;
                        // The button name is passed as the last argument, and the completion
                        // handler branches on e.UserState being "btnAutoTrd".
                        if (((AppControls.MyButtonEdit)sender).Name == "btnAutoTrd") mClientMainRpt.getTransactionDetailsAsync(dtTrans.DateTime, OptionTyp, ((AppControls.MyButtonEdit)sender).Name);
                        else
                        {
                            // A main-list reload clears the converted grid and the book-type text
                            // first, so they cannot refer to an earlier settlement list.
                            grdBSEOdd.ItemsSource = null;
                            cboExchangeBooktype.Text = string.Empty;
                            mClientMainRpt.getTransactionDetailsAsync(dtTransaction.DateTime, OptionTyp, ((AppControls.MyButtonEdit)sender).Name);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Settlements for dtTransaction. They feed cboExchangeBooktype, and their selected rows go
        /// to OddLotconversion and SaveOddlotconversion.
        /// </summary>
        List<getSettlementMaster> _listSettlementEntity = null;
        /// <summary>
        /// Settlements for dtTrans. They feed cboExchBooktype, and the first selected row supplies
        /// the auto-trade file rows.
        /// </summary>
        List<getSettlementMaster> _listAutoTrSettlEntity = null;

        /// <summary>
        /// Runs before each editor opens. For a row with Nselect set, six columns become read-only;
        /// otherwise they are editable. The setting belongs to the columns, so it stays until the
        /// next editor opens.
        /// </summary>
        private void tblExchMarg_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            ExchSpanMarginSC ai = e.Row as ExchSpanMarginSC;
            if (ai == null) return;
            if (ai.Nselect == true)
            {
                gcExtraSpan.AllowEditing = gcMargineFile.AllowEditing = gcmcxpremium.AllowEditing = gcparentBrokMarg.AllowEditing = gcbenfimargin.AllowEditing = gcScripVarMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                gcExtraSpan.AllowEditing = gcMargineFile.AllowEditing = gcmcxpremium.AllowEditing = gcparentBrokMarg.AllowEditing = gcbenfimargin.AllowEditing = gcScripVarMargin.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }
        /// <summary>
        /// After any cell edit, the premium column is locked when the edited row's operation is
        /// "MC" and unlocked otherwise.
        /// </summary>
        private void tblExchMarg_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column == null)
                return;
            ExchSpanMarginSC ai = e.Row as ExchSpanMarginSC;
            if (ai == null) return;
            if (ai.OPERATION == "MC")
            {
                gcmcxpremium.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                gcmcxpremium.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
        }

        /// <summary>
        /// Picker for the MG17 file of the selected row. A stored path that still exists is reused
        /// without a dialog; otherwise the dialog asks, and a cancel leaves everything as it was.
        /// The row keeps the full local path, and the upload goes out under a new server name.
        /// </summary>
        private void ctxtMG17FileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            ExchSpanMarginSC vmMod = tblExchMarg.DataControl.SelectedItem as ExchSpanMarginSC;
            if (vmMod == null) return;

            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;

            var lcFileName = "";
            if (string.IsNullOrWhiteSpace(vmMod.tcMg17File) || !File.Exists(vmMod.tcMg17File))
            {
                if (openFile.ShowDialog() == true)
                    lcFileName = openFile.FileName;
            }
            else
                lcFileName = vmMod.tcMg17File;
            if (!string.IsNullOrWhiteSpace(lcFileName))
            {
                // Both later lines read openFile.FileName, so a reused path is copied into it
                // here.
                if (!string.IsNullOrWhiteSpace(vmMod.tcMg17File) && File.Exists(vmMod.tcMg17File))
                    openFile.FileName = vmMod.tcMg17File;
                vmMod.tcMg17File = vmMod.tcMainMg17Filename = openFile.FileName;
                // The server name is the exchange code, a new Guid and the original extension.
                // Code "N" with "a.txt" gives "N", then 36 Guid characters, then ".txt".
                vmMod.tcNewMg17File = vmMod.EXCHCODE + Guid.NewGuid() + Path.GetExtension(openFile.FileName);
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), vmMod.tcNewMg17File, oUploader, "btnPath4");
                // Focus moves along the file chain from main to second to special to MG17 and then
                // to the extra margin column.
                tblExchMarg.DataControl.CurrentColumn = grdExchSpanMsrImp.Columns["TNEXTRAMARGIN"];
                this.IsLoading = true;
            }
        }

        /// <summary>
        /// Same flow as the MG17 picker, for the special file; it stores the path in
        /// tcMainSpecialfile and the server name in tcNewSpecialfile.
        /// </summary>
        private void ctxtFileName_DefaultButtonClick2(object sender, RoutedEventArgs e)
        {
            ExchSpanMarginSC vmMod = tblExchMarg.DataControl.SelectedItem as ExchSpanMarginSC;
            if (vmMod == null) return;

            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;

            var lcFileName = "";
            if (string.IsNullOrWhiteSpace(vmMod.tcSpecialfile) || !File.Exists(vmMod.tcSpecialfile))
            {
                if (openFile.ShowDialog() == true)
                    lcFileName = openFile.FileName;
            }
            else
                lcFileName = vmMod.tcSpecialfile;
            if (!string.IsNullOrWhiteSpace(lcFileName))
            {
                if (!string.IsNullOrWhiteSpace(vmMod.tcSpecialfile) && File.Exists(vmMod.tcSpecialfile))
                    openFile.FileName = vmMod.tcSpecialfile;
                vmMod.tcMainSpecialfile = openFile.FileName;
                vmMod.tcNewSpecialfile = vmMod.EXCHCODE + Guid.NewGuid() + Path.GetExtension(openFile.FileName);
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), vmMod.tcNewSpecialfile, oUploader, "btnPath3");
                // After the special file, focus moves on to the MG17 column.
                tblExchMarg.DataControl.CurrentColumn = grdExchSpanMsrImp.Columns["tcMg17File"];
                this.IsLoading = true;
            }
        }

        /// <summary>
        /// Same flow for the second margin file, stored in tcMainfilename2 and
        /// tcNewExchmarginfile2.
        /// </summary>
        private void ctxtFileName_DefaultButtonClick1(object sender, RoutedEventArgs e)
        {
            ExchSpanMarginSC vmMod = tblExchMarg.DataControl.SelectedItem as ExchSpanMarginSC;
            if (vmMod == null) return;

            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;
            var lcFileName = "";
            if (string.IsNullOrWhiteSpace(vmMod.tcExchmarginfile2) || !File.Exists(vmMod.tcExchmarginfile2))
            {
                if (openFile.ShowDialog() == true)
                    lcFileName = openFile.FileName;
            }
            else
                lcFileName = vmMod.tcExchmarginfile2;
            if (!string.IsNullOrWhiteSpace(lcFileName))
            {
                if (!string.IsNullOrWhiteSpace(vmMod.tcExchmarginfile2) && File.Exists(vmMod.tcExchmarginfile2))
                    openFile.FileName = vmMod.tcExchmarginfile2;
                vmMod.tcMainfilename2 = openFile.FileName;
                vmMod.tcNewExchmarginfile2 = vmMod.EXCHCODE + Guid.NewGuid() + Path.GetExtension(openFile.FileName);
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), vmMod.tcNewExchmarginfile2, oUploader, "btnPath2");
                tblExchMarg.DataControl.CurrentColumn = grdExchSpanMsrImp.Columns["tcSpecialfile"];
                this.IsLoading = true;
            }
        }
        /// <summary>
        /// Picker for the main margin file. It works like the others, except that a cancel has its
        /// own cleanup branch.
        /// </summary>
        private void ctxtFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            ExchSpanMarginSC vmMod = tblExchMarg.DataControl.SelectedItem as ExchSpanMarginSC;
            if (vmMod == null) return;

            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;

            var lcFileName = "";
            if (string.IsNullOrWhiteSpace(vmMod.TCEXCHMARGINFILE) || !File.Exists(vmMod.TCEXCHMARGINFILE))
            {
                if (openFile.ShowDialog() == true)
                    lcFileName = openFile.FileName;
            }
            else
                lcFileName = vmMod.TCEXCHMARGINFILE;
            if (!string.IsNullOrWhiteSpace(lcFileName))
            {
                if (!string.IsNullOrWhiteSpace(vmMod.TCEXCHMARGINFILE) && File.Exists(vmMod.TCEXCHMARGINFILE))
                    openFile.FileName = vmMod.TCEXCHMARGINFILE;
                vmMod.tcMainFilename = openFile.FileName;
                vmMod.NEWFILENAME = vmMod.EXCHCODE + Guid.NewGuid() + Path.GetExtension(openFile.FileName);
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), vmMod.NEWFILENAME, oUploader, "btnPath1");
                tblExchMarg.DataControl.CurrentColumn = grdExchSpanMsrImp.Columns["tcExchmarginfile2"];
                this.IsLoading = true;
            }
            else
            {
                // With no file chosen, the row's server name and main file cell are cleared, so
                // BtnBasic_ExportClick will skip this row.
                MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                vmMod.NEWFILENAME = string.Empty;
                grdExchSpanMsrImp.SetCellValue(grdExchSpanMsrImp.View.FocusedRowHandle, grdExchSpanMsrImp.Columns["TCEXCHMARGINFILE"], string.Empty);
                tblExchMarg.DataControl.CurrentColumn = grdExchSpanMsrImp.Columns["TNEXTRAMARGIN"];
                return;
            }
            openFile = null;
            oUploader = null;
        }

        /// <summary>
        /// Refreshes the auto-trade combo text after its popup closes; the out values are
        /// discarded.
        /// </summary>
        private void cboExchBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            string strSetdate = string.Empty;
            int tc = 0;
            Helper.ExchBookSettle(cboExchBooktype, out strSetdate, out strSetdate, out tc, "");
        }

        /// <summary>
        /// Refreshes the book-type text when at least one settlement is selected and clears it when
        /// none is. An empty or null list leaves the text unchanged, and any exception is written
        /// to the error log instead of being thrown.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<getSettlementMaster> loSelected = new List<getSettlementMaster>();
            try
            {
                if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                {
                    loSelected = _listSettlementEntity.Where(x => x.NSelect.Equals(true)).ToList();

                    if ((loSelected != null) && (loSelected.Count > 0))
                    {
                        int intitem1 = Convert.ToInt32(loSelected.Where(x => x.GROUPCODE.Equals("FU") || x.GROUPCODE.Equals("YF") || x.GROUPCODE.Equals("YE")).Count());

                            string tctname = string.Empty;
                            for (int i = 0; i < loSelected.Count; i++)
                            {
                                tctname += string.Format("{0},{1},{2}; ", loSelected[i].EXCHCODE, loSelected[i].GROUPNAME, loSelected[i].VALLAN);
                            }
                            if (tctname.Length > 0) tctname = tctname.Substring(0, tctname.Length - 2);
                            string strSetdate = string.Empty;
                            int tc = 0;
                            Helper.ExchBookSettle(cboExchangeBooktype, out strSetdate, out strSetdate, out tc, "");
                    }
                    else
                    {
                        cboExchangeBooktype.Text = string.Empty;
                    }
                }
            }
            catch (Exception ex1)
            {
                // The log entry records the message, the stack trace and this method's name.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex1.Message, ex1.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Always shows the dialog. The server name is "BSEBhav" in scrip mode or "ODD" otherwise,
        /// followed by bllBase.getFileName() and the extension, and is kept in tcFileName for
        /// OkClick.
        /// </summary>
        private void ctxtFile_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;

            if (openFile.ShowDialog() == true)
            {

                tcFileName = (OptionTyp.Equals("brPersonalAd2587") ? "BSEBhav" : "ODD") + bllBase.getFileName() +  Path.GetExtension(openFile.FileName);
                this.IsLoading = true;
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), tcFileName, oUploader, "btnPath1");
                ctxtFile.Focus();
            }
            else
            {
                MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                // Cancelling clears the text box, which makes OkClick stop at the file check, but
                // tcFileName keeps any earlier name.
                ctxtFile.Text = string.Empty;
                return;
            }
        }
        /// <summary>
        /// Picks the scrip master file. Its server name, prefixed "ScripMast", becomes the second
        /// argument of FrrNowVarmargin.
        /// </summary>
        private void ctxtFileScrip_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;

            if (openFile.ShowDialog() == true)
            {
                tcScripName = "ScripMast" + bllBase.getFileName() + Path.GetExtension(openFile.FileName);
                this.IsLoading = true;
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), tcScripName, oUploader, "btnScrip");
                ctxtFileScrip.Focus();
            }
            else
            {
                MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                ctxtFileScrip.Text = string.Empty;
                return;
            }
        }

        /// <summary>
        /// Picks the GSM file. Its server name, prefixed "GSM", is joined after "~" in the
        /// FrrNowVarmargin file argument.
        /// </summary>
        private void ctxtFileGSM_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            Microsoft.Win32.OpenFileDialog openFile = new Microsoft.Win32.OpenFileDialog();
            AppControls.UploadControl oUploader = new AppControls.UploadControl();
            openFile.Filter = "(*.*)|*.*";
            openFile.Multiselect = false;

            if (openFile.ShowDialog() == true)
            {
                tcGSMName = "GSM" + bllBase.getFileName() + Path.GetExtension(openFile.FileName);
                this.IsLoading = true;
                lcSpanInterestOnFile = UploadFile(new FileInfo(openFile.FileName), tcGSMName, oUploader, "btnGSM");
                ctxtFileGSM.Focus();
            }
            else
            {
                MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                ctxtFileGSM.Text = string.Empty;
                return;
            }
        }

        /// <summary>
        /// The 2537 mode and any unlisted code fall through to the last title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionTyp.Equals("brImpindfile2330")) return "Import Exchange Span Margin File";
            else if (OptionTyp.Equals("brAddonUtili1141")) return "Convert BSE ODD Lot Closeout";
            else if (OptionTyp.Equals("brPersonalAd2587")) return "Scrip Book Activation";
            else if (OptionTyp.Equals("brImpindfile2701")) return "Import MG17 File";
            else return "Lending-Borrowing Span Margin";
        }

        /// <summary>
        /// The transaction date receives initial focus in every mode.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtTransaction; }
        }

        /// <summary>
        /// Server-side names set by the three text-box pickers and read by OkClick.
        /// </summary>
        string tcFileName = string.Empty, tcScripName = string.Empty, tcGSMName = string.Empty;
        /// <summary>
        /// The upload tab opened after a save with trade upload ticked.
        /// </summary>
        private TransactionUpload.AutoTransUpload objAutoTrade = null;
        /// <summary>
        /// Activation rows from FrrNowVarmargin that SaveClick compresses and uploads.
        /// </summary>
        private List<ModExchActSC> _ModExchAct = new List<ModExchActSC>();
        /// <summary>
        /// Fills the auto-trade list or the main settlement list depending on the user state, binds
        /// it to the matching combo and refreshes both combo texts. An empty reply clears that
        /// combo and reports no data against the date that was used.
        /// </summary>
        private void mClientMainRpt_getTransactionDetailsCompleted(object sender, MainReportProxy.getTransactionDetailsCompletedEventArgs e)
        {
            mClientMainRpt.getTransactionDetailsCompleted -= new EventHandler<MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClientMainRpt_getTransactionDetailsCompleted);
            IsLoading = false;
            List<ListContainer> loRsltMsg = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loRsltMsg))
            {
                // Only the list named by the user state is replaced; the other list keeps its
                // earlier rows.
                if (e.UserState.Equals("btnAutoTrd")) _listAutoTrSettlEntity = DeCompressor.Execute<List<getSettlementMaster>>(loRsltMsg[0].ListItem);
                else _listSettlementEntity = DeCompressor.Execute<List<getSettlementMaster>>(loRsltMsg[0].ListItem);
                // The branch tests the list that this reply filled.
                var loReplyList = e.UserState.Equals("btnAutoTrd") ? _listAutoTrSettlEntity : _listSettlementEntity;
                if (loReplyList != null && loReplyList.Count > 0)
                {

                    if (e.UserState.Equals("btnAutoTrd")) cboExchBooktype.ItemsSource = _listAutoTrSettlEntity;
                    else
                    {
                        cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                        // Every main settlement starts selected, so OkClick sends all of them
                        // unless the user unticks some.
                        foreach (getSettlementMaster str in _listSettlementEntity) str.NSelect = true;
                    }
                    FormatComboString();
                    if (e.UserState.Equals("btnAutoTrd")) cboExchBooktype.Focus();
                    else cboExchangeBooktype.Focus();
                }
                else
                {
                    // Focus returns to the date box that produced the empty reply.
                    if (e.UserState.Equals("btnAutoTrd"))
                    {
                        cboExchBooktype.ItemsSource = null;
                        MessageHelper.Show("No data found", "No Data", dtTrans);
                    }
                    else
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        MessageHelper.Show("No data found", "No Data", dtTransaction);
                    }
                }
            }
        }
        #region Dispose
        /// <summary>
        /// Unhooks the completion handlers and aborts the service clients, clears and drops the
        /// shared lists, and detaches control events. It then sets the named control fields to
        /// null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // The handlers are removed before Abort, so no completion handler runs on this
                // control during teardown.
                mClient.getTransactiondateDetailsCompleted -= new EventHandler<SystemSupportProxy.getTransactiondateDetailsCompletedEventArgs>(mClient_getTransactiondateDetailsCompleted);
                mClient.ImportspanexchangemarginCompleted -= new EventHandler<SystemSupportProxy.ImportspanexchangemarginCompletedEventArgs>(mClient_ImportspanexchangemarginCompleted);
                mClient.OddLotconversionCompleted -= new EventHandler<SystemSupportProxy.OddLotconversionCompletedEventArgs>(mClient_OddLotconversionCompleted);
                mClient.SaveOddlotconversionCompleted -= new EventHandler<SystemSupportProxy.SaveOddlotconversionCompletedEventArgs>(mClient_SaveOddlotconversionCompleted);
                mClient.FrrNowVarmarginCompleted -= new EventHandler<SystemSupportProxy.FrrNowVarmarginCompletedEventArgs>(mClient_FrrNowVarmarginCompleted);
                mClient.SaveFrrNowVarmarginCompleted -= new EventHandler<SystemSupportProxy.SaveFrrNowVarmarginCompletedEventArgs>(mClient_SaveFrrNowVarmarginCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (mClientMainRpt != null)
            {
                // For the other two clients, Abort is called before the handler is removed.
                mClientMainRpt.Abort();
                mClientMainRpt.getTransactionDetailsCompleted -= new EventHandler<MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClientMainRpt_getTransactionDetailsCompleted);
                mClientMainRpt = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }

            // The popup handler is removed here and again in the combo block below; removing a
            // handler that is not attached does nothing.
            cboExchangeBooktype.PopupClosed -= cboExchangeBooktype_PopupClosed;
            objAutoTrade = null;
            mGrid1.Clear();
            mGrid1 = null;
            mGrid2.Clear();
            mGrid2 = null;
            mSearchBox.GridControl.ItemsSource = null;
            mSearchBox = null;
            // Each grid loses its source and its columns before the field is set to null.
            if (grdExchSpanMsrImp != null)
            {
                grdExchSpanMsrImp.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdExchSpanMsrImp_CurrentItemChanged);
                grdExchSpanMsrImp.ItemsSource = null;
                grdExchSpanMsrImp.Columns.Clear();
                grdExchSpanMsrImp = null;
            }

            if (grdCollateralused != null)
            {
                grdCollateralused.ItemsSource = null;
                grdCollateralused.Columns.Clear();
                grdCollateralused = null;
            }

            if (grdSpantobelevied != null)
            {
                grdSpantobelevied.ItemsSource = null;
                grdSpantobelevied.Columns.Clear();
                grdSpantobelevied = null;
            }

            if (grdBSEOdd != null)
            {
                grdBSEOdd.ItemsSource = null;
                grdBSEOdd.Columns.Clear();
                grdBSEOdd = null;
            }

            if (grdExchAct != null)
            {
                grdExchAct.ItemsSource = null;
                grdExchAct.Columns.Clear();
                grdExchAct = null;
            }
            // Lists are cleared before their fields are dropped, which also empties any control
            // still bound to the same instance.
            if (_ExchSpanMar != null)
            {
                _ExchSpanMar.Clear();
                _ExchSpanMar = null;
            }
            if (_ModExchAct != null)
            {
                _ModExchAct.Clear();
                _ModExchAct = null;
            }
            if (cboExchangeBooktype != null)
            {
                cboExchangeBooktype.PopupClosed -= cboExchangeBooktype_PopupClosed;
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.Template = null;
                cboExchangeBooktype = null;
            }
            if (cboExchBooktype != null)
            {
                cboExchBooktype.PopupClosed -= cboExchBooktype_PopupClosed;
                cboExchBooktype.ItemsSource = null;
                cboExchBooktype.Template = null;
                cboExchBooktype = null;
            }
            lcSpanInterestOnFile = null;
            if (_listSettlementEntity != null)
            {
                _listSettlementEntity.Clear();
                _listSettlementEntity = null;
            }
            if (_ModOddlot != null)
            {
                _ModOddlot.Clear();
                _ModOddlot = null;
            }
            if (mClientMainRpt != null)
            {
                mClientMainRpt.getTransactionDetailsCompleted -= new EventHandler<MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClientMainRpt_getTransactionDetailsCompleted);
                mClientMainRpt = null;
            }
            // Detaches handlers wired from XAML or the constructor, using fresh delegates that
            // compare equal to the attached ones.
            chkTradeUpload.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkTradeUpload_EditValueChanged);
            tblExchMarg.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(tblExchMarg_ShowingEditor);
            tblExchMarg.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(tblExchMarg_CellValueChanged);

            // The four file picker buttons and the two single-file pickers lose their click
            // handlers.
            ctxtSplFileName1.DefaultButtonClick -= ctxtFileName_DefaultButtonClick2;
            ctxtFileName1.DefaultButtonClick -= ctxtFileName_DefaultButtonClick1;
            ctxtFileName.DefaultButtonClick -= ctxtFileName_DefaultButtonClick;
            ctxtFile.DefaultButtonClick -= ctxtFile_DefaultButtonClick;
            ctxtFileScrip.DefaultButtonClick -= ctxtFileScrip_DefaultButtonClick;
            ctxtFileGSM.DefaultButtonClick -= ctxtFileGSM_DefaultButtonClick;
            oUpload = null;
            if (dxWin != null)
            {
                dxWin.Closed -= (new EventHandler(dxWin_Closed));
                dxWin = null;
            }
            // The remaining named controls and columns are set to null last, after every use of
            // them above.
            tabControl = null;
            tabSpantobelevied = TabtblCollateralused = null;
            tblSpantobelevied = tblexchSpanAct = tblExchMarg = tblCollateralused = tblBSEOdd = null;
            btnAutoTrd = btnTranDate = null;
            lyTradeUploade = TabExchSpan = null;
            ntxtExtraSpanMargin = null;
            tcScripName = tcGSMName = tcFileName = strRoleName = OptionTyp = null;
            grSearchname = grSearchId = grSearchCode = grHair = grdTcode = grdSgroup = grdnSpanmargin = grdnProductcode = grdnPremiummargin = grdnMvmmargin = grdnActualspanmargin = grdnActualmvmmargin = grdFcode = null;
            gcQuantity = gcparentBrokMarg = gcmcxpremium = gcMargineFile1 = gcMargineFile = gcInclSEBI = gcInclMTMMargin = gcExtraSpan = gcExchBook = gcDate = gcBs = gcBookType = gcbenfimargin = null;
            grdcIntroducercode = grdcExchcode = grdcDealercode = grdCcode = grdcClientcode = gcSplMargineFile = gcShortScripName = gcSettlementNo = gcScripVarMargin = gcScripName = gcScripCode = gcRate = null;
            nTotalcollateral = grddDtoftran = grdcTeamleader = grdcSubFamily = grdcRelationshipcode = grdCname = null;
            btnbasic = null;
            chkScripVarMargin = chkparentBrokmarg = chkmcxcurprem = chkIncSebi = chkIncMTMMargin = chkbenfimargin = null;
            chkSep = chkTradeUpload = null;
            ctxtFile = ctxtFileGSM = null;
            ctxtSplFileName1 = ctxtFileName1 = ctxtFileName = null;
            dDtoftran = null;
            dtTrans = dtTransaction = null;
            ctxtFileScrip = null;
            lytRefDate1 = lytRefDate = lblExchBooktype = lblExchangeBooktype = layoutItem2 = layoutItem1 = FileSelec = FileScrip = FileGSM = CheckSelec = null;
        }

        #endregion

    }
}
