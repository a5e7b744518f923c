/*
 * Handles the replies of this screen's asynchronous service calls and supplies its title, default
 * focus and shortcut list, all keyed on OptionName. Each reply handler first clears IsLoading and
 * detaches itself from its proxy event, so the handler has to be attached again before every new
 * call and runs once per attachment. It then unpacks the payload through DeCompressor and binds
 * the rows to combo boxes or grids, with filtering and defaults chosen by OptionName. The
 * settlement handler also uses the call's UserState to decide which of the two exchange combos it
 * fills. The first four handlers log exceptions through LDErrorWriter; the two DaytoDaySrv
 * handlers have no try/catch.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Data;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Markup;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using Model;
using DevExpress.Xpf.Editors;
#endregion
namespace FenraTo.DayToDay.General_Deductions
{
    public partial class NBFCValuation : BaseControl, IBaseControl
    {
        /// <summary>
        /// Fills the exchange/book-type combos from the settlement master reply and copies the
        /// first row's exchange, group, settlement and operation codes into the screen's fields.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                // The filtered rows replace _listSettlementEntity, so later reads of that field
                // see only the segment chosen below.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettlementEntity, false))
                {
                    // Filtering by option: 2541 and 2667 keep SEGMENTPERMITTED "C", 2693 keeps "C"
                    // rows whose GROUPCODE is "SQ", and every other option keeps "D".
                    if (OptionName == "brexpindfl2541" || OptionName == "brSEBIQtrlyR2667")
                    {
                        if (_listSettlementEntity.Count > 0)
                            _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("C")).ToList();
                    }
                    else if (OptionName == "brSEBIQtrlyR2693")
                    {
                        if (_listSettlementEntity.Count > 0)
                            _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("C") && p.GROUPCODE.Equals("SQ")).ToList();
                    }
                    else
                    {
                        if (_listSettlementEntity.Count > 0)
                            _listSettlementEntity = _listSettlementEntity.Where(p => p.SEGMENTPERMITTED.Equals("D")).ToList();
                    }
                    // If filtering leaves no rows, nothing below runs and the combos keep whatever
                    // source and text they already had; only a failed reply clears them.
                    if (_listSettlementEntity.Count > 0)
                    {
                        // UserState "Exch1" marks the request for the first exchange combo; any
                        // other state fills the second. A null UserState throws here, and the
                        // catch logs it.
                        if (e.UserState.Equals("Exch1"))
                        {
                            // Both combos are bound to the same list instance, so NSelect flags
                            // set through one are visible in the other.
                            cboExchangeBooktype.ItemsSource = cboExchBkSebimtf.ItemsSource = _listSettlementEntity;

                            if (OptionName == "brSEBIQtrlyR2667")
                            {
                                cboExchangeBooktype2.ItemsSource = _listSettlementEntity;
                                cboExchangeBooktype2.SelectedIndex = 0;

                                cboSquareOffExch.ItemsSource = _listSettlementEntity;
                                cboSquareOffExch.SelectedIndex = 0;
                                cboExchangeBooktype.SelectedIndex = 0;
                            }
                            else
                            {
                                // The label format is EXCHCODE-GROUPCODE-VALLAN; for example,
                                // exchange "A", group "B" and VALLAN 3 give "A-B-3". The buy-side
                                // fields are taken from that same first row.
                                cboExchangeBooktype.Text = _listSettlementEntity[0].EXCHCODE + "-" + _listSettlementEntity[0].GROUPCODE + "-" + _listSettlementEntity[0].VALLAN;
                                tcBuyExchangecode = _listSettlementEntity[0].EXCHCODE;
                                tcBuyBooktypecode = _listSettlementEntity[0].GROUPCODE;
                                tnBuySettlement = _listSettlementEntity[0].VALLAN;
                                cboExchBkSebimtf.Text = _listSettlementEntity[0].EXCHCODE + "-" + _listSettlementEntity[0].GROUPCODE + "-" + _listSettlementEntity[0].VALLAN;
                            }
                            // For 2541, with saved selections present, rows matching the saved
                            // exchange/segment pairs are flagged NSelect. The text stays empty if
                            // no pair matches and shows the first row's label once any pair
                            // matches.
                            if (OptionName == "brexpindfl2541")
                            {
                                if (_benoperation != null)
                                {
                                    cboExchangeBooktype.Text = string.Empty;
                                    string _str = string.Empty;
                                    if (_benoperation.tcsettelementex1 != null)
                                    {
                                        // The cast relies on ItemsSource still holding the
                                        // filtered list assigned above.
                                        List<getSettlementMaster> _currentdata = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                                        foreach (var item in _benoperation.tcsettelementex1)
                                        {
                                            // A saved pair with no matching row is skipped; only
                                            // the first matching row is flagged.
                                            getSettlementMaster _model = _currentdata.Where(p => p.EXCHCODE.Equals(item.tcexcode) && p.GROUPCODE.Equals(item.tcsegcode)).FirstOrDefault();
                                            if (_model != null)
                                            {
                                                _model.NSelect = true;
                                                cboExchangeBooktype.Text = _listSettlementEntity[0].EXCHCODE + "-" + _listSettlementEntity[0].GROUPCODE + "-" + _listSettlementEntity[0].VALLAN;
                                            }
                                        }
                                    }
                                }
                            }

                        }
                        else
                        {
                            // The second combo shows the first row's label unless the 2541 branch
                            // below rebuilds it from the saved selections.
                            cboExchangeBooktype2.ItemsSource = _listSettlementEntity;
                            cboExchangeBooktype2.Text = _listSettlementEntity[0].EXCHCODE + "-" + _listSettlementEntity[0].GROUPCODE + "-" + _listSettlementEntity[0].VALLAN;
                            
                            if (OptionName == "brexpindfl2541")
                            {
                                if (_benoperation != null)
                                {
                                    // The text is rebuilt as a semicolon-terminated list of the
                                    // matched rows; for example, two matches give "A-B-3;C-D-4;".
                                    // It stays empty when nothing matches.
                                    cboExchangeBooktype2.Text = string.Empty;
                                    if (_benoperation.tcsettelementex2 != null)
                                    {
                                        List<getSettlementMaster> _currentdata = (List<getSettlementMaster>)cboExchangeBooktype2.ItemsSource;
                                        foreach (var item in _benoperation.tcsettelementex2)
                                        {
                                            getSettlementMaster _model = _currentdata.Where(p => p.EXCHCODE.Equals(item.tcexcode) && p.GROUPCODE.Equals(item.tcsegcode)).FirstOrDefault();
                                            if (_model != null)
                                            {
                                                _model.NSelect = true;
                                                cboExchangeBooktype2.Text = cboExchangeBooktype2.Text + _model.EXCHCODE + "-" + _model.GROUPCODE + "-" + _model.VALLAN + ";";
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        // These shared fields always come from the first filtered row, whichever
                        // combo the reply was for.
                        tcExchange = _listSettlementEntity[0].EXCHCODE;
                        tcBookType = _listSettlementEntity[0].GROUPCODE;
                        tnSettlement = _listSettlementEntity[0].VALLAN;
                        tcOperation = _listSettlementEntity[0].OPERATION;

                        // Only the square-off option turns the first combo on here.
                        if (OptionName == "brSEBIQtrlyR2667")
                        {
                            cboExchangeBooktype.IsEnabled = true;
                        }
                    }
                }
                else
                {
                    // On an error or an unreadable payload, only the combo named by UserState is
                    // cleared.
                    if (e.UserState.Equals("Exch1"))
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        cboExchangeBooktype.Text = string.Empty;
                    }
                    else
                    {
                        cboExchangeBooktype2.ItemsSource = null;
                        cboExchangeBooktype2.Text = string.Empty;
                    }

                }
                // Focus is queued on the dispatcher so it is applied after this handler returns;
                // it runs on both the success and the failure path.
                this.Dispatcher.BeginInvoke(() =>
                {
                    cboExchangeBooktype.Focus();
                });

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Shows the SEBI MTF rows in the main grid and builds a one-row funding summary from their
        /// total net value.
        /// </summary>
        private void SysSupportSrv_getSebiMTFDetailsCompleted(object sender, getSebiMTFDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            SysSupportSrv.getSebiMTFDetailsCompleted -= new EventHandler<getSebiMTFDetailsCompletedEventArgs>(SysSupportSrv_getSebiMTFDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSebiMTF))
                {
                    // The summary collection is recreated on every reply. If the reply has no
                    // rows, the summary grid keeps its previous source.
                    loMTFData = new ObservableCollection<FinsourceSC>();
                    grNBFCVal.ItemsSource = _listSebiMTF;
                    if (_listSebiMTF.Count > 0)
                    {
                        string _loTelnofen = app.gcTelnofen.ToUpperInvariant();

                        // Sums NNETVALUE over all rows; "n2" adds group separators and two
                        // decimals, so 1234.5 and 100 display as "1,334.50".
                        double sum = _listSebiMTF.Select(x => x.NNETVALUE).Sum();
                        txtTotalFunds.Content = sum.ToString("n2");

                        // The summary row is coded "OWN", named after the upper-cased
                        // app.gcTelnofen, and its amount is parsed back from the formatted text,
                        // which rounds it to two decimals (1334.567 becomes 1334.57).
                        loMTFData.Add(new FinsourceSC { CCLIENTCODE = "OWN", CCLIENTNAME = _loTelnofen, NTOTALAMOUNT = Convert.ToDouble(sum.ToString("n2")) });

                        grdSebiMTF.ItemsSource = loMTFData;
                        // The summary columns are made read-only so the computed row cannot be
                        // edited.
                        gcLenderCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        gcLenderName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        gcFundedAmount.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                        _loTelnofen = string.Empty;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Binds the product master list to the product combo, showing descriptions, using product
        /// codes as values and preselecting the first entry.
        /// </summary>
        private void SysSupportSrv_getProductMasterCompleted(object sender, getProductMasterCompletedEventArgs e)
        {
            base.IsLoading = false;
            SysSupportSrv.getProductMasterCompleted -= new EventHandler<getProductMasterCompletedEventArgs>(SysSupportSrv_getProductMasterCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _ProdMast))
                {
                    cboProduct.ItemsSource = _ProdMast;
                    cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                    cboProduct.ValueMember = "NPRODUCTCODE";
                    cboProduct.SelectedIndex = 0;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Receives the client/company lookup, keeps only non-EQUITY rows, and either fills the
        /// code and name boxes directly or feeds the search popup.
        /// </summary>
        private void objQuanevo_getCompanyListCompleted(object sender, FenraTo.QueryDataProxy.getCompanyListCompletedEventArgs e)
        {
            objQuanevo.getCompanyListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCompanyListCompletedEventArgs>(objQuanevo_getCompanyListCompleted);
            base.IsLoading = false;
            // The search box's loading panel and old rows are cleared before the result is
            // checked, so a failed call leaves it empty.
            if (mSearchBox != null)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.ItemsSource = null;
            }
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients))
                {
                    // Rows whose CSEGMENT is "EQUITY" are excluded before any further use.
                    List<getClientlisttable> listClientCompany = listClients.Where(x => !x.CSEGMENT.Equals("EQUITY")).ToList();
                    // With nothing left after filtering, the user gets a message and focus returns
                    // to the scrip box, skipping the bindings below.
                    if (listClientCompany.Count == 0)
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            leScrip.Focus();
                        });
                        MessageHelper.Show("No data found for selection");
                        return;
                    }
                    // Convert.ToString turns a null UserState into an empty string, so a null
                    // state takes the search-box branch. A "LostFocus" request takes the first
                    // row's OOWNCODE and FIBSACCT.
                    if (Convert.ToString(e.UserState) == "LostFocus")
                    {
                        leScrip.Text = listClientCompany[0].OOWNCODE;
                        txtAccName.Text = listClientCompany[0].FIBSACCT;
                    }
                    else
                    {
                        // Search results are listed in FIBSACCT order.
                        mSearchBox.ItemsSource = listClientCompany.OrderBy(x => x.FIBSACCT);
                    }
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        // On success, focus moves on to the bonus multiplier box.
                        ntxtBonusMulti.Focus();
                    });

                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Loads square-off positions; the payload shape depends on the option, and any other
        /// option leaves _RefSebiMtfSOP as a new empty list.
        /// </summary>
        private void DaytoDaySrv_getSebiMtfSqrOffCompleted(object sender, getSebiMtfSqrOffCompletedEventArgs e)
        {
            base.IsLoading = false;
            DaytoDaySrv.getSebiMtfSqrOffCompleted -= new EventHandler<getSebiMtfSqrOffCompletedEventArgs>(DaytoDaySrv_getSebiMtfSqrOffCompleted);
            _RefSebiMtfSOP = new List<SebiMtfSOP>();
            List<ListContainer> _collection = new List<ListContainer>();

            // For 2819 the payload is a plain list bound straight to the main grid. Errors thrown
            // here are not caught in this handler.
            if (DeCompressor.ErrorHandle(e.Error) && OptionName == "brSEBIQtrlyR2819")
            {
                DeCompressor.Execute(e.Result, e.Error, out _RefSebiMtfSOP);
                if (OptionName == "brSEBIQtrlyR2819")
                {
                    this.grNBFCVal.ItemsSource = _RefSebiMtfSOP;
                }
            }
            else if (DeCompressor.ErrorHandle(e.Error) && OptionName == "brSEBIQtrlyR2667" && DeCompressor.Execute(e.Result, out _collection))
            {
                // For 2667 the payload is a container list: item 0 feeds the main grid, and item 1
                // feeds the collateral grid and _RefSebiMtfSOP.
                this.grNBFCVal.ItemsSource = DeCompressor.Execute<List<SebiMtfSOP>>(_collection[0].ListItem);
                _RefSebiMtfSOP = DeCompressor.Execute<List<SebiMtfSOP>>(_collection[1].ListItem);
                grSebiCollateral.ItemsSource = _RefSebiMtfSOP;

                grNBFCVal.Visibility = System.Windows.Visibility.Visible;

                // Execute is enabled only when the collateral list has at least one row.
                if (_RefSebiMtfSOP != null && _RefSebiMtfSOP.Count > 0)
                    btnbasic.EnableButton(ButtonType.Execute, true);
                else
                    btnbasic.EnableButton(ButtonType.Execute, false);
            }
        }

        /// <summary>
        /// Shows the non-eligible scrips reply and, when the service returned file text, offers to
        /// save it.
        /// </summary>
        private void DaytoDaySrv_NonEligibleScripsCompleted(object sender, NonEligibleScripsCompletedEventArgs e)
        {
            base.IsLoading = false;
            DaytoDaySrv.NonEligibleScripsCompleted -= new EventHandler<NonEligibleScripsCompletedEventArgs>(DaytoDaySrv_NonEligibleScripsCompleted);
            List<ListContainer> _colseb = new List<ListContainer>();

            // Only the first container item is read and shown in the grid.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _colseb))
            {
                List<SebiMtfSOP> tmplist = new List<SebiMtfSOP>();
                tmplist = DeCompressor.Execute<List<SebiMtfSOP>>(_colseb[0].ListItem);
                grNBFCVal.ItemsSource = tmplist;
                grNBFCVal.Visibility = System.Windows.Visibility.Visible;
                MessageHelper.Show("Updated Successfully");
            }
            else
            {
                // This message also appears when the call failed, since ErrorHandle returning
                // false falls through to here.
                MessageHelper.Show("No Data found for criteria selected by you.");
            }
            // The save step depends only on a clean, uncancelled call with non-blank tcOutputfile,
            // not on whether the grid payload unpacked.
            if (e.Error == null && !e.Cancelled && !string.IsNullOrWhiteSpace(e.tcOutputfile))
            {
                var sfd = new SaveFileDialog
                {
                    DefaultExt = "*.txt",
                    Filter = "All files (*.txt)|*.txt"
                };
                // The default name is the reply's zip name with every backslash removed.
                sfd.DefaultFileName = e.vFileDetail.ZipName.Replace("\\", "");

                // The existence check and delete use the bare default name, which resolves against
                // the process's current directory rather than the folder the user later picks.
                if (System.IO.File.Exists(sfd.DefaultFileName))
                {
                    System.IO.File.Delete(sfd.DefaultFileName);
                }

                if (sfd.ShowDialog() == true)
                {
                    // The text is written in a single call, and closing the writer flushes it to
                    // the chosen file.
                    var writer = new System.IO.StreamWriter(sfd.OpenFile());
                    writer.Write(e.tcOutputfile);
                    writer.Close();
                    // Ok opens the saved file through UnZipFileOpen. Cancel does nothing more.
                    ErrorWindow.Result _res = MessageHelper.Show("File Downloaded Successfully ", "Download Completed", MsgBoxBtnType.OkCancel);
                    if (_res == ErrorWindow.Result.Ok)
                        DeCompressor.UnZipFileOpen(sfd.FileName);

                }
            }
        }
        #region IBaseControl Members
        /// <summary>
        /// Returns the tab title for the current option, sets it as TabHeader and sets the grid's
        /// report code. An unknown option gives an empty title.
        /// </summary>
        public string GetTitle()
        {
            string _title = string.Empty;

            switch (OptionName)
            {
                case "brGeneralDed1875":
                    _title = "NBFC Eligible Companies";
                    VwgrNBFCVal.ReportCode = "582";
                    break;
                case "brAddonUtili1225":
                    _title = "Market Rate Insert";
                    VwgrNBFCVal.ReportCode = "581";
                    break;
                case "brGeneralDed114":
                    _title = "Strike Price Modification";
                    VwgrNBFCVal.ReportCode = "583";
                    break;
                case "brSEBIQtrlyR2491":
                    _title = "SEBI Qtrly Summary Report";
                    VwgrNBFCVal.ReportCode = "584";
                    break;
                case "brexpindfl2541":
                    _title = "SEBI MTF Details";
                    VwgrNBFCVal.ReportCode = "585";
                    break;
                case "brSEBIQtrlyR2667":
                    _title = "SEBI MTF Square Off Position";
                    VwgrNBFCVal.ReportCode = "586";
                    break;
                case "brSEBIQtrlyR2693":
                    // The 2693 and 2819 options set no report code, so ReportCode keeps whatever
                    // value it already held.
                    _title = "SEBI MTF Non-Eligible Scrips";
                    break;
                case "brSEBIQtrlyR2819":
                    _title = "SEBI Mtf Ben Mismatch Position";
                    break;

                default:
                    break;
            }
            base.TabHeader = _title;
            return _title;
        }

        /// <summary>
        /// The criteria combo gets first focus for the quarterly summary option; every other option
        /// starts on the transaction date.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if(OptionName== "brSEBIQtrlyR2491")
                    return ccboCriteria;
                else
                    return dtTransaction;
                
            }
        }

        /// <summary>
        /// Setting ShowShortcutKeyInfo is what asks the base control to show the shortcut list.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help grid for the current option.
        /// </summary>
        private void ShortCutBind()
        {
            // The Save row carries this key; options other than the three listed leave it empty.
            string _optionName = string.Empty;

            if (OptionName == "brGeneralDed1875")
            {
                _optionName = "NBFCVALUATIONSAVE";
            }
            else if (OptionName=="brAddonUtili1225")
            {
                _optionName = "MARKETRATESAVE";
            }
            else if (OptionName == "brGeneralDed114")
            {
                _optionName = "STRIKEPRICEMODI";
            }

            List<tbllds> _listtbllds = new List<tbllds>();
            _listtbllds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            // For 2541 the rows are Refresh, Excel and Export; other options get Refresh, Save and
            // Excel, in that order.
            if(OptionName!="brexpindfl2541")
                _listtbllds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data",STr4=_optionName });

            _listtbllds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            if (OptionName == "brexpindfl2541")
                _listtbllds.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });

            ShortcutKeyInfo.FillGrid(_listtbllds, true);
        }
        #endregion
    }
}
