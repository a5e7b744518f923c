/*
 * Lets the user pick a transaction date and one or more exchange, book-type and settlement
 * entries, then asks a day-to-day service for BSE 6a-7a rows, shows them in a generated grid and
 * offers to save a returned zipped file as text. Pressing Tab in the date editor loads settlement
 * master rows from the query service into the multi-select lookup. In "Institutional Summary" mode
 * the caller passes those rows in and the lookup is locked instead. Ok runs Createfilter, which
 * parses the lookup text into main, odd-lot, T1 and T1 odd-lot fields and then calls ImportClick
 * to send them with any uploaded file name. Both service callbacks detach themselves, and Dispose
 * detaches handlers, aborts the clients and clears the controls.
 */
using System;
using System.IO;
using System.Linq;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using Model;
using DevExpress.Xpf.Editors;
using System.Windows.Interactivity;
using System.Reflection;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Docking;
using System.ServiceModel;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Data;
using DevExpress.Xpf.Accordion;


namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for Bse6a7a.xaml
    /// </summary>
    public partial class Bse6a7a : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// Settlement master rows behind the lookup; replaced by PageLoad or by the settlement
        /// callback, and searched by ImportClick to find the operation code of the chosen entry.
        /// </summary>
        List<getSettlementMaster> _Settle = new List<getSettlementMaster>();

        /// <summary>
        /// Query client, created anew on each FillDetails call and kept so Dispose can detach its
        /// handler and abort it.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient objService = null;
        /// <summary>
        /// Day-to-day client, created anew on each ImportClick call and kept for the same Dispose
        /// cleanup.
        /// </summary>
        private DayToDayProxy.DayToDayServiceClient mBse6a7afile = null;
        /// <summary>
        /// Upload control created fresh on each browse; TotalUploadCompleted checks its item count.
        /// </summary>
        private UploadControl UploadVar = null;

        /// <summary>
        /// lcVarFile receives the name returned by UploadFile, or null if the upload setup failed,
        /// and is sent unchanged to the service; the code fields are reset and refilled by
        /// Createfilter.
        /// </summary>
        string lcVarFile = string.Empty, tcExchangecode = string.Empty, tcBooktype = string.Empty, tcOddlotbooktypecode = string.Empty;
        /// <summary>
        /// tcBSE6a7afile is sent as the last argument of GetBSE6a7afileAsync.
        /// </summary>
        string tcResponsefile = string.Empty, tcFilepath = string.Empty, tcBSE6a7afile = string.Empty;
        /// <summary>
        /// Odd-lot settlement comes from a "C" book-type entry; tnSettlement comes from the entry
        /// that falls to the main branch of Createfilter.
        /// </summary>
        int tnOddlotsettlement, tnSettlement;

        /// <summary>
        /// Set by Createfilter from the date editor; the first constructor passes its default value
        /// to PageLoad, which reads it only in Institutional Summary mode.
        /// </summary>
        DateTime tdTransandate;
        #endregion

        #region Events
        /// <summary>
        /// Zoom state is set only by the second constructor and is passed unchanged to the service.
        /// </summary>
        bool _IsZoomCalled = false;
        string[] _ZoomMenuDetails = null;
        /// <summary>
        /// T1 and T1 odd-lot codes and settlements, reset and filled by Createfilter.
        /// </summary>
        string tcT1booktypecode = "", tcOddlotT1booktypecode = "";
        int tnT1Settlement = 0, tnT1OddlotSettlement = 0;
        /// <summary>
        /// Builds the columns of grConBse6a7a in GridColumnGenerator; Dispose closes and disposes
        /// it.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();

        /// <summary>
        /// Raised from FileUploadCompleted when it has subscribers; Dispose sets it to null.
        /// </summary>
        event EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs> UploadedSuccessfully;
        #endregion

        #region -- Constructor --
        /// <summary>
        /// <para>Purpose: This is used to initialize controls.</para>
        /// </summary>
        public Bse6a7a(string lcOption)
        {
            // Controls must exist before ShortCutBind, PageLoad and the grid setup touch them.
            InitializeComponent();
            this.ShortCutBind();
            this._CurrActionControl = this.btnBasic;
            base.AllowMultipleInstance = false;
            // Passes a null list, which is safe only because any option other than "Institutional
            // Summary" takes the branch that never reads it.
            this.PageLoad(lcOption, null, tdTransandate);
            this.GridColumnGenerator();
            ActionFunction();
        }
        #endregion

        #region -- Public Constructor --
        /// <summary>
        /// <para>Purpose: This is used to initialize controls.</para>
        /// </summary>
        public Bse6a7a(List<getSettlementMaster> _listsettle, DateTime tdTrandate, string lcOption = "", string mZoomMenuDetails = "")
        {
            InitializeComponent();
            // A blank zoom string leaves _IsZoomCalled false and _ZoomMenuDetails null.
            if (!string.IsNullOrWhiteSpace(mZoomMenuDetails))
            {
                _IsZoomCalled = true;
                // StringSplitOptions.None keeps empty pieces, so "A~~B" yields three elements, the
                // middle one empty.
                _ZoomMenuDetails = mZoomMenuDetails.Split(new[] { "~" }, StringSplitOptions.None);
            }
            this._CurrActionControl = this.btnBasic;
            base.AllowMultipleInstance = false;
            this.PageLoad(lcOption,_listsettle, tdTrandate);
            this.GridColumnGenerator();
            ActionFunction();
        }
        #endregion

        #region -- Private Constructor--
        /// <summary>
        /// <para>Purpose: This is called by constructor to initialize the controls.</para>
        /// </summary>
        private void PageLoad(string lcoption,List<getSettlementMaster> _listtemp, DateTime tdtrdate)
        {
            // Exact, case-sensitive match; in this branch _listtemp must be non-null, or the
            // foreach throws.
            if (lcoption == "Institutional Summary")
            {
                _Settle = new List<getSettlementMaster>();
                // Formats the date as dd/MM/yyyy and parses it back, which keeps only its date
                // part.
                dtpTransactiondate.EditValue = DateTime.ParseExact(tdtrdate.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                foreach (var item in _listtemp)
                {
                    // Marks every incoming row as selected before filtering; this changes the
                    // caller's objects, not copies.
                    item.NSelect = true;
                }

                // Keeps only rows with operation "B" and group code NM, C, TM or O.
                _Settle = _listtemp.Where(p => p.OPERATION.Equals("B") && (p.GROUPCODE.Equals("NM") || p.GROUPCODE.Equals("C") || p.GROUPCODE.Equals("TM") || p.GROUPCODE.Equals("O"))).ToList();
                cboExchBooktype.ItemsSource = _Settle;
                // Selects all rows and reads them back before the lookup is disabled, so the user
                // cannot change the institutional choice.
                cboExchBooktype.SelectAllItems();
                this.SetExchbooktype();
                cboExchBooktype.IsEnabled = false;
            }
            else
            {
                // In normal mode the date defaults to now and the lookup stays empty until Tab in
                // the date editor runs FillDetails.
                dtpTransactiondate.IsEnabled = true;
                cboExchBooktype.IsEnabled = true;
                dtpTransactiondate.DateTime = DateTime.Now;
            }
        }
        #endregion

        #region -- Function --
        /// <summary>
        /// <para>Purpose: To call Ok and Info button Function </para>
        /// </summary>
        private void ActionFunction()
        {
            // Routes the shared button bar's Ok and Info actions to the click handlers with null
            // arguments; both lambdas report success by returning true.
            btnBasic.OkFunc = () => { btnOk_click(null, null); return true; };
            btnBasic.InfoFunc = () => { btnInfo_click(null, null); return true; };
        }
        #endregion

        #region Create Grid Columns
        /// <summary>
        /// <para>Purpose: to Generate Grid with columns</para>
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Each string is a pipe-separated list of 28 entries, one per column in the same
                // order, so adding or removing a column means editing every list at the same
                // position.
                string lcColumncaption = "Exch.|Book Type|Settle|Client Code|Client Name|Scrip Code|Scrip name|Contract|Bill Prefix|Bank Code|B/S|Quantity|ScripDownLoad|Total Value|Del Method|Trade No.|BD|CP Code|Inst Mark|Final Rate|IL|STP|CGST %|SGST %|IGST %|UGST %|Brokerage Plus Charges|Export Status";

                string lcColumnwidth = "40|40|55|60|100|60|80|60|60|40|30|80|60|90|50|60|30|40|45|70|25|25|60|60|60|60|66|90";
                string lcColumndatatype = "C|C|N|C|C|C|C|C|C|C|C|NI|C|N4|C|N|N|C|N|N4|N|C|N2|N2|N2|N2|N4|C";
                string fieldname = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icScripcode|icScripname|icContract|icBillprefix|icBankcode|icBuysell|inQuantity|icScripdownloadcode|inTotalvalue|icDelmethod|icTradenumber|inBlockdeal|icPartcode|inInstMark|inFinalrate|ininstlot|icSTPstatus|nCGSTpercent|nSGSTpercent|nIGSTpercent|nUGSTpercent|nBrokPlusChrg|icBSE6a7aexpstatus";
                string IsUnique = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Only the 4th and 8th entries (Client Code and Contract) are "Y".
                string IsVisible = "N|N|N|Y|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcColumncaption, fieldname, IsUnique, lcColumnwidth, lcColumndatatype, IsVisible, grConBse6a7a, "",false,"");
            }
            catch (Exception ex)
            {
                // Grid setup failures are shown to the user with the method name, and the screen
                // carries on without generated columns.
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Shortcut Keys Generating
        /// <summary>
        /// <para>Purpose: To Create reference Window for users to know shortcut keys.</para>
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> TabChildTab = new List<tbllds>();

            // Two rows appear in the shortcut-key reference grid: Ok on Alt+O and Info on Alt+I.
            TabChildTab.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Excute Method" });
            TabChildTab.Add(new tbllds() { STr1 = "Info", STr2 = "Alt + I", STr3 = "Info" });

            ShortcutKeyInfo.FillGrid(TabChildTab, true);
        }
        #endregion

        #region Selecting Exchbooktype Details
        /// <summary>
        /// <para>Purpose: Selecting the ExchBooktype details from lookupedit</para>
        /// </summary>
        private void SetExchbooktype()
        {
            string Exchange, bookType;
            int Settle;

            // The three outputs are discarded here; Createfilter later parses the lookup's Text on
            // its own.
            Helper.ExchBookSettle(this.cboExchBooktype, out Exchange, out bookType, out Settle);
        }
        #endregion

        #region To upload
        /// <summary>
        /// To Upload
        /// </summary>
        /// <param name="vFileInfo">
        /// FileInfo
        /// </param>
        /// <param name="FileName">
        /// File Name
        /// </param>
        /// <param name="UploadProgressBar">
        /// Upload control
        /// </param>
        private string UploadFile(FileInfo vFileInfo, String FileName, UploadControl UploadProgressBar)
        {
            try
            {
                /*to clear files*/
                UploadProgressBar.Items.Clear();
                // The read stream is handed to the upload item and is not closed in this method.
                Stream myStream = null;
                myStream = vFileInfo.OpenRead();

                /*Get file content added to uploader*/
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, myStream, null));
                // Derives the handler address by replacing "/service1.svc" in the service URL,
                // e.g. ".../service1.svc" becomes ".../Handler/ImportHairCut.ashx"; a URL without
                // that text is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                // Handlers are attached to whichever control is passed in; btnPath_Click passes a
                // new control each time, so they do not pile up on one instance.
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                // Returns the file name as soon as the upload starts, before it finishes, so
                // lcVarFile can be set even if the upload later fails.
                return vFileInfo.Name;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex);
                // A null return leaves lcVarFile null, and that null is what the next import
                // sends.
                return null;
            }
        }

        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Upload failures are only shown, and lcVarFile keeps the name already returned.
            MessageHelper.Show(e.Message);
        }

        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Null check because nothing has to subscribe to this event.
            if (UploadedSuccessfully != null)
            {
                UploadedSuccessfully(sender, e);
            }
        }
        #endregion

        #region To Fill Details
        /// <summary>
        /// <para>Purpose: Getting details for controls</para>
        /// </summary>
        private void FillDetails()
        {
            try
            {
                // A new client and subscription for each call; the callback detaches itself when
                // it runs.
                objService = ServiceFactory.CreateQuanevoDataClient();
                objService.getSettlementDetailsCompleted += new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                // Only the date comes from the screen, and the other arguments are fixed; failures
                // are logged without a message to the user.
                objService.getSettlementDetailsAsync(0, 9, "", "", 0, dtpTransactiondate.DateTime,"",null);
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region To Create Filter
        /// <summary>
        /// To Create Filter
        /// </summary>
        private void Createfilter()
        {
            try
            {
                // Normalises the displayed date with year4Dig and parses it as dd/MM/yyyy; text in
                // any other form throws, gets logged, and no import runs.
                tdTransandate = DateTime.ParseExact(Helper.year4Dig(this.dtpTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Resets every filter field so values from an earlier Ok cannot leak into this
                // request.
                tcExchangecode = string.Empty;
                tcBooktype = string.Empty;
                tnSettlement = 0;
                tcOddlotbooktypecode = string.Empty;
                tnOddlotsettlement = 0;
                tcT1booktypecode = "";
                tnT1Settlement = 0;
                tcOddlotT1booktypecode = "";
                tnT1OddlotSettlement = 0;

                // Entries look like "exch-book-settle" joined by ';'; e.g. "X-C-101;X-RM-202" sets
                // odd-lot C/101, then the second entry falls to the main branch with exchange "X",
                // book "RM" and settlement 202.
                string[] setExchbook = cboExchBooktype.Text.Split(';');
                // Split always returns at least one element, so this test always passes and
                // ImportClick runs unless an earlier step throws.
                if (setExchbook.Length > 0)
                {
                    foreach (var tmpstr in setExchbook)
                    {
                        string[] strexchsettlebook = tmpstr.Split('-');
                        // An entry with exactly two parts passes this test but throws on index 2,
                        // and a non-numeric settlement throws in Convert.ToInt32; both are caught
                        // below and no import runs.
                        if (strexchsettlebook.Length > 1)
                        {
                            if (strexchsettlebook[1].Trim() == "C")
                            {
                                tnOddlotsettlement = Convert.ToInt32(strexchsettlebook[2].Trim());
                                tcOddlotbooktypecode = strexchsettlebook[1].Trim();
                            }
                            else if (strexchsettlebook[1].Trim() == "O" || strexchsettlebook[1].Trim() == "TW")
                            {
                                tnT1OddlotSettlement = Convert.ToInt32(strexchsettlebook[2].Trim());
                                tcOddlotT1booktypecode = strexchsettlebook[1].Trim();
                            }
                            else if (strexchsettlebook[1].Trim() == "TN" || strexchsettlebook[1].Trim() == "TM")
                            {
                                tnT1Settlement = Convert.ToInt32(strexchsettlebook[2].Trim());
                                tcT1booktypecode = strexchsettlebook[1].Trim();
                            }
                            else
                            {
                                // Index 0 is stored untrimmed; ImportClick trims it only for the
                                // lookup match. If several entries reach this branch, the last one
                                // wins.
                                tcExchangecode = strexchsettlebook[0];
                                tcBooktype = strexchsettlebook[1].Trim();
                                tnSettlement = Convert.ToInt32(strexchsettlebook[2].Trim());
                            }
                        }
                    }
                    // Runs even when no entry reached the main branch; the codes then stay empty,
                    // and ImportClick needs a _Settle row with those empty values or it fails at
                    // index 0.
                    ImportClick();
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ImportClick
        /// <summary>
        /// <para>Purpose: To import  </para>
        /// </summary>
        private void ImportClick()
        {
            try
            {

                // Loading stays on until the callback or the catch below clears it.
                base.IsLoading = true;
                // Clears the grid first so rows from the previous request are not shown while the
                // new one is pending.
                this.grConBse6a7a.ItemsSource = null;

                // Finds the settlement row for the main exchange, book type and settlement only to
                // read its operation code.
                List<getSettlementMaster> mLstselect = _Settle.Where(p => p.EXCHCODE.Equals(tcExchangecode.Trim()) && p.GROUPCODE.Equals(tcBooktype) && p.VALLAN.Equals(tnSettlement)).ToList();

                // An empty match throws here; the catch logs it, turns loading off and sends no
                // request.
                string lcoperation = mLstselect[0].OPERATION;

                mBse6a7afile = ServiceFactory.CreateDayToDayClient();
                mBse6a7afile.GetBSE6a7afileCompleted += new EventHandler<DayToDayProxy.GetBSE6a7afileCompletedEventArgs>(mBse6a7afile_GetBSE6a7afileCompleted);
                // Sends every filter field plus the uploaded file name and zoom details in one
                // asynchronous call; the result arrives in mBse6a7afile_GetBSE6a7afileCompleted.
                mBse6a7afile.GetBSE6a7afileAsync(tcExchangecode, tcBooktype, tnSettlement, tdTransandate, lcoperation, tcOddlotbooktypecode, tnOddlotsettlement, lcVarFile, _IsZoomCalled, _ZoomMenuDetails, tcT1booktypecode, tnT1Settlement, tcOddlotT1booktypecode, tnT1OddlotSettlement,tcBSE6a7afile);
                mLstselect = null;
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }
        #endregion

        #region Event Handler
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            UploadVar = new UploadControl();
            Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog();
            // Any file type is accepted, one file at a time.
            openFileDialog.Filter = "(*.*)|*.*";
            openFileDialog.Multiselect = false;
            if (openFileDialog.ShowDialog() == true)
            {
               // Cancelling the dialog leaves lcVarFile as it was, so an earlier upload name is
               // still sent.
               lcVarFile= this.UploadFile(new FileInfo(openFileDialog.FileName), "test",UploadVar);
            }
        }

        private void btnOk_click(Object sender, AppControls.BasicButtonArgs e)
        {
            // Does nothing, without a message, unless both the date text and the lookup text are
            // non-blank.
            if (!string.IsNullOrWhiteSpace(this.dtpTransactiondate.DisplayText) && !string.IsNullOrWhiteSpace(this.cboExchBooktype.Text))
            {
                Createfilter();
            }
        }

        private void btnInfo_click(Object sender, AppControls.BasicButtonArgs e)
        {
            base.ShowShortcutKeyInfo = true;
        }

        private void cboExchBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Re-reads the selection after the lookup popup closes.
            this.SetExchbooktype();
        }

        private void dtpTransactiondate_keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // Only Tab reloads the settlement list, using the date currently in the editor.
                if (e.Key.Equals(Key.Tab))
                {
                    this.FillDetails();
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            // Enables Export only while the upload control still holds at least one item.
            if (UploadVar.Items.Count > 0)
                btnBasic.EnableButton(ButtonType.Export,true);
        }
        #endregion

        #region Service call back
        /// <summary>
        /// <para>Purpose:To call settlement details Service call back events.</para>
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void objService_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            try
            {
                // Detaches itself so this client no longer calls back into the screen.
                this.objService.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                List<getSettlementMaster> _temp = new List<getSettlementMaster>();

                // Both the error check and the decompression must succeed; Execute writes the
                // decoded list straight into _Settle.
                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _Settle, true))
                {
                    if (_Settle.Count > 0)
                        _Settle = _Settle.Where(p => (p.SEGMENTPERMITTED.Equals("C") && p.OPERATION.Equals("B")) || p.SEGMENTPERMITTED.Equals("D") & p.OPERATION.Equals("MS")).ToList();

                    for (int i = 0; i <= _Settle.Count - 1; i++)
                    {
                        // Rows in these group codes are pre-selected and counted in _temp.
                        if (_Settle[i].GROUPCODE == "NN" || _Settle[i].GROUPCODE == "RM" || _Settle[i].GROUPCODE == "NW" || _Settle[i].GROUPCODE == "NM" || _Settle[i].GROUPCODE == "C" || _Settle[i].GROUPCODE == "TN" || _Settle[i].GROUPCODE == "TW" || _Settle[i].GROUPCODE == "TM" || _Settle[i].GROUPCODE == "O")
                        {
                            _Settle[i].NSelect = true;
                            _temp.Add(_Settle[i]);
                        }
                    }

                    this.cboExchBooktype.ItemsSource = _Settle;
                    // When no row is pre-selected, the first item is selected so the lookup is
                    // never left with nothing chosen.
                    if (_temp.Count == 0)
                    {
                        cboExchBooktype.SelectedIndex = 0;
                    }
                    this.SetExchbooktype();
                }
                else
                {
                    // On a failed or undecodable reply the lookup is emptied, so Ok then does
                    // nothing because its text is blank.
                    cboExchBooktype.ItemsSource = null;
                }
                _temp = null;
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        private void mBse6a7afile_GetBSE6a7afileCompleted(object sender, DayToDayProxy.GetBSE6a7afileCompletedEventArgs e)
        {
            try
            {
                // Detaches first so a later ImportClick, which creates a new client, is the only
                // one still listening.
                mBse6a7afile.GetBSE6a7afileCompleted -= new EventHandler<DayToDayProxy.GetBSE6a7afileCompletedEventArgs>(mBse6a7afile_GetBSE6a7afileCompleted);
                // Loading is cleared before parsing so it turns off even if a later step throws.
                base.IsLoading = false;
                List<ListContainer> _temp = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _temp, true))
                {
                    // Only the first container's ListItem is read; an empty container list throws
                    // and is logged.
                    List<Institutionalsumm> _LDSetails = DeCompressor.Execute<List<Institutionalsumm>>(_temp[0].ListItem);
                    if (_LDSetails.Count > 0)
                    {
                        grConBse6a7a.ItemsSource = _LDSetails;
                    }
                    else
                        MessageHelper.Show("No Data found for criteria selected by you.");

                    // If the returned file text is blank, the save prompt is skipped; if it is
                    // null, ToString throws and the catch logs it.
                    if (!string.IsNullOrWhiteSpace(e.tcBSE6a7afile.ToString()))
                    {
                        String Extension = string.Empty;
                        // The extension starts at the first dot: "a.zip" gives ".zip" and
                        // "a.b.txt" gives ".b.txt"; no dot, or a dot in first position, gives an
                        // empty extension.
                        int tnPostion = e.vFileDetail.ZipName.IndexOf(".");
                        if (tnPostion > 0)
                        {
                            Extension = e.vFileDetail.ZipName.Substring(tnPostion);
                        }
                        // The unzipped bytes are read back as text for writing.
                        MemoryStream memoryStream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, Extension));
                        StreamReader streamReader = new StreamReader(memoryStream);
                        string lcFilcontent = e.tcBSE6a7afile.ToString();
                        ErrorWindow.Result lcResult = MessageHelper.Show("Would you like to download the file ? ", "", MsgBoxBtnType.YesNo);
                        if (lcResult == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog sfdialog = new SaveFileDialog();
                            sfdialog.DefaultExt = "*.txt";
                            sfdialog.Filter = "All files (*.txt)|*.txt";
                            // Backslashes are removed from the zip name to form the suggested file
                            // name.
                            sfdialog.DefaultFileName = e.vFileDetail.ZipName.Replace(@"\", ""); ;
                            if (sfdialog.ShowDialog() == true)
                            {
                                // Deletes an existing file first so the new text replaces it
                                // completely rather than overwriting only part of it.
                                if (System.IO.File.Exists(sfdialog.FileName))
                                {
                                    System.IO.File.Delete(sfdialog.FileName);
                                }
                                StreamWriter writer = new StreamWriter(sfdialog.OpenFile());
                                // Writes the whole decompressed text in one go, then closes the
                                // writer.
                                writer.Write(streamReader.ReadToEnd());
                                writer.Close();
                                ErrorWindow.Result exportConfirmation;
                                exportConfirmation = MessageHelper.Show("File Downloaded Successfully ", "Export Completed", MsgBoxBtnType.Ok);
                                // The saved file is opened only when the confirmation returns
                                // Open.
                                if (exportConfirmation == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(sfdialog.FileName);
                            }
                        }
                    }
                }
                _temp = null;
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region -- Interface member --
        /// <summary>
        /// <para>Purpose: Yo get Title string for tab caption. </para>
        /// </summary>
        public string GetTitle()
        {
            // Caption shown on this screen's tab.
            return "BSE 6a-7a";
        }

        /// <summary>
        /// <para>Purpose: Assign Focus </para>
        /// </summary>
        public Control DefaultFocusableControl { get { return this.dtpTransactiondate; } }

        /// <summary>
        /// To dispose the controls.
        /// </summary>
        public void Dispose()
        {
            // Detaches the callbacks before aborting so an aborted call cannot reach a disposed
            // screen.
            if (objService != null)
            {
                objService.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objService_getSettlementDetailsCompleted);
                objService.Abort();
                objService = null;
            }
            if (mBse6a7afile != null)
            {
                mBse6a7afile.GetBSE6a7afileCompleted -= new EventHandler<DayToDayProxy.GetBSE6a7afileCompletedEventArgs>(mBse6a7afile_GetBSE6a7afileCompleted);
                mBse6a7afile.Abort();
                mBse6a7afile = null;
            }
            // Detaches the handlers wired to these controls so they can be released.
            this.btnPath.Click -= new RoutedEventHandler(btnPath_Click);
            this.cboExchBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchBooktype_PopupClosed);
            this.dtpTransactiondate.KeyDown -= new KeyEventHandler(dtpTransactiondate_keydown);
            if (UploadVar != null)
            {
                UploadVar.Items.Clear();
                UploadVar = null;
            }
            if (_Settle != null)
            {
                _Settle.Clear();
                _Settle = null;
            }

            this.UploadedSuccessfully = null;
            // Chained assignment that sets all seven string fields to null.
            this.lcVarFile = this.tcExchangecode = this.tcBooktype = this.tcOddlotbooktypecode = this.tcResponsefile = this.tcFilepath = this.tcBSE6a7afile = null;

            // Closes the column generator and clears its grid's columns, data and context before
            // disposing it.
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.Close();
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.DataContext = null;
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.DataContext = null;
                grdColumnGenerate.Dispose();
            }
            this.dtpTransactiondate = null;
            // The lookup is cleared and released only when its inner grid exists; otherwise it
            // stays referenced.
            if (this.cboExchBooktype != null && this.cboExchBooktype.GetGridControl() != null)
            {
                this.cboExchBooktype.ItemsSource = null;
                this.cboExchBooktype.GetGridControl().Columns.Clear();
                this.cboExchBooktype = null;
            }
            // Dispose must run only once: a second call reaches ctxtFilename after it has already
            // been set to null.
            this.ctxtFilename.Text = null;
            this.ctxtFilename = null;
            btnPath = null;
            // Clears the result grid's summaries, rows and columns before dropping both the grid
            // and its view.
            if (this.grConBse6a7a != null)
            {
                this.grConBse6a7a.DataContext = null;
                this.grConBse6a7a.TotalSummary.Clear();
                this.grConBse6a7a.ItemsSource = null;
                this.grConBse6a7a.Columns.Clear();
                this.grConBse6a7a = null;
                this.grVwBse6a7a = null;
            }
            // Clears the label captions and the data context last, once every control holding data
            // has been released.
            this.lblexchandbooktype.Label = null;
            this.lblTransactiondt.Label = null;
            this.DataContext = null;
            mainlauout = null;
        }

        #endregion
    }
}
