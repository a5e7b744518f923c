/*
 * Confirms with a Yes/No prompt, then hands every argument unchanged to TalteTra's grid-to-Excel
 * exporter, adding null as its last argument, and returns that exporter's string.
 */
using System;
using System.Reflection;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using TalteTra;

namespace FenraTo.DayToDay.NoDelivery
{
    public class ExportToExcel
    {
        public static string ExportDataGrid(GridControl dGrid, string lcExcelFileName, string lcExcelSheetName, string lcReportHeader, string lcTelnoFen, string lcColorField, string lcColorSet, string lcVersion, int lnVerticalFreezeColumnNo = 0)
        {
            // Stays empty if the user declines or the export throws.
            var result = string.Empty;
            try
            {
                var loMB = AppControls.MessageHelper.Show("Would you like to Export to Excel ?", "Excel", AppControls.MsgBoxBtnType.YesNo);

                if (loMB == AppControls.ErrorWindow.Result.Yes)
                {
                    result = TalteTra.ExportToExcel.ExportDataGrid(dGrid, lcExcelFileName, lcExcelSheetName, lcReportHeader, lcTelnoFen, lcColorField, lcColorSet, lcVersion, lnVerticalFreezeColumnNo, null);
                }
            }
            catch (Exception ex)
            {
                // Errors are logged under this method's name and swallowed, so callers get the
                // empty result.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return result;
        }
    }
}
