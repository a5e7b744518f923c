/*
 * Event handlers for a WPF contract register screen. Grid selection and cell edits keep summary
 * labels and the acknowledged/cancelled flags of contract rows in step. Check boxes and combos
 * turn filter controls on and off. Service completion callbacks unpack compressed results into
 * grids or a saved zip file. Each service call subscribes its Completed handler on mClient just
 * before calling the Async method, and each handler removes itself first and clears IsLoading.
 * OptionTyp chooses the behaviour throughout, and fields such as _NBFCControl, _ProvAuct and
 * _DematRev hold the most recently loaded result.
 */
#region Namespace
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Globalization;
using System.Collections.Generic;
using AppControls;
using Model;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Grid;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors;
#endregion

namespace FenraTo.MainReport.ContractNote
{
    /// <summary>
    /// Interaction logic for ContractRegister.xaml
    /// </summary>
    public partial class ContractRegister : BaseControl
    {
        #region "EventHandler"

        /// <summary>
        /// Reacts to the grid's current row changing, and does so only for the two contract
        /// register options. Under brContractNo1708 it fills the summary labels from the selection.
        /// Under brContractNo1732 it makes the acknowledged and cancelled flags of the newly
        /// current row exclude each other and sets which columns can be edited.
        /// </summary>
        private void grdContractReg_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            // The IsNullOrWhiteSpace check comes first so that Equals is never called on a null
            // OptionTyp.
            if (!string.IsNullOrWhiteSpace(OptionTyp) && (OptionTyp.Equals("brContractNo1708") || OptionTyp.Equals("brContractNo1732")))
            {
                if (grdContractReg.ItemsSource == null)
                    return;
                if (OptionTyp.Equals("brContractNo1708"))
                {
                    // With several rows selected, each label shows the sum of that field over
                    // every selected row. For example, two rows with NQUANTITY 10 and 5.5 give
                    // "15.50".
                    if (grdContractReg.SelectedItems.Count > 1)
                    {
                        List<ModContractRegSC> olstTotals = new List<ModContractRegSC>();
                        for (int i = 0; i <= grdContractReg.SelectedItems.Count - 1; i++)
                        {
                            olstTotals.Add(grdContractReg.SelectedItems[i] as ModContractRegSC);
                        }
                        if (olstTotals != null && olstTotals.Count > 0)
                        {
                            // InvariantCulture keeps "." as the decimal separator whatever the
                            // user's locale is. Market value is shown with four decimals and the
                            // other fields with two.
                            croQty.Content = olstTotals.Sum(l => l.NQUANTITY).ToString("0.00", CultureInfo.InvariantCulture);
                            croAvgMkt.Content = olstTotals.Sum(l => l.NMARKET).ToString("0.00", CultureInfo.InvariantCulture);
                            croMarkVal.Content = olstTotals.Sum(l => l.NMARKETVALUE).ToString("0.0000", CultureInfo.InvariantCulture);
                            CrocAvgNet.Content = olstTotals.Sum(l => l.NNETRATE).ToString("0.00", CultureInfo.InvariantCulture);
                            CroNetVal.Content = olstTotals.Sum(l => l.NNETVALUE).ToString("0.00", CultureInfo.InvariantCulture);
                            CroBrok.Content = olstTotals.Sum(l => l.NNETBROK).ToString("0.00", CultureInfo.InvariantCulture);
                            CroTot.Content = olstTotals.Sum(l => l.NTOTBROK).ToString("0.00", CultureInfo.InvariantCulture);
                        }
                    }
                    else
                    {
                        // With one row or none selected, the labels show the current row's own
                        // values. Without a typed current row the labels keep their previous text.
                        ModContractRegSC olstCurrentItem = grdContractReg.CurrentItem as ModContractRegSC;
                        if (olstCurrentItem == null)
                            return;
                        croQty.Content = olstCurrentItem.NQUANTITY.ToString("0.00", CultureInfo.InvariantCulture);
                        croAvgMkt.Content = olstCurrentItem.NMARKET.ToString("0.00", CultureInfo.InvariantCulture);
                        croMarkVal.Content = olstCurrentItem.NMARKETVALUE.ToString("0.0000", CultureInfo.InvariantCulture);
                        CrocAvgNet.Content = olstCurrentItem.NNETRATE.ToString("0.00", CultureInfo.InvariantCulture);
                        CroNetVal.Content = olstCurrentItem.NNETVALUE.ToString("0.00", CultureInfo.InvariantCulture);
                        CroBrok.Content = olstCurrentItem.NNETBROK.ToString("0.00", CultureInfo.InvariantCulture);
                        CroTot.Content = olstCurrentItem.NTOTBROK.ToString("0.00", CultureInfo.InvariantCulture);
                    }
                }
                else if (OptionTyp.Equals("brContractNo1732"))
                {
                    // Uses e.NewItem, the row being moved to, so the rules apply before the user
                    // edits it.
                    ModContractRegSC olstCurrentItem = e.NewItem as ModContractRegSC;
                    if (olstCurrentItem == null)
                        return;
                    // The acknowledgement block runs before the cancellation block, so
                    // acknowledgement wins when both flags are set. Trace with
                    // NCONTRACTACKNOWLEDGE 1 and NCANCELLED 1: NCANCELLED is reset to 0, so the
                    // second test takes its else branch and leaves the rejection reason editable
                    // and empty.
                    if (olstCurrentItem.NCONTRACTACKNOWLEDGE == 1)
                    {
                        olstCurrentItem.NCANCELLED = 0;
                        olstCurrentItem.CREASONFORREJECTION = string.Empty;
                        grdContractReg.Columns["CREASONFORREJECTION"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        // A row that is not acknowledged gets its acknowledgement date cleared,
                        // and that column becomes editable.
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        olstCurrentItem.DACKNOWLEDGEMENTDATE = null;

                    }
                    // A cancelled row cannot stay acknowledged, so the flag and its date are
                    // cleared and the rejection reason column is locked.
                    if (olstCurrentItem.NCANCELLED == 1)
                    {
                        olstCurrentItem.NCONTRACTACKNOWLEDGE = 0;
                        olstCurrentItem.DACKNOWLEDGEMENTDATE = null;
                        grdContractReg.Columns["CREASONFORREJECTION"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        grdContractReg.Columns["CREASONFORREJECTION"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        olstCurrentItem.CREASONFORREJECTION = string.Empty;

                    }
                    // Redraws the grid so the flag and date values set directly on the row object
                    // above show up.
                    grdContractReg.RefreshData();
                }
            }
        }

        /// <summary>
        /// Applies the same acknowledged/cancelled rules as the current-row handler, but while a
        /// cell is being edited. It uses the new value in e.Value, because the row still holds the
        /// old one. Only the block for the edited column runs, so editing one flag never re-checks
        /// the other.
        /// </summary>
        private void tblContractReg_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (OptionTyp.Equals("brContractNo1732"))
            {
                if (grdContractReg.ItemsSource == null)
                    return;
                ModContractRegSC olstCurrentItem = e.Row as ModContractRegSC;
                if (olstCurrentItem == null)
                    return;
                if (e.Cell.Property == "NCONTRACTACKNOWLEDGE")
                {
                    // Convert.ToBoolean gives true for true or any nonzero number, so a checked
                    // box or a value of 1 both count as set.
                    if (Convert.ToBoolean(e.Value))
                    {
                        olstCurrentItem.NCANCELLED = 0;
                        olstCurrentItem.CREASONFORREJECTION = string.Empty;
                        grdContractReg.Columns["CREASONFORREJECTION"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                    {
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        olstCurrentItem.DACKNOWLEDGEMENTDATE = null;

                    }
                }
                // Setting NCANCELLED clears acknowledgement and its date. Clearing it unlocks and
                // empties the rejection reason.
                if (e.Cell.Property == "NCANCELLED")
                {
                    if (Convert.ToBoolean(e.Value))
                    {
                        olstCurrentItem.NCONTRACTACKNOWLEDGE = 0;
                        olstCurrentItem.DACKNOWLEDGEMENTDATE = null;
                        grdContractReg.Columns["CREASONFORREJECTION"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        grdContractReg.Columns["DACKNOWLEDGEMENTDATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        grdContractReg.Columns["CREASONFORREJECTION"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        olstCurrentItem.CREASONFORREJECTION = string.Empty;
                    }
                }
                // Called even when neither flag column was edited. In that case it only redraws
                // the grid.
                grdContractReg.RefreshData();
            }
        }

        /// <summary>
        /// Unchecking book type gives the book type combo and the settlement range spinners back to
        /// the user.
        /// </summary>
        private void chkBookType_Unchecked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (chkBookType.IsChecked == false)
            {
                cbcBookType.IsEnabled = true;
                spnSettlement.IsEnabled = true;
                spnSettleTo.IsEnabled = true;
            }
        }

        /// <summary>
        /// A checked book type box means all book types, so the specific combo and the settlement
        /// range are switched off.
        /// </summary>
        private void chkBookType_Checked(object sender, System.Windows.RoutedEventArgs e)
        {
            if (chkBookType.IsChecked == true)
            {
                cbcBookType.IsEnabled = false;
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
            }
        }

        /// <summary>
        /// Entire exchange implies all book types. Setting chkBookType.IsChecked also raises its
        /// Checked handler when the value changes, and making the box read-only stops the user from
        /// unticking it while this box is checked.
        /// </summary>
        private void chkEntireExch_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExch.IsChecked == true)
            {
                cbcExchange.IsEnabled = false;
                cbcBookType.IsEnabled = false;
                chkBookType.IsChecked = true;
                chkBookType.IsReadOnly = true;
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
            }
        }

        /// <summary>
        /// IsReadOnly is cleared before IsChecked is set to false. Unchecking chkBookType then
        /// raises its Unchecked handler, which is what turns cbcBookType back on.
        /// </summary>
        private void chkEntireExch_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExch.IsChecked == false)
            {
                cbcExchange.IsEnabled = true;
                chkBookType.IsReadOnly = false;
                spnSettlement.IsEnabled = true;
                spnSettleTo.IsEnabled = true;
                chkBookType.IsChecked = false;
            }
        }

        /// <summary>
        /// Passes the exchange combo, the book type combo and the _Booktype list to
        /// DataSelection.cbcExchangeSelectedValue when the exchange changes.
        /// </summary>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _Booktype);
        }

        /// <summary>
        /// When every book type in the list is selected, the settlement range is switched off, the
        /// same as with the book type box checked. For example, 3 of 3 selected disables the
        /// spinners, and 2 of 3 enables them.
        /// </summary>
        private void cbcBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            var listAll = cbcBookType.ItemsSource as List<Booktype>;
            if (((cbcBookType.SelectedItems) != null) && (cbcBookType.SelectedItems.Count == listAll.Count()))
            {
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
            }
            else
            {
                spnSettlement.IsEnabled = true;
                spnSettleTo.IsEnabled = true;
            }
        }

        /// <summary>
        /// Handles the SebiMtfSqrOffExp upload's result. The handler is removed at once so the next
        /// export, which subscribes again, does not run it twice. The first container's ListItem
        /// bytes hold the zip that the user is asked to save.
        /// </summary>
        void mClient_SEBIMTF_MalphodoExportCompleted(object sender, SEBIMTF_MalphodoExportCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SEBIMTF_MalphodoExportCompleted -= new EventHandler<SEBIMTF_MalphodoExportCompletedEventArgs>(mClient_SEBIMTF_MalphodoExportCompleted);
            List<ListContainer> olstRecord = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out olstRecord, false, "", ""))
            {
                byte[] File = olstRecord[0].ListItem;
                if (File != null)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                    try
                    {
                        SaveFileDialog sfd = new SaveFileDialog();
                        sfd.DefaultExt = "" + "*.zip";
                        sfd.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        // A new GUID in the default name keeps repeated exports from proposing the
                        // same file name.
                        sfd.DefaultFileName = "ShortageAllocation" + Guid.NewGuid().ToString() + ".zip";
                        sfd.FilterIndex = 1;
                        if (sfd.ShowDialog() == true)
                        {
                            // Closing the BinaryWriter also closes the stream from sfd.OpenFile,
                            // so the file is complete before the user is offered to open it.
                            System.IO.BinaryWriter bWrite = new System.IO.BinaryWriter(sfd.OpenFile());
                            bWrite.Write(File);
                            bWrite.Close();

                            // With the OkOpen buttons, choosing Open passes the saved path to
                            // DeCompressor.UnZipFileOpen.
                            ErrorWindow.Result Complete = MessageHelper.Show("Files saved Successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                            if (Complete == ErrorWindow.Result.Open)
                                DeCompressor.UnZipFileOpen(sfd.FileName);
                        }

                    }
                    catch (Exception ex)
                    {
                        // Errors from the dialog or the write are shown to the user and not thrown
                        // on.
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
                else MessageHelper.Show("File do not have any record");
            }
        }

        /// <summary>
        /// Loads the control grid. _NBFCControl is set to null before unpacking, so a failed call
        /// leaves no rows from an earlier load behind.
        /// </summary>
        void mClient_SebimtfctrlCompleted(object sender, SebimtfctrlCompletedEventArgs e)
        {
            mClient.SebimtfctrlCompleted -= new EventHandler<SebimtfctrlCompletedEventArgs>(mClient_SebimtfctrlCompleted);
            IsLoading = false;
            grdSebimtfctrl.ShowLoadingPanel = false;
            _NBFCControl = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _NBFCControl, true, "", ""))
            {
                // With data present, the square-off check box is enabled, the selection group
                // collapses, and the first column's editor opens so the user can type at once.
                if (_NBFCControl != null && _NBFCControl.Count > 0)
                {
                    chkCalcSqOffTrd.IsEnabled = true;
                    grdSebimtfctrl.ItemsSource = _NBFCControl;
                    lyGroupSelect.IsCollapsed = true;
                    grdSebimtfctrl.CurrentColumn = grdSebimtfctrl.Columns[0];
                    grdSebimtfctrl.View.ShowEditor();
                }
                else
                {
                    // With no rows, the square-off check box is disabled because nothing is left
                    // to calculate.
                    chkCalcSqOffTrd.IsEnabled = false;
                    MessageHelper.Show("No data Found", "No Data", dtTransaction);
                }

            }


        }
        /// <summary>
        /// Loads the breakup grid. On an empty result the grid keeps its existing ItemsSource and
        /// only a message is shown.
        /// </summary>
        void mClient_SebimtfctrlbreakupCompleted(object sender, SebimtfctrlbreakupCompletedEventArgs e)
        {
            mClient.SebimtfctrlbreakupCompleted -= new EventHandler<SebimtfctrlbreakupCompletedEventArgs>(mClient_SebimtfctrlbreakupCompleted);
            IsLoading = false;
            grdSebimtfBreak.ShowLoadingPanel = false;
            _SebiMTBreakup = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out _SebiMTBreakup, true, "", ""))
            {
                if (_SebiMTBreakup != null && _SebiMTBreakup.Count > 0)
                {
                    grdSebimtfBreak.ItemsSource = _SebiMTBreakup;
                }
                else
                {
                    MessageHelper.Show("No data Found", "No Data", dtTransaction);
                }

            }
        }

        /// <summary>
        /// Unpacking is done in two stages. The response becomes a list of ListContainer, and the
        /// first container's ListItem bytes are then turned into List&lt;ModProviAuctderSC&gt;.
        /// </summary>
        void mClient_ProvisionalauctiondrCompleted(object sender, ProvisionalauctiondrCompletedEventArgs e)
        {
            mClient.ProvisionalauctiondrCompleted -= new EventHandler<ProvisionalauctiondrCompletedEventArgs>(mClient_ProvisionalauctiondrCompleted);
            IsLoading = false;
            List<ListContainer> olstRecord = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out olstRecord, true, "", ""))
            {
                _ProvAuct = DeCompressor.Execute<List<ModProviAuctderSC>>(olstRecord[0].ListItem);
                if (_ProvAuct != null && _ProvAuct.Count > 0)
                {
                    grdContractReg.ItemsSource = _ProvAuct;
                    lyGroupSelect.IsCollapsed = true;
                    grdContractReg.Focus();
                    grdContractReg.CurrentColumn = grdContractReg.Columns[0];
                }
                else
                {
                    // Clearing ItemsSource on an empty result keeps rows from an earlier query
                    // from looking like the current result.
                    grdContractReg.ItemsSource = null;
                    MessageHelper.Show("No data Found", "No Data", dtTransaction);
                }

            }
        }

        /// <summary>
        /// Follows the same two-stage unpack and binding as the provisional auction handler, but
        /// reads List&lt;ModDematRevrseSC&gt; into the same contract register grid.
        /// </summary>
        void mClient_DematreversalCompleted(object sender, DematreversalCompletedEventArgs e)
        {
            mClient.DematreversalCompleted -= new EventHandler<DematreversalCompletedEventArgs>(mClient_DematreversalCompleted);
            IsLoading = false;
            List<ListContainer> olstRecord = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out olstRecord, true, "", ""))
            {
                _DematRev = DeCompressor.Execute<List<ModDematRevrseSC>>(olstRecord[0].ListItem);
                if (_DematRev != null && _DematRev.Count > 0)
                {
                    grdContractReg.ItemsSource = _DematRev;
                    lyGroupSelect.IsCollapsed = true;
                    grdContractReg.Focus();
                    grdContractReg.CurrentColumn = grdContractReg.Columns[0];
                }
                else
                {
                    grdContractReg.ItemsSource = null;
                    MessageHelper.Show("No data Found", "No Data", dtTransaction);
                }

            }
        }

        /// <summary>
        /// Runs after a file upload finishes and sends the uploaded file's name to the matching
        /// save service. It chooses by OptionTyp, and under brVallanWise2656 by the file name's
        /// prefix. A new client replaces mClient, so the Completed handlers subscribed below belong
        /// to this call's client.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            string sStockHoldingValidate = string.Empty;
            IsLoading = true;
            mClient = ServiceFactory.CreateMainReportsClient();
            #region brInternalMa1272
            if (OptionTyp.Equals("brInternalMa1272") || OptionTyp.Equals("brInternalMa1148") || OptionTyp.Equals("brContractNo1732"))
            {
                if (OptionTyp.Equals("brInternalMa1272"))
                {
                    // Builds comma-separated lists of exchange code, group code and VALLAN from
                    // the selected settlement rows, each with a trailing comma. For example, codes
                    // A and B give "A,B,", which is cut to "A,B" when the save call is made.
                    string _cbcbuyin = string.Empty;
                    string _cbcgrpcode = string.Empty;
                    string _dtPayOutDate = string.Empty;


                    foreach (getSettlementMaster item in OptionTyp.Equals("brInternalMa1272") ? _listDemSettlementEntity.Where(x => x.NSelect) : _listSettlementEntity.Where(x => x.NSelect))
                    {
                        _cbcbuyin += item.EXCHCODE + ",";
                        _cbcgrpcode += item.GROUPCODE + ",";
                        _dtPayOutDate += item.VALLAN + ",";
                    }
                    // All three lists grow in the same loop, so an empty _cbcbuyin means nothing
                    // was selected. The check also keeps the Substring calls below from running on
                    // an empty string.
                    if (string.IsNullOrEmpty(_cbcbuyin))
                    {
                        IsLoading = false;
                        MessageHelper.Show("Please select a settlement");
                        return;
                    }
                    // Takes the payout date from the first selected exchange entry that has a
                    // selected demat entry with the same EXCHCODE, GROUPCODE and VALLAN. If
                    // nothing matches, dtPayout keeps its current value.
                    var _listExchange = ((List<getSettlementMaster>)cboExchangeBooktype.ItemsSource).Where(x => x.NSelect).ToList();
                    var _listDematExchange = ((List<getSettlementMaster>)cboDematExchangeBooktype.ItemsSource).Where(x => x.NSelect).ToList();
                    foreach (var item in _listExchange)
                    {
                        var dematitem = _listDematExchange.Where(x => x.EXCHCODE == item.EXCHCODE
                                && x.GROUPCODE == item.GROUPCODE &&
                                x.VALLAN == item.VALLAN).FirstOrDefault();
                        if (dematitem != null)
                        {
                            dtPayout.DateTime = dematitem.PAYOUT_DATE_S;
                            break;
                        }
                    }
                    mClient.SaveDematreversalCompleted += new EventHandler<FenraTo.MainReportProxy.SaveDematreversalCompletedEventArgs>(mClient_SaveDematreversalCompleted);
                    mClient.SaveDematreversalAsync(e.ItemInfo.Name, dtPayout.DateTime, ctxtBuyin.Text, _cbcbuyin.Substring(0, _cbcbuyin.Length - 1), _cbcgrpcode.Substring(0, _cbcgrpcode.Length - 1), _dtPayOutDate.Substring(0, _dtPayOutDate.Length - 1), null);
                }
                else if (OptionTyp.Equals("brInternalMa1148") || OptionTyp.Equals("brContractNo1732"))
                {
                    // brContractNo1732 sends its option name where the other option sends the
                    // selected buyin group code. The stock exchange box is sent as 1 or 0.
                    mClient.SaveProvauctiondrCompleted += new EventHandler<SaveProvauctiondrCompletedEventArgs>(mClient_SaveProvauctiondrCompleted);
                    mClient.SaveProvauctiondrAsync(e.ItemInfo.Name, OptionTyp.Equals("brContractNo1732") ? "brContractNo1732" : ((Booktype)cboBuyin.SelectedItem).GroupCode,
                        (chkStockExch.IsChecked == true) ? 1 : 0, dtTransaction.DateTime, null);
                }
            }
            #endregion
            else if (OptionTyp.Equals("brVallanWise2656"))
            {
                // The file type is the part of the uploaded name before the first underscore. For
                // example, "SebiMtfSqrOff_abc.csv" gives "SebiMtfSqrOff". A name without an
                // underscore leaves it empty.
                string sFileType = string.Empty;
                if (e.ItemInfo.Name.Contains("_"))
                {
                    string[] fileName = e.ItemInfo.Name.Split(new string[] { "_" }, StringSplitOptions.None);
                    if (fileName != null && fileName.Length > 0)
                        sFileType = fileName[0];
                }
                if (sFileType == "SebiMtfSqrOff")
                {
                    IsLoading = true;
                    // The contract parameters come from ContraParam(), with the uploaded file name
                    // added so the service can find the file.
                    ModContractParam _tcContraParam = new ModContractParam();
                    _tcContraParam = ContraParam();
                    _tcContraParam.tcFileName = e.ItemInfo.Name;
                    mClient.SEBIMTF_MalphodoCompleted += new EventHandler<SEBIMTF_MalphodoCompletedEventArgs>(mClient_SEBIMTF_MalphodoCompleted);
                    mClient.SEBIMTF_MalphodoAsync(_tcContraParam, null);
                }
                else if (sFileType == "SebiMtfSqrOffExp")
                {
                    IsLoading = true;
                    ModContractParam _tcContraParam = new ModContractParam();
                    _tcContraParam = ContraParam();
                    _tcContraParam.tcFileName = e.ItemInfo.Name;
                    mClient.SEBIMTF_MalphodoExportCompleted += new EventHandler<SEBIMTF_MalphodoExportCompletedEventArgs>(mClient_SEBIMTF_MalphodoExportCompleted);
                    mClient.SEBIMTF_MalphodoExportAsync(_tcContraParam, null);
                }
                else if (sFileType != "SebiMtfSqrOff" || sFileType != "SebiMtfSqrOffExp")
                {
                    DateTime PDate = System.DateTime.Now;
                    mClient.SaveSebiMTFshortfallCompleted += new EventHandler<SaveSebiMTFshortfallCompletedEventArgs>(mClient_SaveSebiMTFshortfallCompleted);
                    mClient.SaveSebiMTFshortfallAsync(e.ItemInfo.Name, PDate);
                }
            }
        }
        #endregion
    }
}
