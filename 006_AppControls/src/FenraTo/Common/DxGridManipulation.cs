/*
 * Adds a column context menu to a DevExpress GridControl and handles its entries.
 * UploadHeaderMenu, attached to the grid's menu-showing event, records the right-clicked column in
 * lo_SlctClmn and adds three buttons. Their click handlers act on that column or on the grid view,
 * so a menu has to be shown before any of those handlers runs.
 */
using System;
using System.Collections.Generic;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using AppControls;

namespace FenraTo.Common
{
    public class DxGridManipulation
    {
        public delegate void MyEventHandler(string Color);
        public event MyEventHandler MyHandler;
        private GridControl myGridControl;
        /// <summary>
        /// Chooses the delete path: when true the selected column is removed directly from the
        /// grid; when left false a confirmation message is shown instead.
        /// </summary>
        public bool IsUnbound = false;
        public GridColumn lo_SlctClmn = null;
        private string ls_hair_color = String.Empty;
        private GridColumn myGridColumn = new GridColumn();

        public DxGridManipulation(GridControl vGridControl)
        {
            CurrGridControl = vGridControl;
        }

        /// <summary>
        /// Grid右鍵選單的基本設定
        /// </summary>
        public void UploadHeaderMenu(Object sender, GridMenuEventArgs e)
        {
            // Only column header menus get the extra items; other menu types are left unchanged.
            if (e.MenuType != GridMenuType.Column)
                return;

            // The clicked column is kept in a field because the item-click handlers receive no
            // column of their own and read it later.
            lo_SlctClmn = (GridColumn)e.MenuInfo.Column;

            BarButtonItem Delete_btn = new DevExpress.Xpf.Bars.BarButtonItem();
            BarButtonItem UploadGridSummaryVisible_btn = new DevExpress.Xpf.Bars.BarButtonItem();
            BarButtonItem UploadColumnCaption_btn = new BarButtonItem();

            //reset the Menu text
            Delete_btn.Content = "刪除";
            UploadGridSummaryVisible_btn.Content = "顯示/關閉總和";
            UploadColumnCaption_btn.Content = "變更項目名稱";

            //bind the handlers to the Menu
            Delete_btn.ItemClick += new ItemClickEventHandler(btnColumnItem_ItemClick);
            UploadGridSummaryVisible_btn.ItemClick += new ItemClickEventHandler(btnTotalSummaryItem_ItemClick);
            UploadColumnCaption_btn.ItemClick += new ItemClickEventHandler(btnCaptionItem_ItemClick);

            //Add the Menu that I create to the Menu of the grid
            e.Customizations.Add(Delete_btn);
            e.Customizations.Add(UploadGridSummaryVisible_btn);
            e.Customizations.Add(UploadColumnCaption_btn);
        }
        void btnDeleteColumnItem_ItemClick(object sender, ItemClickEventArgs e)
        {

        }
        //刪除欄位
        void btnColumnItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            //if the grid is bound to a data source
            if (!(IsUnbound))
            {
                ErrorWindow.Result result = MessageHelper.Show("欄位刪除無法取消!確定刪除?");
            }
            else
                CurrGridControl.Columns.Remove(lo_SlctClmn);
        }
        //顯示/關閉整欄總和
        void btnTotalSummaryItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Flips the view's total summary footer on and off with each click; the setting
            // applies to the whole view, not only to the selected column.
            if (CurrGridControl.View.ShowTotalSummary == true)
            {
                CurrGridControl.View.ShowTotalSummary = false;
            }
            else
            {
                CurrGridControl.View.ShowTotalSummary = true;
            }
        }
        //改變欄位名稱
        void btnCaptionItem_ItemClick(object sender, ItemClickEventArgs e)
        {

        }
        public GridControl CurrGridControl
        {
            get { return myGridControl; }
            set { myGridControl = value; }
        }

        /// <summary>
        /// Forwards the string to subscribers of MyHandler; with none attached it does nothing.
        /// </summary>
        void SendStringToParentForm(string Color)
        {
            if (MyHandler != null)
                MyHandler(Color);
        }
    }
}
