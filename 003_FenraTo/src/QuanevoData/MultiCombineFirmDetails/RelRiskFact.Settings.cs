/*
 * Loads saved report settings from a string dictionary, keyed by control name, back into this
 * control's inputs. AssignSetting first applies the dates through setDefDate, then restores the
 * selection criteria, numeric fields, check boxes, the exchange and firm multi-selections and the
 * spin edits. For several check boxes, if the control field is null, the saved value goes into a
 * matching bool field instead.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System;
using DevExpress.XtraReports.Native;
using TalteTra;
using Model;
using AppControls;


namespace FenraTo.QuanevoData.MultiCombineFirmDetails {
    /// <summary>
    /// Interaction logic for RelRiskFact.xaml
    /// </summary>
    ///
    public partial class RelRiskFact : BaseControl, IBaseControl
    {
        #region private member

        private void setDefDate(IDictionary<string, string> loDic)
        {
            // DateSetting is a pipe-separated list. Part 0 is not read here, and parts 1 to 5 are
            // required.
            var item = Helper.getDicVal(loDic, "DateSetting").Split('|');
            // With fewer than six parts, no date is assigned. For example, "x|a|b|c|d|e" has six
            // parts and fills five dates.
            if (item.Length < 6) return;
            Helper.DateAssign(dtxtCashPayindate, item[1]);
            Helper.DateAssign(dtxtFOPayindate, item[2]);
            Helper.DateAssign(dtxtStartDate, item[3]);
            Helper.DateAssign(dtxtEndDate, item[4]);
            Helper.DateAssign(dtxtCommodityDate, item[5]);
            // Parts 6 and 7 are optional, so a six-part string still loads.
            if (item.Length > 6)
                Helper.DateAssign(dtxtSapn, item[6]);
            if (item.Length > 7)
                Helper.DateAssign(dtxtPOADt, item[7]);
        }

        #endregion

        #region public override member

        private void AssignSetting(IDictionary<string, string> loDic)
        {
            setDefDate(loDic);
            // Criteria codes are separated by semicolons. A code with no matching Cri_Code in
            // SelCri is skipped, and existing selections are not cleared first.
            var codes = Helper.getDicVal(loDic, "cboSelectionCriteria").Split(';');
            foreach (var item in codes)
            {
                GetMarRiskMonitor loh = SelCri.Where(x => x.Cri_Code == item).FirstOrDefault();
                if (loh != null)
                    cboSelectionCriteria.SelectedItems.Add(loh);
            }

            Helper.getDicTextEdit(loDic, "ntxtHaircut", ntxtHaircut);
            Helper.getDicTextEdit(loDic, "ntxtOssalesper", ntxtOssalesper);
            Helper.getDicTextEdit(loDic, "ntxtlosspercentage", ntxtlosspercentage);
            Helper.getDicTextEdit(loDic, "ntxtProfitpercentage", ntxtProfitpercentage);

            // When the check box field is null, the saved text is lowercased and parsed with
            // Convert.ToBoolean. Only "true" or "false" parse; any other text throws a
            // FormatException.
            if (nchkAccruedInterest != null) Helper.getDicCheckEdit(loDic, "nchkAccruedInterest", nchkAccruedInterest);
            else lbnchkAccruedInterest = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkAccruedInterest").ToLower());
            if (nchkDelayPayChrg != null) Helper.getDicCheckEdit(loDic, "nchkDelayPayChrg", nchkDelayPayChrg);
            else lbnchkDelayPayChrg = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkDelayPayChrg").ToLower());

            Helper.getDicCheckEdit(loDic, "nchkCrBalInt", nchkCrBalInt);
            Helper.getDicCheckEdit(loDic, "nchkSetoffBal", nchkSetoffBal);
            Helper.getDicTextEdit(loDic, "ntxtIntAbove", ntxtIntAbove);
            Helper.getDicCheckEdit(loDic, "nchkExclFO", nchkExclFO);
            Helper.getDicCheckEdit(loDic, "nchkSetOffCash", nchkSetOffCash);

            if (nchkEntireExchange != null) Helper.getDicCheckEdit(loDic, "nchkEntireExchange", nchkEntireExchange);
            else lbnchkEntireExchange = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkEntireExchange").ToLower());
            codes = Helper.getDicVal(loDic, "ccboExchange").Split(';');
            // Clears any earlier exchange selection, so that only the saved codes end up selected.
            if (codes != null && codes.Length > 0)
            {
                // The loop walks ItemsSource rather than SelectedItems, so removing items does not
                // change the collection being enumerated.
                foreach (var item in ccboExchange.ItemsSource as List<ExchangeMaster>)
                {
                    ccboExchange.SelectedItems.Remove(item);
                }
            }
            foreach (var item in codes)
            {
                // Each saved code selects the first exchange whose Ex_Code matches. Unknown codes
                // are ignored.
                ExchangeMaster loh = (ccboExchange.ItemsSource as List<ExchangeMaster>).Where(x => x.Ex_Code == item).FirstOrDefault();
                if (loh != null)
                    ccboExchange.SelectedItems.Add(loh);
            }

            if (nchkEntireFirmnumber != null) Helper.getDicCheckEdit(loDic, "nchkEntireFirmnumber", nchkEntireFirmnumber);
            else lbnchkEntireFirmnumber = Convert.ToBoolean(Helper.getDicVal(loDic, "nchkEntireFirmnumber").ToLower());
            // Firm numbers follow the same pattern: clear the selection, then select each firm
            // whose Firm_Code matches.
            codes = Helper.getDicVal(loDic, "ccboFirmnumber").Split(';');
            if (codes != null && codes.Length > 0)
            {
                foreach (var item in ccboFirmnumber.ItemsSource as List<GetFirmMaster>)
                {
                    ccboFirmnumber.SelectedItems.Remove(item);
                }
            }
            foreach (var item in codes)
            {
                GetFirmMaster loh = (ccboFirmnumber.ItemsSource as List<GetFirmMaster>).Where(x => x.Firm_Code == item).FirstOrDefault();
                if (loh != null)
                    ccboFirmnumber.SelectedItems.Add(loh);
            }
            // The spin edits and the scheme percentage are restored last and read from their own
            // keys.
            Helper.getDicSpinEdit(loDic, "nspnClTypeforComp", nspnClTypeforComp);
            Helper.getDicSpinEdit(loDic, "nspnProdTypeforComp", nspnProdTypeforComp);
            Helper.getDicSpinEdit(loDic, "nspnBDRCode", nspnBDRCode);
            Helper.getDicSpinEdit(loDic, "nspnClientCategory", nspnClientCategory);
            Helper.getDicTextEdit(loDic, "ntxtSchemePer", ntxtSchemePer);
            Helper.getDicSpinEdit(loDic, "spinage", spinage);
        }


        #endregion

    }
}
