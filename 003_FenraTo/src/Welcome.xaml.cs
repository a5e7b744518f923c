/*
 * Hosts a company list grid, a search box and a loading panel. The constructor caches the Exit
 * storyboard and hooks its completion so that CompanySelected is raised with a null sender and
 * args. As a result, any code that begins the public Exit storyboard signals a selection once the
 * animation ends. Dispose removes that hook, then clears the grid, registered names and resources.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using AppControls;

namespace FenraTo
{
    public partial class Welcome : UserControl, IDisposable
    {
        public Welcome()
        {
            InitializeComponent();
            // Both the lookup and the Completed subscription happen here, so a missing "Exit"
            // resource makes construction throw.
            Exit = (Storyboard)TryFindResource("Exit");
            Exit.Completed += Exit_Completed;
        }

        #region

        /// <summary>
        /// Company Selected Event Handler Delegate
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public delegate void CompanySelectedHandler(object sender, EventArgs e);

        /// <summary>
        /// Company Selected Event
        /// </summary>
        public event EventHandler CompanySelected;

        /// <summary>
        /// This field is public, so outside code can begin the storyboard or replace it.
        /// </summary>
        public Storyboard Exit = null;

        /// <summary>
        /// Enumerator for Handling Load
        /// </summary>
        public enum Loading
        {
            Show,
            Hide
        }
        #endregion

        #region "Methods"
        void Exit_Completed(object sender, EventArgs e)
        {
            // The event is only raised when a subscriber exists; both the sender and the args are
            // null.
            if (CompanySelected != null) CompanySelected(null, null);
        }
        #endregion

        private void TxtSearch_TextChanged(object sender, TextChangedEventArgs e)
        {
            // Every text change empties the grid, so it only shows rows again when a new
            // ItemsSource is assigned.
            DgvCompanyList.ItemsSource = null;
        }

        private void TxtSearch_MouseEnter(object sender, MouseEventArgs e)
        {
            Storyboard QAnimateNode = (Storyboard)TryFindResource("SlideLeft");
            QAnimateNode.Begin();
        }


        public void Dispose()
        {
            // The storyboard is looked up again rather than read from the public field, which
            // outside code may have overwritten, so the subscription added in the constructor is
            // the one removed.
            Exit = (Storyboard)TryFindResource("Exit");
            if (Exit != null)
                Exit.Completed -= Exit_Completed;
            Exit = null;

            if (DgvCompanyList != null)
            {
                DgvCompanyList.DataContext = null;
                DgvCompanyList.TotalSummary.Clear();
                DgvCompanyList.ItemsSource = null;
                DgvCompanyList.Columns.Clear();
                UnregisterName("DgvCompanyList");
                DgvCompanyList = null;

                UnregisterName("DgvCompanyListView");
                DgvCompanyListView = null;
            }
            txtBlkLdgApp.Style = null;
            txtBlkLdgApp.Text = null;
            UnregisterName("txtBlkLdgApp");

            CompanySelected -= CompanySelected;
            // Setting the event to null drops every remaining subscriber in one step.
            CompanySelected = null;

            txtBlkLdgApp.Style = null;
            txtBlkLdgApp.Text = null;
            txtBlkLdgApp = null;
            Resources["RemoveNameAfterWards"] = null;
            Resources["SlideLeft"] = null;
            Resources["SlideRight"] = null;
            Resources["textboxImage"] = null;
            // The storyboard and image resources are overwritten with null so the control no
            // longer holds them.
            Resources["Exit"] = null;

            LayoutGridView.Children.Clear(); LayoutGridView = null;
            Stk_LoadingApplication.Children.Clear(); Stk_LoadingApplication = null;
            brdrMain.Child = null; UnregisterName("brdrMain"); brdrMain = null;
            LayoutRoot.Children.Clear(); UnregisterName("LayoutRoot"); LayoutRoot = null;
        }

      
    }
}
