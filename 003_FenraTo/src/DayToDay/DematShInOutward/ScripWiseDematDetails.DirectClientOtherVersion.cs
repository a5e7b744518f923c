/*
 * Looks up a direct client code and fills client details from the first record the server returns,
 * either in the header fields or in one row of the allocation grid. The lookup runs asynchronously
 * through clsHelper.getDirectClCode. The reply is decompressed into a container, and its first
 * item is unpacked into a list of client master records. The calledfrom argument decides whether
 * the header parameters or the grid row are updated. When no record matches, the related fields
 * are cleared and a message is shown.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using AppControls;
using DevExpress.Xpf.Core;
using Model;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Native;
using FenraTo.MasterProxy;
using DevExpress.Data;
namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Interaction logic for ScripWiseDematDetails.xaml
    /// </summary>
    public partial class ScripWiseDematDetails : BaseControl
    {
        /// <summary>
        /// A calledfrom value of "txtdirect" targets the header fields, and any other value targets
        /// the focused grid row.
        /// </summary>
        void txtDirect_Validate(string calledfrom)
        {
            // A null or empty code skips the lookup entirely, so no existing field values are
            // cleared.
            if (txtDirectCl.Text != null && txtDirectCl.Text != "")
            {
                IsLoading = true;
                ListContainer lclist = new ListContainer();
                lclist.ClientCode = txtDirectCl.Text;
                // The focused row is captured before the asynchronous call, so the callback writes
                // to the row that was focused when the request was made even if focus moves
                // meanwhile.
                int focusedRow = gridAllocateDetails.View.FocusedRowHandle;
                clsHelper.getDirectClCode(lclist, (o, eE) =>
                {
                    // The loading flag is reset before the error checks, so it is cleared even
                    // when the call fails.
                    IsLoading = false;
                    // Processing continues only if ErrorHandle returns true and the reply
                    // decompresses; otherwise nothing is updated.
                    if (DeCompressor.ErrorHandle(eE.Error))
                        if (DeCompressor.Execute(eE.Result, out mListContainer))
                        {
                            List<CLDetMasterSC> listmaster = new List<CLDetMasterSC>();
                            listmaster = DeCompressor.Execute<List<CLDetMasterSC>>(mListContainer[0].ListItem);
                            // Only the first record of the list is ever used.
                            if (listmaster.Count > 0)
                            {
                                if (calledfrom == "txtdirect")
                                {
                                    checkingdirectcl = listmaster[0].Clientcode;
                                    param.DirectName = listmaster[0].Clientname;
                                    param.DPID = listmaster[0].DPID;
                                    // Selection index 0 fills and locks the DP code dropdown, and
                                    // index 1 fills the ISIN dropdown. Any other index fills
                                    // neither, though the name and DPID are still set.
                                    if (cmbaccntselctn.SelectedIndex == 0)
                                    {
                                        txtDpCd.ItemsSource = listmaster;
                                        param.DPCode = listmaster[0].DPCodeandID;
                                        txtDpCd.IsEnabled = false;
                                    }
                                    else if (cmbaccntselctn.SelectedIndex == 1)
                                    {
                                        txtISINCd.ItemsSource = listmaster;
                                        param.ISINCode = listmaster[0].DPCodeandID;
                                    }
                                }
                                else
                                {
                                    checkingdirectcl = listmaster[0].Clientcode;
                                    // Every write uses the row that was focused when the lookup
                                    // started.
                                    listallocategrid[focusedRow].CDCNAME = listmaster[0].Clientname;
                                    listallocategrid[focusedRow].CDPCode = listmaster[0].DPCode;
                                    listallocategrid[focusedRow].CDPID = listmaster[0].DPID;
                                    // A DPID beginning with "IN" gives "NSDL", and any other DPID
                                    // gives "CDSL".
                                    listallocategrid[focusedRow].gvnDepository = listmaster[0].DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                                    // Focus moves to column index 6 with its editor open, so entry
                                    // continues there.
                                    gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[6];
                                    gridAllocateDetails.View.ShowEditor();
                                }
                            }
                            else
                            {
                                // The matched code is cleared so later checks see no valid direct
                                // client.
                                checkingdirectcl = string.Empty;
                                mSearchBox.ItemsSource = null;
                                if (calledfrom == "txtdirect")
                                {
                                    MessageHelper.Show("Direct Client Code Does Not Exist in the Direct Client Master", "No Data", txtDirectCl);
                                    param.DirectName = param.DPCode = param.DPID = null;
                                }
                                else
                                {
                                    MessageHelper.Show("Direct Client Code Does Not Exist in the Direct Client Master", "No Data", gridAllocateDetails, gridAllocateDetails.Columns["CDCCODE"]);
                                    // The chained assignment sets the name, DP code and DPID of
                                    // the row to null.
                                    listallocategrid[focusedRow].CDCNAME = listallocategrid[focusedRow].CDPCode = listallocategrid[focusedRow].CDPID = null;
                                }
                                // Returning here skips hiding the search box loading panel, which
                                // only happens after a match.
                                return;
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                });
            }
        }
    }
}
