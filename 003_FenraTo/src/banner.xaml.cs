/*
 * Banner user control whose Dispose tears down its named elements: it unregisters their names,
 * drops styles, effects, image sources and render transforms, clears child collections and nulls
 * the fields. Names are unregistered before the fields are set to null.
 */
using System;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Windows;
using System.Windows.Media.Effects;

using FenraTo.AddonProxy;
using TalteTra;

using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;


namespace FenraTo
{
	/// <summary>
	/// Interaction logic for Banner.xaml
	/// </summary>
	public partial class Banner : UserControl, IDisposable
	{
		public Banner()
		{
			this.InitializeComponent();
		}
		/// <summary>
		/// Can run only once: a second call dereferences LayoutRoot after it has been set to null.
		/// </summary>
		public void Dispose()
		{
			this.LayoutRoot.Style = null;

			this.UnregisterName("txtTitle");
			this.UnregisterName("image1");
			this.UnregisterName("Mylogo");
			this.UnregisterName("grdMain");

			this.txtTitle.Style = null;
			this.txtTitle.Effect = null;
			this.txtTitle = null;

			this.image1.Source = null;
			this.image1.RenderTransform = null;
			this.image1 = null;

			this.Mylogo.Source = null;
			this.Mylogo.RenderTransform = null;
			this.Mylogo = null;

			this.LayoutRoot.Style = null;
			this.LayoutRoot.Children.Clear();
			this.LayoutRoot = null;

			this.grdMain.Children.Clear();
			this.grdMain = null;

            this.brdrMain.Child = null;
            this.brdrMain = null;
		}
	}
}
