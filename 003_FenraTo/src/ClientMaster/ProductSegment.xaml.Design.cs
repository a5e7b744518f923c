/*
 * Builds the segment and product activation panel and exposes the row lists of its two grids as
 * typed properties. The constructor builds the visual tree, seeds all three lists empty and hooks
 * the segment grid's cell-changed handler. The two properties read and write the grids'
 * ItemsSource directly, so a property and its grid always refer to the same list.
 */
using System.Windows;

namespace FenraTo.ClientMaster 
{
    
    
    /// <summary>
    /// ProductSegment
    /// </summary>
    public partial class ProductSegment 
    {
        #region Class Constructors

        #region DEFAULT CONSTRUCTOR

        public ProductSegment()
        {
            // This must run first, because the context setters below write to grdSegment and
            // grdProduct, which exist only after the visual tree is built.
            InitializeComponent();
            SegmentDetailContext = new System.Collections.Generic.List<Model.SegmentActivationDetailsSC>();
            ProductDetailContext = new System.Collections.Generic.List<Model.ProductActivationDetailsSC>();
            CommodityitemContext = new System.Collections.Generic.List<Model.CommodityitemsSC>();
            // getRecord removes this handler before adding it again, so the grid keeps one
            // subscription rather than stacking a second one.
            this.grvwSegment.CellValueChanged += grvwSegment_CellValueChanged;
        }
        #endregion DEFAULT CONSTRUCTOR

        #region Variable Declarations
       private App app = Application.Current as App;
       FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;
       private ClientMaster.Helper.StaticCollection _static = new Helper.StaticCollection();
       /// <summary>
       /// AddDefault replaces this with a new settings object each time it attaches a combo, so
       /// after that call it holds the last one attached.
       /// </summary>
       private DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings lcdpidcond = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
       private DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings lcFlag = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
       public System.Collections.Generic.List<Model.CommodityitemsSC> CommodityitemContext = new System.Collections.Generic.List<Model.CommodityitemsSC>();

       /// <summary>
       /// Once a Cancel answer sets this, the "Mark this to All?" prompts in both grids stop
       /// showing, and only Dispose clears it again.
       /// </summary>
       private bool _CancelFlag = false;
        #endregion Variable Declarations

        public System.Collections.Generic.List<Model.SegmentActivationDetailsSC> SegmentDetailContext
        {
            get
            {
                // The cast uses as, so this returns null when the grid has no source or holds a
                // list of another type.
                return this.grdSegment.ItemsSource as System.Collections.Generic.List<Model.SegmentActivationDetailsSC>;
			}
            set
            {
                this.grdSegment.ItemsSource = value;
			}
        }

        public System.Collections.Generic.List<Model.ProductActivationDetailsSC> ProductDetailContext
        {
            get
            {
                return this.grdProduct.ItemsSource as System.Collections.Generic.List<Model.ProductActivationDetailsSC>;
            }
            set
            {
                this.grdProduct.ItemsSource = value;
            }
        }
        #endregion Class Constructors
    }
}
