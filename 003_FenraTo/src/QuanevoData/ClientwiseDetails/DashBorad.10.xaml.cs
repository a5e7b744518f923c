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

        private void btnClientRefresh_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (dtpMarketDt.DateTime.Date != DateTime.MinValue.Date)
                {
                    // The POA date follows the colour returned for the market date. Red uses the
                    // market date itself, Yellow uses the day before, and any other colour uses
                    // two days before. If the colour is Red and the dates already match, the
                    // else-if is skipped and the final else moves the POA date back two days.
                    if (TalteTra.Helper.GetPoaDateColor(dtpMarketDt.DateTime) == "Red" && dtpPoaDt.DateTime.Date != dtpMarketDt.DateTime.Date)
                    { dtpPoaDt.DateTime = dtpMarketDt.DateTime; }
                    else if (TalteTra.Helper.GetPoaDateColor(dtpMarketDt.DateTime) == "Yellow")
                    { dtpPoaDt.DateTime = dtpMarketDt.DateTime.AddDays(-1); }
                    else
                    { dtpPoaDt.DateTime = dtpMarketDt.DateTime.AddDays(-2); }
                }
                // The sales criteria are reset before the ledger reload, so the refreshed data
                // does not use the criteria from the last query.
                _salecreteria = new ClientSalesCreteria();
                GetUserLedgerDetails();
            }
            catch (Exception ex)
            {
                MyMessageBox.ShowBox(ex.Message, AppControls.Helper.ERRORTITILE);
            }
        }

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
        private void lkpClientCode_Closed(object sender, System.Windows.RoutedEventArgs e)
        {
            lkpClientCode.ToolTip = lkpClientCode.Text;

            if (!string.IsNullOrWhiteSpace(lkpClientCode.GetKeyColumnValue))
            {
                // FirstOrDefault returns null when the code is not in the client list, and reading
                // NAME then throws.
                lkpClientCode.ToolTip += " - " + ContextManager.GetClientList().FirstOrDefault(x => x.OOWNCODE == lkpClientCode.GetKeyColumnValue).NAME;
                if (_NSDLController.IsClearModeAvailable(new ClientMaster { Ownercode = lkpClientCode.GetKeyColumnValue }))
                {
                    cboSelectOption.SelectedIndex = (int)DashBoardOption.NsdlTransaction;
                }
                else
                {
                    cboSelectOption.SelectedIndex = (int)DashBoardOption.MarketValue;
                }
            }
        }

        private void cboDervMethod_Closed(object sender, System.Windows.RoutedEventArgs e)
        {
        }
        private void lkpClientCode_PreviewKeyDown(object sender, KeyEventArgs e)
        {

            // Enter only reloads the ledger when the lookup has a key value. An empty key skips
            // the load.
            if (e.Key == Key.Enter && lkpClientCode.GetKeyColumnValue != "")
            {
                GetUserLedgerDetails();
            }
        }

        #region BooktypeEntioneExchange

        private void cbcCBookSelectedIndexChanged(object sender, EventArgs e)
        {
        }

        private void cbcExchange_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (cbcExchange != null && cbcExchange.SelectedIndex != -1)
            {
                Model.getExchangemaster cbcExchSelectedItem = cbcExchange.SelectedItem as Model.getExchangemaster;
                Model.Booktype cbcBookTypeSelectedItem = cbcBookType.SelectedItem as Model.Booktype;
                // A book type that is already chosen is kept. The list is only refilled while no
                // book type with a code is selected.
                if (cbcBookTypeSelectedItem != null && cbcBookTypeSelectedItem.Code.ToString() != "")
                {
                    return;
                }
                if (cbcExchSelectedItem == null) return;

                cbcBookType.ItemsSource = ContextManager.GetBooktypes().Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList();
                if (cbcBookType.Items.Count > 0) cbcBookType.SelectedIndex = 0;
            }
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
    /// <summary>
    /// Checked combo box settings whose items can be disabled. Set EnabledPropertyName to a boolean
    /// property of the item type.
    /// </summary>
    public class CheckedComboBoxStyleSettingsEx : CheckedComboBoxStyleSettings
    {
        public string EnabledPropertyName { get; set; }

        protected override Style GetItemContainerStyle(LookUpEditBase cb)
        {
            var style = base.GetItemContainerStyle(cb);
            // Derives a new style from the base one instead of adding setters to it, so the base
            // style is left as it was. The new style keeps the base style's target type and
            // setters.
            var new_Style = new Style(style.TargetType, style);

            // With no property name set, the returned style behaves like the base style and every
            // item stays enabled. With a name set, IsEnabled on each item container is bound to
            // that property of the item's data, which lets items be disabled one by one.
            if (!string.IsNullOrWhiteSpace(EnabledPropertyName))
                new_Style.Setters.Add(
                    new Setter(UIElement.IsEnabledProperty, new System.Windows.Data.Binding(EnabledPropertyName)));

            return new_Style;
        }
    }
}
