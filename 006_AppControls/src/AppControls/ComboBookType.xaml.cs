/*
 * Wraps the cboBkType combo editor in a user control whose label, width and height come from
 * dependency properties bound in the constructor. Selection changes are forwarded to
 * SelectedIndexChangedHandler subscribers. The payload is the selected item in single-selection
 * mode, or the editor's text once MultipleSelection has installed checked-combo style settings.
 * SelectedIndex, ItemsSource and SelectedItem pass straight through to the inner editor.
 */
using DevExpress.Xpf.Editors;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;

namespace AppControls
{
	public partial class ComboBookType : UserControl
	{
		public delegate void BkTypeComboSelected(object SelectedRecord);

		/// <summary>
		/// These strings are both the registered dependency property names and the binding paths
		/// used in the constructor, so each must equal its CLR property name for the bindings to
		/// resolve.
		/// </summary>
		public const string PropertyLabel = "LabelComboBkType";
		public const string PropertyWidth = "WidthComboBkType";
		public const string PropertyHeight = "HeightComboBkType";
		public const string PropertyForeGround = "ForeGroundComboBktype";
		public const string PropertyBackGround = "BackGroundComboBktype";

		public static readonly DependencyProperty LabelComboBkTypeProperty =
		  DependencyProperty.Register(PropertyLabel, typeof(string), typeof(ComboBookType), new PropertyMetadata(string.Empty));

		public static readonly DependencyProperty WidthComboBkTypeProperty =
		  DependencyProperty.Register(PropertyWidth, typeof(string), typeof(ComboBookType), new PropertyMetadata(string.Empty));

		public static readonly DependencyProperty HeightComboBkTypeProperty =
		  DependencyProperty.Register(PropertyHeight, typeof(string), typeof(ComboBookType), new PropertyMetadata(string.Empty));

		/// <summary>
		/// Registered with no default value, and the shown code binds neither brush to the inner
		/// controls.
		/// </summary>
		public static readonly DependencyProperty ForeGroundComboBktypeProperty =
		  DependencyProperty.Register(PropertyForeGround, typeof(SolidColorBrush), typeof(ComboBookType), new PropertyMetadata());

		public static readonly DependencyProperty BackGroundComboBktypeProperty =
		   DependencyProperty.Register(PropertyBackGround, typeof(SolidColorBrush), typeof(ComboBookType), new PropertyMetadata());

		public int SelectedIndex
		{
			get { return cboBkType.SelectedIndex; }
			set { cboBkType.SelectedIndex = value; }
		}

		public bool MultipleSelection
		{
			get
			{
				// Any non-null StyleSettings counts as multiple selection, not only
				// CheckedComboBoxStyleSettings.
				if (cboBkType.StyleSettings == null)
				{
					return false;
				}

				else
				{
					return true;
				}
			}
			set
			{
				// Setting false leaves any existing style settings in place, so the control cannot
				// be switched back to single selection through this property.
				if (value == true)
				{
					cboBkType.StyleSettings = new CheckedComboBoxStyleSettings();
				}
			}
		}

		public System.Collections.IEnumerable ItemsSource
		{
			get { return (System.Collections.IEnumerable)cboBkType.ItemsSource; }
			set { cboBkType.ItemsSource = value; }
		}

		public object SelectedItem
		{
			get { return cboBkType.SelectedItem; }
			set { cboBkType.SelectedItem = value; }
		}

		public event BkTypeComboSelected SelectedIndexChangedHandler;

		public string LabelComboBkType
		{
			get { return (string)GetValue(LabelComboBkTypeProperty); }
			set { SetValue(LabelComboBkTypeProperty, value); }
		}

		public string WidthComboBkType
		{
			get { return (string)GetValue(WidthComboBkTypeProperty); }
			set { SetValue(WidthComboBkTypeProperty, value); }
		}

		public string HeightComboBkType
		{
			get { return (string)GetValue(HeightComboBkTypeProperty); }
			set { SetValue(HeightComboBkTypeProperty, value); }
		}

		public SolidColorBrush ForeGroundComboBktype
		{
			get { return (SolidColorBrush)GetValue(ForeGroundComboBktypeProperty); }
			set { SetValue(ForeGroundComboBktypeProperty, value); }
		}

		public SolidColorBrush BackGroundComboBktype
		{
			get { return (SolidColorBrush)GetValue(BackGroundComboBktypeProperty); }
			set { SetValue(BackGroundComboBktypeProperty, value); }
		}

		public ComboBookType()
		{
			// Required to initialize variables
			InitializeComponent();
			//bind dependency properties of the control to corresponding objects
			lytItmBkType.SetBinding(DevExpress.Xpf.LayoutControl.LayoutItem.LabelProperty, new Binding() { Source = this, Path = new PropertyPath(PropertyLabel), Mode = BindingMode.TwoWay });
			// Width and Height are strings here; the binding converts them to the editor's
			// double-valued Width and Height.
			cboBkType.SetBinding(ComboBoxEdit.WidthProperty, new Binding() { Source = this, Path = new PropertyPath(PropertyWidth), Mode = BindingMode.TwoWay });
			cboBkType.SetBinding(ComboBoxEdit.HeightProperty, new Binding() { Source = this, Path = new PropertyPath(PropertyHeight), Mode = BindingMode.TwoWay });
		}

		private void cboBkType_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
			// Nothing is raised while no one subscribes.
			if (SelectedIndexChangedHandler != null)
			{
				// Writes the editor's own selected item back through the pass-through property, so
				// the value itself is unchanged.
				SelectedItem = cboBkType.SelectedItem;
				if (cboBkType.StyleSettings == null)
				{
					SelectedIndexChangedHandler(cboBkType.SelectedItem);
				}
				else
				{
					// In checked mode subscribers receive the editor's display text rather than an
					// item object, so handlers must accept either type.
					SelectedIndexChangedHandler(cboBkType.Text);
				}
			}
		}

		private void any_SelectedIndexChanged(object o)
		{
			// Forwards the argument unchanged to subscribers, if any.
			if (SelectedIndexChangedHandler != null) SelectedIndexChangedHandler(o);
		}
	}
}
