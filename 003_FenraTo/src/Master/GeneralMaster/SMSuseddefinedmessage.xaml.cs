/*
 * Edits one grid of rows for one of two option codes: "brGeneralMas1551" shows SMS user-defined
 * messages, and "brExtraCharg2474" reshapes the same grid for taxes on extra charges. Refresh asks
 * the master service for rows asynchronously, unpacks a compressed container and binds the rows
 * sorted by NREPORTCODE. Save serializes the held rows, compresses them and uploads them. A
 * successful upload then triggers the service save call, whose completion commits or cancels the
 * button control's transaction and empties the grid. Each refresh, save or export creates a fresh
 * service client, so every completion handler detaches itself and Dispose detaches whatever is
 * left.
 */
#region Namespaces 

using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using Model;
using ServerSerialization;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;


#endregion

namespace FenraTo.Master.GeneralMaster
{
    public partial class SMSuseddefinedmessage : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Rows decoded on the last refresh; save serializes this list, while the grid is bound to
        /// a sorted copy built from it.
        /// </summary>
        List<SMSuseddefinedmessageSC> _SMSuseddefined;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Container list decoded from the refresh result; only its first entry is read.
        /// </summary>
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Replaced by a new client on every refresh and every successful upload, so handlers are
        /// removed on completion and again in Dispose.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Client for option-history logging, recreated on each refresh of the SMS option and on
        /// each Excel export.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        string CurrCRUDState = String.Empty;
        /// <summary>
        /// Option code from the constructor; it picks the layout, titles, export names and shortcut
        /// key, and is sent with every service call.
        /// </summary>
        string OptionTyp = String.Empty;
        string sRepHdr = String.Empty;
        string lcFieldname = String.Empty;
        string lcColorStyle = String.Empty;
        string lcStr = String.Empty;

        /// <summary>
        /// Uploader for the compressed save payload; its completion handler starts the actual save.
        /// </summary>
        Uploader objUploader = null;
        GridControl dGrid = null;

        #endregion

        public SMSuseddefinedmessage(string Option)
        {
            InitializeComponent();
            AllowMultipleInstance = false;

            // Must be set before CrudNavigation and ShortCutBind, which both branch on it.
            OptionTyp = Option;

            _CurrCRUDControl = btnBasic;

            CrudNavigation();       //Function used to integrate Crud activity
            ShortCutBind();         //Function used to bind short cut details
            // The grid starts empty; rows appear only after Refresh.
            FillViewData();         //Function used to intialise the control fields
        }

        //Function used to integrate Crud activity
        private void CrudNavigation()
        {
            // The charges option reuses the message grid: message columns are hidden, gridColumn5
            // and gridColumn6 are shown, and columns 2 to 6 are relabelled and reordered, with the
            // description left read-only.
            if (OptionTyp.Equals("brExtraCharg2474"))
            {
                layoutGroup1.Header = "Taxes on Extra Charges";

                gridColumn1.Visible = gridColumnHederMess.Visible = gridColumnFootMess.Visible = false;
                gridColumn5.Visible = gridColumn6.Visible = true;

                gridColumn2.Header = "Charges Code";
                gridColumn2.Width = 95;
                gridColumn3.Header = "Internal Description";
                gridColumn3.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                gridColumn3.Width = 250;

                gridColumn4.Header = "Posting Account";
                gridColumn4.Width = 100;

                gridColumn2.VisibleIndex = 1;
                gridColumn3.VisibleIndex = 2;
                gridColumn4.VisibleIndex = 3;
                gridColumn5.VisibleIndex = 4;
                gridColumn6.VisibleIndex = 5;
            }

            // Each delegate returns true as soon as the work starts; refresh and save finish
            // asynchronously, and the save's commit or cancel happens later in the handlers.
            // Cancel only empties the grid and does not reload.
            btnBasic.RefreshFunc = delegate { CurrCRUDState = "Refresh"; btnBasic_RefreshClick(); return true; };
            btnBasic.SaveFunc = delegate { btnBasic_SaveClick(); return true; };
            btnBasic.CancelFunc = delegate { FillViewData(); return true; };
            btnBasic.ExcelFunc = delegate { ExcelClick(); return true; };
            btnBasic.InfoFunc = delegate { InfoClick(); return true; };
        }

        //Function used to for excel click event
        private void ExcelClick()
        {
            // FillViewData sets the source to null, and an empty refresh also calls it, so after
            // cancel, save or an empty result nothing is exported.
            if (grdSmsUse.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The completion handler is attached only here; the refresh's history call has
                // none.
                mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

                // Any other option code logs nothing but still exports.
                if (OptionTyp == "brGeneralMas1551")
                    mOptionHistory.OptionHistoryAsync("Master - General Master II", "SMS User-defined Messages - Excel Click", 1551, null);
                else if (OptionTyp == "brExtraCharg2474")
                    mOptionHistory.OptionHistoryAsync("Master - General Master II", "Taxes on Extra Charges - Excel Click", 2474, null);

                this.Cursor = Cursors.Wait;

                dGrid = grdSmsUse;
                // The label and CurrentCompany.FinancialYear are joined with no separator, so the
                // year follows "F.Y." directly.
                sRepHdr = ((OptionTyp == "brGeneralMas1551") ? "Message Details For F.Y." : "Charges Details For F.Y.") + CurrentCompany.FinancialYear;
                lcFieldname = "CREPORTNAME";
                lcColorStyle = "Cyan";
                // The file and sheet names follow the option; a non-empty return string is shown
                // to the user.
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(dGrid, (OptionTyp == "brGeneralMas1551") ? "SMS.xml" : "Charges.xml", (OptionTyp == "brGeneralMas1551") ? "SMS" : "Charges", sRepHdr,
                                                                CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, grdSmsUse);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Excel");
                }

                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        //Function For Information Click
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        //Function used to bind short cut details
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = (OptionTyp == "brGeneralMas1551") ? "SMSUSEDDEFINEDMSG" : "POSTACCOUNTDETAILEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        //Function used to initialise the control fields
        private void FillViewData()
        {
            // A null source also blocks save and export, since both check for it.
            grdSmsUse.ItemsSource = null;
        }

        //Function used to get all details in data base
        private void btnBasic_RefreshClick()
        {
            // Only the SMS option logs a history entry on refresh.
            if (OptionTyp == "brGeneralMas1551")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Master - General Master II", "SMS User-defined Messages - Refresh Click", 1551, null);
            }

            mClient = ServiceFactory.CreateMasterClient();
            mClient.getSMSUseddefinedmessageCompleted += new EventHandler<getSMSUseddefinedmessageCompletedEventArgs>(mClient_getSMSUseddefinedmessageCompleted);//Event for Load All Detail
            mClient.getSMSUseddefinedmessageAsync(OptionTyp, null);
            // Cleared in the completion handler.
            IsLoading = true;
        }

        //Function used to perform save activity
        void btnBasic_SaveClick()
        {
            // Without rows, the transaction the save button opened is cancelled here.
            if (grdSmsUse.ItemsSource != null)
            {
                // Serialize, then compress, then upload; the uploaded item name is later passed to
                // the save service.
                byte[] data = ServerSerialization.Client.Serialize(_SMSuseddefined);
                byte[] bytBuffer = DeCompressor.GetCompressedByteArray(data);
                objUploader = new Uploader(string.Empty, bytBuffer);

                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
                // Stays true until the upload ends in another state or the save completes.
                IsLoading = true;
            }
            else
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("No data found for save", "No Data", grdSmsUse);
            }
        }


        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            // The state is compared as text; any state other than "Uploaded" only clears the busy
            // flag.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SMSuseddefinedSaveCompleted += new EventHandler<SMSuseddefinedSaveCompletedEventArgs>(mExcProc_SMSuseddefinedSaveCompleted);
                // The server receives the uploaded item name and the option code.
                mClient.SMSuseddefinedSaveAsync(e.ItemInfo.Name, OptionTyp, null);
            }
            else
                IsLoading = false;
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        //Function used to retrieve all value and assign them into the control fields
        void mClient_getSMSUseddefinedmessageCompleted(object sender, getSMSUseddefinedmessageCompletedEventArgs e)
        {
            mClient.getSMSUseddefinedmessageCompleted -= new EventHandler<getSMSUseddefinedmessageCompletedEventArgs>(mClient_getSMSUseddefinedmessageCompleted);

            // Reset so that a failed decode leaves no previous container.
            mContainer = null;        //To intialise previous result

            // Cleared before the error check, so the busy symbol also goes away on failure.
            IsLoading = false;

            // Decoding continues only when ErrorHandle returns true.
            if (DeCompressor.ErrorHandle(e.Error)) //To Check Some Error Has Happened
            {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true))
                {
                    // Only the first container entry holds the rows.
                    _SMSuseddefined = DeCompressor.Execute<List<SMSuseddefinedmessageSC>>(mContainer[0].ListItem);

                    // A null or empty result empties the grid, which also disables save and
                    // export.
                    if (_SMSuseddefined != null && _SMSuseddefined.Count > 0)         //When Some Details Are Returned
                    {
                        // Bound to a new list in ascending NREPORTCODE order.
                        grdSmsUse.ItemsSource = _SMSuseddefined.OrderBy(x => x.NREPORTCODE).ToList();

                        // Focuses the first row and the editable column for the option (header
                        // message for SMS, gridColumn5 for charges), then opens its editor so
                        // typing can start at once.
                        tblSmsUse.Focus();
                        tblSmsUse.FocusedRowHandle = 0;
                        grdSmsUse.CurrentColumn = (OptionTyp == "brGeneralMas1551") ? gridColumnHederMess : gridColumn5;
                        tblSmsUse.ShowEditor();
                        tblSmsUse.Focus();
                    }
                    else
                        FillViewData();
                }
            }
        }

        //Function used to check the result of save activity
        void mExcProc_SMSuseddefinedSaveCompleted(object sender, SMSuseddefinedSaveCompletedEventArgs e)
        {
            // Cleared before the error check, so it is cleared on failure as well.
            IsLoading = false;              //To Hide Busy Symbol
            mClient.SMSuseddefinedSaveCompleted -= new EventHandler<SMSuseddefinedSaveCompletedEventArgs>(mExcProc_SMSuseddefinedSaveCompleted);

            grdSmsUse.Focus();

            // The grid is emptied whether or not the save succeeded; a refresh is needed to see
            // stored rows.
            FillViewData();               //To Clear The Grid After Save Function Call
            // On success the message is shown and then the transaction is committed; otherwise it
            // is cancelled.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("Details Updated to the Sql Server", "Message", grdSmsUse);
                btnBasic.CommitTransaction();
            }
            else
                btnBasic.CancelTransaction();
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            // Any code other than the SMS option gets the charges title.
            return (OptionTyp.Equals("brGeneralMas1551")) ? "SMS User - Defined Messages" : "Taxes on Extra Charges";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion


        /// <summary>
        /// Aborts both clients and detaches all their handlers; removing a handler that was never
        /// attached has no effect. References are dropped afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getSMSUseddefinedmessageCompleted -= new EventHandler<getSMSUseddefinedmessageCompletedEventArgs>(mClient_getSMSUseddefinedmessageCompleted); //Event for Load All Detail
                mClient.SMSuseddefinedSaveCompleted -= new EventHandler<SMSuseddefinedSaveCompletedEventArgs>(mExcProc_SMSuseddefinedSaveCompleted);            //Event for Save Detail
                mClient = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            _SMSuseddefined = null;
            lstShortcutInfo = null;
            mContainer = null;

            CurrCRUDState = null;
            OptionTyp = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;

            grdSmsUse.ItemsSource = null;

            // Set to null only after the grid source is cleared, so nothing here uses the view
            // afterwards.
            tblSmsUse = null;

            objUploader = null;
            dGrid = null;
        }
    }
}
