/*
 * A window whose grid header checkbox selects or clears every row: the checkbox's Checked and
 * Unchecked events write 1 or 0 into the NSELECT column of rows 0 through VisibleRowCount minus
 * one, and any exception is logged with the handler's name rather than thrown.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using DevExpress.Xpf.Core;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid;


namespace FenraTo.DraleVik
{
    public partial class InstruTemplateMaster : DXWindow
    {
        CheckBox chkSelectAll;
        public InstruTemplateMaster()
        {
            InitializeComponent();
        }

        #region Header Checkbox
        /// <summary>
        /// Captures the header checkbox from the event sender when it loads and keeps it in
        /// chkSelectAll.
        /// </summary>
        private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
        {
            chkSelectAll = (CheckBox)sender;
        }

        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                for (int rowIndex = 0; rowIndex < grdTemplateMaster.VisibleRowCount; rowIndex++)
                {
                    grdTemplateMaster.SetCellValue(rowIndex, "NSELECT", 0);
                }
            }
            catch (Exception ex)
            {
                // A failure partway through leaves the earlier rows already changed; the error is
                // written to the log and the loop stops there.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                for (int rowIndex = 0; rowIndex < grdTemplateMaster.VisibleRowCount; rowIndex++)
                {
                    grdTemplateMaster.SetCellValue(rowIndex, "NSELECT", 1);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
