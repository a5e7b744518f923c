/*
 * Handles the replies from two asynchronous service calls and a change of exchange selection,
 * filling the exchange, segment, check and firm lists and setting a commodity flag. The exchange
 * reply detaches its own handler, checks for errors and decompresses the result. It then fills one
 * of two sets of controls, chosen by tcOption. Only the non-segregation path ends in
 * GetFormDefaultSettings; the segregation path returns without it. The roles reply stores the
 * first result as lOptionSelect, and the selection handler sets lnCommodity from the chosen
 * exchange text.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;

using AppControls;
using FenraTo.MainReportProxy;
using FenraTo.AddonProxy;
using System.Linq;
using Model;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for BankRecoSummary.xaml
    /// </summary>
    public partial class BankRecoSummary : BaseControl, AppControls.IBaseControl
    {
        void mClient_GetExchangeCompleted(object sender, GetExchangeCompletedEventArgs e)
        {

            // Returns before clearing the loading flag or detaching the handler when the client is
            // gone.
            if (mClient == null) return;
            this.IsLoading = false;
            // Detaching here means each completion is handled once; a later request has to attach
            // the handler again.
            mClient.GetExchangeCompleted -= mClient_GetExchangeCompleted;
            List<ListContainer> lReturn = null;

            #region Check and Decompress

            // On a service error or a failed decompression the form still gets its default
            // settings, then stops.
            if (!DeCompressor.ErrorHandle(e.Error, "", null, "")) { GetFormDefaultSettings(); return; }
            if (!DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lReturn)) { GetFormDefaultSettings(); return; }
            #endregion Check and Decompress
            // For these option codes, element 0 of the result holds exchange codes and element 1
            // holds segment codes, both shown and valued by EXCHCODE.
            if (tcOption.Equals("brSegregatio2974") || tcOption.Equals("brSegregatio2975") || tcOption.Equals("brSegregatio2976")
                || tcOption.Equals("brSegregatio2977") || tcOption.Equals("brSegregatio2978") || tcOption.Equals("brSegregatio2980")
                || tcOption.Equals("brSegregatio2991"))
            {
                List<ExchSpanMarginSC> lExchanges;
                lExchanges = DeCompressor.Execute<List<ExchSpanMarginSC>>(lReturn[0].ListItem, "");
                ccboCode.ItemsSource = lExchanges;
                ccboCode.ValueMember = "EXCHCODE";
                ccboCode.DisplayMember = "EXCHCODE";
                ccboCode.SelectedIndex = 0;

                List<ExchSpanMarginSC> lSegment;
                lSegment = DeCompressor.Execute<List<ExchSpanMarginSC>>(lReturn[1].ListItem, "");
                ccboSegment.ItemsSource = lSegment;
                ccboSegment.ValueMember = "EXCHCODE";
                ccboSegment.DisplayMember = "EXCHCODE";
                ccboSegment.SelectedIndex = 0;
                return;
            }

            List<getExchangemaster> lExc;
            lExc = DeCompressor.Execute<List<getExchangemaster>>(lReturn[0].ListItem, "");
            cboExchange.ItemsSource = lExc;
            cboExchange.SelectedIndex = 0;

            // Builds the check list from rows whose OPERATION is one of five codes, as
            // "OPERATION:CODE" strings with duplicates removed; two rows with OPERATION "M" and
            // CODE "A" give one entry "M:A".
            cboExchangeChk.ItemsSource = lExc.Where(x => x.OPERATION == "M" || x.OPERATION == "X" || x.OPERATION == "E" || x.OPERATION == "XO" || x.OPERATION == "FC").Select(z => z.OPERATION + ":" + z.CODE).Distinct().ToList();
            cboExchangeChk.SelectedIndex = 0;

            lExc = null;

            // The firm list is filled only when the result carries a second element.
            if (lReturn.Count > 1)
                cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(lReturn[1].ListItem, ""); 
            GetFormDefaultSettings();
        }

        void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // On an error or an empty result, lOptionSelect keeps its earlier value.
            mOptionHistory.GetRolesDetailsCompleted -= mOptionHistory_GetRolesDetailsCompleted;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            } 
            else if (e.Result!=null && e.Result.Count>0) 
            {
                // The first element is read as a bool; false also shows the no-rights message.
                lOptionSelect = Convert.ToBoolean(e.Result[0]);
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                    return;
                }
            }
        }

        private void cboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Any of the four listed texts sets lnCommodity to 1; any other text sets it to 0.
            switch (cboExch.Text)
            {
                case "X: NCDX":
                case "M: CALTATRA":
                case "Z: NMCE":
                case "E: ICEX":
                    lnCommodity = 1;
                    // For this option, the band page column is shown at position 8, together with
                    // the three total-commission columns.
                    if (tcOption.Equals("brSEBIInspec2633")) 
                    {
                        GCBandPage.Visible = true;
                        GCBandPage.VisibleIndex = 8;
                        GCTotComm.Visible = GCTotCommPlg.Visible = GCTotCommRais.Visible = true;
                    }
                        break;
                default:
                    lnCommodity = 0;
                    break;

            }
        }
    }
}
