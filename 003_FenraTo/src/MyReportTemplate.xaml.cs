// ReSharper disable All
namespace FenraTo
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.CodeDom.Compiler;
    using System.IO;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Markup;
    using System.Windows.Media;
    using System.Windows.Media.Imaging;
    using System.Windows.Input;
    using Model.Login;
    using FenraTo.AddonProxy;
    using Model;

    public partial class MyReportTemplate : UserControl
    {
        #region Variables
        /// <summary>
        /// ID of the applied template. It is seeded from CurrentCompany.gRptSetting when templates
        /// load, moved by a successful apply, and compared before a delete so that the applied
        /// template cannot be removed.
        /// </summary>
        private int selectedID;
        /// <summary>
        /// This is the action code sent with the next update call: "U" applies and "D" deletes. The
        /// completion handler reads the code sent with its own request.
        /// </summary>
        private string Uact = string.Empty;
        /// <summary>
        /// This is the template picked by the last click or right-click. The completion handler
        /// uses the ID sent with its own request to move selectedID or to drop the item.
        /// </summary>
        private int ImageID;

        /// <summary>
        /// Loaded templates with decoded images. A successful delete replaces this list with a
        /// filtered copy and rebuilds the bound view model from it.
        /// </summary>
        List<ReportImage> lstImageSourceSC = null;

        private ContextMenu mMenu = null;
        /// <summary>
        /// Created once in the constructor. Each request adds its completed handler just before the
        /// async call, and that handler removes itself when it runs.
        /// </summary>
        private AddonServiceClient oProxy = null;
        private EventHandler ClosedEventHandler = null;
        #region View Model Bind Source
        public ReportViewModel mEmployeesViewModel
        {
            // Setting rebinds the image panel: ItemsSource is cleared first and then set to the
            // new list. Getting reads DataContext as a ReportViewModel and yields null when
            // DataContext holds anything else.
            set
            {
                this.layoutImages.ItemsSource = null;
                layoutImages.ItemsSource = value;
            }
            get { return this.DataContext as ReportViewModel; }
        }
        #endregion
        #endregion
   
        public MyReportTemplate()
        {
            InitializeComponent();
            oProxy = ServiceFactory.CreateAddonServiceClient();
        }

        #region Templates

        public void GetReportTemplates()
        {
            // Without a current report setting nothing is requested, and the panel keeps its
            // previous items.
            if (CurrentCompany.gRptSetting != null)
            {
                selectedID = CurrentCompany.gRptSetting.ID;
                oProxy.GetAllTemplatesCompleted +=oProxy_GetAllTemplatesCompleted;
                oProxy.GetAllTemplatesAsync(null);
            }
        }

        void oProxy_GetAllTemplatesCompleted(object sender, GetAllTemplatesCompletedEventArgs e)
        {
            // The handler unsubscribes first, so the early returns below still leave the client
            // ready for the next request.
            oProxy.GetAllTemplatesCompleted -= oProxy_GetAllTemplatesCompleted;
            List<ListContainer> ListPropertyCollction = null;
            // A false result from either DeCompressor step ends the handler and leaves the
            // displayed templates unchanged.
            if (!DeCompressor.ErrorHandle(e.Error, "", null, ""))
                return;
            if (!DeCompressor.Execute(e.Result, e.Error, out ListPropertyCollction))
                return;
            List<ImageSourceSC> lst = new List<ImageSourceSC>();
            // Only the first container's ListItem is deserialized into the template list, and it
            // replaces the empty list created just above.
            lst = DeCompressor.Execute<List<ImageSourceSC>>(ListPropertyCollction[0].ListItem, "");
            lstImageSourceSC = new List<ReportImage>();
            BitmapImage objB;
            foreach (var item in lst)
            {
              // Each template's raw bytes become a BitmapImage, paired with its Id for display.
              objB = ConvertReportImage(item.ImageData);
              lstImageSourceSC.Add(new ReportImage { Id = item.Id, Img = objB });
            }
            // This assignment wraps each image in a ViewModel and rebinds layoutImages.
            mEmployeesViewModel = new ReportViewModel(lstImageSourceSC);
        }

        BitmapImage ConvertByteToImage(byte[] bImagebyte)
        {
            var bi = new BitmapImage();

            return bi;


        }


        /// <summary>
        /// With CacheOption set to OnLoad, the image is fully decoded during EndInit, before the
        /// using block disposes the MemoryStream, so the returned image no longer needs the stream.
        /// A null array throws from the MemoryStream constructor.
        /// </summary>
        public BitmapImage ConvertReportImage(byte[] array)
        {
            using (System.IO.MemoryStream ms = new System.IO.MemoryStream(array))
            {
                var image = new BitmapImage();
                image.BeginInit();
                image.CacheOption = BitmapCacheOption.OnLoad;
                image.StreamSource = ms;
                image.EndInit();
                return image;
            }
        }
        #endregion

        private void ApplyTemplate(int ID, bool isDelete)
        {
            oProxy.UpdateSelectedTemplateCompleted += oProxy_UpdateSelectedTemplateCompleted;
            // ID and Uact go both as call arguments and as a Tuple user state, which the
            // completion handler unpacks.
            oProxy.UpdateSelectedTemplateAsync(ID, Uact, new Tuple<int, string>(ID, Uact));
        }

        void oProxy_UpdateSelectedTemplateCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            oProxy.UpdateSelectedTemplateCompleted -= oProxy_UpdateSelectedTemplateCompleted;
            // On error the message is shown, and neither selectedID nor the list changes.
            if (e.Error != null)
            {
                AppControls.MyMessageHelper.ShowError(e.Error);
                return;
            }
            else
            {
                var request = (Tuple<int, string>)e.UserState;
                // For a request sent as (7, "U"), selectedID becomes 7 and a success message
                // appears. For (7, "D"), every item with Id 7 is filtered out and the panel is
                // rebound. Any other code changes nothing.
                if (request.Item2 == "U")
                {
                    selectedID = request.Item1;
                    AppControls.MyMessageHelper.ShowMessage("Applied Successfully");
                }
                else if (request.Item2 == "D")
                {
                    lstImageSourceSC = lstImageSourceSC.Where(s => s.Id != request.Item1).ToList();
                    mEmployeesViewModel = new ReportViewModel(lstImageSourceSC);
                }
            }
        }

        private void ImageContainer_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            Uact = "U";
            ImageContainer temp = (ImageContainer)sender;
            // The apply runs only when the confirmation dialog closes with a true DialogResult.
            // The clicked container is captured here, and its ViewModel's imgid is read at that
            // moment.
            AppControls.MyMessageHelper.Closed += (src, res) =>
                {
                    if (AppControls.MyMessageHelper.DialogResult.Value)
                    {
                        ImageID = ((ViewModel)temp.DataContext).imgid;
                        ApplyTemplate(ImageID, false);
                    }
                };
            AppControls.MyMessageHelper.ShowConfirmation("Do you want to apply this template?");
        }

        /// <summary>
        /// Builds a fresh one-item context menu on each right-click and places it at the pointer
        /// position. The target template ID is fixed now, before the menu choice is made.
        /// </summary>
        void ImageContainer_MouseRightButtonDown(object sender, MouseButtonEventArgs e)
        {
            Uact = "D";
            mMenu = new ContextMenu();
            MenuItem mMenuItem = null;
            // Marking the event handled means later handlers for this right-click see it as
            // already dealt with.
            e.Handled = true;

   
            ImageContainer temp = (ImageContainer)sender;
            ImageID = ((ViewModel)temp.DataContext).imgid;

            mMenuItem = new MenuItem();
            mMenuItem.Header = "Delete";
            mMenu.Items.Add(mMenuItem);
            mMenuItem.Click += new RoutedEventHandler(mMenuItem_Click);

            mMenu.IsOpen = true;
            mMenu.VerticalOffset = e.GetPosition(null).Y;
            mMenu.HorizontalOffset = e.GetPosition(null).X;
        }

        void mMenuItem_Click(object sender, RoutedEventArgs e)
        {
            // Delete is refused for the applied template. For example, with template 3 applied,
            // choosing Delete on template 3 only shows this message.
            if (selectedID == ImageID)
            {
                AppControls.MyMessageHelper.ShowMessage("You can not delete because this template is applied");
                return;
            }
            var item = sender as MenuItem;
    
            // The delete request goes out only when the confirmation closes with true, using the
            // ImageID set by the right-click.
            AppControls.MyMessageHelper.Closed += (src, res) =>
                {
                    if(AppControls.MyMessageHelper.DialogResult.Value)
                        ApplyTemplate(ImageID, true);
                };
            AppControls.MyMessageHelper.ShowConfirmation("Do you want to delete this template?");
        }

        public void Dispose()
        {
            // Removing both completed handlers before aborting the client means a reply that is
            // still pending finds no handler on this control.
            if (oProxy != null)
            {
                oProxy.GetAllTemplatesCompleted -= oProxy_GetAllTemplatesCompleted;
                oProxy.UpdateSelectedTemplateCompleted -= oProxy_UpdateSelectedTemplateCompleted;
                oProxy.Abort();
                oProxy = null;
            }
            ClosedEventHandler = null;
            if(lstImageSourceSC != null)
            {
                lstImageSourceSC.Clear();
                lstImageSourceSC = null;
            }
            // mEmployeesViewModel reads DataContext, so this clears whatever ReportViewModel sits
            // there. Setting it to null then clears layoutImages.ItemsSource.
            if (mEmployeesViewModel != null)
            {
                mEmployeesViewModel.Clear();
                mEmployeesViewModel = null;
            }
            layoutImages.DataContext = null;
            layoutImages.ItemsSource = null;
            layoutImages = null;
            mMenu = null;
            TemplateContent = null;
            ThemeChaneIndicator = null;
            Uact = null;
            DataContext = this.Content = null;
        }
    }

    /// <summary>
    /// Tile hosting one template image. On left-button release it sets Controller.IsMouseEntered,
    /// but only when Controller.IsMouseLeftButtonDown is true and the tile's direct parent is a
    /// FlowLayoutControl.
    /// </summary>
    public class ImageContainer : DevExpress.Xpf.Core.ContentControlBase
    {
        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonUp(e);
            if (Controller.IsMouseLeftButtonDown == true)
            {
                DevExpress.Xpf.LayoutControl.FlowLayoutControl fLayout = this.Parent as DevExpress.Xpf.LayoutControl.FlowLayoutControl;
                if (fLayout != null)
                {
                    Controller.IsMouseEntered = true;
                }
            }
        }
    }
    /// <summary>
    /// Binding item for one tile: imgid is what the click handlers read to pick the template, and
    /// ImageSource is the decoded image.
    /// </summary>
    public class ViewModel
    {
        public BitmapImage ImageSource { get; set; }
        public int imgid { get; set; }
        public ViewModel()
        {
        }
        public ViewModel(ReportImage _R)
        {
            imgid = _R.Id;
            ImageSource = _R.Img;
        }
    }

    /// <summary>
    /// Bindable list with one ViewModel per report image, in input order.
    /// </summary>
    public class ReportViewModel : List<ViewModel>
    {
        public ReportViewModel(IEnumerable<ReportImage> model)
        {
            foreach (var item in model)
                this.Add(new ViewModel(item));
        }
    }

    /// <summary>
    /// Pairs a template Id with its decoded image; lists of these feed ReportViewModel.
    /// </summary>
    public class ReportImage
    {
       public int Id { get; set; }
       public BitmapImage Img { get; set; }
       public byte[] ImgData { get; set; }
    }
}
