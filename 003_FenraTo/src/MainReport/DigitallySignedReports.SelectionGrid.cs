/*
 * Keeps the form's option controls in step with the report grid. Ticking or unticking a report row
 * enables or disables the inputs that report uses. Closing the multi-select popup enables the
 * illiquid-date picker when "Ignore Illiquid Scrips" is among the chosen items. The popup's
 * selection is stored in multiDailydata, the same field the settlement handlers overwrite when
 * they read a row's options.
 */
namespace FenraTo.MainReport
{
    using AppControls;
    using DevExpress.Xpf.Grid;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Windows;
    public partial class DigitallySignedReports : BaseControl, IBaseControl
    {
        /// <summary>
        /// Acts only on the CheckSelctn cell. The new tick value, cast to bool, decides whether the
        /// controls for that row's report code are switched on or off. Codes not listed change
        /// nothing.
        /// </summary>
        private void viewselection_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                Reportdetails reportdetails = e.Row as Reportdetails;
                if (e.Cell.Property == "CheckSelctn")
                {
                    if ((bool)e.Cell.Value)
                    {
                        if (reportdetails.ReportCode == "RPT-000004")
                        {
                            chkEntrSegmnt.IsEnabled = (cmbSegment.IsEnabled = true);
                        }
                        else if (reportdetails.ReportCode == "RPT-000005" || reportdetails.ReportCode == "RPT-000006")
                        {
                            cmbBookType.IsEnabled = true;
                        }
                        else if (reportdetails.ReportCode == "RPT-000014")
                        {
                            CmbPosition.IsEnabled = (dtPrvsdate.IsEnabled = true);
                        }
                        else if (reportdetails.ReportCode == "RPT-009999")
                        {
                            // RPT-009999 uses the whole exchange option group, so all eight of its
                            // controls are set by one chained assignment.
                            cmbexchselc.IsEnabled = (cmboptfmt.IsEnabled = (dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = (chkMargnExch.IsEnabled = (dttplusrec.IsEnabled = (dttminustrans.IsEnabled = (dtbentopool.IsEnabled = true)))))));
                        }
                        else if (reportdetails.ReportCode == "RPT-000027")
                        {
                            dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = true);
                        }
                        else if (reportdetails.ReportCode == "RPT-000022")
                        {
                            ctxtSpecialMessage.IsEnabled = true;
                        }
                    }
                    else
                    {
                        if (reportdetails.ReportCode == "RPT-000004")
                        {
                            // Unticking RPT-000004 also disables ctxtSpecialMessage, which ticking
                            // it does not enable. Otherwise that box follows RPT-000022.
                            chkEntrSegmnt.IsEnabled = (cmbSegment.IsEnabled = (ctxtSpecialMessage.IsEnabled = false));
                        }
                        else if (reportdetails.ReportCode == "RPT-000005" || reportdetails.ReportCode == "RPT-000006")
                        {
                            cmbBookType.IsEnabled = false;
                        }
                        else if (reportdetails.ReportCode == "RPT-000014")
                        {
                            CmbPosition.IsEnabled = (dtPrvsdate.IsEnabled = false);
                        }
                        else if (reportdetails.ReportCode == "RPT-009999")
                        {
                            cmbexchselc.IsEnabled = (cmboptfmt.IsEnabled = (dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = (chkMargnExch.IsEnabled = (dttplusrec.IsEnabled = (dttminustrans.IsEnabled = (dtbentopool.IsEnabled = false)))))));
                        }
                        else if (reportdetails.ReportCode == "RPT-000027")
                        {
                            dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = false);
                        }
                        else if (reportdetails.ReportCode == "RPT-000022")
                        {
                            ctxtSpecialMessage.IsEnabled = false;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// A null edit value leaves both multiDailydata and the date picker unchanged.
        /// </summary>
        private void PART_Editor_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue!=null)
            {
                multiDailydata = (List<object>)e.EditValue;
                // Each non-matching item disables the picker, and a match enables it and stops the
                // loop, so the picker ends enabled whenever any item matches. For example, [Other,
                // Ignore Illiquid Scrips] disables the picker and then enables it. An empty list
                // leaves it as it was.
                for (var i = 0; i < multiDailydata.Count; i++)
                {
                    ComboBoxData comboBoxData = multiDailydata[i] as ComboBoxData;
                    if (comboBoxData.DisplayMember == "Ignore Illiquid Scrips")
                    {
                        dtILLLiqDate.IsEnabled = true;
                        break;
                    }
                    else
                        dtILLLiqDate.IsEnabled = false;
                }
            }
        }
    }
}
