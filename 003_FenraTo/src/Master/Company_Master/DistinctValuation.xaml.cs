/*
 * Loads, edits, saves and deletes distinct valuation rows in the gcValuation grid through the
 * master service, with navCrud's Save, Refresh and Info buttons and the Delete key as entry
 * points. A load calls GetDistinctValuationAsync, and its handler shows the rows sorted by HairCut
 * and sets the Info button from the returned role flag. Save turns every grid row into a
 * tilde-separated text, serializes and compresses it, and uploads it as a .dat file; once the
 * upload succeeds, UpDelDistinctValuationAsync is called with the file name, and then the grid
 * reloads. Delete sends one row's valuation and id straight to the same service method, without a
 * file. Each request creates a new client in mClient, and every handler detaches itself from that
 * field before anything else.
 */
using FenraTo;
using FenraTo.MasterProxy;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using AppControls;

namespace FenraTo.Master.Company_Master
{
    public partial class DistinctValuation : BaseControl,IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Replaced by every request, so handlers detach from and reload through whichever client
        /// was created last.
        /// </summary>
        MasterServiceClient mClient = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Row taken from the grid selection for the pending delete.
        /// </summary>
        Model.GetDistinctValuation obj = null;
        Random RandomNumber = new Random();
        List<Model.GetDistinctValuation> _listDistinct = null;
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Last save text built by SaveClick, kept until the next save.
        /// </summary>
        string lcDistFile = string.Empty;
        Uploader objUploader;

        #endregion

        #region Initialization

        /// <summary>
        /// Columns are generated after InitializeComponent because gcValuation must exist, and the
        /// Info button stays disabled until a load returns a role flag that allows it.
        /// </summary>
        public DistinctValuation()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            GridColumnGenerate();
            _CurrActionControl = navCrud;
            navCrud.SaveFunc = () => { this.SaveClick(); return true; };
            navCrud.RefreshFunc = () => { this.RefreshClick(); return true; };
            navCrud.InfoFunc = () => { this.InfoClick(); return true; };
            navCrud.EnableButton(ButtonType.InfoItem, false);
            this.ShortCutBind();
        }

        #endregion

        #region Control Events

        private void gcValuation_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
            {
                ErrorWindow.Result _result = MessageHelper.Show("Would you like to Delete the Row ? ", "Message", MsgBoxBtnType.YesNo);
                if (_result == ErrorWindow.Result.Yes)
                {
                    // The selection is read only after the user confirms, and with no row selected
                    // nothing is sent.
                    obj = gcValuation.SelectedItem as Model.GetDistinctValuation;
                    if (obj == null)
                        return;
                    // The request is the rounded valuation and the row id joined by a pipe, so
                    // HairCut 0.123456 with ROWID A1 sends 0.1235|A1, and the file name argument
                    // is null, unlike the save path.
                    double HairCut = System.Math.Round(obj.HairCut, 4);
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.UpDelDistinctValuationCompleted += new EventHandler<UpDelDistinctValuationCompletedEventArgs>(mClient_UpDelDistinctValuationCompleted);
                    mClient.UpDelDistinctValuationAsync(null, HairCut + "|" + obj.ROWID);

                    // The reload is started on the same client once the delete has finished.
                }
            }
        }

        #endregion

        #region Support Functions

        /// <summary>
        /// Runs the first half of saving, up to the upload; the service call and reload follow in
        /// the upload and service completion handlers.
        /// </summary>
        private void SaveClick()
        {
            ErrorWindow.Result _result = MessageHelper.Show("Do you want to Save data? ", "Message", MsgBoxBtnType.YesNo);
            if (_result == ErrorWindow.Result.Yes)
            {
                this.IsLoading = true;
                // Pending cell edits are committed first, so the values read below include the one
                // being typed.
                grValuation.CommitEditing();
                // The filter is cleared so that VisibleRowCount and the row indexes also cover
                // rows the filter was hiding.
                this.gcValuation.FilterString = string.Empty;
                string lcString = string.Empty; int i = 0; double lnHairCut, lnNormal, lnShort; string lcRowId;
                // Any negative scheme value stops the whole save before anything is uploaded, and
                // rows checked earlier are not sent.
                while (i <= this.gcValuation.VisibleRowCount - 1)
                {
                    lnHairCut = Math.Round(Convert.ToDouble(gcValuation.GetCellValue(i, "HairCut")), 4);
                    // Each row becomes valuation~normal~short~rowid~, so HairCut 0.123456,
                    // DPNormal 10, DPShort 5 and ROWID A1 give 0.1235~10~5~A1~.
                    lcString = lcString + lnHairCut + "~";
                    lnNormal = (double)gcValuation.GetCellValue(i, "DPNormal");
                    if (lnNormal < 0)
                    {
                        MessageHelper.Show("Negative not allowed");
                        this.IsLoading = false;
                        return;
                    }
                    lcString = lcString + lnNormal + "~";
                    lnShort = (double)gcValuation.GetCellValue(i, "DPShort");
                    if (lnShort < 0)
                    {
                        MessageHelper.Show("Negative not allowed");
                        this.IsLoading = false;
                        return;
                    }
                    lcString = lcString + lnShort + "~";
                    lcRowId = (string)gcValuation.GetCellValue(i, "ROWID");
                    lcString = lcString + lcRowId + "~";
                    // Rows are separated by line breaks, with none after the last row.
                    if (i != this.gcValuation.VisibleRowCount - 1)
                    {
                        lcString = lcString + Environment.NewLine;
                    }
                    i++;
                }
                lcDistFile = lcString;
                // The name is a random number from 1 to 999999 followed by the UTC time of day
                // with its colons and dot removed, plus .dat.
                string lcFileName = string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".dat";
                // The text is serialized and then compressed, and this byte array is what the
                // uploader sends.
                byte[] Objbyte = ServerSerialization.Client.Serialize(lcDistFile);
                byte[] Objcarray = DeCompressor.GetCompressedByteArray(Objbyte);
                objUploader = new Uploader(lcFileName, Objcarray);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
                objUploader.StartUpload();
            }
            else
                this.IsLoading = false;
        }

        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            // Only the error handler is detached here; IsLoading is reset so the screen is usable
            // again.
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            this.IsLoading = false;
        }

        private void objUploader_FileUploadCompletedForInsertMail(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // Only a finished upload goes on to the service call, which is passed the uploaded
            // file name and an empty row string.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.UpDelDistinctValuationCompleted += new EventHandler<UpDelDistinctValuationCompletedEventArgs>(mClient_UpDelDistinctValuationCompleted1);
                mClient.UpDelDistinctValuationAsync(e.ItemInfo.Name, "");
            }
        }

        /// <summary>
        /// Shared by the Refresh button and the two reload paths that follow a save or a delete.
        /// </summary>
        private void RefreshClick()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetDistinctValuationCompleted += new EventHandler<GetDistinctValuationCompletedEventArgs>(mClient_GetDistinctValuationCompleted);
            mClient.GetDistinctValuationAsync(null);
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" ,STr4="DISTINCTVALUATION"});
            this.ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        public string GetTitle()
        {
            return "Distinct Valuation";
        }

        public Control DefaultFocusableControl
        {
            get { return navCrud; }
        }

        private void GridColumnGenerate()
        {
            grdColumnGenerate = new AppControls.SearchBox();
            grdColumnGenerate.ShowColumnChooser(false);
            // Each pipe-separated entry lines up by position with the same entry in the other five
            // strings, so all six must keep four entries in the same order. The N4 mask matches
            // the four-decimal rounding used for HairCut.
            string HeaderCaption = "Valuation|Normal Scheme Valuation|Short Scheme Valuation|RowID";
            string Width = "95|150|150|10";
            string Mask = "N4|N2|N2|C";
            string FieldName = "HairCut|DPNormal|DPShort|ROWID";
            string bool_IsReadOnly = "Y|Y|Y|N";
            string bool_Visible = "N|N|N|N";
            grdColumnGenerate.Generate(HeaderCaption, FieldName, bool_IsReadOnly, Width, Mask, bool_Visible, gcValuation, "");
        }

        #endregion

        #region GridEvents

        private void mClient_GetDistinctValuationCompleted(object sender, GetDistinctValuationCompletedEventArgs e)
        {
            mClient.GetDistinctValuationCompleted -= new EventHandler<GetDistinctValuationCompletedEventArgs>(mClient_GetDistinctValuationCompleted);
            _listDistinct = new List<Model.GetDistinctValuation>();
            // The grid is filled only when there is no error and the result unpacks into the list;
            // in all cases the loading state is cleared below.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _listDistinct))
                {
                    // The first role flag decides whether the Info button is enabled.
                    bool bool_New = Convert.ToBoolean(e.RoleButton[0]);
                    // Rows are shown in ascending HairCut order, not in the order the service
                    // returned them.
                    gcValuation.ItemsSource = _listDistinct.OrderBy(p => p.HairCut);
                    navCrud.EnableButton(ButtonType.InfoItem, bool_New);
                }
            }
            IsLoading = false;
        }

        private void mClient_UpDelDistinctValuationCompleted1(object sender, UpDelDistinctValuationCompletedEventArgs e)
        {
            // A successful save clears the loading state, starts a reload on a new client and
            // confirms the save; on error, only the loading state is cleared.
            mClient.UpDelDistinctValuationCompleted -= new EventHandler<UpDelDistinctValuationCompletedEventArgs>(mClient_UpDelDistinctValuationCompleted1);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                IsLoading = false;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDistinctValuationCompleted += new EventHandler<GetDistinctValuationCompletedEventArgs>(mClient_GetDistinctValuationCompleted);
                mClient.GetDistinctValuationAsync(null);
                MessageHelper.Show("Record Saved Successfully");
            }
            else
                IsLoading = false;
        }

        private void mClient_UpDelDistinctValuationCompleted(object sender, UpDelDistinctValuationCompletedEventArgs e)
        {
            mClient.UpDelDistinctValuationCompleted -= new EventHandler<UpDelDistinctValuationCompletedEventArgs>(mClient_UpDelDistinctValuationCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // A null result means the row was deleted; any other text from the service is
                // shown as it is.
                if (e.Result == null)
                    MessageHelper.Show("Row Deleted Successfully");
                else
                    MessageHelper.Show(e.Result);
            }
            // The reload runs whether or not the delete reported an error, so the grid shows the
            // stored rows again.
            mClient.GetDistinctValuationCompleted += new EventHandler<GetDistinctValuationCompletedEventArgs>(mClient_GetDistinctValuationCompleted);
            mClient.GetDistinctValuationAsync(null);
        }

        #endregion

        #region Dispose

        public void Dispose()
        {
            // The client is aborted before its handlers are detached, which stops any request
            // still running.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetDistinctValuationCompleted -= new EventHandler<GetDistinctValuationCompletedEventArgs>(mClient_GetDistinctValuationCompleted);
                mClient.UpDelDistinctValuationCompleted -= new EventHandler<UpDelDistinctValuationCompletedEventArgs>(mClient_UpDelDistinctValuationCompleted);
                mClient.UpDelDistinctValuationCompleted -= new EventHandler<UpDelDistinctValuationCompletedEventArgs>(mClient_UpDelDistinctValuationCompleted1);
                mClient = null;
            }
            lstShortcutInfo = null;
            obj = null;
            _listDistinct = null;
            // The grid key handler, the data source and the named controls are released so the
            // closed screen keeps no references to them.
            gcValuation.KeyDown -= new KeyEventHandler(gcValuation_KeyDown);
            this.gcValuation.ItemsSource =null;
            this.grdColumnGenerate= null;
            this.DataContext =null;
            this.LayoutRoot= null;
            this.Content=null;
            this.LayoutRoot=null;
            gcValuation = null;
            grValuation = null;
            colValuation= null;
            colNormalSchemeValuation = null;
            colShortSchemeValuation = null;
            colROWID = null;
            navCrud = null;
        }
        #endregion
    }
}
