/*
 * Holds dashboard event handlers and a checked combo box style. Pressing Enter in the client code
 * lookup reloads client details, but only when the lookup has a value. The style class lets each
 * item in a checked combo box be enabled or disabled through a binding to a property of the item.
 */
using System;
using System.Data;
using System.Linq;
using System.Linq.Expressions;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using Helper = FenraTo.Helper;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using TalteTra;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DashBorad : BaseControl, IBaseControl
    {
        bool isNonSegment = false;

        #region Events

        private void chkEntrProd_Checked(object sender, RoutedEventArgs e)
        {
        }

        #endregion

        void GoToTakeSnapShots()
        {
        }
        void AddManagmentFee(bool pStrisNsdl)
        {
        }
        void resetManagmentDayandCycle()
        {
        }
        private void cboDervMethod_Closed(object sender, System.Windows.RoutedEventArgs e)
        {
        }
        private void lkpClientCode_PreviewKeyDown(object sender, KeyEventArgs e)
        {

            // Enter reloads the client's details only when the lookup has a value. An empty value
            // skips the load.
            if (e.Key == Key.Enter && Convert.ToString(lkpClientCode.EditValue) != "")
            {
                GetClientDeails("", "");
            }
        }

        #region BooktypeEntioneExchange

        private void cbcCBookSelectedIndexChanged(object sender, EventArgs e)
        {
        }

        private void MyLookUp_Loaded(object sender, RoutedEventArgs e)
        {
        }

        #endregion

        DashBoardOption _option;
        void ChangeContext()
        {
        }
    }
    public class CheckedComboBoxStyleSettingsEx : CheckedComboBoxStyleSettings
    {
        /// <summary>
        /// Binding path for each item's enabled state; for example "IsActive" disables items whose
        /// IsActive is false.
        /// </summary>
        public string EnabledPropertyName { get; set; }

        protected override Style GetItemContainerStyle(LookUpEditBase cb)
        {
            var style = base.GetItemContainerStyle(cb);
            // A new style based on the base one keeps its target type and setters; a Style already
            // in use is sealed and would reject added setters.
            var new_Style = new Style(style.TargetType, style);

            // With a blank name, items keep the base behaviour; otherwise the sourceless binding
            // resolves against each container's DataContext.
            if (!string.IsNullOrWhiteSpace(EnabledPropertyName))
                new_Style.Setters.Add(
                    new Setter(UIElement.IsEnabledProperty, new System.Windows.Data.Binding(EnabledPropertyName)));

            return new_Style;
        }
    }
}
