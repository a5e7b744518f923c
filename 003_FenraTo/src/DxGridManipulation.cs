/*
 * Adds three commands to the column header menu of a DevExpress grid and runs them against that
 * one grid. The commands open a dialog to add an unbound column, remove the right-clicked column
 * unless it is a base field, and toggle the total summary panel. UploadHeaderMenu handles the
 * grid's menu event and stores the clicked column in lo_SlctClmn, which the delete command reads
 * later. The base field names arrive at construction as one '|'-separated string.
 */
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid;
using Model;
using SolvoRa;
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Controls;

namespace FenraTo
{
    public class DxGridManipulation
    {
        /// <summary>
        /// Column whose header menu was opened last, which is the column the delete command
        /// removes.
        /// </summary>
        GridColumn lo_SlctClmn = new GridColumn();
        String lo_FldNm = String.Empty;

        public delegate void MyEventHandler(string Color);
        public event MyEventHandler    MyHandler;
        GridControl vCurrGridControl;
        String vCurrGridFldName;

        public GridControl CurrGridControl
        {
            get { return vCurrGridControl; }
            set { vCurrGridControl = value; }
        }

        public string CurrGridFldName
        {
            get { return vCurrGridFldName; }
            set { vCurrGridFldName = value; }
        }

        public DxGridManipulation(GridControl vGridControl,string lo_GrdFldNm)
        {
            CurrGridControl = vGridControl;
            CurrGridFldName = lo_GrdFldNm;                    
        }   

        public void UploadHeaderMenu(object sender, GridMenuEventArgs e)
        {
            // Only column header menus get the extra items; other menus are left unchanged.
            if (e.MenuType != GridMenuType.Column) return;
            lo_SlctClmn = e.MenuInfo.Column;
            BarButtonItem UnBndColItm = new BarButtonItem();
            BarButtonItem DeleteUnBndColItm = new BarButtonItem();
            BarButtonItem HideShowTotalPanel = new BarButtonItem();
            UnBndColItm.Content = "Add Unbound Column";
            DeleteUnBndColItm.Content = "Delete Unbound Column";
            HideShowTotalPanel.Content = "Show/Hide Total Panel";

            // New items and handlers are created each time the menu opens.
            UnBndColItm.ItemClick += new ItemClickEventHandler(UnBoundColumnItem_ItemClick);
            DeleteUnBndColItm.ItemClick += new ItemClickEventHandler(DeleteUnBoundColumnItem_ItemClick);
            HideShowTotalPanel.ItemClick += new ItemClickEventHandler(ShowTotalPanel_Item_ItemClick);

            e.Customizations.Add(UnBndColItm);
            e.Customizations.Add(DeleteUnBndColItm);
            e.Customizations.Add(HideShowTotalPanel);
        }

        private void UnBoundColumnItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // The dialog receives the grid so it can add the column itself, and ShowDialog blocks
            // until the dialog closes.
            wndUnbndClmn lo_Wnd = new wndUnbndClmn();
            lo_Wnd.CurrGridControl = CurrGridControl;
            lo_Wnd.ShowDialog();
        }

        void lo_Wnd_MyHandler(string Color)
        {
            if (MyHandler != null)
                MyHandler(Color);
        }

        private void DeleteUnBoundColumnItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // With no base field list, the command removes nothing, not even unbound columns.
            if (string.IsNullOrEmpty(CurrGridFldName)) return;
            int ln = 0;
            string[] lo_BseFld = CurrGridFldName.Split('|');

            // For example, if CurrGridFldName is "Id|Name", right-clicking the Name column matches
            // the second entry and the removal is refused; any other field name reaches Remove.
            for (ln = 0; ln <= lo_BseFld.Length - 1; ln++)
            {
                if (CurrGridFldName.Split('|').GetValue(ln).ToString() == lo_SlctClmn.FieldName)
                {
                    MessageHelper.Show("You can't delete grid base column !!!");
                    return;
                }
            }
            CurrGridControl.Columns.Remove(lo_SlctClmn);
        }

        private void ShowTotalPanel_Item_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrGridControl.View.ShowTotalSummary == true)
                CurrGridControl.View.ShowTotalSummary = false;
            else
                CurrGridControl.View.ShowTotalSummary = true;
        }
    }
}
