/*
 * A user control whose only state is an IsCheckedQueryFilter dependency property with default
 * false, registered on this type so it binds separately from QueryFilter's property of the same
 * name.
 */
using System.Windows;
using System.Windows.Controls;

namespace AppControls
{
    /// <summary>
    /// Interaction logic for QueryFilter_ExchBookSett.xaml
    /// </summary>
    public partial class QueryFilter_ExchBookSett : UserControl
    {
        public QueryFilter_ExchBookSett()
        {
            InitializeComponent();
        }
        #region Declarations

        public static readonly DependencyProperty IsCheckedQueryFilterProperty = DependencyProperty.Register(
      "IsCheckedQueryFilter", typeof(bool), typeof(QueryFilter_ExchBookSett), new PropertyMetadata(false));

        public bool IsCheckedQueryFilter
        {
            get { return (bool)GetValue(IsCheckedQueryFilterProperty); }
            set { SetValue(IsCheckedQueryFilterProperty, value); }
        }

        #endregion
    }
}
