/*
 * Handles the reply to the DP parameter request for the dashboard: it unpacks four packed lists
 * from the result and routes them to either the NSDL or the CDSL set of combo boxes, date pickers
 * and query parameter objects, chosen by the request's UserState string. The financial-year combo
 * is filled before the dates are worked out, because the transaction, ledger and slip date ranges
 * are parsed from that combo's Text. The handler writes shared state that later queries read: the
 * lstDPDetails field, the six NSDL or six CDSL parameter objects, the holding date properties and
 * the dashboard images object. The class also supplies the page title and the control that takes
 * focus first.
 */
using AppControls;
using DevExpress.Charts.Native;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Printing;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    /// <summary>
    /// Interaction logic for DashBorad.xaml
    /// </summary>
    public partial class DashBorad : BaseControl, IBaseControl
    {
        /// <summary>
        /// Runs when the DP parameter call finishes; does nothing beyond the status updates unless
        /// the error check and the unpacking both succeed.
        /// </summary>
        private void _QuanevoProxy_GetDPParamCompleted(object sender, GetDPParamCompletedEventArgs e)
        {
            // The loading flag and the tab indicator are updated before the error check, so the
            // page leaves its loading state even when the call fails.
            IsLoading = false;

            UpdateCommonTabIndicator(DashBoardForms.NSDLCommon, PageStatus.Finished);
            List<ListContainer> lstContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                if (DeCompressor.Execute(e.Result, out lstContainer))
                {
                    List<modFillComboBox> lstComboBox = new List<modFillComboBox>();
                    lstDPDetails = new List<modReportBase>();
                    List<modGridDataSource> lstHoldingDate = new List<modGridDataSource>();
                    modUser user = new modUser();

                    // The container entries are read by position: index 0 holds the combo items, 1
                    // the DP rows, 2 the holding date rows and 3 the user record.
                    if (lstContainer != null && lstContainer.Count > 0)
                    {

                        lstComboBox = DeCompressor.Execute<List<modFillComboBox>>(lstContainer[0].ListItem);
                        lstDPDetails = DeCompressor.Execute<List<modReportBase>>(lstContainer[1].ListItem);
                        lstHoldingDate = DeCompressor.Execute<List<modGridDataSource>>(lstContainer[2].ListItem);
                        user = DeCompressor.Execute<modUser>(lstContainer[3].ListItem);

                        if (lstComboBox != null && lstComboBox.Count > 0)
                        {
                            // Only the exact value "NSDL" selects the NSDL controls; any other
                            // UserState, including null (which Convert.ToString turns into an
                            // empty string), falls through to the CDSL controls.
                            if (Convert.ToString(e.UserState) == "NSDL")
                            {
                                cboNSDLFinYear.ItemsSource = lstComboBox;
                                cboNSDLFinYear.SelectedIndex = 0;
                            }
                            else
                            {
                                cboCDSLFinYear.ItemsSource = lstComboBox;
                                cboCDSLFinYear.SelectedIndex = 0;
                            }
                        }

                        if (lstDPDetails != null && lstDPDetails.Count > 0)
                        {
                            if (Convert.ToString(e.UserState) == "NSDL")
                            {
                                cboNSDLpDp.ItemsSource = lstDPDetails;
                                cboNSDLpDp.SelectedIndex = 0;
                            }
                            else
                            {
                                // Every CDSL DP row is flagged as selected so that it matches
                                // SelectAllItems, and the first row then supplies the firm number,
                                // DP number and BOID.
                                lstDPDetails.ForEach(x => x.NSelect = true);
                                cboCDSLpDp.ItemsSource = lstDPDetails;
                                cboCDSLpDp.SelectAllItems();

                                // The chained assignment gives all six CDSL parameter objects the
                                // same value, so the transaction, ledger, instruction, holding,
                                // client info and common queries stay consistent.
                                _CDSLTransactionParam.nFirmNumber = _CDSLLedgerParam.nFirmNumber = _CDSLInstructionParam.nFirmNumber = _CDSLHoldingParam.nFirmNumber = _CDSLClientInfoParam.nFirmNumber = _CDSLCommonParam.nFirmNumber = lstDPDetails[0].nAngleselection;
                                _CDSLTransactionParam.cDPNumber = _CDSLLedgerParam.cDPNumber = _CDSLInstructionParam.cDPNumber = _CDSLHoldingParam.cDPNumber = _CDSLClientInfoParam.cDPNumber = _CDSLCommonParam.cDPNumber = lstDPDetails[0].cClientcode;
                                _CDSLTransactionParam.cBoid = _CDSLLedgerParam.cBoid = _CDSLInstructionParam.cBoid = _CDSLHoldingParam.cBoid = _CDSLClientInfoParam.cBoid = _CDSLCommonParam.cBoid = lstDPDetails[0].CPRODUCTFILTER;

                                // The images object gets the same BOID, so its lookups use the
                                // current CDSL account.
                                if (_DashBoardImages != null) _DashBoardImages.CDSLBoid = _CDSLCommonParam.cBoid;
                            }
                        }

                        // Both the picker and the property start at the current time and keep it
                        // when no holding date row comes back.
                        DateTime dt;
                        if (Convert.ToString(e.UserState) == "NSDL")
                        { dtpNSDLHldgDate.DateTime = NSDLHoldingDate = dt = DateTime.Now; }
                        else
                        { dtpCDSLHldgDate.DateTime = CDSLHoldingDate = dt = DateTime.Now; }
                        if (lstHoldingDate != null && lstHoldingDate.Count > 0)
                        {
                            if (Convert.ToString(e.UserState) == "NSDL")
                            {
                                dtpNSDLHldgDate.DateTime = NSDLHoldingDate = lstHoldingDate[0].DDATE_0;
                                // The closing-balance date is set one day before the holding date,
                                // for example 15/06 becomes 14/06, but only when the holding date
                                // does not format as the default minimum date.
                                if (dtpNSDLHldgDate.DateTime.ToString("dd/MM/yyyy") != "01/01/0001")
                                    dtpNSDLHldgClsDate.DateTime = dtpNSDLHldgDate.DateTime.AddDays(-1);

                                if (!string.IsNullOrWhiteSpace(cboNSDLFinYear.Text))
                                {
                                    // The financial year is taken from the combo text: with a text
                                    // such as "2023-2024", characters 0 to 3 give a start of
                                    // 01/04/2023 and characters 5 to 8 give an end of 31/03/2024.
                                    // The text needs at least nine characters, and the en-GB
                                    // culture keeps the day-first parse fixed.
                                    dtpNSDLTrnStartDate.DateTime = dtpNSDLLdgrStartDate.DateTime = dtpNSDLSlpStartDate.DateTime = dt = DateTime.ParseExact(string.Format("01/04/{0}", cboNSDLFinYear.Text.Substring(0, 4)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                    dtpNSDLTrnEndDate.DateTime = dtpNSDLLdgrEndDate.DateTime = dtpNSDLSlpEndDate.DateTime = dt = DateTime.ParseExact(string.Format("31/03/{0}", cboNSDLFinYear.Text.Substring(5, 4)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                }
                            }
                            else
                            {
                                dtpCDSLHldgDate.DateTime = CDSLHoldingDate = lstHoldingDate[0].DDATE_0;
                                if (dtpCDSLHldgDate.DateTime.ToString("dd/MM/yyyy") != "01/01/0001")
                                    dtpCDSLHldgClsDate.DateTime = dtpCDSLHldgDate.DateTime.AddDays(-1);
                                if (!string.IsNullOrWhiteSpace(cboCDSLFinYear.Text))
                                {
                                    dtpCDSLTrnStartDate.DateTime = dtpCDSLLdgrStartDate.DateTime = dtpCDSLSlpStartDate.DateTime = dt = DateTime.ParseExact(string.Format("01/04/{0}", cboCDSLFinYear.Text.Substring(0, 4)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                    dtpCDSLTrnEndDate.DateTime = dtpCDSLLdgrEndDate.DateTime = dtpCDSLSlpEndDate.DateTime = dt = DateTime.ParseExact(string.Format("31/03/{0}", cboCDSLFinYear.Text.Substring(5, 4)), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                                }
                            }
                        }

                        // The user block is guarded on the NSDL holding parameter, and it writes
                        // values only for an NSDL reply; a CDSL reply leaves its parameters as set
                        // from the DP rows above.
                        if (user != null && _NSDLHoldingParam != null)
                        {
                            if (Convert.ToString(e.UserState) == "NSDL")
                            {
                                // The user's Commodity, BranchID and UserName act as the firm
                                // number, DP number and BOID for all six NSDL parameter objects.
                                _NSDLTransactionParam.nFirmNumber = _NSDLLedgerParam.nFirmNumber = _NSDLInstructionParam.nFirmNumber = _NSDLHoldingParam.nFirmNumber = _NSDLClientInfoParam.nFirmNumber = _NSDLCommonParam.nFirmNumber = user.Commodity;
                                _NSDLTransactionParam.cDPNumber = _NSDLLedgerParam.cDPNumber = _NSDLInstructionParam.cDPNumber = _NSDLHoldingParam.cDPNumber = _NSDLClientInfoParam.cDPNumber = _NSDLCommonParam.cDPNumber = user.BranchID;
                                _NSDLTransactionParam.cBoid = _NSDLLedgerParam.cBoid = _NSDLInstructionParam.cBoid = _NSDLHoldingParam.cBoid = _NSDLClientInfoParam.cBoid = _NSDLCommonParam.cBoid = user.UserName;

                                (App.Current as App).gcNsdlAuthoriseUser = user.IsNsdlAuthoriseUser;

                                if (_DashBoardImages != null) _DashBoardImages.NSDLBoid = _NSDLCommonParam.cBoid;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The page title is a fixed string.
        /// </summary>
        public string GetTitle()
        {
            return "Dash Board";
        }


        /// <summary>
        /// Focus goes to the account code box when the page opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtAccCode; }
        }
    }
}
