/*
 * Wraps the leRegion lookup editor as a region picker. Its label and width come from two
 * dependency properties that the constructor binds. Assigning ItemsSource keeps a typed copy of
 * the region list and shows the first region's CROCODE. When the popup closes, the regions flagged
 * NSelect are joined into a comma-separated CROCODE string. That string is written back to the
 * editor and raised through RegionPopupClosedHandler. So the selection lives in the NSelect flags
 * of the list items.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using Model;

namespace AppControls
{
    public partial class LookupEditRegionMaster : UserControl
    {
        /// <summary>
        /// Names of the two dependency properties, matching the strings given to
        /// DependencyProperty.Register.
        /// </summary>
        public const string PropertyLabel = "LabelLookupEditRegion";
        public const string PropertyWidth = "WidthLookupEditRegion";

        #region Dependancy Properties 

        public static readonly DependencyProperty LabelLookupEditRegionProperty =
          DependencyProperty.Register("LabelLookupEditRegion", typeof(string),
          typeof(LookupEditRegionMaster), new PropertyMetadata(string.Empty));

        public static readonly DependencyProperty WidthLookupEidtRegionProperty =
              DependencyProperty.Register("WidthLookupEditRegion", typeof(string),
              typeof(LookupEditRegionMaster), new PropertyMetadata(string.Empty));
        #endregion Dependancy Properties

        #region PublicVarialbes
        public int SelectedIndex
        {
            get { return leRegion.SelectedIndex; }
            set { leRegion.SelectedIndex = value; }
        }

        public IEnumerable ItemsSource
        {
            get { return ((IEnumerable)leRegion.ItemsSource); }
            set { leRegion.ItemsSource = value;
                // The value is cast directly, so it must be a List<GetRegionMaster> or null; the
                // popup handler reads this field later.
                regionList = (List<GetRegionMaster>)leRegion.ItemsSource;
                if (regionList != null && regionList.Count > 0)
                    leRegion.Text = regionList.FirstOrDefault().CROCODE;
            }
        }
        public object SelectedItem
        {
            get { return leRegion.SelectedItem; }
            set { leRegion.SelectedItem = value; }
        }
        #endregion PublicVariables
        #region PrivateVariables
        private List<GetRegionMaster> regionList;
        #endregion PrivateVariables
        public LookupEditRegionMaster()
        {
            InitializeComponent();

            // Both bindings use this control as source, so setting LabelLookupEditRegion or
            // WidthLookupEditRegion flows into the layout item label and the editor width.
            layoutItemLookUpEdit.SetBinding(LayoutItem.LabelProperty, new Binding("LabelLookupEditRegion") { Source = this, Mode = BindingMode.TwoWay });
            leRegion.SetBinding(LookUpEdit.WidthProperty, new Binding("WidthLookupEditRegion") { Source = this, Mode = BindingMode.TwoWay });

            leRegion.PopupClosed += leRegion_PopupClosed;
        }

        public delegate void RegionLookupEditRowSelected(dynamic SelectedRecord);

        public event RegionLookupEditRowSelected RegionPopupClosedHandler;

        public string LabelLookupEditRegion
        {
            get
            {
                return (string)GetValue(LabelLookupEditRegionProperty);
            }
            set
            {
                SetValue(LabelLookupEditRegionProperty, value);
            }
        }

        public string WidthLookupEditRegion
        {
            get
            {
                return (string)GetValue(WidthLookupEidtRegionProperty);
            }
            set
            {
                SetValue(WidthLookupEidtRegionProperty, value);
            }
        }

        private void leRegion_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Any exception, such as one from a null or empty regionList, is shown through
            // MessageHelper.Show instead of propagating.
            try
            {
                // With no subscriber nothing is joined and the editor text is left as it is.
                if (RegionPopupClosedHandler != null)
                {
                    // Example: items with CROCODE N and S flagged NSelect build "N,S,", which is
                    // trimmed below to "N,S".
                    var selectedRegions = (regionList.Where(x => x.NSelect == true));
                    string crocode = "";
                    foreach (GetRegionMaster reg in selectedRegions)
                    {
                        crocode = crocode + reg.CROCODE + ",";
                    }
                    if (crocode.Length > 0)
                    {
                        leRegion.Text = crocode.Substring(0, crocode.Length - 1);
                    }
                    else
                    {
                        // When nothing is flagged, the text falls back to the first region's code
                        // and the event is marked handled.
                        leRegion.ClosePopup();
                        leRegion.Text = regionList.First().CROCODE;
                        e.Handled = true;
                    }
                    // SelectedItem becomes the joined string, not a GetRegionMaster, and
                    // subscribers receive the same string.
                    SelectedItem = leRegion.Text;
                    RegionPopupClosedHandler(leRegion.Text);
                }
            }
            catch (Exception ex) { var er = MessageHelper.Show(ex.Message); }
        }

    }
}
