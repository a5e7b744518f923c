/*
 * Dialog that lists, adds, overwrites and deletes a user's saved layouts for one panel, through a
 * web service client and a chunked uploader. On load it copies the client code and CurrPage into
 * text boxes and queries the layout names, which the completion handler puts into the combo box.
 * Add and update both go through QuickSave, which uploads CurrLayoutStream with all save
 * parameters packed into the upload's file name. Delete asks for confirmation first and passes the
 * selected combo index along as the async state, so the completion handler knows which entry to
 * remove. Each request shows the progress bar and disables the four layout buttons, and the
 * completion handlers reverse this, so the caller must set CurrPage, lo_ClntCd and
 * CurrLayoutStream before the window loads or saves.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Xml.Linq;

namespace FenraTo.CustomControl
{
    /// <summary>
    /// Row object for the layout query result; the projection in the completion handler fills Str1
    /// with the layout name shown in the combo and Str2 with the second column.
    /// </summary>
    public class tblld
    {
        string mStr1 = null;
        string mStr2 = null;
        string mStr3 = null;
        public string Str1
        {
            get { return mStr1; }
            set { mStr1 = value; }
        }
        public string Str2
        {
            get { return mStr2; }
            set { mStr2 = value; }
        }
        public string Str3
        {
            get { return mStr3; }
            set { mStr3 = value; }
        }
    }

    /// <summary>
    /// Interaction logic for wndSaveLayout.xaml
    /// </summary>
    public partial class wndSaveLayout : DevExpress.Xpf.Core.DXWindow
    {
        /// <summary>
        /// Shared application object that supplies the service URL, the user credentials and the
        /// data string sent with every request.
        /// </summary>
        App mApp = (App)App.Current;
        string mCurrPage = null;
        string mCurrTheme = null;
        string result;

        public string lo_ClntNm = null;
        public string lo_ClntCd = null;
        System.IO.Stream mCurrLayoutStream = null;

        /// <summary>
        /// Proxy for the layout service; the constructor points its endpoint at the application's
        /// current URL before any request is made.
        /// </summary>
        ServiceReference1.Service1Client mWebSrv = new ServiceReference1.Service1Client();

        public delegate void WndEventHandler(string lo_LyoutNm);

        #region Constructor

        public wndSaveLayout()
        {
            InitializeComponent();
            // Marquee style makes the bar an indeterminate busy indicator, since none of the calls
            // report progress.
            pbsProgress.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
            System.ServiceModel.EndpointAddress ep = new System.ServiceModel.EndpointAddress(mApp.Current_Url);
            mWebSrv.Endpoint.Address = ep;
        }
        #endregion

        #region Properties

        public string CurrPage
        {
            get { return mCurrPage; }
            set { mCurrPage = value; }
        }

        public System.IO.Stream CurrLayoutStream
        {
            get { return mCurrLayoutStream; }
            set { mCurrLayoutStream = value; }
        }

        public string CurrTheme
        {
            get { return mCurrTheme; }
            set { mCurrTheme = value; }
        }

        #endregion

        #region Event


        /// <summary>
        /// Text boxes must be filled before FillData runs, because FillData reads the form id back
        /// from txtPanelNm.
        /// </summary>
        private void wndSaveLayout_Loaded(object sender, RoutedEventArgs e)
        {
            txtClntCd.Text = lo_ClntCd;
            txtPanelNm.Text = CurrPage;
            FillData();
        }

        private void btnAddLyut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // All three fields are required; the non-short-circuit | evaluates every check,
                // which is harmless because IsNullOrEmpty has no side effects.
                if (string.IsNullOrEmpty(txtPanelNm.Text) | string.IsNullOrEmpty(txtClntCd.Text) | string.IsNullOrEmpty(cboLyut.DisplayText))
                    {
                    AppControls.MessageHelper.Show(Localization.GetString(210289));
                    return;
                }

                if (!string.IsNullOrEmpty(cboLyut.DisplayText))
                {
                    pbsProgress.Visibility = Visibility.Visible;
                    // Rejects a name that already exists, comparing trimmed text case-sensitively,
                    // so typing "Main " when the list has "Main" counts as a duplicate while
                    // "main" does not.
                    for (int i = 0; i <= cboLyut.Items.Count - 1; i++)
                    {
                        if (cboLyut.DisplayText.Trim() == cboLyut.Items[i].ToString().Trim())
                        {
                            AppControls.MessageHelper.Show(Localization.GetString(210384));
                            return;
                        }
                    }
                    QuickSave(cboLyut.DisplayText, Localization.GetString(155166));
                }
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void btnLoad_Click(object sender, RoutedEventArgs e)
        {
            if (cboLyut.SelectedIndex >= 0)
            {
                string lo_selectedLayout = cboLyut.SelectedText;
            }
        }

        /// <summary>
        /// Deletion only happens after the confirmation window raises WorkDone with true.
        /// </summary>
        private void btnDeletLyut_Click(object sender, RoutedEventArgs e)
        {
            if (cboLyut.SelectedIndex >= 0)
            {
                ConfirmationWindow Confirm = new ConfirmationWindow(Localization.GetString(210493), "");
                Confirm.WorkDone += Confirm_WorkDone;
                Confirm.Show();
            }
        }

        private void Confirm_WorkDone(bool OK)
        {
            if (OK)
            {
                EnableDisableSaveLayoutButtons(false);
                pbsProgress.Visibility = Visibility.Visible;
                // txtPanelNm must hold an integer here, since Convert.ToInt32 throws otherwise;
                // the selected index is the user state that the delete completion handler removes
                // from the combo.
                mWebSrv.DeleteLayoutAsync(mApp.gcUserid, mApp.gcUserPass, Convert.ToInt32(txtPanelNm.Text), cboLyut.DisplayText,
                    mApp.gcDataString, "", cboLyut.SelectedIndex);

            }
        }

        /// <summary>
        /// Overwrites the selected layout with the current stream, using the same upload path as
        /// add but with a different action string.
        /// </summary>
        private void btnUpdtlyut_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (cboLyut.SelectedIndex >= 0)
                {
                    EnableDisableSaveLayoutButtons(false);
                    pbsProgress.Visibility = Visibility.Visible;
                    QuickSave(cboLyut.SelectedItem.ToString(), Localization.GetString(5289));
                }
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// These four handlers keep the two default check boxes opposite: checking one clears the
        /// other and unchecking one sets the other.
        /// </summary>
        private void rdoIsDefaultYes_Checked(object sender, RoutedEventArgs e)
        {
            cbIsLayoutDfltNo.IsChecked = false;
        }

        private void rdoIsDefaultYes_Unchecked(object sender, RoutedEventArgs e)
        {
            cbIsLayoutDfltNo.IsChecked = true;
        }

        private void rdoIsDefaultNo_Checked(object sender, RoutedEventArgs e)
        {
            cblIsLayoutDflt.IsChecked = false;
        }

        private void rdoIsDefaultNo_Unchecked(object sender, RoutedEventArgs e)
        {
            cblIsLayoutDflt.IsChecked = true;
        }
        #endregion Event

        #region Custom Function

        /// <summary>
        /// Sends a query for the layout ids and names that belong to the current user and form id;
        /// the result arrives in the LD_Datatable completion handler.
        /// </summary>
        public void FillData()
        {
            pbsProgress.Visibility = Visibility.Visible;
            // Doubles single quotes so the user id stays inside the quoted SQL literal, and a null
            // user id becomes an empty string.
            string lo_UserId = (mApp.gcUserid ?? "").Replace("'", "''");
            int lo_FormNmID;
            // When the panel text is not an integer, TryParse leaves the id at 0, so the query
            // looks for FormNmID = 0.
            int.TryParse(txtPanelNm.Text, out lo_FormNmID);
            string dataStr = "Select id,Name from tblAdmin_LayoutHD where userid = '" + lo_UserId + "' and FormNmID = " + lo_FormNmID + "";
            // The query text goes over as UTF-16 bytes, and the third argument is the state token
            // that the completion handler compares against to recognise this request.
            mWebSrv.LD_DatatableAsync(System.Text.Encoding.Unicode.GetBytes(dataStr), "", Localization.GetString(210733));
            EnableDisableSaveLayoutButtons(false);
        }

        /// <summary>
        /// Success is signalled by the first two characters of p_Error; a p_Error shorter than two
        /// characters makes Substring throw, which the catch logs.
        /// </summary>
        void loWebSrv_LD_DataTableCompleted(object sender, ServiceReference1.LD_DatatableCompletedEventArgs e)
        {

            try
            {
                if (e.p_Error.Substring(0, 2) == Localization.GetString(150916) )
                {

                 if (e.Result != null)
                 {
                     result = e.p_Error;

                     string lo_ErrAscii = e.Result.ZipName;

                     // A ZipName that begins with the localized marker carries a server message
                     // instead of data, and it is shown to the user as text.
                     if (lo_ErrAscii.Substring(0, 3) == Localization.GetString(150921))
                     {
                         AppControls.MessageHelper.Show(lo_ErrAscii);
                         return;
                     }
                     else
                     {
                         // The payload is unzipped into memory and parsed as XML, with one
                         // descendant element per layout row.
                         MemoryStream mStrm = new MemoryStream(DeCompressor.UnZip(e.Result, true, Localization.GetString(153851)));

                            List<tblld> lotblResCollection = null;


                         if (e.UserState.Equals(Localization.GetString(210733)))
                         {
                                // Element(...).Value throws when a row lacks either child element,
                                // and the catch block logs that exception.
                                lotblResCollection = (from item in XDocument.Load(mStrm).Root.Descendants(Localization.GetString(151051))
                                            select new tblld
                                                     {
                                                         Str1 = item.Element(Localization.GetString(151829)).Value,
                                                         Str2 = item.Element(Localization.GetString(154957)).Value,
                                                     }).ToList();

                                // An empty result leaves the combo's previous items in place;
                                // otherwise the list is rebuilt and the first layout selected.
                                if (lotblResCollection.Count > 0)
                                {
                                    cboLyut.Items.Clear();
                                    for (int i = 0; i <= lotblResCollection.Count - 1; i++)
                                    {
                                        cboLyut.Items.Add(lotblResCollection[i].Str1);
                                    }
                                    cboLyut.SelectedIndex = 0;
                                }
                            }
                         else
                         {
                             AppControls.MessageHelper.Show(Localization.GetString(210746));
                         }
                     }

                 }
                }
                else
                {
                    AppControls.MessageHelper.Show(e.p_Error);
                }

            }
            catch (Exception exp)
            {                
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            pbsProgress.Visibility = Visibility.Collapsed;

            EnableDisableSaveLayoutButtons(true);

        }
       
        void loWebSrv_DeleteLayoutCompleted(object sender, ServiceReference1.DeleteLayoutCompletedEventArgs e)
        {

            try
            {
                if (e.p_Error.Substring(0, 2) == Localization.GetString(150916))
                {

                if (e.Result != null)
                {
                        // UserState is the combo index captured when the delete was requested, so
                        // with items A, B, C and state 1, B is removed and A becomes selected.
                        if (cboLyut.Items.Count > 0 && Convert.ToInt32(e.UserState) >= 0)
                        {
                            cboLyut.Items.RemoveAt(Convert.ToInt32(e.UserState));
                        }

                        if (cboLyut.Items.Count > 0)
                        {
                            cboLyut.SelectedIndex = 0;
                        }

                        // Shows the server's reply with the localized fragment removed.
                        AppControls.MessageHelper.Show(e.Result.Replace(Localization.GetString(210823), ""));
                }
                }
                else
                {
                    AppControls.MessageHelper.Show(e.p_Error);
                }

            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            EnableDisableSaveLayoutButtons(true);

            pbsProgress.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Unpacks the returned zip stream into an array of memory streams through the wrapper.
        /// </summary>
        void loWebSrv_RestoreLayoutCompleted(object sender, ServiceReference1.RestoreLayoutCompletedEventArgs e)
        {
            
            try
            {
                if (e.p_Error.Substring(0, 2) == Localization.GetString(150916))
                {

                    if (e.Result != null)
                    {
                        string lo_ErrAscii = e.Result.ZipName;

                        MemoryStream mStrm = new MemoryStream(e.Result.ZipStream);
                            FenraTo.Wrapper wp = new FenraTo.Wrapper();

                            MemoryStream[] arrMs = null;
                        arrMs = wp.GetViaZipInput(mStrm);
                    }
                }
                else
                {
                    AppControls.MessageHelper.Show(e.p_Error);
                }

            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            EnableDisableSaveLayoutButtons(true);

            pbsProgress.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// The four layout buttons are always switched together, so no button can start a second
        /// request while one is pending.
        /// </summary>
        public void EnableDisableSaveLayoutButtons(bool lb_status)
        {
            btnAddLyut.IsEnabled = lb_status;
            btnUpdtlyut.IsEnabled = lb_status;
            btnDeletLyut.IsEnabled = lb_status;
            btnLoad.IsEnabled = lb_status;
        }

        /// <summary>
        /// Uploads the current layout under the given layout name
        /// </summary>
        private void QuickSave(string lo_LyoutNm, string lo_Action)
        {
            try
            {
                        mCurrLayoutStream.Position = 0;
                        string lo_Separator = Localization.GetString(5674);
                        // Eight fields, each preceded by the separator: user, password, data
                        // string, panel, layout name, default flag and action. A separator inside
                        // a layout name would shift every later field.
                        string lofilename = lo_Separator + mApp.gcUserid + lo_Separator + mApp.gcUserPass + lo_Separator + mApp.gcDataString
                            + lo_Separator + txtPanelNm.Text.Trim() + lo_Separator + lo_LyoutNm + lo_Separator
                            + (cblIsLayoutDflt.IsChecked != true ? "N" : "Y") + lo_Separator + lo_Action;
                        // A new uploader is created for each save, and its completion event hides
                        // the progress bar and re-enables the buttons.
                        FenraTo.GarnoTo mGarnoTo = new FenraTo.GarnoTo(Localization.GetString(210830));
                        mGarnoTo.UploadCompleted += new FenraTo.GarnoTo._UploadEventArgs(mGarnoTo_UploadCompleted);

                        mGarnoTo.UploadFileChunk(mCurrLayoutStream, lofilename);
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Function: Invokes when the upload operation is completed.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void mGarnoTo_UploadCompleted(object sender, FenraTo.UploadEventArgs e)
        {

            try
            {
                // A failed upload shows the error text the uploader returned; a successful one
                // shows a localized confirmation.
                if (!e.IsFileUploaded)
                {
                    string lo_ErrAscii = e.ErrorText;
                    if (lo_ErrAscii.StartsWith(Localization.GetString(150916)))
                    {
                        AppControls.MessageHelper.Show(lo_ErrAscii);
                    }
                    else
                    {
                        AppControls.MessageHelper.Show(lo_ErrAscii);
                    }

                }
                else
                {
                    AppControls.MessageHelper.Show(Localization.GetString(210875));
                }
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            pbsProgress.Visibility = Visibility.Collapsed;
            EnableDisableSaveLayoutButtons(true);
        }

        #endregion
    }
}
