/*
 * Shows a client's stored documents in six sections (LD, CCM, KYC, NSDL, CDSL and PERSONAL), each
 * with a button, a list and a shared viewer. A button click calls GetImages with the button's text
 * and a section key. GetImages clears that section, then sends an asynchronous request that
 * carries the key as its user state. The completion handler uses that key to fill the matching
 * list. Picking a list entry fills the date and file-name fields and shows the entry in either the
 * image viewer or the PDF viewer. Dispose detaches the service and event handlers and then
 * releases every named control.
 */
using AppControls;
using TalteTra;
using FenraTo.QueryDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class DashBoardImages : BaseControl, IBaseControl
    {
        /// <summary>
        /// Static, so one delegate is shared by every instance of this control. It is told the IMG
        /// tab is Loading when a request starts and Loaded when any reply arrives.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        #region Constructor

        public DashBoardImages()
        {
            InitializeComponent();
        }

        #endregion
        #region Properties

        string _ClientCode;
        /// <summary>
        /// The client code is written into the LD, CCM, KYC and PERSONAL button texts. Those texts,
        /// not this field, are what the click handlers send as the request key.
        /// </summary>
        public string ClientCode
        {
            get
            {
                return _ClientCode;
            }
            set
            {
                _ClientCode = value;
                btnPrsnlImage.Text = btnKycImage.Text = btnCcmImage.Text = btnLDImage.Text = _ClientCode;
            }
        }
        string _NSDLBoid;
        /// <summary>
        /// Besides filling the NSDL button text, this value is sent as the account id when
        /// GetImages runs for the NSDL section.
        /// </summary>
        public string NSDLBoid
        {
            get
            {
                return _NSDLBoid;
            }
            set
            {
                _NSDLBoid = value;
                btnNSDLImage.Text = _NSDLBoid;
            }
        }

        int _NSDLFirmNo;
        /// <summary>
        /// Sent unchanged with every image request, whatever the section.
        /// </summary>
        public int NSDLFirmNo
        {
            get { return _NSDLFirmNo; }
            set { _NSDLFirmNo = value; }
        }
        string _CDSLBoid;
        /// <summary>
        /// Sent as the account id for every section except NSDL, so LD, CCM, KYC and PERSONAL
        /// requests also carry it.
        /// </summary>
        public string CDSLBoid
        {
            get
            {
                return _CDSLBoid;
            }
            set
            {
                _CDSLBoid = value;
                btnCDSLImage.Text = _CDSLBoid;
            }
        }
        #endregion

        #region Service Client

        /// <summary>
        /// Created by the first GetImages call and reused after that. Dispose aborts it and sets it
        /// back to null.
        /// </summary>
        QuanevoDataServiceClient _QuanevoProxy = null;

        #endregion

        #region Control Event

        #region For LD

        /// <summary>
        /// Each button handler passes its own current Text and a fixed section key. A blank text
        /// makes GetImages do nothing.
        /// </summary>
        private void btnLDImage_Click(object sender, RoutedEventArgs e)
        {
            GetImages(btnLDImage.Text, "LD");
        }

        #endregion

        #region For CCM

        private void btnCCMImage_Click(object sender, RoutedEventArgs e)
        {
            GetImages(btnCcmImage.Text, "CCM");
        }

        #endregion

        #region For KYC

        private void btnKYCImage_Click(object sender, RoutedEventArgs e)
        {
            GetImages(btnKycImage.Text, "KYC");
        }

        #endregion

        #region For NSDL

        private void btnNSDLImage_Click(object sender, RoutedEventArgs e)
        {
            // The NSDL key is the only one that makes GetImages send NSDLBoid instead of CDSLBoid.
            GetImages(btnNSDLImage.Text, "NSDL");
        }

        #endregion

        #region For CDSL

        private void btnCDSLImage_Click(object sender, RoutedEventArgs e)
        {
            GetImages(btnCDSLImage.Text, "CDSL");
        }
        #endregion
        #region For Personel

        private void btnPrsnlImage_Click(object sender, RoutedEventArgs e)
        {
            GetImages(btnPrsnlImage.Text, "PERSONAL");
        }
        #endregion
        #region For Images

        /// <summary>
        /// One handler serves all the lists. The sender's Tag must hold one of the six section keys
        /// so the code knows which list's selection to read.
        /// </summary>
        private void Images_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            string vSoftwareType = Convert.ToString(((DevExpress.Xpf.Editors.ListBoxEdit)sender).Tag);
            if (!string.IsNullOrWhiteSpace(vSoftwareType))
            {
                modDashBoardImages vDetails = null;
                // The selected item is read only from the list named by the tag. If that list has
                // no selection, or its item is not a modDashBoardImages, vDetails stays null.
                if (vSoftwareType == "LD" && lstLDImages.SelectedItem != null)
                    vDetails = lstLDImages.SelectedItem as modDashBoardImages;
                else if (vSoftwareType == "CCM" && lstCCMImages.SelectedItem != null)
                    vDetails = lstCCMImages.SelectedItem as modDashBoardImages;
                else if (vSoftwareType == "KYC" && lstKYCImages.SelectedItem != null)
                    vDetails = lstKYCImages.SelectedItem as modDashBoardImages;
                else if (vSoftwareType == "NSDL" && lstNSDLImages.SelectedItem != null)
                    vDetails = lstNSDLImages.SelectedItem as modDashBoardImages;
                else if (vSoftwareType == "CDSL" && lstCDSLImages.SelectedItem != null)
                    vDetails = lstCDSLImages.SelectedItem as modDashBoardImages;
                else if (vSoftwareType == "PERSONAL" && lstPrsnlImages.SelectedItem != null)
                    vDetails = lstPrsnlImages.SelectedItem as modDashBoardImages;

                // A null vDetails means nothing usable is selected, for example after ClearControl
                // empties the list. In that case only the image viewer is blanked; the two text
                // fields keep their old values.
                if (vDetails != null)
                {                   
                    txtDocumentFor.Text = vDetails.cFileName;
                    // A missing date gives an empty string. Otherwise the date is shown as
                    // two-digit day, two-digit month and four-digit year, separated by slashes.
                    txtDocumentDate.Text = vDetails.dFileDate.HasValue ? Convert.ToDateTime(vDetails.dFileDate).ToString("dd/MM/yyyy") : "";

                    if (vDetails.ImageByte != null && vDetails.ImageByte.Length > 0)
                    {
                        // CheckIsPDF also switches which viewer is visible, so it must run before
                        // either viewer gets its source. Entries with no bytes change nothing in
                        // the viewers.
                        if (!CheckIsPDF(vDetails, vSoftwareType))
                            imgView.ImageSource = MenuPage.ConvertBytetoImage(vDetails.ImageByte);
                        else
                        {
                            // A PDF is not built from ImageByte. It is loaded by address from the
                            // Download path under the application's Host, using the entry's file
                            // name, so that file must exist on the host.
                            Uri uri = new Uri((Application.Current as App).Host + "Download//" + vDetails.cFileName);
                            pdfViewer.DocumentSource = uri;
                        }
                    }                    
                }
                else
                    imgView.ImageSource = null;
            }
        }
        #endregion
        #endregion

        #region Logic

        /// <summary>
        /// Starts loading one section's documents. The reply is handled later in
        /// _QuanevoProxy_GetClientImagesCompleted, which picks the list to fill from the user
        /// state.
        /// </summary>
        private void GetImages(string vClientCode, string vSoftwareType)
        {
            // With a blank code or key, nothing happens: the loading flag and the tab indicator
            // stay as they were.
            if (!string.IsNullOrWhiteSpace(vClientCode) && !string.IsNullOrWhiteSpace(vSoftwareType))
            {
                IsLoading = true;

                if (_QuanevoProxy == null)
                {
                    _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();
                    // Attached once per proxy and detached in Dispose, so each completion runs the
                    // handler exactly once.
                    _QuanevoProxy.GetClientImagesCompleted += new EventHandler<GetClientImagesCompletedEventArgs>(_QuanevoProxy_GetClientImagesCompleted);
                }
                
                // The indicator is set to Loading before the request is sent. The completion
                // handler sets it back to Loaded even when the reply is an error.
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator.Invoke(DashBoardForms.IMG, PageStatus.Loading);

                // Clearing first empties the section's list and both viewers, so stale entries
                // never remain while the reply is pending or after it fails.
                ClearControl(vSoftwareType);
                // The section key is passed twice: once as a request argument, and once as the
                // user state that comes back in e.UserState to choose the target list.
                _QuanevoProxy.GetClientImagesAsync(vClientCode, NSDLFirmNo, vSoftwareType == "NSDL" ? NSDLBoid : CDSLBoid, vSoftwareType, vSoftwareType);
            }
        }

        /// <summary>
        /// Only the LD, KYC, CCM and PERSONAL sections can be PDF, based on the last three letters
        /// of the file name ignoring case. NSDL and CDSL entries are always treated as images. As a
        /// side effect, the method shows one viewer and hides the other.
        /// </summary>
        private bool CheckIsPDF(modDashBoardImages vDetails, string vSoftwareType)
        {
            bool IsPDf = false;

            if (vDetails != null)
            {
                switch (vSoftwareType)
                {
                    case "LD":
                    case "KYC":
                    case "CCM":
                    case "PERSONAL":
                        // For example, "scan.pdf" has length 8, so its last three letters "pdf"
                        // become "PDF" and the result is true. A name that is exactly "PDF" fails
                        // the length test and is treated as an image.
                        if (vDetails.cFileName.Length > 3 && vDetails.cFileName.Substring(vDetails.cFileName.Length - 3, 3).ToUpper() == "PDF")
                            IsPDf = true;
                        break;

                    case "NSDL":
                        break;

                    case "CDSL":
                        break;
                }
            }
            // The visibility change happens here, even when vDetails is null. In that case the
            // image viewer is shown.
            if (IsPDf)
            {
                pdfViewer.Visibility = Visibility.Visible;
                imgView.Visibility = Visibility.Collapsed;
            }
            else
            {
                pdfViewer.Visibility = Visibility.Collapsed;
                imgView.Visibility = Visibility.Visible;
            }
            return IsPDf;
        }

        /// <summary>
        /// Both viewers are always blanked. Then only the named section's list is emptied, or every
        /// list for "ALL". Any other key leaves all the lists as they are.
        /// </summary>
        public void ClearControl(string vSoftwareType)
        {
            imgView.ImageSource = null;
            pdfViewer.DocumentSource = null;

            switch (vSoftwareType)
            {
                case "LD":
                    lstLDImages.ItemsSource = null;
                    break;

                case "KYC":
                    lstKYCImages.ItemsSource = null;
                    break;

                case "CCM":
                    lstCCMImages.ItemsSource = null;
                    break;
                case "PERSONAL":
                    lstPrsnlImages.ItemsSource = null;
                    break;

                case "NSDL":
                    lstNSDLImages.ItemsSource = null;
                    break;

                case "CDSL":
                    lstCDSLImages.ItemsSource = null;
                    break;

                case "ALL":
                    lstLDImages.ItemsSource = lstCCMImages.ItemsSource = lstKYCImages.ItemsSource = lstNSDLImages.ItemsSource = lstCDSLImages.ItemsSource =lstPrsnlImages.ItemsSource = null;
                    break;
            }
        }
        #endregion

        #region Result
        
        /// <summary>
        /// Runs when the proxy call completes. It turns off the loading state before checking the
        /// result, so a failed call still ends the busy display.
        /// </summary>
        private void _QuanevoProxy_GetClientImagesCompleted(object sender, GetClientImagesCompletedEventArgs e)
        {
            IsLoading = false;

            if (UpdateTabIndicator != null)
                UpdateTabIndicator.Invoke(DashBoardForms.IMG, PageStatus.Loaded);

            List<modDashBoardImages> lstReturnData = new List<modDashBoardImages>();

            // The list is filled only when ErrorHandle accepts e.Error and Execute unpacks
            // e.Result. Otherwise the section stays empty, as ClearControl left it.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstReturnData))
            {
                // The user state is the section key sent by GetImages. A reply whose key matches
                // none of the six sections is dropped.
                if (Convert.ToString(e.UserState) == "LD")
                    lstLDImages.ItemsSource = lstReturnData;
                else if (Convert.ToString(e.UserState) == "CCM")
                    lstCCMImages.ItemsSource = lstReturnData;
                else if (Convert.ToString(e.UserState) == "KYC")
                    lstKYCImages.ItemsSource = lstReturnData;
                else if (Convert.ToString(e.UserState) == "NSDL")
                    lstNSDLImages.ItemsSource = lstReturnData;
                else if (Convert.ToString(e.UserState) == "CDSL")
                    lstCDSLImages.ItemsSource = lstReturnData;
                else if (Convert.ToString(e.UserState) == "PERSONAL")
                    lstPrsnlImages.ItemsSource = lstReturnData;
            }
        }
        #endregion

        #region IBaseControl Member
        public string GetTitle()
        {
            return "Dash Board Images";
        }

        /// <summary>
        /// The LD button is the control offered for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return btnLDImage; }
        }
        #endregion
        #region IDisposable Member

        /// <summary>
        /// Tears down the control. The order matters because the property setters used below write
        /// into button controls that are only released later in this method.
        /// </summary>
        public void Dispose()
        {
            if (_QuanevoProxy != null)
            {
                // Detaching before Abort keeps a reply that completes during teardown from
                // reaching controls that are being set to null.
                _QuanevoProxy.GetClientImagesCompleted -= new EventHandler<GetClientImagesCompletedEventArgs>(_QuanevoProxy_GetClientImagesCompleted);
                _QuanevoProxy.Abort();
                _QuanevoProxy = null;
            }

            lstLDImages.SelectedIndexChanged -= new RoutedEventHandler(Images_SelectedIndexChanged);
            lstCCMImages.SelectedIndexChanged -= new RoutedEventHandler(Images_SelectedIndexChanged);
            lstKYCImages.SelectedIndexChanged -= new RoutedEventHandler(Images_SelectedIndexChanged);
            lstNSDLImages.SelectedIndexChanged -= new RoutedEventHandler(Images_SelectedIndexChanged);
            lstCDSLImages.SelectedIndexChanged -= new RoutedEventHandler(Images_SelectedIndexChanged);

            // Because the field is static, this clears the tab callback for the whole class, not
            // just for this instance.
            UpdateTabIndicator = null;

            _ClientCode = null;
            // Going through the setter writes null into the button texts. That must happen before
            // those buttons are set to null further down, or the setter would dereference null.
            ClientCode = null;

            _NSDLBoid = null;
            NSDLBoid = null;

            _CDSLBoid = null;
            CDSLBoid = null;

            // The accordion's bound source is cleared before its items are removed.
            if (acrImages != null)
            {
                acrImages.ItemsSource = null;
                acrImages.Items.Clear();
            }
            // Each section is released in the same pattern: accordion item, button, layout group,
            // scroll viewer and list, with null checks only where the code shows them.
            acrLD.Header = null;
            acrLD.ItemContainerStyle = null;
            acrLD = null;
            if (btnLDImage != null)
            {
                btnLDImage.Buttons.Clear();
                btnLDImage = null;
            }
            lytGrpLdImage.Children.Clear();
            lytGrpLdImage = null;
            if (scrlLD != null)
            {
                scrlLD.Content = null;
                scrlLD = null;
            }
            if (lstLDImages != null)
            {
                lstLDImages.ItemsSource = null;
                lstLDImages.ItemTemplate = null;
                lstLDImages.DisplayMember = null;
                lstLDImages.ValueMember = null;
                lstLDImages = null;
            }
            acrCCM.Header = null;
            acrCCM.ItemContainerStyle = null;
            acrCCM = null;
            if (btnCcmImage != null)
            {
                btnCcmImage.Buttons.Clear();
                btnCcmImage = null;
            }
            lytGrpCcmImage.Children.Clear();
            lytGrpCcmImage = null;
            if (scrlCCM != null)
            {
                scrlCCM.Content = null;
                scrlCCM = null;
            }
            if (lstCCMImages != null)
            {
                lstCCMImages.ItemsSource = null;
                lstCCMImages.ItemTemplate = null;
                lstCCMImages.DisplayMember = null;
                lstCCMImages.ValueMember = null;
                lstCCMImages = null;
            }
            acrKyc.Header = null;
            acrKyc.ItemContainerStyle = null;
            acrKyc = null;
            if (btnKycImage != null)
            {
                btnKycImage.Buttons.Clear();
                btnKycImage = null;
            }
            lytGrpKycImage.Children.Clear();
            lytGrpKycImage = null;
            if (scrlkYC != null)
            {
                scrlkYC.Content = null;
                scrlkYC = null;
            }
            if (lstKYCImages != null)
            {
                lstKYCImages.ItemsSource = null;
                lstKYCImages.ItemTemplate = null;
                lstKYCImages.DisplayMember = null;
                lstKYCImages.ValueMember = null;
                lstKYCImages = null;
            }
            acrNSDL.Header = null;
            acrNSDL.ItemContainerStyle = null;
            acrNSDL = null;
            if (btnNSDLImage != null)
            {
                btnNSDLImage.Buttons.Clear();
                btnNSDLImage = null;
            }
            lytGrpNSDLImage.Children.Clear();
            lytGrpNSDLImage = null;
            if (scrlNSDL != null)
            {
                scrlNSDL.Content = null;
                scrlNSDL = null;
            }
            if (lstNSDLImages != null)
            {
                lstNSDLImages.ItemsSource = null;
                lstNSDLImages.ItemTemplate = null;
                lstNSDLImages.DisplayMember = null;
                lstNSDLImages.ValueMember = null;
                lstNSDLImages = null;
            }
            acrCDSL.Header = null;
            acrCDSL.ItemContainerStyle = null;
            acrCDSL = null;
            if (btnCDSLImage != null)
            {
                btnCDSLImage.Buttons.Clear();
                btnCDSLImage = null;
            }
            lytGrpCDSLImage.Children.Clear();
            lytGrpCDSLImage = null;
            if (scrlCDSL != null)
            {
                scrlCDSL.Content = null;
                scrlCDSL = null;
            }
            if (lstCDSLImages != null)
            {
                lstCDSLImages.ItemsSource = null;
                lstCDSLImages.ItemTemplate = null;
                lstCDSLImages.DisplayMember = null;
                lstCDSLImages.ValueMember = null;
                lstCDSLImages = null;
            }
            acrPrsnl.Header = null;
            acrPrsnl.ItemContainerStyle = null;
            acrPrsnl = null;
            lytGrpPrsnlImage.Children.Clear();
            lytGrpPrsnlImage = null;
            if (btnPrsnlImage != null)
            {
                btnPrsnlImage.Buttons.Clear();
                btnPrsnlImage = null;
            }
            if (lstPrsnlImages != null)
            {
                lstPrsnlImages.ItemsSource = null;
                lstPrsnlImages.ItemTemplate = null;
                lstPrsnlImages.DisplayMember = null;
                lstPrsnlImages.ValueMember = null;
                lstPrsnlImages = null;
            }
            grdImageView.Children.Clear();
            grdImageView = null;
            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;
            txtDocumentDate.Text = null;
            txtDocumentDate = null;
            txtDocumentFor.Text = null;
            txtDocumentFor = null;
            imgView.ImageSource = null;
            imgView = null;
            pdfViewer.DocumentSource = null;
            pdfViewer = null;
            grdMain.Children.Clear();
            grdMain = null;
            // Resource entries are set to null under their keys rather than removed from the
            // dictionary.
            this.Resources["ImageConverter"] = null;
            this.Resources["contentItemStyle"] = null;            
            this.Resources["ItemTemplate"] = null;
            // The root's DataContext is cleared before its children are removed and the field is
            // released last.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }
        #endregion
    }
}
