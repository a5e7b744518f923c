/*
 * Runs one utility screen in one of five modes, chosen by the option key given to the constructor:
 * deleting demat entries for ticked settlements, locking or unlocking data files by date, and
 * three range-based deletions (bill postings, margin data, order details). The constructor
 * reshapes the date fields and grid columns for the mode. For the three range modes it also asks
 * the addon service whether the Ok button may be enabled. Refresh checks the dates and loads rows
 * from the utility service into _Settelment or _Lock, and the grid binds to that same list, so row
 * ticks and the column check boxes change those objects directly. Ok checks again, asks the user
 * to confirm and sends the rows back, either straight to the service or, in lock mode, as a
 * compressed upload followed by a service call that names the uploaded file. Service calls are
 * asynchronous, and the busy flag and flipper timer set beside them are cleared in the matching
 * completion or error handler.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo.UtilityServiceProxy;
using FenraTo.AddonProxy;
using System.ServiceModel;
using DevExpress.Xpf.Controls; 

namespace FenraTo.GeneralUtilities.DeleteUtilities
{
    public partial class DeleteDematEntry : BaseControl, IBaseControl
    {  
        #region Variables
        /// <summary>
        /// Takes the first four characters of the current company's financial year string. It
        /// throws at construction if that string is shorter than four characters, and it is
        /// otherwise only cleared in Dispose.
        /// </summary>
        private string fyearString = CurrentCompany.FinancialYear.Substring(0, 4);
        /// <summary>
        /// Rows loaded in demat-deletion mode. The grid binds to this list, so NSelect ticks made
        /// in the grid land on these objects, and select-all clears them here.
        /// </summary>
        List<getSettlementMaster> _Settelment = new List<getSettlementMaster>();
        /// <summary>
        /// Rows loaded in the lock mode and the three range-delete modes. Refresh completions, the
        /// file check boxes, select-all, Ok and the upload all read or replace this one shared
        /// list.
        /// </summary>
        List<ExchSpanMarginSC> _Lock = new List<ExchSpanMarginSC>();
        /// <summary>
        /// Fixed list of transaction type names that fills the type combo box in demat mode. Its
        /// TrType values serve as both the shown text and the value.
        /// </summary>
        List<GetTransactionType> Ecode = new List<GetTransactionType>();
        /// <summary>
        /// Mode key passed to the constructor. Every branch in this class compares against it, and
        /// an unmatched key leaves the screen in its default layout.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Utility service client. A new one is created for each Refresh, Ok or upload completion,
        /// so handlers attached to an earlier client stay on that client, and Dispose only detaches
        /// from the latest one.
        /// </summary>
        FenraTo.UtilityServiceProxy.UtilityServiceClient mClient = null;
        string _Title = string.Empty;
        /// <summary>
        /// Upload helper used only by the lock mode. It is created in Ok and holds the compressed
        /// _Lock bytes until its completion or error event fires.
        /// </summary>
        Uploader oUpload = null;
        /// <summary>
        /// Created only in demat mode. Within this class it is otherwise only cleared in Dispose.
        /// </summary>
        protected internal Model.ShortageDeliveryEntity _objShortageDeliveryEntity;
        /// <summary>
        /// Gives access to the application's Current_Url, which becomes the addon proxy's endpoint
        /// address.
        /// </summary>
        private App app = (App)Application.Current;
        /// <summary>
        /// Addon service client used for the role check. It is created lazily on the first
        /// CheckRole call and aborted in Dispose.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        #endregion
        #region Constructor
        public DeleteDematEntry(string Option)
        {            
            // The generated components must exist before any of the mode-specific setup below
            // touches the grid columns and layout items.
            InitializeComponent();            
            OptionName = Option;
            // Wires the button bar's Refresh, Ok and Info delegates before any mode setup, so they
            // are in place however the mode branches turn out.
            ButtonNavigation();
            ShortCutBind();
            // The transaction date starts at today. In the range modes it is the From date, and in
            // lock mode it is the Start date.
            this.dtTransaction.DateTime = System.DateTime.Now;
            if (OptionName == "brDeleteUtil799")
            {
                // Demat mode: the combo box is filled from Ecode with the first entry preselected,
                // so ccbTrsType.Text is never empty when Ok sends it with the deletion.
                _objShortageDeliveryEntity = new ShortageDeliveryEntity();
                Ecode.Add(new GetTransactionType() { TrType = "Speed.nsdl.com" });
                Ecode.Add(new GetTransactionType() { TrType = "DP 89" });
                Ecode.Add(new GetTransactionType() { TrType = "DP 75" });
                Ecode.Add(new GetTransactionType() { TrType = "Speed.cdsl.com" });
                Ecode.Add(new GetTransactionType() { TrType = "Direct Payout" });
                Ecode.Add(new GetTransactionType() { TrType = "DPD4" });
                Ecode.Add(new GetTransactionType() { TrType = "Ben. to Client" });
                Ecode.Add(new GetTransactionType() { TrType = "DPC9" });
                Ecode.Add(new GetTransactionType() { TrType = "Gismo" });
                Ecode.Add(new GetTransactionType() { TrType = "Manual" });
                Ecode.Add(new GetTransactionType() { TrType = "Speede.nsdl.com" });
                Ecode.Add(new GetTransactionType() { TrType = "Bonus Shares" });
                Ecode.Add(new GetTransactionType() { TrType = "Rights Shares" });
                Ecode.Add(new GetTransactionType() { TrType = "Split Shares" });
                Ecode.Add(new GetTransactionType() { TrType = "NSDL Block" });
                // The same TrType property is used for display and value, so the combo's Text is
                // the transaction type name itself.
                ccbTrsType.ItemsSource = Ecode;
                ccbTrsType.DisplayMember = "TrType";
                ccbTrsType.ValueMember = "TrType";
                ccbTrsType.SelectedIndex = 0;
            }
            else if (OptionName == "brSystemSupp634")
            {
                // Lock mode: the first date becomes a start date, an end date is shown, the
                // transaction type is hidden and the lock criteria group appears.
                transactDtlty.Label = "Start Date";
                Endtlayout.Visibility = Visibility.Visible;               
                trantyplayoutItem.Visibility = Visibility.Hidden;
                lgrpLockFinCrit.Visibility = Visibility.Visible;
                // The selection and from/to columns are hidden in lock mode. The per-file flag
                // columns take their place in a fixed order, with exchange first and demat I/O
                // last at index 13.
                SelectRow.Visible = grPerFm.Visible = grDtFrom.Visible = grDtTo.Visible = false;
                // All three lock-criteria dates and the end date start at today.
                // chkLockFin_EditValueChanged later enables or disables those criteria dates.
                dtEnd.DateTime = dtCBRec.DateTime = dtCBPay.DateTime = dtJouEmtry.DateTime = System.DateTime.Now;
                grPerTo.Header = "Date";
                // The single date column shows DOPDATE in lock mode, while the range modes use
                // this column for DCLDATE.
                grPerTo.FieldName = "DOPDATE";
                grPerTo.Width = 80;
                grSegm.Visible = grSuadaFile.Visible = grNodel.Visible = grHavala.Visible = grDailyMarg.Visible = grVola.Visible = grShareio.Visible = grBill.Visible = grFinan.Visible = grDematio.Visible = true;
                grExch.VisibleIndex = 0;
                grBooktyp.VisibleIndex = 1;
                grSettle.VisibleIndex = 2;
                grPerTo.VisibleIndex = 3;
                grSegm.VisibleIndex = 4;
                grSuadaFile.VisibleIndex = 5;
                grNodel.VisibleIndex = 6;
                grHavala.VisibleIndex = 7;
                grDailyMarg.VisibleIndex = 8;
                grVola.VisibleIndex = 9;
                grShareio.VisibleIndex = 10;
                grBill.VisibleIndex = 11;
                grFinan.VisibleIndex = 12;
                grDematio.VisibleIndex = 13;
            }
            else if (OptionName.Equals("brDeleteUtil691") || OptionName.Equals("brDeleteUtil701") || OptionName.Equals("brDeleteUtil2001"))
            {
                // Range-delete modes: the two dates form a From/To settlement range, and the grid
                // shows opening and closing dates instead of the demat from/to columns.
                transactDtlty.Label = "From";
                Endtlayout.Visibility = Visibility.Visible;
                Endtlayout.Label = "To";                               
                dtEnd.DateTime = System.DateTime.Now;               
                grPerFm.FieldName = "DOPDATE";
                grPerFm.Header = "Opening Date";                
                grPerTo.FieldName = "DCLDATE";
                grPerTo.Header = "Closing Date";                
                grDtTo.Visible = grDtFrom.Visible = false;
                // The tick column binds to Nselect on ExchSpanMarginSC rows. Demat rows use
                // NSelect instead, and the cell handlers tell the modes apart by this spelling.
                SelectRow.FieldName = "Nselect";                
                // The error column is widened and shown, so that the per-row ErrorFlag values
                // returned by the delete call can be read.
                grSettleNext.Visible = grError.Visible = true;
                grSettleNext.VisibleIndex = 4;
                grError.VisibleIndex = 7;
                grError.Width = 350;
                GrupDateCri.Header = "Settlement Date Range";
                trantyplayoutItem.Visibility = lgrpLockFinCrit.Visibility = System.Windows.Visibility.Hidden;                
            }                        
            // Only the three range-delete modes gate the Ok button on a role check. Demat and lock
            // modes leave it as the button bar sets it.
            if (OptionName.Equals("brDeleteUtil691") || OptionName.Equals("brDeleteUtil701")||OptionName=="brDeleteUtil2001")
                CheckRole();
            // Marks the button bar as the current action control held by the base class.
            _CurrActionControl = this.BtnBasic;
        }
        #endregion
        #region DeleteUtil701 Role
        private void CheckRole()
        {
            // The proxy is built once and pointed at the application's current service URL,
            // replacing any endpoint address the factory gave it.
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endPointaddresss = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPointaddresss;
            }
            // The handler is attached just before the call and removed in the completion handler,
            // so repeated checks do not stack handlers.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // Mode 691 asks about two role names at once. Modes 2001 and 701 each pass one role
            // name with empty strings for the rest.
            if (OptionName.Equals("brDeleteUtil691"))
                _AddonProxy.GetRolesDetailsAsync("REMOVEBILLPOSTINGCASH", "REMOVEBILLPOSTINGFO", "");
            else
                _AddonProxy.GetRolesDetailsAsync(OptionName == "brDeleteUtil2001" ? "DELETEORDERBOOK" : "DELETEPCSPANMARGIN", "", "");
        }

        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Detaching first means this handler runs once per CheckRole call.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // On an error the Ok button is left unchanged. On a non-empty result, the first
            // element, converted to bool, enables or disables Ok, and an empty or null result also
            // leaves the button as it was.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                BtnBasic.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            }
        }
        #endregion
        #region Controls Functionality
        private void ButtonNavigation()
        {
            // Each delegate runs the matching handler and returns true, so the button bar always
            // treats Refresh, Ok and Info as handled, whatever the handler decided.
            BtnBasic.RefreshFunc = () =>
            {
                this.BtnBasic_RefreshClick();
                return true;
            };
            BtnBasic.OkFunc = () =>
            {
                this.BtnBasic_OkClick();
                return true;
            };
            BtnBasic.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
        }
       
        /// <summary>
        /// Implementation of show shortcut functionality
        /// </summary>
        private void InfoClick()
        {
            // Setting this base-class flag shows the shortcut key grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Bind shortcut key
        /// </summary>
        private void ShortCutBind()
        {
            // An option key that matches no case leaves the window name empty for the Ok row.
            String sWinName = string.Empty;
            switch (OptionName)
            {
                case "brSystemSupp634":
                    sWinName = "LOCKFILES";
                    break;
                case "brDeleteUtil799":
                    sWinName = "DELETEDEMATENTRIES";
                    break;
                case "brDeleteUtil691":
                    sWinName = "REMOVEBILLPOSTINGCASH";
                    break;
                case "brDeleteUtil701":
                    sWinName = "DELETEPCSPANMARGIN";
                    break;
                case "brDeleteUtil2001":
                    sWinName = "DELETEORDERBOOK";
                    break;
            }
            List<tbllds> objUtilityDesc = new List<tbllds>();
            // Each row gives a button caption, its key combination, a description and, in the last
            // field, the window or role name for the mode. The Refresh row carries a name only in
            // mode 691.
            objUtilityDesc.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = sWinName });
            objUtilityDesc.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = OptionName == "brDeleteUtil691" ? "REMOVEBILLPOSTINGFO" : "" });
            ShortcutKeyInfo.FillGrid(objUtilityDesc, true);
        }
        #endregion
        #region Ok Click
        /// <summary>
        /// Button ok click Event
        /// </summary>
        private void BtnBasic_OkClick()
        {
            // Committing the open cell edit first makes a just-clicked tick reach the row object
            // before the selection is read below.
            tblDelDematEntry.CommitEditing();
            if (grdDelDematEntry.ItemsSource != null)
            {
                if (OptionName == "brDeleteUtil799")
                {
                    // In demat mode the grid is bound to _Settelment, so this cast returns the
                    // same list, and only rows with NSelect ticked go forward.
                    List<getSettlementMaster> data = grdDelDematEntry.ItemsSource as List<getSettlementMaster>;
                    List<getSettlementMaster> settl = data.Where(p => p.NSelect).ToList();
                    if (settl.Count != 0)
                    {
                        // Each selected row's chosen start date must lie within its opening and
                        // payout dates, inclusive. For example, with opening on day 3 and payout
                        // on day 10, a start of day 2 or day 11 is rejected, while day 3 or day 10
                        // passes.
                        List<getSettlementMaster> isTransContains = settl.Where(p => p.SELECTOPDATE < p.OP_DATE || p.SELECTOPDATE > p.PAYOUT_DATE_S).ToList();
                        if (isTransContains.Count > 0)
                        {
                            MessageHelper.Show("Start Date should be between Opening Date and Payout Date", "Date Problem", dtTransaction);
                        }
                        else
                        {
                            // The chosen end date gets the same opening-to-payout check, and only
                            // after every start date has passed.
                            List<getSettlementMaster> isTransCont = settl.Where(p => p.SELECTCLDATE < p.OP_DATE || p.SELECTCLDATE > p.PAYOUT_DATE_S).ToList();
                            if (isTransCont.Count > 0)
                            {
                                MessageHelper.Show("End Date should be between Opening Date and Payout Date", "Date Problem", dtTransaction);
                            }
                            else
                            {
                                // Only a Yes answer sends the request. No returns focus to the
                                // transaction date and sends nothing.
                                ErrorWindow.Result valRst = MessageHelper.Show("Shall I Proceed with Demat Deletion ? ", "Delete", MsgBoxBtnType.YesNo);
                                if (valRst == ErrorWindow.Result.Yes)
                                {
                                    mClient = ServiceFactory.CreateUtilityServiceClient();
                                    mClient.ExProcDelDemEntryCompleted += new EventHandler<FenraTo.UtilityServiceProxy.ExProcDelDemEntryCompletedEventArgs>(mClient_ExProcDelDemEntryCompleted);
                                    // Only the selected settlements are sent, together with the
                                    // combo's transaction type text and the transaction date.
                                    mClient.ExProcDelDemEntryAsync(settl, ccbTrsType.Text, dtTransaction.DateTime);
                                    myFlipper.StartTimer();
                                    IsLoading = true;
                                }
                                else
                                {
                                    dtTransaction.Focus();
                                }
                            }
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No settlement selected for deletion", "Data Selection Problem", dtTransaction);
                    }
                }
                else if (OptionName == "brDeleteUtil691" || OptionName == "brDeleteUtil701" || OptionName == "brDeleteUtil2001")
                {
                    // In the range modes the grid is bound to _Lock, so this list and _Lock are
                    // the same rows, and at least one must carry Nselect.
                    List<ExchSpanMarginSC> list = grdDelDematEntry.ItemsSource as List<ExchSpanMarginSC>;
                    List<ExchSpanMarginSC> SelectedItems = list.Where(p => p.Nselect == true).ToList();
                    if (SelectedItems.Count != 0)
                    {
                        ErrorWindow.Result valRst = MessageHelper.Show("Shall I Proceed for Deletion ? ", "Delete", MsgBoxBtnType.YesNo);
                        if (valRst == ErrorWindow.Result.Yes)
                        {
                            mClient = ServiceFactory.CreateUtilityServiceClient();
                            mClient.ExpDelDetailsCompleted += new EventHandler<FenraTo.UtilityServiceProxy.ExpDelDetailsCompletedEventArgs>(mClient_ExpDelDetailsCompleted);
                            // The whole _Lock list goes to the service with the mode key and both
                            // range dates, so each row's Nselect flag carries the selection.
                            mClient.ExpDelDetailsAsync(_Lock, OptionName, dtTransaction.DateTime, dtEnd.DateTime);
                            myFlipper.StartTimer();
                            IsLoading = true;
                        }
                        else
                        {
                            dtTransaction.Focus();
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No settlement selected for deletion", "Data Selection Problem", dtTransaction);
                    }
                }
                else if (OptionName == "brSystemSupp634")
                {
                    // Lock mode needs the start date no later than the end date. Equal dates are
                    // allowed.
                    if (dtTransaction.DateTime > dtEnd.DateTime)
                    {
                        MessageHelper.Show("End Date Should be Greater than Start Date", "End Date Problem", dtTransaction);
                    }
                    else
                    {
                        ErrorWindow.Result valRst = MessageHelper.Show("Do you want to save Lock/ Unlock Details? ", "Save", MsgBoxBtnType.YesNo);
                        if (valRst == ErrorWindow.Result.Yes)
                        {
                            // The lock flags the user set on the _Lock rows are compressed into
                            // bytes and uploaded under an empty name. The service is called later,
                            // from the upload completion, with the name the upload reports.
                            byte[] finalData = DeCompressor.ExecuteCompressInByte<List<ExchSpanMarginSC>>(_Lock);
                            oUpload = new Uploader(string.Empty, finalData);
                            oUpload.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            oUpload.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                            oUpload.StartUpload();
                            // The flipper timer is not started here. IsLoading is cleared either
                            // by the upload error handler or by the update call's completion.
                            IsLoading = true;
                        }
                        else
                        {
                            dtTransaction.Focus();
                        }
                    }
                }
            }
            else
            {
                // This runs when nothing has been loaded yet, meaning Refresh has not filled the
                // grid or its last result was empty.
                MessageHelper.Show("No data found for save", "No Data", dtTransaction);
            }
        }
        #endregion
        #region Refresh Click
        /// <summary>
        /// Button refresh click event
        /// </summary>
        private void BtnBasic_RefreshClick()
        {
            // The grid is cleared before any validation, so a Refresh that fails a date check
            // leaves the grid empty.
            grdDelDematEntry.ItemsSource = null;
            // A new client is created on every refresh, and the completion handler attached below
            // belongs to this client only.
            mClient = ServiceFactory.CreateUtilityServiceClient();
            if (OptionName == "brDeleteUtil799")
            {
                // Demat mode checks the single transaction date against the company's start and
                // end dates and stops silently on failure; DateCheck is relied on for any message.
                if (!Helper.DateCheck(dtTransaction, dtTransaction, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                    return;
                mClient.getDelDematDetailCompleted += new EventHandler<FenraTo.UtilityServiceProxy.getDelDematDetailCompletedEventArgs>(mClient_getDelDematDetailCompleted);
                // Only the transaction date varies in this request. The other arguments are fixed
                // values passed as they stand.
                mClient.getDelDematDetailAsync(0, 9, string.Empty, string.Empty, 0, this.dtTransaction.DateTime);
            }
            if (OptionName == "brDeleteUtil691")
            {
                // Mode 691 runs the company date check on both dates before the range checks
                // below. Modes 701 and 2001 run it after the five-day check.
                if (!Helper.DateCheck(dtTransaction, dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                    return;
            }
            if (OptionName == "brSystemSupp634" || OptionName == "brDeleteUtil691" || OptionName == "brDeleteUtil701"||OptionName=="brDeleteUtil2001")
            {
                // The checks run in this order: end before start, start outside the financial year
                // start, then end past the financial year end. Each failure shows a message and
                // stops the refresh.
                if (dtEnd.DateTime < dtTransaction.DateTime)
                {
                    MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtEnd);
                    return;
                }
                else if (dtTransaction.DateTime > dtEnd.DateTime || dtTransaction.DateTime < Convert.ToDateTime(CurrentCompany.FinStartdate))
                {
                    MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtTransaction);
                    return;
                }
                else if (dtEnd.DateTime > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtEnd);
                    return;
                }
                if (OptionName == "brSystemSupp634")
                {
                    mClient.getLockDetailCompleted += new EventHandler<FenraTo.UtilityServiceProxy.getLockDetailCompletedEventArgs>(mClient_getLockDetailCompleted);
                    mClient.getLockDetailAsync(dtTransaction.DateTime, dtEnd.DateTime, OptionName);
                }
                else if (OptionName == "brDeleteUtil691" || OptionName == "brDeleteUtil701" || OptionName == "brDeleteUtil2001")
                {
                    // A range longer than five days is refused. For example, an end six days after
                    // the start gives a TotalDays of 6 and is rejected, while exactly five days
                    // passes, and time-of-day parts count toward the total.
                    if ((dtEnd.DateTime - dtTransaction.DateTime).TotalDays > 5)
                    {
                        MessageHelper.Show("Settlement From date must be atleast 5 days earlier", "Settlement From Date Problem", dtEnd);
                        return;
                    }
                    if (OptionName == "brDeleteUtil701" || OptionName == "brDeleteUtil2001")
                    {
                        if (!Helper.DateCheck(dtTransaction, dtEnd, CurrentCompany.Startdate, CurrentCompany.Enddate, null))
                            return;
                    }
                    mClient.getDelBillCompleted += new EventHandler<FenraTo.UtilityServiceProxy.getDelBillCompletedEventArgs>(mClient_getDelBillCompleted);
                    // The bill/range list comes back as a single compressed
                    // List<ExchSpanMarginSC>, with no ListContainer wrapper.
                    mClient.getDelBillAsync(dtTransaction.DateTime, dtEnd.DateTime, OptionName);
                }
            }
            // Reached after any branch that sent a request. Each completion handler stops the
            // timer and clears IsLoading.
            myFlipper.StartTimer();
            IsLoading = true;
        }

        void mClient_getDelBillCompleted(object sender, FenraTo.UtilityServiceProxy.getDelBillCompletedEventArgs e)
        {
            try
            {
                // The busy state is cleared before anything else, so a failed decode below still
                // leaves the screen usable.
                myFlipper.StopTimer();
                IsLoading = false;
                // _Lock is cleared before decoding. If ErrorHandle returns false, Execute is
                // skipped and _Lock stays null.
                _Lock = null;
                mClient.getLockDetailCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getLockDetailCompletedEventArgs>(mClient_getLockDetailCompleted);
                // DeCompressor.Execute fills _Lock through its out parameter, and the condition
                // needs both a clean error check and a successful decode.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ExchSpanMarginSC>>(e.Result, out _Lock))
                {
                    if (_Lock != null && _Lock.Count > 0)
                    {
                        // The grid binds to _Lock itself, so ticks and ErrorFlag changes made in
                        // the grid are on the rows that Ok later sends.
                        grdDelDematEntry.ItemsSource = _Lock;
                        tblDelDematEntry.Focus();
                        // Focusing the view and the first column puts the keyboard straight into
                        // the loaded rows.
                        grdDelDematEntry.CurrentColumn = grdDelDematEntry.Columns[0];
                    }
                    else
                    {
                        grdDelDematEntry.ItemsSource = null;
                        // An empty result also clears the grid, and the message returns focus to
                        // the start date.
                        MessageHelper.Show("No Data Exist", "No Data", dtTransaction);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                grdDelDematEntry.ItemsSource = null;
                // Any exception is logged under this method's name and clears the grid, and the
                // user sees no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        void mClient_ExpDelDetailsCompleted(object sender, FenraTo.UtilityServiceProxy.ExpDelDetailsCompletedEventArgs e)
        {
            try
            {
                // Detaching here means a later Ok on the same client would not fire this handler
                // twice.
                mClient.ExpDelDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.ExpDelDetailsCompletedEventArgs>(mClient_ExpDelDetailsCompleted);
                IsLoading = false;
                List<ListContainer> objListCon = null;
                // The reply is a List<ListContainer>, and the rows are decoded from the first
                // container's ListItem.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objListCon))
                {
                    // The returned rows replace _Lock. If they are null or empty, the grid keeps
                    // showing the rows that were sent.
                    _Lock = DeCompressor.Execute<List<ExchSpanMarginSC>>(objListCon[0].ListItem);
                    if (_Lock != null && _Lock.Count > 0)
                    {
                        // Refreshing before rebinding drops the values cached in edited cells, so
                        // the returned rows show as the service sent them.
                        grdDelDematEntry.RefreshData();//refresh grid to clear changed cell value
                        grdDelDematEntry.ItemsSource = _Lock;
                        grdDelDematEntry.Focus();
                        // The cursor moves to the error column, where each row's ErrorFlag from
                        // the delete is shown.
                        grdDelDematEntry.CurrentColumn = grdDelDematEntry.Columns["ErrorFlag"];
                    }
                }
                // The timer stops here only when no exception occurs; the catch block stops it
                // otherwise.
                myFlipper.StopTimer();
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // The service is only called once the upload state reads "Uploaded". A failed
                // upload is reported through objUploader_UploadError instead.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // A new client is created for the follow-up call that tells the service which
                    // uploaded file holds the lock flags.
                    mClient = ServiceFactory.CreateUtilityServiceClient();
                    mClient.updateLockUnlockCompleted += new EventHandler<FenraTo.UtilityServiceProxy.updateLockUnlockCompletedEventArgs>(mClient_updateLockUnlockCompleted);
                    // The lock-financials flag is sent as 1 only when the box is ticked and as 0
                    // when it is unticked or null, along with the three criteria dates, which are
                    // sent whatever their enabled state.
                    mClient.updateLockUnlockAsync(e.ItemInfo.Name, chkLockFin.IsChecked.GetValueOrDefault() && (bool)chkLockFin.IsChecked ? 1 : 0, dtCBRec.DateTime, dtCBPay.DateTime, dtJouEmtry.DateTime);
                    myFlipper.StartTimer();
                    IsLoading = true;
                }
            }
            catch (Exception ex)
            {
                // The flipper timer is not stopped in this catch block because it is only started
                // once the service call has been sent.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // A failed upload clears the busy indicator started in Ok and tells the user.
            IsLoading = false;
            MessageHelper.Show(e.Message, "Upload Problem", dtTransaction);
        }
        void mClient_getDelDematDetailCompleted(object sender, FenraTo.UtilityServiceProxy.getDelDematDetailCompletedEventArgs e)
        {
            try
            {
                // The busy state is cleared first, so a decode failure below does not leave the
                // screen busy.
                myFlipper.StopTimer();
                IsLoading = false;
                List<ListContainer> objListCon = null;
                // The reply is a List<ListContainer>, and the settlement rows come from the first
                // container's ListItem.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objListCon))
                {
                    // The decoded rows replace _Settelment, so select-all and Ok work on the list
                    // now in the grid.
                    _Settelment = DeCompressor.Execute<List<getSettlementMaster>>(objListCon[0].ListItem);
                    if (_Settelment != null && _Settelment.Count > 0)
                    {
                        grdDelDematEntry.ItemsSource = _Settelment;
                        // The cursor starts on the second column instead of the first.
                        grdDelDematEntry.CurrentColumn = grdDelDematEntry.Columns[1];
                    }
                    else
                    {
                        grdDelDematEntry.ItemsSource = null;
                        // An empty result clears the grid and tells the user no data exists for
                        // the chosen date.
                        MessageHelper.Show("No Data Exist for the Period Selected by You", "Incorrect Data Input", dtTransaction);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                grdDelDematEntry.ItemsSource = null;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        void mClient_updateLockUnlockCompleted(object sender, FenraTo.UtilityServiceProxy.updateLockUnlockCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                IsLoading = false;
                // On success the grid is emptied, so the flags just saved must be reloaded with
                // Refresh before they are edited again.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    grdDelDematEntry.ItemsSource = null;
                    if (OptionName == "brSystemSupp634")
                    {
                        // Only lock mode reaches this handler, and the check on the mode repeats
                        // the upload path's condition.
                        MessageHelper.Show("Lock Unlock File details updated to the database", "Lock Unlock File Details", dtTransaction);
                    }
                }
                else
                {
                    // When ErrorHandle reports an error, focus returns to the start date and the
                    // grid keeps its rows.
                    dtTransaction.Focus();
                }
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        void mClient_ExProcDelDemEntryCompleted(object sender, FenraTo.UtilityServiceProxy.ExProcDelDemEntryCompletedEventArgs e)
        {
            try
            {
                // The completion only reports the outcome. The grid still holds the rows that were
                // just deleted until the next Refresh.
                IsLoading = false;
                myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MessageHelper.Show("Transactions deleted from database", "Demat Deletion", dtTransaction);
                }
                else
                {
                    dtTransaction.Focus();
                }
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        void mClient_getLockDetailCompleted(object sender, FenraTo.UtilityServiceProxy.getLockDetailCompletedEventArgs e)
        {
            try
            {
                myFlipper.StopTimer();
                IsLoading = false;
                List<ListContainer> objListCon = null;
                // Detaching here stops a repeat refresh on the same client from running this
                // handler twice.
                mClient.getLockDetailCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getLockDetailCompletedEventArgs>(mClient_getLockDetailCompleted);
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objListCon))
                {
                    // The lock rows come from the first container's ListItem and replace _Lock,
                    // which the file check boxes and Ok then modify and send.
                    _Lock = DeCompressor.Execute<List<ExchSpanMarginSC>>(objListCon[0].ListItem);
                    if (_Lock != null && _Lock.Count > 0)
                    {
                        grdDelDematEntry.ItemsSource = _Lock;
                        grdDelDematEntry.CurrentColumn = grdDelDematEntry.Columns[0];
                    }
                    else
                    {
                        grdDelDematEntry.ItemsSource = null;
                        MessageHelper.Show("No Data Exist for the Period Selected by You", "Incorrect Data Input", dtTransaction);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                grdDelDematEntry.ItemsSource = null;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Secondary Events
        /// <summary>
        /// implementation grid CurrentItemChanged event
        /// </summary>
        private void grdDelDematEntry_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            // Only demat rows react. A ticked row locks its from/to date cells against editing,
            // and an unticked row reopens them, each time the focused row changes.
            if (OptionName == "brDeleteUtil799")
            {
                getSettlementMaster Currrecord = e.NewItem as getSettlementMaster;
                if (Currrecord == null) return;
                if (Currrecord.NSelect)
                {
                    grDtFrom.AllowEditing = grDtTo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                if (!Currrecord.NSelect)
                {
                    grDtFrom.AllowEditing = grDtTo.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// implementation table cell value changed event
        /// </summary>
        private void tblDelDematEntry_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Only the demat tick column, spelled NSelect, triggers this handler. The range modes
            // bind their tick column to Nselect and are handled in CellValueChanging.
            if (e.Column == null) return;
            if (e.Column.FieldName == "NSelect")
            {
                if (OptionName == "brDeleteUtil799")
                {
                    // The value is read back from the focused row, so the from/to date columns
                    // lock as soon as that row is ticked and reopen when it is unticked.
                    if (Convert.ToBoolean(grdDelDematEntry.GetCellValue(grdDelDematEntry.View.FocusedRowHandle, grdDelDematEntry.Columns["NSelect"])))
                    {
                       grDtFrom.AllowEditing = grDtTo.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        grDtFrom.AllowEditing = grDtTo.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
            }
        }
        /// <summary>
        /// implementation grid cell value changing event
        /// </summary>
        private void tblDelDematEntry_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // Only ExchSpanMarginSC rows are handled, so in demat mode this handler returns at
            // once.
            ExchSpanMarginSC row = e.Row as ExchSpanMarginSC;
            if (row == null) return;
            bool IsDesCri = Convert.ToBoolean(row.Nselect);
            if (e.Column.FieldName == "Nselect")
            {
                // Unticking a row clears its ErrorFlag cell, so an error from an earlier delete
                // does not stay beside a row that is no longer selected.
                if (!Convert.ToBoolean(e.Value))
                {
                    grdDelDematEntry.SetCellValue(e.RowHandle, "ErrorFlag", string.Empty);
                }
            }
            row = null;
            // A change in the tick column is committed at once, so the Nselect value is on the row
            // before Ok reads the list.
            if (e.Column == SelectRow)
            {
                tblDelDematEntry.CommitEditing();
            }
        }
        #endregion
        #region Suada File
        /// <summary>
        /// check suada file lock
        /// </summary>
        private void chkSuadaFile_Checked(object sender, RoutedEventArgs e)
        {
            // Only a Yes answer changes the rows. No leaves the rows unchanged, even though the
            // check box itself has already changed.
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Transaction File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BSAUDAFILE set to true. Every enumerated row is in
                // _Lock, so false flags become true and true ones are assigned their own value.
                _Lock.Select(x => x).ToList().ForEach(y => y.BSAUDAFILE = (_Lock.Contains(y) && y.BSAUDAFILE == false) ? y.BSAUDAFILE = true : y.BSAUDAFILE = y.BSAUDAFILE);
                // Unbinding and rebinding the same list makes the grid re-read the changed flags.
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check suada file unlock
        /// </summary>
        private void chkSuadaFile_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Transaction File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BSAUDAFILE set to false. True flags become false and
                // false ones keep their value.
                _Lock.Select(x => x).ToList().ForEach(y => y.BSAUDAFILE = (_Lock.Contains(y) && y.BSAUDAFILE == true && y.BSAUDAFILE == true) ? y.BSAUDAFILE = false : y.BSAUDAFILE = y.BSAUDAFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Nodel File
        /// <summary>
        /// check no deliver file lock 
        /// </summary>
        private void chkNodel_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock No Deleivery File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BNODELIVERYFILE set to true, and the rebind below
                // shows the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BNODELIVERYFILE = (_Lock.Contains(y) && y.BNODELIVERYFILE == false) ? y.BNODELIVERYFILE = true : y.BNODELIVERYFILE = y.BNODELIVERYFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// uncheck no deliver file unlock
        /// </summary>
        private void chkNodel_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock No Deleivery File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BNODELIVERYFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BNODELIVERYFILE = (_Lock.Contains(y) && y.BNODELIVERYFILE == true && y.BNODELIVERYFILE == true) ? y.BNODELIVERYFILE = false : y.BNODELIVERYFILE = y.BNODELIVERYFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Havala File
        /// <summary>
        /// check havala file lock
        /// </summary>
        private void chkHavala_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Havala File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BHAVALAFILE set to true, and the rebind below shows
                // the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BHAVALAFILE = (_Lock.Contains(y) && y.BHAVALAFILE == false) ? y.BHAVALAFILE = true : y.BHAVALAFILE = y.BHAVALAFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check havala file unlock
        /// </summary>
        private void chkHavala_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Havala File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BHAVALAFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BHAVALAFILE = (_Lock.Contains(y) && y.BHAVALAFILE == true && y.BHAVALAFILE == true) ? y.BHAVALAFILE = false : y.BHAVALAFILE = y.BHAVALAFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Daily Margin File
        /// <summary>
        /// check daily margin file lock
        /// </summary>
        private void chkDailyMarg_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Daily Margine File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BDAILYMARGINFILE set to true, and the rebind below
                // shows the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BDAILYMARGINFILE = (_Lock.Contains(y) && y.BDAILYMARGINFILE == false) ? y.BDAILYMARGINFILE = true : y.BDAILYMARGINFILE = y.BDAILYMARGINFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check daily margin file unlock
        /// </summary>
        private void chkDailyMarg_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Daily Margine File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BDAILYMARGINFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BDAILYMARGINFILE = (_Lock.Contains(y) && y.BDAILYMARGINFILE == true && y.BDAILYMARGINFILE == true) ? y.BDAILYMARGINFILE = false : y.BDAILYMARGINFILE = y.BDAILYMARGINFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Volatility File
        /// <summary>
        /// check volatility file lock
        /// </summary>
        private void chkVolatil_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Volatility File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BVOLATILITYFILE set to true, and the rebind below
                // shows the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BVOLATILITYFILE = (_Lock.Contains(y) && y.BVOLATILITYFILE == false) ? y.BVOLATILITYFILE = true : y.BVOLATILITYFILE = y.BVOLATILITYFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check volatility file unlock
        /// </summary>
        private void chkVolatil_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Volatility File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BVOLATILITYFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BVOLATILITYFILE = (_Lock.Contains(y) && y.BVOLATILITYFILE == true && y.BVOLATILITYFILE == true) ? y.BVOLATILITYFILE = false : y.BVOLATILITYFILE = y.BVOLATILITYFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Shareio File
        /// <summary>
        /// check shareio file lock
        /// </summary>
        private void chkShareio_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Share I/O File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BSHAREIOFILE set to true, and the rebind below shows
                // the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BSHAREIOFILE = (_Lock.Contains(y) && y.BSHAREIOFILE == false) ? y.BSHAREIOFILE = true : y.BSHAREIOFILE = y.BSHAREIOFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check shareio file unlock
        /// </summary>
        private void chkShareio_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Share I/O File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BSHAREIOFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BSHAREIOFILE = (_Lock.Contains(y) && y.BSHAREIOFILE == true && y.BSHAREIOFILE == true) ? y.BSHAREIOFILE = false : y.BSHAREIOFILE = y.BSHAREIOFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Bill File
        /// <summary>
        /// check bill data file lock
        /// </summary>
        private void chkBill_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Bill Data File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BBILLFILE set to true, and the rebind below shows
                // the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BBILLFILE = (_Lock.Contains(y) && y.BBILLFILE == false) ? y.BBILLFILE = true : y.BBILLFILE = y.BBILLFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check bill data file unlock
        /// </summary>
        private void chkBill_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Bill Data File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BBILLFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BBILLFILE = (_Lock.Contains(y) && y.BBILLFILE == true && y.BBILLFILE == true) ? y.BBILLFILE = false : y.BBILLFILE = y.BBILLFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Financial File
        /// <summary>
        /// check financial file lock
        /// </summary>
        private void chkFinan_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Bill Financial Posting ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BFINANCIALPOSTING set to true, and the rebind below
                // shows the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BFINANCIALPOSTING = (_Lock.Contains(y) && y.BFINANCIALPOSTING == false) ? y.BFINANCIALPOSTING = true : y.BFINANCIALPOSTING = y.BFINANCIALPOSTING);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check financial file unlock
        /// </summary>
        private void chkFinan_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Bill Financial Posting ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BFINANCIALPOSTING set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BFINANCIALPOSTING = (_Lock.Contains(y) && y.BFINANCIALPOSTING == true && y.BFINANCIALPOSTING == true) ? y.BFINANCIALPOSTING = false : y.BFINANCIALPOSTING = y.BFINANCIALPOSTING);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #endregion
        #region Dematio File
        /// <summary>
        /// check dematio file lock
        /// </summary>
        private void chkDematio_Checked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Lock Demat I/O File ?", "Lock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BDEMATIOFILE set to true, and the rebind below shows
                // the change.
                _Lock.Select(x => x).ToList().ForEach(y => y.BDEMATIOFILE = (_Lock.Contains(y) && y.BDEMATIOFILE == false) ? y.BDEMATIOFILE = true : y.BDEMATIOFILE = y.BDEMATIOFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        /// <summary>
        /// check dematio file unlock
        /// </summary>
        private void chkDematio_Unchecked(object sender, RoutedEventArgs e)
        {
            ErrorWindow.Result valRst = MessageHelper.Show("Do you want to Unlock Demat I/O File ?", "Unlock File", MsgBoxBtnType.YesNo);
            if (valRst == ErrorWindow.Result.Yes)
            {
                // Each row in _Lock ends with BDEMATIOFILE set to false.
                _Lock.Select(x => x).ToList().ForEach(y => y.BDEMATIOFILE = (_Lock.Contains(y) && y.BDEMATIOFILE == true && y.BDEMATIOFILE == true) ? y.BDEMATIOFILE = false : y.BDEMATIOFILE = y.BDEMATIOFILE);
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        private void chkLockFin_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // The three lock-criteria dates can be edited only while the lock-financials box is
            // ticked, although the upload path sends their values either way.
            if (Convert.ToBoolean(e.NewValue))
            {
                this.dtJouEmtry.IsEnabled = this.dtCBPay.IsEnabled = this.dtCBRec.IsEnabled = true;
            }
            else
            {
                this.dtJouEmtry.IsEnabled = this.dtCBPay.IsEnabled = this.dtCBRec.IsEnabled = false;
            }
        }
        #endregion
        private void nchkSelectAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // When the header box is ticked, only rows that are visible now (after filtering) get
            // selected. Unticking clears the selection on every loaded row instead.
            if ((bool)e.NewValue == true && grdDelDematEntry.ItemsSource != null)
            {
                if (this.OptionName == "brDeleteUtil799")
                {
                    // VisibleItems holds the rows left after grid filtering, and they are the same
                    // objects as in _Settelment, so ticking them changes the list that Ok reads.
                    foreach (getSettlementMaster row in grdDelDematEntry.VisibleItems)
                    {
                        row.NSelect = true;
                    }
                }
                else
                {
                    // In the other modes the visible rows are the _Lock objects that Ok sends.
                    foreach (ExchSpanMarginSC row in grdDelDematEntry.VisibleItems)
                    {
                        row.Nselect = true;
                    }
                }
            }
            else
            {
                // Demat mode clears NSelect on _Settelment; the other modes clear Nselect and
                // ErrorFlag on _Lock.
                if (this.OptionName == "brDeleteUtil799")
                {
                    if (_Settelment != null)
                    {
                        foreach (getSettlementMaster row in _Settelment)
                        {
                            row.NSelect = false;
                        }
                        // After the demat ticks are cleared, the grid is redrawn in place instead
                        // of rebound.
                        grdDelDematEntry.RefreshData();
                    }
                }
                else
                foreach (ExchSpanMarginSC row in _Lock)
                {
                    row.Nselect = false;
                    row.ErrorFlag = string.Empty;
                }
            }
            // The range and lock modes rebind _Lock so that the changed Nselect and ErrorFlag
            // values appear in the grid.
            if (this.OptionName != "brDeleteUtil799")
            {
                this.grdDelDematEntry.ItemsSource = null;
                this.grdDelDematEntry.ItemsSource = _Lock;
            }
        }
        #region Title Implement
        /// <summary>
        /// Title implement
        /// </summary>
        public string GetTitle()
        {
            // An option key that matches no case gives an empty title.
            _Title = string.Empty;
            switch (OptionName)
            {
                case "brDeleteUtil799":
                    _Title = "Delete Demat Details";
                    break;
                case "brSystemSupp634":
                    _Title = "Lock/Unlock Data Files";
                    break;
                case "brDeleteUtil691":
                    _Title = "Delete Bill Dr/Cr Posting to Financial Ledger";
                    break;
                case "brDeleteUtil701":
                    _Title = "Delete PCSPAN Margin";
                    break;
                case "brDeleteUtil2001":
                    _Title = "Delete Order Details";
                    break;
            }
            return _Title;
        }
        #endregion
        public Control DefaultFocusableControl
        {
            // Focus goes to the first date field when the screen opens; it is the start date in
            // lock mode and the From date in range modes.
            get { return dtTransaction; }
        }
        #region IBaseControl Members
        public void Dispose()
        {
            // Only handlers on the latest utility client are detached here, before the client is
            // aborted and released.
            if (mClient != null)
            {
                mClient.ExProcDelDemEntryCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.ExProcDelDemEntryCompletedEventArgs>(mClient_ExProcDelDemEntryCompleted);
                mClient.ExpDelDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.ExpDelDetailsCompletedEventArgs>(mClient_ExpDelDetailsCompleted);
                mClient.getDelDematDetailCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getDelDematDetailCompletedEventArgs>(mClient_getDelDematDetailCompleted);
                mClient.getLockDetailCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getLockDetailCompletedEventArgs>(mClient_getLockDetailCompleted);
                mClient.getDelBillCompleted-= new EventHandler<FenraTo.UtilityServiceProxy.getDelBillCompletedEventArgs>(mClient_getDelBillCompleted);
                mClient.updateLockUnlockCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.updateLockUnlockCompletedEventArgs>(mClient_updateLockUnlockCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (_AddonProxy != null)
            {
                // The addon proxy is aborted first, which drops any role check still in flight,
                // and then its completion handler is removed.
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // The grid, table and check-box handlers are detached before the controls they belong
            // to are nulled below.
            grdDelDematEntry.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdDelDematEntry_CurrentItemChanged);
            tblDelDematEntry.CellValueChanged -= new CellValueChangedEventHandler(tblDelDematEntry_CellValueChanged);
            tblDelDematEntry.CellValueChanging -= new CellValueChangedEventHandler(tblDelDematEntry_CellValueChanging);
            chkLockFin.EditValueChanged -= new EditValueChangedEventHandler(chkLockFin_EditValueChanged);            
            _Title = OptionName = fyearString = null;
            _objShortageDeliveryEntity = null;
            // Only the Clear call depends on the null test. The assignment after the semicolon
            // runs anyway, so both lists end null.
            if (_Settelment != null) _Settelment.Clear(); _Settelment = null;
            if (_Lock != null) _Lock.Clear(); _Lock = null;
            // Ecode is created with the control and is never replaced, so it is still a list when
            // Dispose runs.
            Ecode.Clear(); Ecode = null;
            dtTransaction = dtEnd = dtCBRec = dtCBPay = dtJouEmtry = null;
            chkLockFin = null;
            BtnBasic = null;
            if (ccbTrsType != null)
            {
                ccbTrsType.DataContext = null;
                ccbTrsType.ItemsSource = null;
                ccbTrsType.DisplayMember = null;
                ccbTrsType.ValueMember = null;
                ccbTrsType = null;
            }
            // Cell and header templates are released before the column fields themselves are set
            // to null.
            grSettle.CellTemplate = grSettleNext.CellTemplate = grPerFm.CellTemplate = grPerTo.CellTemplate = null;
            SelectRow.HeaderTemplate = grSuadaFile.HeaderTemplate = grNodel.HeaderTemplate = grHavala.HeaderTemplate = grDailyMarg.HeaderTemplate = grVola.HeaderTemplate = grShareio.HeaderTemplate = grBill.HeaderTemplate = grFinan.HeaderTemplate = grDematio.HeaderTemplate = null;     
            grExch=grBooktyp=grSettle=grSettleNext=grPerFm=grSegm=grPerTo=grError=grDtFrom=grDtTo=grSuadaFile=grNodel=grHavala=grDailyMarg=grVola=grShareio=grBill=grFinan=grDematio=SelectRow = null;
            if (grdDelDematEntry != null) 
            {
                grdDelDematEntry.DataContext = null;
                // The grid's summaries, rows and columns are emptied before the grid and table
                // references are dropped.
                grdDelDematEntry.TotalSummary.Clear();
                grdDelDematEntry.ItemsSource = null;
                grdDelDematEntry.Columns.Clear();
                grdDelDematEntry = null; tblDelDematEntry = null;
            }
            // The layout item labels are cleared before their fields are released, followed by the
            // timer, the criteria group, the data context and the root.
            layoutItem6.Label = trantyplayoutItem.Label = Endtlayout.Label = transactDtlty.Label = null;
            transactDtlty = null; Endtlayout = trantyplayoutItem = layoutItem6 = null;
            myFlipper = null; lgrpLockFinCrit = null;
            this.DataContext = null;
            LayoutRoot = null;            
        }
        #endregion
    }
}
