/*
 * Wraps a DevExpress lookup editor as a zone picker whose label and width come from two string
 * dependency properties, bound in the constructor. Assigning ItemsSource stores the zone list and
 * shows the first zone's code. When the popup closes, the CZOCODE values of every row with NSelect
 * true are joined with commas into the editor text. That text is then written to SelectedItem, and
 * an empty selection falls back to the first zone.
 */
using Model;
using AppControls;
using AppControls;
using AppControls;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for LookupEditZoneMaster.xaml
    /// </summary>
    public partial class LookupEditZoneMaster : UserControl
    {
       
        /// <summary>
        /// The same list passed to ItemsSource, kept so the popup-closed handler can read each
        /// row's NSelect flag after the user edits it.
        /// </summary>
        List<GetZonalMaster> viewZone;
        public const string PropertyLabel = "LabelLookupEditZone";
        public const string PropertyWidth = "WidthLookupEditZone";

        public static readonly DependencyProperty LabelLookupEditZoneProperty =
            DependencyProperty.Register(PropertyLabel, typeof(string), typeof(LookupEditZoneMaster), new PropertyMetadata(string.Empty));

        public static readonly DependencyProperty WidthLookupEidtZoneProperty =
            DependencyProperty.Register(PropertyWidth, typeof(string), typeof(LookupEditZoneMaster), new PropertyMetadata(string.Empty));

        public LookupEditZoneMaster()
        {
            InitializeComponent();
            // Both bindings use this control as their source. Setting LabelLookupEditZone or
            // WidthLookupEditZone therefore updates the inner label or editor width, and TwoWay
            // mode lets changes flow back.
            this.lblEditZone.SetBinding(LayoutItem.LabelProperty, new System.Windows.Data.Binding(PropertyLabel) { Source = this, Mode = System.Windows.Data.BindingMode.TwoWay });
            this.leEditZone.SetBinding(FrameworkElement.WidthProperty, new System.Windows.Data.Binding(PropertyWidth) { Source = this, Mode = System.Windows.Data.BindingMode.TwoWay });
        }

        public int SelectedIndex
        {
            get
            {
                return this.leEditZone.SelectedIndex;
            }
            set
            {
                this.leEditZone.SelectedIndex = value;
            }
        }

        public IEnumerable ItemsSource
        {
            get
            {
                return (IEnumerable)this.leEditZone.ItemsSource;
            }
            set
            {
                this.leEditZone.ItemsSource = value;
                // The source must be a List<GetZonalMaster> or null, because any other collection
                // type makes this cast throw.
                this.viewZone = (List<GetZonalMaster>)this.leEditZone.ItemsSource;
                // For a list starting with code Z1, the editor shows Z1. A null or empty list
                // leaves the current text unchanged.
                var firstZone = this.viewZone != null ? this.viewZone.FirstOrDefault() : null;
                if (firstZone != null)
                    this.leEditZone.Text = firstZone.CZOCODE;
            }
        }

        public object SelectedItem
        {
            get
            {
                return this.leEditZone.SelectedItem;
            }
            set
            {
                this.leEditZone.SelectedItem = value;
            }
        }

  

        public string LabelLookupEditZone
        {
            get { return (string)this.GetValue(LabelLookupEditZoneProperty); }
            set { this.SetValue(LabelLookupEditZoneProperty, value); }

        }
        public string WidthLookupEditZone
        {
            get { return (string)this.GetValue(WidthLookupEidtZoneProperty); }
            set { this.SetValue(WidthLookupEidtZoneProperty, value); }

        }

        private void leZone_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                var viewOperatorsSelect = viewZone.Where(x => x.NSelect == true);
                string zone = "";
                foreach (var item in viewOperatorsSelect)
                {
                    // Each code gets a trailing comma that is trimmed later. For example, selected
                    // Z1 and Z2 give "Z1,Z2," and then "Z1,Z2".
                    zone += item.CZOCODE + ",";
                }

                if (zone.Length > 0)
                {
                    leEditZone.Text = zone.Substring(0, zone.Length - 1);
                }
                else
                {
                    // With nothing selected, the editor shows the first zone's code and the close
                    // event is marked handled. An empty or null list makes First throw, and the
                    // catch shows the message instead.
                    leEditZone.ClosePopup();
                    leEditZone.Text = viewZone.First().CZOCODE;
                    e.Handled = true;
                }

                // SelectedItem receives the comma-joined code string rather than a row object, so
                // readers of SelectedItem get text.
                SelectedItem = leEditZone.Text;

            }
            catch (Exception ex)
            {
                var resultMessageBox = MessageHelper.Show(ex.Message);
            }
        }

    }
}
